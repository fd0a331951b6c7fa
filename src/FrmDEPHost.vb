Public Class FrmDEPHost
    Inherits System.Windows.Forms.Form
End Class
