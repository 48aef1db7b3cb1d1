Partial Public Class frmHauptmenue
    Inherits System.Windows.Forms.Form
#Region "Windows-Designer"
#End Region
End Class
