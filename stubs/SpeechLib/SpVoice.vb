' Stand-in for SpVoice of the Windows speech API (SAPI, the SpeechLib COM library). These machines
' have no SAPI and no sound device: espeak-ng speaks each text into its own WAV file in the temp
' folder (SpVoice_<id>.wav).

Imports System.Diagnostics

Namespace SpeechLib

    Public Enum SpeechVoiceSpeakFlags
        SVSFDefault = 0
    End Enum

    Public Class SpVoice
        Private mStreams As Integer

        ' Returns when the text has been spoken (SVSFDefault is synchronous) and answers the
        ' number of the utterance, as SAPI's stream number.
        Public Function Speak(Text As String, Optional Flags As SpeechVoiceSpeakFlags = SpeechVoiceSpeakFlags.SVSFDefault) As Integer
            Dim wav = IO.Path.Combine(IO.Path.GetTempPath(), "SpVoice_" & Guid.NewGuid().ToString("N") & ".wav")
            Dim start As New ProcessStartInfo("espeak-ng", "--stdin -w """ & wav & """") With {.UseShellExecute = False, .RedirectStandardInput = True}
            Using p = Process.Start(start)
                p.StandardInput.Write(Text)
                p.StandardInput.Close()
                p.WaitForExit()
            End Using
            mStreams += 1
            Return mStreams
        End Function
    End Class

End Namespace
