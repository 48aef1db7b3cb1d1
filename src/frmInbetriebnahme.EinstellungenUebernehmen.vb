' Copies the commissioning dialog's inputs into the Motor entry indexed by Motornummer and
' Satznummer, then calls the main menu's Motorwechsel and closes the dialog. The fields are
' converted in a fixed order. The first failed conversion shows a German or English stop message
' and exits, so earlier fields are already written and later ones stay unchanged.
Option Strict Off
Option Explicit On
Partial Public Class frmInbetriebnahme
	Inherits System.Windows.Forms.Form

	Private Sub cmdInbetriebnahmeEinstellungenÜbernhemen_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdInbetriebnahmeEinstellungenÜbernhemen.Click

		Try
			' CDbl parses with the current culture, so text such as "abc" throws and lands in the
			' Catch.
			Motor(Motornummer, Satznummer).Schritte = CDbl(txtStreckeInb.Text)
		Catch ex As Exception
			If Language = "D" Then
				MessageBox.Show("Eingabefehler Schritte!", "Motion-Demo", MessageBoxButtons.OK, MessageBoxIcon.Stop)
			Else
				MessageBox.Show("Type Error Distance!", "Motion-Demo", MessageBoxButtons.OK, MessageBoxIcon.Stop)
			End If
			Exit Sub
		End Try

		Try
			' CInt rounds fractions to the nearest even integer, so "2.5" stores 2.
			Motor(Motornummer, Satznummer).Startfrequenz = CInt(txtStartfrequenzInb.Text)
		Catch ex As Exception
			If Language = "D" Then
				MessageBox.Show("Eingabefehler Startfrequenz!", "Motion-Demo", MessageBoxButtons.OK, MessageBoxIcon.Stop)
			Else
				MessageBox.Show("Type Error V Start!", "Motion-Demo", MessageBoxButtons.OK, MessageBoxIcon.Stop)
			End If
			Exit Sub
		End Try

		Try
			Motor(Motornummer, Satznummer).Maximalfrequenz1 = CInt(txtMaximalfrequenzInb.Text)
		Catch ex As Exception
			If Language = "D" Then
				MessageBox.Show("Eingabefehler Maximalfrequenz!", "Motion-Demo", MessageBoxButtons.OK, MessageBoxIcon.Stop)
			Else
				MessageBox.Show("Type Error V Max!", "Motion-Demo", MessageBoxButtons.OK, MessageBoxIcon.Stop)
			End If
			Exit Sub
		End Try

		Try
			Motor(Motornummer, Satznummer).Rampe = CInt(txtRampeInb.Text)
		Catch ex As Exception
			If Language = "D" Then
				MessageBox.Show("Eingabefehler Rampe!", "Motion-Demo", MessageBoxButtons.OK, MessageBoxIcon.Stop)
			Else
				MessageBox.Show("Type Error Ramp!", "Motion-Demo", MessageBoxButtons.OK, MessageBoxIcon.Stop)
			End If
			Exit Sub
		End Try

		' Richtung is kept in German. In English mode, any choice other than "Left", even empty
		' text, stores "rechts".
		If Language = "D" Then
			Motor(Motornummer, Satznummer).Richtung = cmbStartrichtungInb.Text
		Else
			If cmbStartrichtungInb.Text = "Left" Then
				Motor(Motornummer, Satznummer).Richtung = "links"
			Else
				Motor(Motornummer, Satznummer).Richtung = "rechts"
			End If
		End If

		frmHauptmenue.DefInstance.Motorwechsel()

		Me.Close()
	End Sub
End Class
