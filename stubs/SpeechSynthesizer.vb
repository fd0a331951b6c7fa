' Stand-in for System.Speech, which Mono does not ship: the speech device cannot be had here.
' Speak keeps what it was given to say in LastSpoken instead of sounding it.
Namespace Global.System.Speech.Synthesis
    Public Class SpeechSynthesizer
        Public Property LastSpoken As String = ""

        Public Sub SetOutputToDefaultAudioDevice()
        End Sub

        Public Sub Speak(ByVal textToSpeak As String)
            LastSpoken = textToSpeak
        End Sub
    End Class
End Namespace
