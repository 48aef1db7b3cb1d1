''' <summary>Jobs 1, 2, 5, 6 of the main window.</summary>
Public Class HauptfensterTests
    <Fact>
    Public Sub Start_mit_gespeichertem_Port_zeigt_Sätze_Motordaten_und_Grafik()
        Dim f As frmHauptmenue = Hauptfenster()
        Ui(Sub()
               Assert.True(f.Visible)
               Assert.Equal("Lanbenia-Munich      Unbenannt.pdi", f.Text)
               Assert.Equal("400", f.txtStrecke1.Text)
               Assert.Equal("Satzparameter Satz 1", f.lblSatznummer.Text)
               Assert.Equal("Streckengrafik Satz 1", f.lblStreckengrafik.Text)
               Assert.Equal("Motor 1 PD4-I-V2", f.lblMotornummer.Text)
           End Sub)
    End Sub
End Class
