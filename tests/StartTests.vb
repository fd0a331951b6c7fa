' Opens the main window under a DialogWatcher and checks what startup leaves: the database file
' and its objects, an orders grid bound to a DataTable, no modal dialog and no error note.
Imports System.Data.SQLite

Public Class StartTests
    <Fact>
    Public Sub MainWindowOpensWithItsDatabaseAndOrdersGrid()
        Using w As New DialogWatcher()
            Dim frm As New frmDEPmain()
            frm.Show()
            Application.DoEvents()
            Assert.True(File.Exists(ObjSettings.StrDBPathFile), ObjSettings.StrDBPathFile)
            Using cnn As New SQLiteConnection(ObjSettings.ObjDatabase.StrConn)
                cnn.Open()
                Dim cmd = cnn.CreateCommand()
                cmd.CommandText = "select count(*) from sqlite_master where name in ('ORDERS','ORDERLINES','ITEMS','CUSTS','FILES','COGrid','SOLinesGrid')"
                ' Names in sqlite_master are unique, so a count of 7 means every listed object
                ' exists.
                Assert.Equal(7L, CLng(cmd.ExecuteScalar()))
            End Using
            Assert.IsType(Of DataTable)(frm.dgOrders.DataSource)
            Assert.Empty(w.Seen)
            Assert.DoesNotContain("Error", frm.rtbNotes.Text)
            frm.Close()
        End Using
    End Sub
End Class
