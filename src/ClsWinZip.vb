Imports System.IO
Imports System.IO.Compression


''' <summary>
''' Unpacks the zip files downloaded from the host (prices, order guide, hot list, histories,
''' voids) with System.IO.Compression. Files already in the destination folder are overwritten.
''' </summary>
Public Class ClsWinZip

    Dim mstrError As String = ""

    Public Sub New()
        Try
            mstrError = ""
        Catch ex As Exception
            mstrError = ex.Message
        End Try
    End Sub


    ''' <summary>
    ''' Extracts every entry of the zip into the destination folder, keeping the folders inside
    ''' the zip and overwriting existing files. The destination folder may be given with or
    ''' without a trailing separator and is created when missing. A missing or damaged zip, or
    ''' an entry that would land outside the destination, returns False instead of throwing.
    ''' </summary>
    Public Function UnzipFile(pstrZipPathFile As String, pstrDestFolder As String) As Boolean
        Try
            mstrError = ""

            If Not File.Exists(pstrZipPathFile) Then
                Throw New FileNotFoundException("Zip file not found: " & pstrZipPathFile)
            End If
            If Not Directory.Exists(pstrDestFolder) Then Directory.CreateDirectory(pstrDestFolder)

            Dim pstrRoot As String = Path.GetFullPath(pstrDestFolder)
            If Not pstrRoot.EndsWith(Path.DirectorySeparatorChar.ToString()) Then pstrRoot += Path.DirectorySeparatorChar

            Using pobjZip As ZipArchive = ZipFile.OpenRead(pstrZipPathFile)
                For Each pobjEntry As ZipArchiveEntry In pobjZip.Entries
                    Dim pstrTarget As String = Path.GetFullPath(Path.Combine(pstrRoot, pobjEntry.FullName))
                    If Not pstrTarget.StartsWith(pstrRoot, StringComparison.OrdinalIgnoreCase) Then
                        Throw New IOException("Zip entry is outside the destination folder: " & pobjEntry.FullName)
                    End If

                    If pobjEntry.Name.Length = 0 Then
                        ' A folder entry.
                        Directory.CreateDirectory(pstrTarget)
                    Else
                        Directory.CreateDirectory(Path.GetDirectoryName(pstrTarget))
                        pobjEntry.ExtractToFile(pstrTarget, True)
                    End If
                Next
            End Using

            Return True
        Catch ex As Exception
            mstrError = ex.Message
            Return False
        End Try
    End Function

End Class
