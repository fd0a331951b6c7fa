''' <summary>
''' Modal customer search dialog opened from an order edit form. Dialog_Load sets the starting
''' criteria from the settings mode and the currently selected customer, runs a first query, then
''' blocks in ShowDialog until the form closes. FilterCustomers turns the search text boxes into a
''' SQLite query string, hands it to the shared database object and binds the resulting table to the
''' grid; pressing Enter in a box or clicking Find reruns it. Double-clicking a row passes a
''' customer number to frmParent or frmParent2, chosen by the order entry setting, then closes and
''' disposes the form. Methods pass failures to each other through mstrError, and StrMessage shows
''' them in red in the message label.
''' </summary>
Public Class FrmDEPCustSearch
    Public frmParent As frmDEPOrderEdit
    Public frmParent2 As FrmZALVERIAOrderEdit
    ''' <summary>
    ''' Last error text. Functions that return False leave their message here so that callers can
    ''' rethrow it.
    ''' </summary>
    Dim mstrError As String = ""
    ''' <summary>
    ''' True lifts the salesman restriction in SetDefaultSearch. Mode 2 also forces it to True.
    ''' </summary>
    Dim mblnAllCustomers As Boolean = False

    'Selected Customer fields
    Dim mobjSelCustomer As ClsDEPCustomer
    Dim mstrSelCustNo As String = ""
    ''' <summary>
    ''' Grid row and column of the last double-clicked customer; -1 in both means no valid
    ''' selection.
    ''' </summary>
    Dim mintSelCustRow As Integer = -1
    Dim mintSelCustCol As Integer = -1

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Public Sub Dialog_Load(pblnAllCustomers As Boolean)

        Try
            ' Set the Form controls based on CDRID 
            Dim objcontrols As New ClsSELTAVOControls(Me)

            ' Runs before the search setup. A failure here is only reported, and the second Try
            ' still runs and shows the dialog.
            InitTabletEvents()

        Catch ex As Exception
            mstrError = ex.Message
            Call StrMessage(mstrError, 1)
        End Try

        Try
            Call StrMessage("Enter search criteria and click Find.  Double-Click to select a customer.")

            ' Must be stored before SetDefaultSearch, which reads it to decide whether the
            ' salesman box is prefilled.
            mblnAllCustomers = pblnAllCustomers

            SetDefaultSearch()

            'Get the Customer Number 
            Try
                ' Val returns 0 for an empty, zero or non-numeric number (for example "" or
                ' "ABC"), so the box is left blank and the customer number does not narrow the
                ' first query.
                If Val(ObjSettings.ObjCustomers.ObjSelCustomer.StrNum) = 0 Then
                    txtCustNo.Text = ""
                Else
                    txtCustNo.Text = ObjSettings.ObjCustomers.ObjSelCustomer.StrNum
                End If
            Catch ex As Exception
                ' Any failure while reading the selected customer, such as an object not yet set,
                ' also leaves the number blank.
                txtCustNo.Text = ""
            End Try

            ' On failure the throw skips ShowDialog, so the dialog never appears and only the
            ' label message is set.
            If Not LoadCustomers() Then Throw New Exception(mstrError)

            txtCustName.SelectAll()

            ' Blocks here until PerformExit or the window close button ends the dialog.
            Me.ShowDialog()

        Catch ex As Exception
            mstrError = ex.Message
            Call StrMessage(mstrError, 1)
        End Try
    End Sub

    Private Sub SetDefaultSearch()
        Try
            ' Mode 0 limits the search to this salesman unless all customers were requested. Mode
            ' 1 refuses the search. Mode 2 always searches every salesman. Any other mode leaves
            ' the boxes untouched, and exceptions are swallowed.
            Select Case ObjSettings.IntModeIndex
                Case 0
                    If mblnAllCustomers Then
                        txtSlsrep.Text = ""
                    Else
                        txtSlsrep.Text = ObjSettings.StrSlsmnNo
                    End If

                Case 1
                    MsgBox("Can't select other customers in Customer Mode")
                    ' Called during Dialog_Load before ShowDialog, so the close happens before the
                    ' form is ever shown.
                    Me.Close()

                Case 2
                    mblnAllCustomers = True
                    txtSlsrep.Text = ""

            End Select
        Catch ex As Exception

        End Try
    End Sub
    Private Function LoadCustomers() As Boolean
        Try
            ' FilterCustomers and RefreshGrid each catch and report their own errors, so their
            ' failures are shown to the user here rather than returned.
            FilterCustomers()
            RefreshGrid()
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Call StrMessage(mstrError, 1)
            Return False
        End Try
    End Function

    Private Sub BtnClear_Click(sender As Object, e As EventArgs) Handles btnClear.Click
        Try
            txtSlsrep.Text = ""
            txtCustNo.Text = ""
            txtCustName.Text = ""
            txtState.Text = ""
            txtCity.Text = ""
        Catch ex As Exception

        End Try
    End Sub
    Private Function FilterCustomers() As Boolean
        Try
            Dim blnFirstSpace As Boolean = False

            Call StrMessage("Enter search criteria and click Find.  Double-Click to select a Customer.")

            ' In salesman mode an unrestricted search is refused: defaults such as the salesman
            ' number are put back, and the thrown message ends up in the label through the catch
            ' below.
            If ObjSettings.IntModeIndex = ClsDEPSettings.EnumMode.inteSalesman Then
                If txtSlsrep.Text.Trim.Length = 0 AndAlso
                    txtCustNo.Text.Trim.Length = 0 AndAlso
                    txtCustName.Text.Trim.Length = 0 AndAlso
                    txtCity.Text.Trim.Length = 0 AndAlso
                    txtState.Text.Trim.Length = 0 Then
                    SetDefaultSearch()
                    Throw New Exception("Restrict your search further by entering a partial customer name.")
                End If
            End If

            Dim strCustFilter As String = ""

            'SQLite query for customer feature
            strCustFilter &= "SELECT *, ( customer || ':' || Num ) as NameNum FROM CUSTS "

            'SlsRep
            If txtSlsrep.Text.Trim.Length > 0 Then

                ' The query starts with SELECT at index 0, so WHERE can only be found at a
                ' position above 0. That tells whether to add WHERE for the first condition or AND
                ' for later ones.
                If strCustFilter.IndexOf("WHERE") > 0 Then
                    ' Every value is trimmed and has single quotes doubled, so O'Fallon becomes
                    ' 'O''Fallon' inside the literal.
                    strCustFilter &= "AND Slsrep = '" & txtSlsrep.Text.Trim.Replace("'", "''") & "' "
                Else
                    strCustFilter &= "WHERE Slsrep = '" & txtSlsrep.Text.Trim.Replace("'", "''") & "' "
                End If

            End If

            'Customer
            If txtCustName.Text.Trim.Length > 0 Then

                ' Checked on the untrimmed text. A leading space switches the name to a contains
                ' match, so " smith" gives Customer like '%smith%' while "smith" gives the prefix
                ' match 'smith%'.
                If txtCustName.Text.Substring(0, 1) = " " Then
                    blnFirstSpace = True
                End If

                If strCustFilter.IndexOf("WHERE") > 0 Then

                    If blnFirstSpace = True Then
                        strCustFilter &= "AND Customer like '%" & txtCustName.Text.Trim.Replace("'", "''") & "%' "
                    Else
                        strCustFilter &= "AND Customer like '" & txtCustName.Text.Trim.Replace("'", "''") & "%' "
                    End If
                Else
                    If blnFirstSpace = True Then
                        strCustFilter &= "WHERE Customer like '%" & txtCustName.Text.Trim.Replace("'", "''") & "%' "
                    Else
                        strCustFilter &= "WHERE Customer like '" & txtCustName.Text.Trim.Replace("'", "''") & "%' "
                    End If
                End If
            End If

            'Cust Number
            If txtCustNo.Text.Trim.Length > 0 Then

                If strCustFilter.IndexOf("WHERE") > 0 Then
                    ' Number, city and state are prefix matches. Slsrep "12" with city "Spring"
                    ' builds "... WHERE Slsrep = '12' AND City like 'Spring%' ORDER BY NameNum ".
                    strCustFilter &= "AND Num like '" & txtCustNo.Text.Trim.Replace("'", "''") & "%' "
                Else
                    strCustFilter &= "WHERE Num like '" & txtCustNo.Text.Trim.Replace("'", "''") & "%' "
                End If
            End If

            'City
            If txtCity.Text.Trim.Length > 0 Then

                If strCustFilter.IndexOf("WHERE") > 0 Then
                    strCustFilter &= "AND City like '" & txtCity.Text.Trim.Replace("'", "''") & "%' "
                Else
                    strCustFilter &= "WHERE City like '" & txtCity.Text.Trim.Replace("'", "''") & "%' "
                End If
            End If

            'State
            If txtState.Text.Trim.Length > 0 Then
                If strCustFilter.IndexOf("WHERE") > 0 Then
                    strCustFilter &= "AND State like '" & txtState.Text.Trim.Replace("'", "''") & "%' "
                Else
                    strCustFilter &= "WHERE State like '" & txtState.Text.Trim.Replace("'", "''") & "%' "
                End If
            End If

            strCustFilter &= "ORDER BY NameNum "

            ' A failed load only shows a plain message. The grid is still bound to whatever
            ' DtCusts holds.
            If Not ObjSettings.ObjDatabase.LoadCustomersFromDB(strCustFilter) Then
                Call StrMessage("Could not load customers.")
            End If

            dgCusts.DataSource = ObjSettings.ObjDatabase.DtCusts

            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Call StrMessage(mstrError, 1)
            Return False
        End Try
    End Function

    Private Function RefreshGrid() As Boolean
        Try
            With dgCusts
                ' Each column name must exist in DtCusts. A missing one throws, and the method
                ' returns False with the message in mstrError.
                .Columns("Num").Width = 80
                .Columns("Customer").Width = 300
                .Columns("Address").Width = 250
                .Columns("City").Width = 150
                .Columns("State").Width = 70
                .Columns("Branch").Width = 70
                .Columns("Slsrep").Width = 70
                .Columns("NameNum").Width = 400
            End With

            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Call StrMessage(mstrError, 1)
            Return False
        End Try
    End Function
    Private Sub TxtSlsrep_KeyDown(sender As Object, e As KeyEventArgs) Handles txtSlsrep.KeyDown
        Try
            Call StrMessage("")

            Select Case e.KeyCode
                ' Enter in any search box runs the same search as the Find button.
                Case System.Windows.Forms.Keys.Return
                    If Not FillCustomerGrid() Then Throw New Exception(mstrError)

            End Select

        Catch ex As Exception
            mstrError = ex.Message
            Call StrMessage(mstrError, 1)
        End Try
    End Sub

    Private Sub TxtSlsrep_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtSlsrep.KeyPress
        Try
            ' Marks the Enter character as handled so the text box does not process it after
            ' KeyDown has already started the search.
            If e.KeyChar = Chr(13) Then e.Handled = True

        Catch ex As Exception
            mstrError = ex.Message
            Call StrMessage(mstrError, 1)
        End Try
    End Sub
    Private Sub TxtCustName_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCustName.KeyDown
        Try
            Call StrMessage("")

            Select Case e.KeyCode
                Case System.Windows.Forms.Keys.Return
                    If Not FillCustomerGrid() Then Throw New Exception(mstrError)

            End Select

        Catch ex As Exception
            mstrError = ex.Message
            Call StrMessage(mstrError, 1)
        End Try
    End Sub

    Private Sub TxtCustName_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCustName.KeyPress
        Try
            If e.KeyChar = Chr(13) Then e.Handled = True

        Catch ex As Exception
            mstrError = ex.Message
            Call StrMessage(mstrError, 1)
        End Try
    End Sub

    Private Sub TxtCustNo_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCustNo.KeyDown
        Try
            Call StrMessage("")

            Select Case e.KeyCode
                Case System.Windows.Forms.Keys.Return
                    If Not FillCustomerGrid() Then Throw New Exception(mstrError)

            End Select

        Catch ex As Exception
            mstrError = ex.Message
            Call StrMessage(mstrError, 1)
        End Try
    End Sub

    Private Sub TxtCustNo_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCustNo.KeyPress
        Try
            If e.KeyChar = Chr(13) Then e.Handled = True

        Catch ex As Exception
            mstrError = ex.Message
            Call StrMessage(mstrError, 1)
        End Try
    End Sub

    ''' <summary>
    ''' Despite its name, this handler is attached only to the city box.
    ''' </summary>
    Private Sub TxtCitySt_KeyDown(sender As Object, e As KeyEventArgs) Handles txtCity.KeyDown
        Try
            Call StrMessage("")

            Select Case e.KeyCode
                Case System.Windows.Forms.Keys.Return
                    If Not FillCustomerGrid() Then Throw New Exception(mstrError)

            End Select

        Catch ex As Exception
            mstrError = ex.Message
            Call StrMessage(mstrError, 1)
        End Try
    End Sub

    Private Sub TxtCitySt_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCity.KeyPress
        Try
            If e.KeyChar = Chr(13) Then e.Handled = True

        Catch ex As Exception
            mstrError = ex.Message
            Call StrMessage(mstrError, 1)
        End Try
    End Sub

    Private Sub BtnFind_Click(sender As Object, e As EventArgs) Handles btnFind.Click
        Try
            Call StrMessage("Enter search criteria and click Find.  Double-Click to select a customer.")

            If Not FillCustomerGrid() Then Throw New Exception(mstrError)

        Catch ex As Exception
            mstrError = ex.Message
            Call StrMessage(mstrError, 1)
        End Try
    End Sub

    Private Function FillCustomerGrid() As Boolean
        Try
            ' Shows the wait cursor during the query. Both the success and the error paths restore
            ' the arrow.
            Me.Cursor = Cursors.WaitCursor


            ' Its return value is not checked because it reports its own errors. Only a
            ' RefreshGrid failure makes this function return False.
            FilterCustomers()
            If Not RefreshGrid() Then Throw New Exception(mstrError)

            Me.Cursor = Cursors.Arrow

            Return True
        Catch ex As Exception
            Me.Cursor = Cursors.Arrow
            mstrError = ex.Message
            Call StrMessage(mstrError, 1)
            Return False
        End Try
    End Function
    Private Sub DgCusts_CellMouseDoubleClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgCusts.CellMouseDoubleClick

    End Sub
    Private Sub DgCusts_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles dgCusts.MouseDoubleClick
        Try
            If e.Button = MouseButtons.Left Then
                ' Clicks on a column header or on empty space give a negative RowIndex. In that
                ' case the selection is cleared and the method returns without closing the dialog.
                Dim ht As DataGridView.HitTestInfo = dgCusts.HitTest(e.X, e.Y)

                If ht.RowIndex < 0 Then
                    mstrSelCustNo = StrNull
                    mintSelCustRow = -1
                    mintSelCustCol = -1
                    Return
                End If

                ' A blank first cell clears the selection and throws, which also keeps the dialog
                ' open.
                If dgCusts.Rows(ht.RowIndex).Cells(0).Value = "" Then
                    mstrSelCustNo = StrNull
                    mintSelCustRow = -1
                    mintSelCustCol = -1
                    Throw New Exception("Invalid customer, double click on a valid customer to select it")
                End If

                ' Have to set it here in case it is changed on the cell edit or cell change events
                mstrSelCustNo = CStr(dgCusts.Rows(ht.RowIndex).Cells(0).Value)

                ' The value in the eighth cell is the one passed to the parent form as the
                ' customer number.
                mstrSelCustNo = CStr(dgCusts.Rows(ht.RowIndex).Cells(7).Value)

                mintSelCustRow = ht.RowIndex
                mintSelCustCol = ht.ColumnIndex

                ' Only the parent matching the order entry version is used, so the caller must
                ' have set that field before the user double-clicks.
                If ObjSettings.BlnOrdEntryV2 Then
                    frmParent2.LoadCustomerDetails(mstrSelCustNo)
                Else
                    frmParent.LoadCustomerDetails(mstrSelCustNo)
                End If
            End If

            ' Sits outside the left-button check, so a double-click with another button closes the
            ' dialog without selecting a customer.
            Call PerformExit()

        Catch ex As Exception
            mstrError = ex.Message
            Call StrMessage(mstrError, 1)
        End Try
    End Sub

    Private Sub DgCustomers_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgCusts.CellContentClick

    End Sub
    Private Sub BtnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Try
            Call PerformExit()

        Catch ex As Exception
            mstrError = ex.Message
            Call StrMessage(mstrError, 1)
        End Try
    End Sub

    Private Sub PerformExit()
        Try
            ' Close ends ShowDialog in Dialog_Load and raises FormClosed, which detaches the
            ' display-settings handler. Dispose then releases the form.
            Me.Close()
            Me.Dispose()

        Catch ex As Exception
            mstrError = ex.Message
        End Try
    End Sub

#Region "Help"
    Private Sub BtnHelp_Click(sender As Object, e As EventArgs) Handles btnHelp.Click
        Try
            Dim strPdfFile As String = ObjSettings.StrInstallPath & "DEPHelp\DEPCustSearch.pdf"    'Backup only
            ' Tries first the help file found by replacing "Start.pdf" in the support path. If
            ' starting it fails, the install path copy is opened if it exists; otherwise the user
            ' sees "Help file has not been installed." in the label.
            Dim strNewFile As String = gstrSupportPath.Replace("Start.pdf", "ZALVERIA-CustSearch.pdf")


            Try
                System.Diagnostics.Process.Start(strNewFile)
            Catch ex As Exception
                mstrError = ex.Message

                If System.IO.File.Exists(strPdfFile) Then
                    System.Diagnostics.Process.Start(strPdfFile)
                Else
                    Throw New Exception("Help file has not been installed.")
                End If
            End Try
        Catch ex As Exception
            Me.Cursor = Cursors.Arrow
            mstrError = ex.Message
            Call StrMessage(mstrError, 1)
        End Try
    End Sub

    Private Sub BtnHelp_MouseHover(sender As Object, e As EventArgs) Handles btnHelp.MouseHover
        Try
            Call StrMessage("Click to display help in PDF format.  Adobe reader will be needed to view the help file.")
        Catch ex As Exception
            Call StrMessage("")
        End Try
    End Sub

    Private Sub BtnHelp_MouseLeave(sender As Object, e As EventArgs) Handles btnHelp.MouseLeave
        Try
            lblMessage.Text = ""
        Catch ex As Exception
            Call StrMessage("")
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Any pintColor above 0 marks an error: the text gets an "Error : " prefix and the label turns
    ''' red. An empty error message leaves the old text in place but still colours it red, while an
    ''' empty normal message clears the label.
    ''' </summary>
    Private Sub StrMessage(pstrMessage As String, Optional pintColor As Integer = 0)
        Dim colBlack As Color = Color.Black

        If pintColor > 0 Then
            If pstrMessage.Trim.Length > 0 Then
                lblMessage.Text = "Error : " & pstrMessage
            End If
        Else
            If pstrMessage.Trim.Length > 0 Then
                lblMessage.Text = pstrMessage
            Else
                lblMessage.Text = ""
            End If
        End If
        lblMessage.ForeColor = If(pintColor > 0, Color.Red, colBlack)
    End Sub

    ''' <summary>
    ''' Shows the text both in the label and in a message box titled with the application name. An
    ''' empty message does nothing, and the label colour is never changed here.
    ''' </summary>
    Private Sub StrMessageBox(pstrMessage As String, Optional pintColor As Integer = 0)

        If pstrMessage.Trim.Length <> 0 Then
            If pintColor > 0 Then
                lblMessage.Text = "Error : " & pstrMessage
                MsgBox(pstrMessage, MsgBoxStyle.Information, gstrAppName & " - Error")
            Else
                lblMessage.Text = pstrMessage
                MsgBox(pstrMessage, MsgBoxStyle.Information, gstrAppName & " - Message")
            End If
        End If
    End Sub

    Private Sub InitTabletEvents()
        Try
            Call StrMessage("Initializing Tablet Functions...")

            ' Subscribes to a static system event only when screen rotation is enabled. The
            ' handler is detached in ReleaseTabletEvents.
            If ObjSettings.BlnScreenRotate Then AddHandler Microsoft.Win32.SystemEvents.DisplaySettingsChanged, AddressOf DetectScreenRotation

        Catch ex As Exception
            mstrError = ex.Message
            Call StrMessageBox(mstrError, 1)
        End Try

    End Sub
    Private Sub DetectScreenRotation(sender As Object, e As EventArgs)
        Try
            ' Only reports the new orientation in the label. No layout is changed here.
            Call StrMessage("Screen Rotation Detected: " & gobjSettings.Orientation())

            Dim objScreenBounds As Drawing.Rectangle = Windows.Forms.Screen.GetBounds(Windows.Forms.Screen.PrimaryScreen.Bounds)

        Catch ex As Exception
            mstrError = ex.Message
            Call StrMessageBox(mstrError, 1)
        End Try

    End Sub

    ''' <summary>
    ''' Runs on every close. Removing a handler that was never added has no effect, so this is
    ''' harmless when rotation is disabled.
    ''' </summary>
    Private Sub ReleaseTabletEvents(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        RemoveHandler Microsoft.Win32.SystemEvents.DisplaySettingsChanged, AddressOf DetectScreenRotation
    End Sub

    ''' <summary>
    ''' Because a handler exists, the grid does not show its default error dialog for cell value
    ''' errors; they are ignored.
    ''' </summary>
    Private Sub DgCusts_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles dgCusts.DataError

    End Sub
End Class
