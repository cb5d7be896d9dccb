' Stands in for System.Speech (namespace System.Speech.Synthesis) of the .NET Framework, which
' Mono lacks: the members that the helper library's clsSprache calls. The installed voices are
' those that espeak-ng lists (`espeak-ng --voices`), each named by its VoiceName column with
' underscores shown as spaces.
Imports System.Collections.ObjectModel

Namespace System.Speech.Synthesis

    Public Class SpeechSynthesizer
        Implements IDisposable

        ''' <summary>
        ''' An empty collection when espeak-ng is not installed.
        ''' </summary>
        Public Function GetInstalledVoices() As ReadOnlyCollection(Of InstalledVoice)
            Dim voices As New List(Of InstalledVoice)
            Dim sLines() As String
            Try
                Dim psi As New Diagnostics.ProcessStartInfo("espeak-ng", "--voices") With {.UseShellExecute = False, .RedirectStandardOutput = True}
                Using p As Diagnostics.Process = Diagnostics.Process.Start(psi)
                    sLines = p.StandardOutput.ReadToEnd.Split(ControlChars.Lf)
                    p.WaitForExit()
                End Using
            Catch ex As ComponentModel.Win32Exception
                Return New ReadOnlyCollection(Of InstalledVoice)(voices)
            End Try
            ' Columns: Pty Language Age/Gender VoiceName File Other Languages; the first line is the header.
            For i As Integer = 1 To sLines.Length - 1
                Dim sCols() As String = sLines(i).Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
                If sCols.Length >= 4 Then voices.Add(New InstalledVoice(New VoiceInfo(sCols(3).Replace("_", " ").Trim)))
            Next
            Return New ReadOnlyCollection(Of InstalledVoice)(voices)
        End Function

        ''' <summary>
        ''' Nothing is held between calls, so there is nothing to release.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class InstalledVoice
        Private m_VoiceInfo As VoiceInfo

        Friend Sub New(info As VoiceInfo)
            m_VoiceInfo = info
        End Sub

        Public ReadOnly Property VoiceInfo As VoiceInfo
            Get
                Return m_VoiceInfo
            End Get
        End Property
    End Class

    Public Class VoiceInfo
        Private m_Name As String

        Friend Sub New(sName As String)
            m_Name = sName
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return m_Name
            End Get
        End Property
    End Class

End Namespace
