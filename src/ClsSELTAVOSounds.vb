' Plays a sound file given by path through one reused SoundPlayer, silently ignoring any error in
' creating it or playing.
Imports System.Media

Public Class ClsSELTAVOSounds
    Private player As SoundPlayer
    Public Sub New()
        Try
            InitializeSound()
        Catch ex As Exception

        End Try
    End Sub
    Private Sub InitializeSound()
        Try
            player = New SoundPlayer
        Catch ex As Exception

        End Try
    End Sub
    Public Sub PlaySound(pstrPathFile As String)
        Try
            player.SoundLocation = pstrPathFile
            ' Play loads and plays on another thread, so it returns at once.
            player.Play()
        Catch ex As Exception

        End Try
    End Sub

End Class
