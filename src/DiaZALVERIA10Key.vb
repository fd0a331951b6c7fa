Public Class DiaZALVERIA10Key
    Inherits System.Windows.Forms.Form
    Public frmParent As frmDEPOrderEdit
    Public strField As String = ""
    Public blnTopLeft As Boolean = False
    Friend WithEvents txtItem As New TextBox
End Class
