Public Class DiaZALVERIA10KeyLg
    Inherits System.Windows.Forms.Form
    Public frmParent As FrmZALVERIAOrderEdit
    Public strField As String = ""
    Public blnTopLeft As Boolean = False
    Friend WithEvents TxtItem As New TextBox
End Class
