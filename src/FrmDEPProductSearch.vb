Public Class FrmDEPProductSearch
    Inherits System.Windows.Forms.Form
    Public frmParent As frmDEPOrderEdit
End Class
