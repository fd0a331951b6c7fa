' Speaks text aloud through the default audio device with the .NET speech synthesizer, keeping the
' last failure message in StrError.
Imports System.Speech

Public Class ClsSpeech
    Public StrError As String = ""
    Private synthesizer As Object = New Speech.Synthesis.SpeechSynthesizer

    Public Sub Speak(ByVal pstrWords As String)
        Try
            synthesizer.SetOutputToDefaultAudioDevice()
            synthesizer.Speak(pstrWords)
        Catch ex As Exception
            StrError = ex.Message
        End Try
    End Sub

End Class
