''' <summary>
''' Holds speech output settings (active flag, rate, voice name, volume) and queries the voices
''' installed for System.Speech. New starts with rate 0 and volume 100, leaving Active False and
''' Voice unset.
''' </summary>
Public Class clsSprache
    Private m_Active As Boolean
    Private m_Rate As Integer
    Private m_Voice As String
    Private m_Volume As Integer

    Public Sub New()
        m_Rate = 0
        m_Volume = 100
    End Sub

    Property Active() As Boolean
        Get
            Return m_Active
        End Get
        Set(ByVal Value As Boolean)
            m_Active = Value
        End Set
    End Property

    Property Rate() As Integer
        Get
            Return m_Rate
        End Get
        Set(ByVal Value As Integer)
            m_Rate = Value
        End Set
    End Property

    Property Voice() As String
        Get
            Return m_Voice
        End Get
        Set(ByVal Value As String)
            m_Voice = Value
        End Set
    End Property

    Property Volume() As Integer
        Get
            Return m_Volume
        End Get
        Set(ByVal Value As Integer)
            m_Volume = Value
        End Set
    End Property
    ''' <summary>
    ''' Creates a temporary synthesizer and returns the names of its installed voices in their
    ''' listed order, or a zero-length array when none are installed.
    ''' </summary>
    Public Function GetVoiceNames() As String()
        Using synth As New Speech.Synthesis.SpeechSynthesizer
            Dim vs As ObjectModel.ReadOnlyCollection(Of Speech.Synthesis.InstalledVoice) = synth.GetInstalledVoices
            Dim sText(vs.Count - 1) As String
            For i As Integer = 0 To vs.Count - 1
                sText(i) = vs(i).VoiceInfo.Name
            Next
            Return sText
        End Using
    End Function

    ''' <summary>
    ''' Compares names case-insensitively against GetVoiceNames, which creates a new synthesizer on
    ''' every call.
    ''' </summary>
    Public Function VoiceNameExist(ByVal sVoiceName As String) As Boolean
        Dim vs() As String
        Dim sV As String
        vs = GetVoiceNames()
        VoiceNameExist = False
        For Each sV In vs
            If LCase(sV) = LCase(sVoiceName) Then VoiceNameExist = True : Exit For
        Next
    End Function
End Class
