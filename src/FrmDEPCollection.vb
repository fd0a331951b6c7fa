Public Class FrmDEPCollection
    Inherits System.Windows.Forms.Form
End Class
