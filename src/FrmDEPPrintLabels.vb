Public Class FrmDEPPrintLabels
    Inherits System.Windows.Forms.Form
    Public Sub Dialog_Load()
        Me.ShowDialog()
    End Sub
End Class
