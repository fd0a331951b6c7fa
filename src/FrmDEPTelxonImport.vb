Imports System.IO

Public Class FrmDEPTelxonImport
    Private mstrError As String = ""
    ''' <summary>
    ''' Val yields 0 for text that does not start with a number, and Load treats port 0 as invalid
    ''' and opens nothing.
    ''' </summary>
    Private mlngCommPort As Long = Val(ObjSettings.StrColDevPort)
    Private mclsTelxon As New ClsTelxon
    Private mstrTelxonData As String = ""
    ''' <summary>
    ''' Counts port openings in this form; ReceiveDataTelxon increments it and copies it into each
    ''' new ClsTelxon's IntVersion.
    ''' </summary>
    Private mintVersion As Integer = 0

    ''' <summary>
    ''' Each flag/buffer pair below belongs to one field of the incoming order text. Every marker
    ''' clears all flags before setting its own, so at most one flag is true at a time. Buffers are
    ''' not cleared between ProcessOrders calls, so a segment that omits a field reuses the value
    ''' left by an earlier segment.
    ''' </summary>
    Private mblnVersion As Boolean = False
    Private mstrVerison As String = ""

    Private mblnSalesrep As Boolean = False
    Private mstrSalesrep As String = ""

    Private mblnCustomer As Boolean = False
    Private mstrCustomer As String = ""

    Private mblnRoute As Boolean = False
    Private mstrRoute As String = ""

    ''' <summary>
    ''' mblnOrdMsg also puts the parser into message mode, in which marker letters are kept as
    ''' message text until an &amp; arrives.
    ''' </summary>
    Private mblnOrdMsg As Boolean = False
    Private mstrOrdMsg As String = ""

    Private mblnItem As Boolean = False
    Private mstrItem As String = ""

    Private mblnQty As Boolean = False
    Private mstrQty As String = ""

    ''' <summary>
    ''' Holds the name built by the most recent SaveOrder call; each order overwrites it.
    ''' </summary>
    Private mstrNewFileName As String = ""

    Private Sub FrmDEPTelxonImport_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Dim objControls As New ClsSELTAVOControls(Me)
            InitTabletEvents()
        Catch ex As Exception
            mstrError = ex.Message
            StrMessage(mstrError, 1)
        End Try
        Try
            If mlngCommPort = 0 Then
                mstrError = "Not a valid port, check your collection device settings from the maintenance menu"
                Throw New Exception(mstrError)
            End If

            If mclsTelxon IsNot Nothing Then mclsTelxon = Nothing
            mclsTelxon = New ClsTelxon
            mclsTelxon.IntVersion += 1

            ' The port is opened as soon as the form loads, after the port number has passed the
            ' check above.
            ReceiveDataTelxon()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub ReceiveDataTelxon()
        Try
            ' Both paths restore the arrow cursor; an exception from OpenCom leaves the timer off
            ' and the button text unchanged.
            Cursor = Cursors.WaitCursor
            lbxCommMessages.Items.Clear()
            mstrTelxonData = ""

            If mclsTelxon IsNot Nothing Then mclsTelxon = Nothing
            mclsTelxon = New ClsTelxon

            mintVersion += 1
            mclsTelxon.IntVersion = mintVersion

            Dim strMessage As String = ""

            ' strMessage goes into OpenCom, and the text it holds afterwards is parsed as device
            ' output, which may add orders to the grids.
            mclsTelxon.OpenCom(mlngCommPort, strMessage)
            ProcessTelxonMessage(strMessage)
            Timer1.Enabled = True
            BtnOpenClose.Text = "Close"
            Cursor = Cursors.Arrow
        Catch ex As Exception
            Cursor = Cursors.Arrow
            mstrError = ex.Message
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub ClearDataTelxon()
        Try
            Dim strMessage As String = ""
            Timer1.Enabled = False
            ' Text left in strMessage by CloseCom is listed and parsed like device output. The
            ' order grids are not cleared, so orders already parsed remain for OK.
            mclsTelxon.CloseCom(strMessage)
            ProcessTelxonMessage(strMessage)
            BtnOpenClose.Text = "Open"
            mstrTelxonData = ""
        Catch ex As Exception
            mstrError = ex.Message
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
    End Sub
    Private Sub ProcessTelxonMessage(ByVal pstrMessage As String)
        Try
            ' Device text is split on ^. A segment holding both # and ! contributes the text from
            ' its first # up to, not including, its first !; for example "ab#S12!cd" yields
            ' "#S12". Any other segment is listed unchanged.
            Dim astr() As String = pstrMessage.Split("^"c)
            Dim strLine As String = ""
            Dim intHashIndex As Integer = -1
            Dim intExclaimationIndex As Integer = -1

            For i As Int16 = 0 To astr.Count - 1
                strLine = astr(i)
                intHashIndex = strLine.IndexOf("#")
                intExclaimationIndex = strLine.IndexOf("!")

                If intHashIndex >= 0 And intExclaimationIndex >= 0 Then
                    lbxCommMessages.Items.Add("")
                    ' If ! comes before #, the length is negative, Substring throws, and the catch
                    ' shows the message and skips the remaining segments.
                    lbxCommMessages.Items.Add(strLine.Substring(intHashIndex, intExclaimationIndex - intHashIndex))
                    ' Each cut segment is listed after a blank entry and parsed.
                    ProcessOrders(strLine.Substring(intHashIndex, intExclaimationIndex - intHashIndex))
                Else
                    lbxCommMessages.Items.Add(strLine)
                End If
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub ProcessOrders(ByVal pstrLine As String)
        Try
            'Order Header and Detail; the orders of earlier segments stay in the tables
            Dim dtOrdHdr As DataTable = TryCast(dgOrdHdr.DataSource, DataTable)
            Dim dtOrdLines As DataTable = TryCast(dgOrdLines.DataSource, DataTable)
            ' Both tables are built only on the first call, when the header grid has no DataTable;
            ' the lines table is bound at the end of this method. Columns are added without a
            ' type, so every value is stored as a string.
            If dtOrdHdr Is Nothing Then
                dtOrdHdr = New DataTable
                dtOrdHdr.Columns.Add("Index")
                dtOrdHdr.Columns.Add("Salesrep")
                dtOrdHdr.Columns.Add("Customer")
                dtOrdHdr.Columns.Add("Route")
                dtOrdHdr.Columns.Add("Message")
                dgOrdHdr.DataSource = dtOrdHdr

                dtOrdLines = New DataTable
                dtOrdLines.Columns.Add("Index")
                dtOrdLines.Columns.Add("LineIndex")
                dtOrdLines.Columns.Add("Item")
                dtOrdLines.Columns.Add("Quantity")
            End If

            ' Every row created in this call shares this order index, one more than the current
            ' header count: with two headers loaded, the next order gets 3. The line counter
            ' restarts at 1 on each call.
            Dim intIndex As Integer = dtOrdHdr.Rows.Count + 1
            Dim intIndexLine As Integer = 1

            Dim charArray() As Char = pstrLine.ToCharArray
            Dim blnmoveOn As Boolean = True

            For i As Int32 = 0 To charArray.Count - 1
                Select Case charArray(i)
                    ' # and ! only end the field being collected; the buffers keep their text.
                    Case "#"c
                        SetAllToFalse()
                        Continue For

                    Case "!"c
                        'down from here is the start of the next order if any. 
                        SetAllToFalse()
                        Continue For

                    ' & closes a field. After a message it writes the header row from the buffered
                    ' salesrep, customer, route and message; after a quantity it writes a line row
                    ' from the buffered item and quantity and advances the line number. After any
                    ' other field it only clears the flags.
                    Case "&"c
                        If mblnOrdMsg = True Then
                            Dim dr As DataRow = dtOrdHdr.NewRow
                            dr("Index") = intIndex
                            dr("Salesrep") = mstrSalesrep
                            dr("Customer") = mstrCustomer
                            dr("Route") = mstrRoute
                            dr("Message") = mstrOrdMsg
                            dtOrdHdr.Rows.Add(dr)
                            blnmoveOn = False
                        ElseIf mblnQty = True Then
                            Dim dr As DataRow = dtOrdLines.NewRow
                            dr("Index") = intIndex
                            dr("LineIndex") = intIndexLine
                            dr("Item") = mstrItem
                            dr("Quantity") = mstrQty
                            dtOrdLines.Rows.Add(dr)
                            intIndexLine += 1
                        End If
                        SetAllToFalse()
                        Continue For

                    Case "V"c
                        If mblnOrdMsg = False Then
                            SetAllToFalse()
                            mstrVerison = ""
                            mblnVersion = True
                            Continue For
                        End If

                    Case "S"c
                        If mblnOrdMsg = False Then
                            SetAllToFalse()
                            mstrSalesrep = ""
                            mblnSalesrep = True
                            Continue For
                        End If

                    Case "R"c
                        If mblnOrdMsg = False Then
                            SetAllToFalse()
                            mstrRoute = ""
                            mblnRoute = True
                            Continue For
                        End If

                    Case "C"c
                        If mblnOrdMsg = False Then
                            SetAllToFalse()
                            mstrCustomer = ""
                            mblnCustomer = True
                            Continue For
                        End If

                    Case "M"c
                        If mblnOrdMsg = False Then
                            SetAllToFalse()
                            mstrOrdMsg = ""
                            mblnOrdMsg = True
                            Continue For
                        End If

                    Case "I"c
                        If mblnOrdMsg = False Then
                            If blnmoveOn = True Then
                                blnmoveOn = False
                                Dim dr As DataRow = dtOrdHdr.NewRow
                                dr("Index") = intIndex
                                dr("Salesrep") = mstrSalesrep
                                dr("Customer") = mstrCustomer
                                dr("Route") = mstrRoute
                                dr("Message") = mstrOrdMsg
                                dtOrdHdr.Rows.Add(dr)
                            End If

                            SetAllToFalse()
                            mstrItem = ""
                            mblnItem = True
                            Continue For
                        End If

                    Case "Q"c
                        If mblnOrdMsg = False Then
                            SetAllToFalse()
                            mstrQty = ""
                            mblnQty = True
                            Continue For
                        End If

                End Select

                ' A character not consumed as a marker is appended to the buffer whose flag is
                ' set; with no flag set, as after an & and before the next marker, it is dropped.
                If mblnVersion = True Then mstrVerison += charArray(i).ToString
                If mblnSalesrep = True Then mstrSalesrep += charArray(i).ToString
                If mblnRoute = True Then mstrRoute += charArray(i).ToString
                If mblnCustomer = True Then mstrCustomer += charArray(i).ToString
                If mblnOrdMsg = True Then mstrOrdMsg += charArray(i).ToString
                If mblnItem = True Then mstrItem += charArray(i).ToString
                If mblnQty = True Then mstrQty += charArray(i).ToString

            Next

            ' Rebinding after every segment refreshes both grids; on the first call this is the
            ' first binding of the lines table.
            dgOrdHdr.DataSource = dtOrdHdr
            dgOrdLines.DataSource = dtOrdLines

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Clears only the flags, leaving each buffer's text in place for later headers and lines.
    ''' </summary>
    Private Sub SetAllToFalse()
        Try
            mblnVersion = False
            mblnSalesrep = False
            mblnRoute = False
            mblnCustomer = False
            mblnOrdMsg = False
            mblnItem = False
            mblnQty = False
        Catch ex As Exception
        End Try
    End Sub

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        Try
            ' The port is closed only when ClsTelxon reports it open. An exception here or in the
            ' loop skips Close, so the form stays open and nothing is shown.
            If mclsTelxon.IsClosed(mstrError) = False Then
                mclsTelxon.CloseCom(mstrError)
            End If

            ' One file is written and one order saved per header row. An order that fails shows
            ' its error. mstrError is overwritten for each order, so after the loop it holds only
            ' the last order's result.
            For i As Integer = 0 To dgOrdHdr.Rows.Count - 1
                Dim dr As DataGridViewRow = dgOrdHdr.Rows(i)
                If Not SaveOrder(dr) Then MsgBox(mstrError)
            Next
            ' Called once, after every order in the loop has advanced
            ' ObjSettings.IntLastOrderNumber.
            ObjSettings.SaveDACordSettings()

            DialogResult = Windows.Forms.DialogResult.OK
            Close()
        Catch ex As Exception
        End Try
    End Sub
    Public Function SaveOrder(ByVal pdr As DataGridViewRow) As Boolean
        Try
            ' Each call advances the shared order counter, even when this order later fails.
            mstrNewFileName = CreateNewOrderFilename(pdr)

            Dim strPath As String = ObjSettings.StrLocalExportPath
            ' gstrPathSep joins path and name. An existing file with the same name is deleted
            ' first, so a repeated number replaces the older order file.
            Dim strFile As String = strPath & gstrPathSep & mstrNewFileName
            Dim strData As String = ""

            If Directory.Exists(strPath) = False Then
                Directory.CreateDirectory(strPath)
            End If

            If File.Exists(strFile) = True Then
                File.Delete(strFile)
            End If

            strData = CreateWarehouseRecord()
            strData += CreateHeaderRecord(pdr)
            ' Index is stored as text in the untyped column and converted to Integer here.
            Dim intIndex As Integer = pdr.Cells("Index").Value

            strData += CreateDetailRecord(intIndex, dgOrdLines)

            If strData.Length = 0 Then
                mstrError = "Order could not be created."
            Else
                ' The file is written before the database save, so a failure in
                ' ClsDEPOrder.SaveOrder leaves the file on disk while this method returns False.
                File.WriteAllText(strFile, strData)
                ' OK_Button_Click shows mstrError only when SaveOrder returns False, so this text
                ' is not displayed there.
                mstrError = "Order was saved but not sent."
            End If

            'save the order in the database too, with its own lines, as Passthrough saves its scans
            Dim objItems As New ClsDEPSelItems
            objItems.LoadItems()
            For Each drLine As DataGridViewRow In dgOrdLines.Rows
                ' Rows are matched on Index, so only this order's lines are added. Unlike
                ' CreateDetailRecord, this scan covers every row instead of stopping at a higher
                ' index.
                If drLine.Cells("Index").Value = intIndex Then objItems.AddNew(drLine.Cells("Item").Value, "0", drLine.Cells("Quantity").Value)
            Next
            Dim objOrder As New ClsDEPOrder With {.mstrCustNumber = pdr.Cells("Customer").Value,
                                                    .mstrSlsmnNo = pdr.Cells("Salesrep").Value,
                                                    .mstrRoute = pdr.Cells("Route").Value,
                                                    .mstrMessage = pdr.Cells("Message").Value
                                                    }
            ' A database failure is raised as an exception, so the catch below stores
            ' ClsDEPOrder's StrError in mstrError and returns False.
            If Not objOrder.SaveOrder(objItems) Then Throw New Exception(objOrder.StrError)
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Builds H, customer (6), next order number (6), "O", "999", "99999" and ".ORD", and advances
    ''' IntLastOrderNumber. Customer 345 with IntLastOrderNumber 41 gives
    ''' "H000345000042O99999999.ORD". Values longer than their width are kept whole, since PadLeft
    ''' never shortens.
    ''' </summary>
    Private Function CreateNewOrderFilename(ByVal pdr As DataGridViewRow) As String
        Dim strTemp As String = ""
        Dim strFile As String = ""

        Try
            strFile += "H"   'All Import Header file names start with an H

            'Field 2 6 N Customer #; right justified leading zero
            Try
                ' A read that throws, such as a cell value that cannot convert to String, falls
                ' back to the default customer from settings.
                strTemp = pdr.Cells("Customer").Value
            Catch ex As Exception
                strTemp = ObjSettings.StrCustNo
            End Try


            'Pad with zeros to 6 positions
            If strTemp.Trim.Length = 6 Then
                ' Only the trimmed length is tested, so surrounding spaces stay in the name.
                strFile += strTemp
            Else
                strTemp = strTemp.PadLeft(6)
                ' Replace turns every space into 0, including spaces inside the value: "3 45"
                ' becomes "003045".
                strTemp = strTemp.Replace(" ", "0")
                strFile += strTemp
            End If

            'Order Nbr.
            ObjSettings.IntLastOrderNumber += 1
            strTemp = CStr(ObjSettings.IntLastOrderNumber)

            'Pad with zeros to 6 positions
            If strTemp.Trim.Length = 6 Then
                strFile += strTemp
            Else
                strTemp = strTemp.PadLeft(6)
                strTemp = strTemp.Replace(" ", "0")
                strFile += strTemp
            End If

            'Field 4 1 A Order Type; always "O" 	
            strTemp = "O"
            If strTemp.Trim.Length = 1 Then
                strFile += strTemp
            Else
                strTemp = strTemp.Substring(0, 1)
                strFile += strTemp
            End If

            'Field 6 3 N Salesrep; zero-filled 	
            strTemp = "999"
            If strTemp.Trim.Length = 3 Then
                strFile += strTemp
            Else
                strTemp = strTemp.PadLeft(3)
                strTemp = strTemp.Replace(" ", "0")
                strFile += strTemp
            End If

            'Field 7 5 N Route (future use) 
            strTemp = "99999"
            If strTemp.Trim.Length = 5 Then
                strFile += strTemp
            Else
                strTemp = strTemp.PadLeft(5)
                strTemp = strTemp.Replace(" ", "0")
                strFile += strTemp
            End If

            'Add the file extension
            strFile += ".ORD"

            Return strFile
        Catch ex As Exception
            mstrError = ex.Message
            Return strFile
        End Try
    End Function
    Private Function CreateWarehouseRecord() As String
        Try
            'Field 1 1 A W; records all start with W
            'Field 2 9 A Warehouse/Dept#; no dashes but leading zeros if necessary
            'Default warehouse will be taken from the settings table.
            Return "W" & ObjSettings.StrDefaultWarehouse & vbCrLf
        Catch ex As Exception
            mstrError = ex.Message
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' On the normal path the record is 75 characters plus CrLf: H, salesrep 6, ship-to 2, customer
    ''' 6, 2 blanks, message 23, ship charge 6, route 6, 22 blanks and D. A salesrep, customer or
    ''' route longer than its width is kept whole and shifts the later fields.
    ''' </summary>
    Private Function CreateHeaderRecord(ByVal pdr As DataGridViewRow) As String
        Try
            Dim strTemp As String = ""
            Dim strHeader As String = "H"

            Try
                Try
                    strTemp = pdr.Cells("Salesrep").Value
                Catch ex As Exception
                    strTemp = ObjSettings.StrSlsmnNo
                End Try

                'Field 3 6 A Salesrep#; left justified; blank fill
                strTemp = strTemp.PadRight(6)
                strHeader += strTemp
            Catch ex As Exception
                strHeader += "      "
            End Try

            'Field 4 2 N Ship To#; right justified; zerofill; default to 00
            strHeader += "00"

            'Field 5 6 N Customer#; right justified; zero-filled
            Try
                Try
                    strTemp = pdr.Cells("Customer").Value

                Catch ex As Exception
                    strTemp = ObjSettings.StrCustNo
                End Try
                strTemp = strTemp.PadLeft(6)
                strTemp = strTemp.Replace(" ", "0")
                strHeader += strTemp
            Catch ex As Exception
                strHeader += "000000"
            End Try

            '2 A blank
            strHeader += "  "

            'Field 6 23 A Store order #
            Try
                Try
                    strTemp = pdr.Cells("Message").Value
                Catch ex As Exception
                    strTemp = ""
                End Try
                ' Message text is cut to 23 characters and then blank-filled, so on a successful
                ' read this field takes exactly 23 positions.
                If strTemp.Length > 23 Then strTemp = strTemp.Substring(0, 23)
                strTemp = strTemp.PadRight(23)
                strHeader += strTemp
            Catch ex As Exception
                strHeader += "                      "
            End Try

            'Field 7 6 A Ship Chrg; blank
            Try
                strTemp = "  "
                strTemp = strTemp.PadRight(6)
                strHeader += strTemp
            Catch ex As Exception
                strHeader += "  "
            End Try

            'Field 8 6 A Route
            Try
                ' Route has no fallback to settings; a failing read writes six blanks.
                strTemp = pdr.Cells("Route").Value
                strTemp = strTemp.PadRight(6)
                strHeader += strTemp
            Catch ex As Exception
                strHeader += "      "
            End Try

            '22 A blank
            Try
                strTemp = " "
                strTemp = strTemp.PadRight(22)
                strHeader += strTemp
            Catch ex As Exception
                strHeader += "                      "
            End Try

            'Field 10 1 A D; end with D to route the order - Do not put the last R so that 
            'it may be posted automatically
            strHeader += "D"
            strHeader += vbCrLf

            Return strHeader
        Catch ex As Exception
            mstrError = ex.Message
            Return ""
        End Try
    End Function

    Private Function CreateDetailRecord(ByVal pintIndex As Integer, ByVal pdg As DataGridView) As String
        Try
            Dim strTemp As String = ""

            Dim strDetail As String = ""

            For i As Integer = 0 To pdg.Rows.Count - 1
                ' The scan stops at the first row with a higher Index, relying on ProcessOrders
                ' appending lines in rising order index; the string cell values are compared
                ' numerically with the Integer.
                If pdg.Rows(i).Cells("Index").Value > pintIndex Then
                    Exit For
                ElseIf pdg.Rows(i).Cells("Index").Value = pintIndex Then
                    strDetail += "I"

                    strTemp = pdg.Rows(i).Cells("Item").Value

                    'Field 3 13 A Item/SKU; left justified; blank fill;
                    'if less than 6 digits zero-fill on the left end
                    If strTemp.Trim.Length > 13 Then
                        strDetail += strTemp.Trim.Substring(0, 13)
                    ElseIf strTemp.Trim.Length < 6 Then
                        strDetail += strTemp.PadLeft(6, "0"c)
                        strDetail += "       "
                    Else
                        strDetail += strTemp.PadRight(13, " "c)
                    End If

                    strTemp = pdg.Rows(i).Cells("Quantity").Value

                    'Field 4 4 N Quantity; right justified; zerofilled
                    If strTemp.Length = 4 Then
                        strDetail += strTemp
                    Else
                        strDetail += strTemp.PadLeft(4, "0"c)
                    End If

                    'Field 5 1 A blank
                    strDetail += " "


                    'Price
                    strDetail += "00"

                    strDetail += "00000"

                    'Extended Price
                    strDetail += " "
                    'Tax
                    strDetail += " "

                    strDetail += vbCrLf
                End If
            Next

            Return strDetail
        Catch ex As Exception
            mstrError = ex.Message
            Return ""
        End Try
    End Function


    ''' <summary>
    ''' Closes the port when it is open and writes no files or database orders.
    ''' </summary>
    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        Try
            If mclsTelxon.IsClosed(mstrError) = False Then
                mclsTelxon.CloseCom(mstrError)
            End If

            DialogResult = Windows.Forms.DialogResult.Cancel
            Close()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' IsClosed decides which path runs. ReceiveDataTelxon catches its own errors, so the following
    ''' line sets the text to Close whether or not the port opened.
    ''' </summary>
    Private Sub BtnOpenClose_Click(sender As Object, e As EventArgs) Handles BtnOpenClose.Click
        Try
            If mclsTelxon.IsClosed(mstrError) = True Then
                ReceiveDataTelxon()
                BtnOpenClose.Text = "Close"
            Else
                ClearDataTelxon()
                BtnOpenClose.Text = "Open"
            End If

        Catch ex As Exception
        End Try
    End Sub
    Private Sub BtnHelp_Click(sender As Object, e As EventArgs) Handles btnHelp.Click
        Try
            ' StrInstallPath is joined with no separator added, so it must already end in one.
            Dim strPath As String = ObjSettings.StrInstallPath & "DEPHelp\DEPTelxonImport.pdf"
            If (File.Exists(strPath)) Then
                Process.Start(strPath)
            Else
                ' The missing-file message is only stored in mstrError; nothing is displayed.
                Throw New Exception("Help file has not been installed.")
            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Arrow
            mstrError = ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' A positive pintColor adds the "Error : " prefix and turns the label red. Blank text leaves
    ''' the label text unchanged, but the color is still set.
    ''' </summary>
    Private Sub StrMessage(ByVal pstrMessage As String, Optional ByVal pintColor As Integer = 0)
        Dim colorBlack As Color = Color.Black

        If pintColor > 0 Then
            If (pstrMessage.Trim.Length > 0) Then
                lblMessage.Text = "Error : " & pstrMessage
            End If
        Else
            If pstrMessage.Trim.Length > 0 Then
                lblMessage.Text = pstrMessage
            End If
        End If
        lblMessage.ForeColor = If(pintColor > 0, Color.Red, colorBlack)
    End Sub
    ''' <summary>
    ''' Blank text returns before touching the label or showing a box. Both branches use the
    ''' information icon and differ only in prefix and title.
    ''' </summary>
    Private Sub StrMessageBox(ByVal pstrMessage As String, Optional ByVal pintColor As Integer = 0)

        If pstrMessage.Trim.Length = 0 Then
            Exit Sub
        End If

        If pintColor > 0 Then
            lblMessage.Text = "Error : " & pstrMessage
            MsgBox(pstrMessage, vbInformation, gstrAppName & " - Error")
        Else
            lblMessage.Text = pstrMessage
            MsgBox(pstrMessage, vbInformation, gstrAppName & " - Message")
        End If
    End Sub

    Private Sub InitTabletEvents()
        Try
            StrMessage("Initializing Tablet Functions...")
            ' The display-change handler is attached only when screen rotation is enabled in
            ' settings; the status text is shown either way.
            If ObjSettings.BlnScreenRotate = False Then Exit Sub
            AddHandler Microsoft.Win32.SystemEvents.DisplaySettingsChanged, AddressOf DetectScreenRotation
        Catch ex As Exception
            mstrError = ex.Message
            StrMessageBox(mstrError, 1)
        End Try
    End Sub
    'Handles screen flipping. User has to call InitTabletEvents event, and enable screen roation in the settings table to use this event
    Private Sub DetectScreenRotation(sender As Object, e As EventArgs)
        Try
            ' Runs on SystemEvents.DisplaySettingsChanged and reports the new orientation in the
            ' status label; an error goes to a message box and to the label in red.
            StrMessage("Screen Rotation Detected: " & gobjSettings.Orientation(), 0)
            Dim scrnSize As Rectangle = Screen.GetBounds(Screen.PrimaryScreen.Bounds)
        Catch ex As Exception
            mstrError = ex.Message
            StrMessageBox(mstrError, 1)
        End Try
    End Sub

End Class
