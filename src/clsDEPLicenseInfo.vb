''' <summary>
''' Holds device, process, user and OS description strings, all starting empty;
''' RefreshDeviceSettings fills only the OS string from Environment.OSVersion, leaving it unchanged
''' on failure.
''' </summary>
Public Class clsDEPLicenseInfo
    Private mstrDeviceID As String
    Private mstrProcessID As String
    Private mstrDeviceName As String
    Private mstrUserName As String
    Private mstrOS As String
    Public Sub New()
        mstrDeviceID = ""
        mstrProcessID = ""
        mstrDeviceName = ""
        mstrUserName = ""
        mstrOS = ""
    End Sub

    Private Sub RefreshDeviceSettings()
        Try
            mstrOS = Environment.OSVersion().VersionString
        Catch ex As Exception

        End Try

    End Sub
End Class
