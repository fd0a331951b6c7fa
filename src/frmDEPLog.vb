''' <summary>
''' Displays a supplied message in rtbMessage. Dialog_load sets that text, and if setting it throws,
''' the exception message is shown instead.
''' </summary>
Public Class FrmDEPLog


#Region "Dialog Methods"
    '-------------------------------------------------------------------------------
    ' - Dialog Load
    '-------------------------------------------------------------------------------
    Public Sub Dialog_load(pstrMessage As String)
        Dim lObjSELTAVOControls As New ClsSELTAVOControls(Me)

        Try
            rtbMessage.Text = pstrMessage

        Catch ex As Exception
            rtbMessage.Text = ex.Message
            Exit Sub
        End Try

    End Sub

#End Region


End Class
