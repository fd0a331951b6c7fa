Public Class DiaZALVERIAOrderHeader
    Inherits System.Windows.Forms.Form
    Public BlnPlayAudio As Boolean = False
    Public DgLines As DataGridView
End Class
