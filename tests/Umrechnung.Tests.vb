''' <summary>The unit conversions of mdlFunktionen.vb that the record, speed and position fields rest on.</summary>
<Collection("Programm")>
Public Class UmrechnungTests
    <Fact>
    Public Sub Schritte_Grad_mm_und_Drehzahl_mit_Getriebe_und_für_DMCI62()
        Hauptfenster()
        ' Ui runs the block on the shared UI thread and rethrows a failed Assert from there, so
        ' the test fails as usual.
        Ui(Sub()
               Motornummer = 1
               Motor(1, 0).Steuerung = "PD4-I-V2"
               ' Expected 300: 90° over 1.8° per step is 50 full steps, 100 half steps, times the
               ' gear factor 3.
               Assert.Equal(300, Strecke_in_Schritte(90, "Grad", 1.8, "Halbschritt", True, 3, 0))
               Assert.Equal(2000, Strecke_in_Schritte(5, "mm", 1.8, "Viertelschritt", False, 1, 2))
               Assert.Equal(90.0, Schritte_in_Grad(300, "Halbschritt", 1.8, True, 3, 4000), 6)
               Assert.Equal(5.0, Schritte_in_mm(2000, "Viertelschritt", 1.8, 2, False, 1, 4000), 6)
               Assert.Equal(150.0, Hz_in_Umin(1000, "Halbschritt", 1.8, False, 1), 6)
               ' Gear factor 3 cuts the 150 U/min of the call above to a third, 50.
               Assert.Equal(50.0, Hz_in_Umin(1000, "Halbschritt", 1.8, True, 3), 6)
               Assert.Equal(1000.0, Umin_in_Hz(151, "Halbschritt", 1.8, False, 1))
               Assert.Equal(5.0, Hz_in_mms(1000, "Halbschritt", 1.8, 2, False, 1), 6)
               Assert.Equal(1000.0, mms_in_Hz(5, "Halbschritt", 1.8, 2, False, 1), 6)
               ' DMCI62: Encoder statt Schrittwinkel, Drehzahl ist schon U/min
               Motor(1, 0).Steuerung = "DMCI62"
               Motor(1, 0).Encoderstrichzahl = 1000
               ' With 1000 encoder lines, 10000 steps for 5 mm at pitch 2 (2.5 revolutions) come
               ' to 4000 per revolution.
               Assert.Equal(10000, Strecke_in_Schritte(5, "mm", 1.8, "Viertelschritt", False, 1, 2))
               Assert.Equal(180.0, Schritte_in_Grad(2000, "Halbschritt", 1.8, False, 1, 4000), 6)
               Assert.Equal(2.0, Schritte_in_mm(4000, "Halbschritt", 1.8, 2, False, 1, 4000), 6)
               Assert.Equal(1000.0, Hz_in_Umin(1000, "Halbschritt", 1.8, False, 1), 6)
               Assert.Equal(150.0, mms_in_Hz(5, "Halbschritt", 1.8, 2, False, 1), 6)
               ' Motor state is global and shared by the whole test collection, so the first
               ' controller type is put back for later tests.
               Motor(1, 0).Steuerung = "PD4-I-V2"
           End Sub)
    End Sub
End Class
