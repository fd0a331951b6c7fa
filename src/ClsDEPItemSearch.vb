''' <summary>
''' Builds a DataTable of items from a filter and sort chosen by the caller. Reading the default
''' property stores its arguments, then LoadDataTable runs FilterItems, which has
''' ObjSettings.ObjItems load rows with them, and then RefreshDT, which takes over the loaded table.
''' A failing step leaves its message in mstrError, and the property throws that message as an
''' exception.
''' </summary>
Public Class ClsDEPItemSearch
    Private mstrError As String
    Private mdtHistory As DataTable
    Private mstrFilterBy As String = ""
    Private mstrSortBy As String = ""
    Private mblnSortDesc As Boolean = False
    Sub New()
    End Sub
    ''' <summary>
    ''' When no table is held yet, Clear throws and the exception is swallowed, so calling CleanUp
    ''' twice does nothing harmful.
    ''' </summary>
    Public Sub CleanUp()
        Try
            mdtHistory.Clear()
            mdtHistory = Nothing
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Each read reloads the items, so the returned table always reflects the latest arguments;
    ''' e.g. ("", "Name", True) loads all rows sorted by Name DESC.
    ''' </summary>
    Default Public ReadOnly Property DtHistory(ByVal pstrFilterBy As String, ByVal pstrSortBy As String, ByVal pblnSortDesc As Boolean) As DataTable
        Get
            If mdtHistory Is Nothing Then
                mdtHistory = New DataTable
            End If
            mstrFilterBy = pstrFilterBy
            mstrSortBy = pstrSortBy
            mblnSortDesc = pblnSortDesc
            If LoadDataTable() = False Then Throw New Exception(mstrError)
            Return mdtHistory
        End Get
    End Property
    Private Function LoadDataTable() As Boolean
        Try
            If FilterItems() = False Then
                Throw New Exception("Can't filter items")
            End If
            If RefreshDT() = False Then Throw New Exception("Can't display items")
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

    Private Function FilterItems() As Boolean
        Try
            Dim strFilter As String = ""
            Dim blnAutoFilterDate As Boolean = ObjSettings.StrHostCALRODORFolder.IndexOf("WelvaZo") > -1

            'user's choice
            If mstrFilterBy.Trim.Length > 0 Then
                If strFilter.Trim.Length > 0 Then
                    strFilter += " AND " & mstrFilterBy
                Else
                    strFilter += mstrFilterBy
                End If
            End If

            ' The sort field is reset on every property read, so DESC is appended once per load;
            ' e.g. "Name" becomes "Name DESC ".
            If mblnSortDesc = True Then
                mstrSortBy += " DESC "
            End If
            If ObjSettings.ObjItems.LoadItems(strFilter, mstrSortBy) = False Then Throw New Exception(ObjSettings.ObjItems.StrError)

            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function
    Private Function RefreshDT() As Boolean
        Try
            ' An empty result becomes a new DataTable with no columns, while a non-empty result is
            ' the same object ObjItems holds.
            If ObjSettings.ObjItems.Dt.Rows.Count = 0 Then
                mdtHistory = New DataTable
            Else
                mdtHistory = ObjSettings.ObjItems.Dt
            End If
            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function
End Class
