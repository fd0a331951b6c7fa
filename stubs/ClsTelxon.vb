Imports System.IO

' Stand-in for the Telxon hand-held unit on a serial port (ClsTelxon), which cannot be had here. What
' the unit sends when its port is opened is the text of the file named in the collection device
' settings, Scanned Barcodes File (StrPathFileLoadCS3070, "CS3070PathFile"): "^"-separated
' segments, orders as "#...!" (see FrmDEPTelxonImport.ProcessOrders). No file means no unit at the
' port. Closing the port after the unit has sent its data clears the unit (empties the file).
Public Class ClsTelxon
    Private mblnOpen As Boolean = False
    Private mlngPort As Long = 0

    Public Property IntVersion As Integer

    Public Function OpenCom(ByVal plngPort As Long, ByRef pstrMessage As String) As Boolean
        Try
            mlngPort = plngPort
            If Not File.Exists(ObjSettings.StrPathFileLoadCS3070) Then
                pstrMessage = "No unit found at port " & plngPort & "."
                Return False
            End If
            pstrMessage = File.ReadAllText(ObjSettings.StrPathFileLoadCS3070)
            mblnOpen = True
            Return True
        Catch ex As Exception
            pstrMessage = ex.Message
            Return False
        End Try
    End Function

    Public Function CloseCom(ByRef pstrMessage As String) As Boolean
        Try
            If mblnOpen Then File.WriteAllText(ObjSettings.StrPathFileLoadCS3070, "")
            mblnOpen = False
            pstrMessage = "Port " & mlngPort & " closed."
            Return True
        Catch ex As Exception
            pstrMessage = ex.Message
            Return False
        End Try
    End Function

    Public Function IsClosed(ByRef pstrError As String) As Boolean
        Return Not mblnOpen
    End Function
End Class
