''' <summary>
''' Sets up a form's common controls: the righthand corner of the form gets the growing corner
''' (size grip) control.
''' </summary>
Public Class ClsSELTAVOControls
    Private mfrmForm As Form

    Public Sub New(ByVal pfrmForm As Form)
        mfrmForm = pfrmForm
        mfrmForm.SizeGripStyle = SizeGripStyle.Show
    End Sub
End Class
