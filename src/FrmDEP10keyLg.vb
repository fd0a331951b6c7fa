''' <summary>
''' The editor's earlier large keypad. The order editor keeps a field for it (frm10Key) and switches
''' it between item and quantity entry while it shows, but never opens one: 10-Key Entry opens
''' DiaZALVERIA10Key.
''' </summary>
Public Class FrmDEP10keyLg
    Inherits System.Windows.Forms.Form
    Public blnEnterItem As Boolean = False
    Public blnEnterQty As Boolean = False

    ''' <summary>
    ''' Titles the pad with what it takes next: the item number or its quantity.
    ''' </summary>
    Public Sub LoadUI()
        If blnEnterQty Then
            Me.Text = "CALRODOR Express - 10-Key Quantity"
        ElseIf blnEnterItem Then
            Me.Text = "CALRODOR Express - 10-Key Item"
        End If
    End Sub
End Class
