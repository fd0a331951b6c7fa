Public Class FrmDEPCustHistory2
    Inherits System.Windows.Forms.Form
    Public frmParent As frmDEPOrderEdit
End Class
