Public Class FrmDEPLogin
    Inherits System.Windows.Forms.Form
End Class
