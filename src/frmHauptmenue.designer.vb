Partial Public Class frmHauptmenue
    Inherits System.Windows.Forms.Form

    Friend WithEvents mnuSpeichern As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSpeichernUnter As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDateiOeffnen As System.Windows.Forms.MenuItem
    Friend WithEvents mnuBeenden As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDateiNeu As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHilfeIndex As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHilfeInhalt As System.Windows.Forms.MenuItem
    Friend WithEvents mnuInfo As System.Windows.Forms.MenuItem
    Friend WithEvents mnuModuladresse As System.Windows.Forms.MenuItem
    Friend WithEvents mnuEinstellungen As System.Windows.Forms.MenuItem
    Friend WithEvents mnuReglereinstellungen As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSpracheDeutsch As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSpracheEnglisch As System.Windows.Forms.MenuItem
    Friend WithEvents mnuDatei As System.Windows.Forms.MenuItem
    Friend WithEvents mnuReferenzfahrt As System.Windows.Forms.MenuItem
    Friend WithEvents mnuKommunikation As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSteuerung As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHilfe As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSprache As System.Windows.Forms.MenuItem
    Friend WithEvents mnuModus As System.Windows.Forms.MenuItem
End Class
