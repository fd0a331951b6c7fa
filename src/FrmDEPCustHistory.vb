Public Class FrmDEPCustHistory
    Inherits System.Windows.Forms.Form
    Public frmParent As frmDEPOrderEdit
End Class
