Public Class FrmDEPTemplates
    Inherits System.Windows.Forms.Form
End Class
