Public Class FrmDEPInitialSettings
    Inherits System.Windows.Forms.Form
    Public mblnComingFromMain As Boolean = False
End Class
