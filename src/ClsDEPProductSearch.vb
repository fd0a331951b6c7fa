' Builds a row filter and sort order from up to three search conditions, asks the shared
' ObjSettings.ObjItems object to load matching items, and hands its DataTable back to the caller.
' Reading DtHistory stores its arguments in fields, then LoadDataTable runs FilterItems and
' RefreshDT in that order. Those fields are the only channel between the property and the filter
' builder. Any failure becomes an exception thrown from the getter. It carries LoadDataTable's
' generic text, such as "Can't filter items", because LoadDataTable overwrites the more specific
' message that FilterItems or RefreshDT recorded.
Imports System.Data.SQLite


Public Class ClsDEPProductSearch

    Private mstrError As String
    ''' <summary>
    ''' Holds either a fresh empty table or the very table object held in ObjItems.Dt, depending on
    ''' what RefreshDT found.
    ''' </summary>
    Private mdtHistory As DataTable
    Private mintFilterBy As Integer = 0
    Private mstrFilterBy As String = ""
    Private mintFilterBy2 As Integer = 0
    Private mstrFilterBy2 As String = ""
    Private mstrFilterBy3 As String = ""
    Private mstrSortBy As String = ""
    Private mblnSortDesc As Boolean = False

    Public Sub New()
        'Nothing needed here for now...
    End Sub

    Public Sub CleanUp()
        Try
            ' When mdtHistory is the table shared with ObjItems.Dt, Clear empties that table's
            ' rows as well. If no search has run, mdtHistory is Nothing and the resulting
            ' exception is swallowed.
            mdtHistory.Clear()
            mdtHistory = Nothing
        Catch ex As Exception
            'Nothing needed here...
        End Try
    End Sub

    Public ReadOnly Property DtHistory(pintFilterBy As Integer, pstrFilterBy As String, pintFilterBy2 As Integer, pstrFilterBy2 As String, pstrSortBy As String, pblnSortDesc As Boolean, pstrFilterBy3 As String) As DataTable
        Get
            If mdtHistory Is Nothing Then mdtHistory = New DataTable
            mintFilterBy = pintFilterBy
            mstrFilterBy = pstrFilterBy
            mintFilterBy2 = pintFilterBy2
            mstrFilterBy2 = pstrFilterBy2
            mstrFilterBy3 = pstrFilterBy3
            ' Every read overwrites the sort field. This matters because FilterItems appends "
            ' DESC " to it, and without this reset the suffix would pile up on repeated searches.
            mstrSortBy = pstrSortBy
            mblnSortDesc = pblnSortDesc
            If LoadDataTable() = False Then Throw New Exception(mstrError)
            Return mdtHistory
        End Get
    End Property

    Private Function LoadDataTable() As Boolean
        Try
            'Make filter string and 
            If Not FilterItems() Then Throw New Exception("Can't filter items")
            If Not RefreshDT() Then Throw New Exception("Can't display items")
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

    Private Function FilterItems() As Boolean
        Try
            Dim strTmp As String = ""
            Dim strFilterString As String = ""
            Dim blnPCAmount As Boolean = False

            ' With this folder prefix the filter compares numbers (Val of the text, no quotes).
            ' Otherwise it compares quoted text. StartsWith here is case-sensitive.
            If ObjSettings.StrHostCALRODORFolder.StartsWith("\WelvaZo") Then blnPCAmount = True


            'First FilterBy
            strTmp = mstrFilterBy.Trim.Split(":")(0)
            ' Only the text before the first colon is used, trimmed and upper-cased. Example: code
            ' 1 with " 105: Dairy" gives CatNum = '105', or CatNum = 105 in the numeric branch. In
            ' that branch "12AB" becomes 12, and text with no leading digits becomes 0. Codes 1 to
            ' 5 choose CatNum, SCNum, PCNum, PHNum or Brand, and an empty value part adds nothing.
            Select Case mintFilterBy
                Case 1
                    If strTmp.Length > 0 Then
                        strTmp = strTmp.ToUpper
                        If strFilterString.Trim.Length > 0 Then strFilterString += " AND "
                        If blnPCAmount Then
                            strFilterString += "CatNum = " & Val(strTmp) & " "
                        Else
                            ' Single quotes are doubled, so O'NEIL becomes O''NEIL and stays one
                            ' quoted literal.
                            strFilterString += "CatNum = '" & strTmp.Replace("'", "''") & "' "
                        End If
                    End If
                Case 2
                    If strTmp.Length > 0 Then
                        strTmp = strTmp.ToUpper
                        If strFilterString.Trim.Length > 0 Then strFilterString += " AND "
                        If blnPCAmount Then
                            strFilterString += "SCNum = " & Val(strTmp) & " "
                        Else
                            strFilterString += "SCNum = '" & strTmp.Replace("'", "''") & "' "
                        End If
                    End If
                Case 3
                    If strTmp.Length > 0 Then
                        strTmp = strTmp.ToUpper
                        If strFilterString.Trim.Length > 0 Then strFilterString += " AND "
                        If blnPCAmount Then
                            strFilterString += "PCNum = " & Val(strTmp) & " "
                        Else
                            strFilterString += "PCNum = '" & strTmp.Replace("'", "''") & "' "
                        End If
                    End If
                Case 4
                    If strTmp.Length > 0 Then
                        strTmp = strTmp.ToUpper
                        If strFilterString.Trim.Length > 0 Then strFilterString += " AND "
                        If blnPCAmount Then
                            strFilterString += "PHNum = " & Val(strTmp) & " "
                        Else
                            strFilterString += "PHNum = '" & strTmp.Replace("'", "''") & "' "
                        End If
                    End If
                Case 5
                    If strTmp.Length > 0 Then
                        strTmp = strTmp.ToUpper
                        If strFilterString.Trim.Length > 0 Then strFilterString += " AND "
                        If blnPCAmount Then
                            strFilterString += "Brand = " & Val(strTmp) & " "
                        Else
                            strFilterString += "Brand = '" & strTmp.Replace("'", "''") & "' "
                        End If
                    End If
                Case Else
                    ' Any other code leaves out the first condition. The string is still empty at
                    ' this point, so this only confirms that.
                    strFilterString = ""
            End Select

            'Then FilterBy2
            strTmp = mstrFilterBy2.Trim.Split(":")(0)
            ' Uses the same code-to-column mapping as the first filter. The second condition is
            ' preceded by AND only when the first produced one. An unknown code adds nothing here,
            ' since there is no Case Else.
            Select Case mintFilterBy2
                Case 1
                    If strTmp.Length > 0 Then
                        strTmp = strTmp.ToUpper
                        If strFilterString.Trim.Length > 0 Then strFilterString += " AND "
                        If blnPCAmount Then
                            strFilterString += "CatNum = " & Val(strTmp) & " "
                        Else
                            strFilterString += "CatNum = '" & strTmp.Replace("'", "''") & "' "
                        End If
                    End If
                Case 2
                    If strTmp.Length > 0 Then
                        strTmp = strTmp.ToUpper
                        If strFilterString.Trim.Length > 0 Then strFilterString += " AND "
                        If blnPCAmount Then
                            strFilterString += "SCNum = " & Val(strTmp) & " "
                        Else
                            strFilterString += "SCNum = '" & strTmp.Replace("'", "''") & "' "
                        End If
                    End If
                Case 3
                    If strTmp.Length > 0 Then
                        strTmp = strTmp.ToUpper
                        If strFilterString.Trim.Length > 0 Then strFilterString += " AND "
                        If blnPCAmount Then
                            strFilterString += "PCNum = " & Val(strTmp) & " "
                        Else
                            strFilterString += "PCNum = '" & strTmp.Replace("'", "''") & "' "
                        End If
                    End If
                Case 4
                    If strTmp.Length > 0 Then
                        strTmp = strTmp.ToUpper
                        If strFilterString.Trim.Length > 0 Then strFilterString += " AND "
                        If blnPCAmount Then
                            strFilterString += "PHNum = " & Val(strTmp) & " "
                        Else
                            strFilterString += "PHNum = '" & strTmp.Replace("'", "''") & "' "
                        End If
                    End If
                Case 5
                    If strTmp.Length > 0 Then
                        strTmp = strTmp.ToUpper
                        If strFilterString.Trim.Length > 0 Then strFilterString += " AND "
                        If blnPCAmount Then
                            strFilterString += "Brand = " & Val(strTmp) & " "
                        Else
                            strFilterString += "Brand = '" & strTmp.Replace("'", "''") & "' "
                        End If
                    End If
            End Select

            'Then FilterBy3, which is set by the special products checkbox in frmProductSearch
            If mstrFilterBy3.Trim.Length > 0 Then
                ' This raw fragment is joined with AND when the first or second filter produced a
                ' condition; otherwise it is used on its own.
                If strFilterString.Trim.Length > 0 Then strFilterString += " AND "
                ' The fragment is appended verbatim, with no trimming, quoting or escaping, so it
                ' must already be valid filter syntax.
                strFilterString += mstrFilterBy3
            End If

            'Then SortBy
            If mblnSortDesc Then mstrSortBy += " DESC "

            'Then load the items then the dataset
            If Not ObjSettings.ObjItems.LoadItemsSave(strFilterString, mstrSortBy) Then
                ' A False from LoadItemsSave surfaces its StrError here. The filter passed may be
                ' empty when no condition applied. With an empty sort field and descending
                ' requested, the sort text is just " DESC ".
                Throw New Exception(ObjSettings.ObjItems.StrError)
            End If

            'Done
            Return True

        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

    Private Function RefreshDT() As Boolean
        Try
            ' An empty result yields a new table with no columns instead of the items table, so
            ' the caller gets neither rows nor a schema.
            If ObjSettings.ObjItems.Dt.Rows.Count = 0 Then
                mdtHistory = New DataTable
            Else
                ' This shares the items object's table rather than copying it. Changes to that
                ' table object through either reference, including CleanUp's Clear, are therefore
                ' seen by both.
                mdtHistory = ObjSettings.ObjItems.Dt
            End If
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

End Class
