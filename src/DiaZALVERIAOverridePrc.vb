#Region "Imports"
'------------------------------------------------------------------------------
Imports NorleNo.modDEPGlobals

#End Region

''' <summary>
''' Lets the user override the unit price of the currently selected line on the selected order held
''' in ObjSettings. On load it reads the order type, item and current price from that shared
''' selection, and LoadUI decides whether Save is enabled. Save passes the trimmed new-price text to
''' the lines collection's UpdatePrice and closes on success; failures land in mstrError and
''' lblMessage. Sound feedback goes to whichever parent edit form ObjSettings.BlnOrdEntryV2 selects,
''' so the caller must set the matching frmParent or frmParent2.
''' </summary>
Public Class DiaZALVERIAOverridePrc
    'CLASS VARIABLES
    Public mstrError As String = ""
    ''' <summary>
    ''' Used only when BlnOrdEntryV2 is false; if left Nothing, the sound call fails inside the
    ''' empty catch of PlayBeep or PlaySound and is skipped.
    ''' </summary>
    Public frmParent As frmDEPOrderEdit
    ''' <summary>
    ''' Used only when BlnOrdEntryV2 is true, with the same silent skip if it is Nothing.
    ''' </summary>
    Public frmParent2 As FrmZALVERIAOrderEdit
    ''' <summary>
    ''' Load replaces this with CStr of the integer IntType, so an IntType of 0 becomes "0".
    ''' </summary>
    Private mstrOrderType As String = "O"
    Private mstrUnitPrice As String = ""
    Private mstrNewUnitPrice As String = ""
    ' End Class Level
#Region "Form Control Subs"
    'FORM CONTROL SUBS

    Private Sub StrMessage(ByVal pstrMessage As String, Optional pintColor As Integer = 0)
        Dim clrMessage As Color = Color.Black
        ' Any positive pintColor paints the label red and prefixes "Error : ", while zero or
        ' negative keeps it black. A blank or whitespace-only message leaves the label text
        ' unchanged, though the colour still switches.
        lblMessage.ForeColor = If(pintColor > 0, Color.Red, clrMessage)
        If pintColor > 0 Then
            If pstrMessage.Trim.Length > 0 Then
                lblMessage.Text = "Error : " + pstrMessage
                Exit Sub
            End If
        Else
            If pstrMessage.Trim.Length > 0 Then lblMessage.Text = pstrMessage
        End If
        Exit Sub
    End Sub

    ''' <summary>
    ''' Follows the same text rules as StrMessage and also shows a modal box titled with gstrAppName
    ''' plus " - Error" or " - Message". A blank message does nothing at all, and the label colour
    ''' is never changed here.
    ''' </summary>
    Private Sub StrMessageBox(ByVal pstrMessage As String, Optional pintColor As Integer = 0)
        If pstrMessage.Trim.Length > 0 Then
            If pintColor > 0 Then
                lblMessage.Text = "Error : " + pstrMessage
                MsgBox(pstrMessage, MsgBoxStyle.Information, gstrAppName + " - Error")
                Exit Sub
            Else
                lblMessage.Text = pstrMessage
                MsgBox(pstrMessage, MsgBoxStyle.Information, gstrAppName + " - Message")
                Exit Sub
            End If
        End If
        Exit Sub
    End Sub

#End Region
#Region "Form Fill Data Subs"
    Private Sub DiaZALVERIAOverridePrc_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Each failed check throws, so the catch below shows the reason in lblMessage and the
            ' remaining setup is skipped.
            If ObjSettings.ObjSelOrder Is Nothing Then Throw New Exception("Order not valid.")
            mstrOrderType = CStr(ObjSettings.ObjSelOrder.IntType)
            If ObjSettings.ObjSelOrder.ObjLines.ObjSelLine Is Nothing Then Throw New Exception("Item not valid.")
            lblItem.Text = ObjSettings.ObjSelOrder.ObjLines.ObjSelLine.StrItem + " : " + ObjSettings.ObjSelOrder.ObjLines.ObjSelLine.StrItemDesc.Trim()
            mstrUnitPrice = ObjSettings.ObjSelOrder.ObjLines.ObjSelLine.StrPrice
            ' Only an order's prices can be overridden; for other types the reason is shown and
            ' Save stays off.
            btnSave.Enabled = LoadUI()
            ' Rethrowing routes the reason stored by LoadUI through the same catch that displays
            ' it.
            If Not btnSave.Enabled Then Throw New Exception(mstrError)
        Catch ex As Exception
            lblMessage.Text = ex.Message
        End Try
    End Sub

    Public Function LoadUI() As Boolean
        Try
            ' Compares with the text "0", so only an IntType of 0 shows the price and returns
            ' True. Any other value stores the message in mstrError and returns False instead of
            ' throwing.
            If mstrOrderType = "0" Then
                'Then display the data
                lblUnitPrice.Text = mstrUnitPrice
            Else : Throw New Exception("Can only override price on an order")
            End If

            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

#End Region
    'FORM BUTTON SUBS
#Region "Form Toolbar Buttons"

    Private Sub BtnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            lblMessage.Text = ""
            PerformCancel()
            Me.Close()
        Catch ex As Exception
            mstrError = ex.Message
            lblMessage.Text = mstrError
        End Try
    End Sub

    Private Sub BtnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Try
            ' PerformSave catches its own errors, so this catch only sees what escapes it.
            PerformSave()
        Catch ex As Exception
            Me.Cursor = Cursors.Arrow
            mstrError = ex.Message
            lblMessage.Text = mstrError
        End Try
    End Sub

#End Region
    'FORM PERFORM ACTIONS
#Region "Form Perform Save and Cancel"

    Private Sub PerformSave()
        Try
            lblMessage.Text = ""
            Me.Cursor = Cursors.WaitCursor
            ' The trimmed text is passed on as it stands, with no numeric check here, so any
            ' validation rests on UpdatePrice.
            Dim tempstr As String = TxtNewPrice.Text.Trim()
            If mstrNewUnitPrice = tempstr Then
                ' The line is matched by the item and unit of the selected line. A False result
                ' beeps and throws, leaving the dialog open with the message; True plays "Enter"
                ' and falls through to close.
                Dim dc As Boolean = ObjSettings.ObjSelOrder.ObjLines.UpdatePrice(ObjSettings.ObjSelOrder.ObjLines.ObjSelLine.StrItem, ObjSettings.ObjSelOrder.ObjLines.ObjSelLine.StrUnit, tempstr)
                If dc = False Then
                    PlayBeep()
                    Throw New Exception("Unable to update price")
                Else
                    PlaySound("Enter")
                End If
            Else : Dim dc As Boolean = ObjSettings.ObjSelOrder.ObjLines.UpdatePrice(ObjSettings.ObjSelOrder.ObjLines.ObjSelLine.StrItem, ObjSettings.ObjSelOrder.ObjLines.ObjSelLine.StrUnit, tempstr)
                If dc = False Then
                    PlayBeep()
                    Throw New Exception("Unable to update price")
                Else
                    PlaySound("Enter")
                End If
            End If
            Me.Cursor = Cursors.Arrow
            Me.Close()
        Catch ex As Exception
            Me.Cursor = Cursors.Arrow
            mstrError = ex.Message
            lblMessage.Text = mstrError
        End Try
    End Sub

    ''' <summary>
    ''' Closes without touching the order, so nothing typed into TxtNewPrice is kept.
    ''' </summary>
    Private Sub PerformCancel()
        Try
            lblMessage.Text = ""
            Me.Cursor = Cursors.Arrow
            Me.Close()
        Catch ex As Exception
            Me.Cursor = Cursors.Arrow
            mstrError = ex.Message
            lblMessage.Text = mstrError
        End Try
    End Sub

    Private Sub PlayBeep()
        Try
            ' Failures here, including a parent field left Nothing, are swallowed so feedback
            ' never changes the save outcome.
            If ObjSettings.BlnOrdEntryV2 Then
                frmParent2.PlayBeep()
            Else
                frmParent.PlayBeep()
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub PlaySound(ByVal pstr As String)
        Try
            If ObjSettings.BlnOrdEntryV2 Then
                frmParent2.PlaySound(pstr)
            Else
                frmParent.PlaySound(pstr)
            End If
        Catch ex As Exception
        End Try
    End Sub

#End Region
End Class
