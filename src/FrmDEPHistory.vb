Public Class FrmDEPHistory
    Inherits System.Windows.Forms.Form
End Class
