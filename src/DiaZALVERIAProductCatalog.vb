Public Class DiaZALVERIAProductCatalog
    Inherits System.Windows.Forms.Form
End Class
