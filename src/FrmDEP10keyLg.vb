Public Class FrmDEP10keyLg
    Inherits System.Windows.Forms.Form
    Public blnEnterItem As Boolean = False
    Public blnEnterQty As Boolean = False
    Public Sub LoadUI()
    End Sub
End Class
