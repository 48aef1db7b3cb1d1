' Menu handlers switch between the language codes "D" and "E", each passing the code to
' Language_speichern, storing it in the form's Language field, then calling Oberfläche_anzeigen.
Option Strict Off
Option Explicit On
Partial Public Class frmHauptmenue
	Inherits System.Windows.Forms.Form

    Private Sub mnuSpracheDeutsch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSpracheDeutsch.Click
        Language_speichern("D")
        Language = "D"
        ' Called last, so it runs once Language already holds the new code.
        Oberfläche_anzeigen()
    End Sub

	Private Sub mnuSpracheEnglisch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSpracheEnglisch.Click
        Language_speichern("E")
        Language = "E"
        Oberfläche_anzeigen()
    End Sub

    Private Sub mnuSprache_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSprache.Click
    End Sub

End Class
