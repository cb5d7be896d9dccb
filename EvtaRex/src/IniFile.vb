' Reads and writes keys of one INI file through the Windows private-profile API, with the path
' fixed when the object is built and shared by every method. Reads copy into a 256-character
' buffer and fall back to a default. Each write is followed by a second call to the same API with
' section, key and value all null, which makes Windows flush its cached copy of the file to disk.
Imports System.Text
Imports System.Runtime.InteropServices
Public Class IniFile
    '
    ' Deklarations to read / write from an ini file
    '
    Private Declare Ansi Function GetPrivateProfileString Lib "kernel32.dll" Alias "GetPrivateProfileStringA" _
                                                         (ByVal lpApplicationName As String, _
                                                         ByVal lpKeyName As String, _
                                                         ByVal lpDefault As String, _
                                                         ByVal lpReturnedString As StringBuilder, _
                                                         ByVal nSize As Int32, _
                                                         ByVal lpFileName As String) As Int32

    Private Declare Ansi Function WritePrivateProfileString Lib "kernel32.dll" Alias "WritePrivateProfileStringA" _
                                                         (ByVal lpApplicationName As String, _
                                                         ByVal lpKeyName As String, _
                                                         ByVal lpString As String, _
                                                         ByVal lpFileName As String) As Int32

    ''' <summary>
    ''' Same export as WritePrivateProfileString, declared with Int32 parameters so that 0 can be
    ''' passed as a null pointer for section, key and value.
    ''' </summary>
    Private Declare Ansi Function FlushPrivateProfileString Lib "kernel32.dll" Alias "WritePrivateProfileStringA" _
                                                         (ByVal lpApplicationName As Int32, _
                                                         ByVal lpKeyName As Int32, _
                                                         ByVal lpString As Int32, _
                                                         ByVal lpFileName As String) As Int32

    ''' <summary>
    ''' Passed to the API unchanged. A name without a path is looked up in the Windows directory,
    ''' not the working directory.
    ''' </summary>
    Private _sFilename As String

    Public Sub New(ByVal Filename As String)
        _sFilename = Filename
    End Sub

    Public ReadOnly Property FileName() As String
        Get
            Return _sFilename
        End Get
    End Property


    ''' <summary>
    ''' The API copies sDefault into the buffer when the key is missing. Values longer than 255
    ''' characters come back cut short.
    ''' </summary>
    Function IniGetString(ByVal Section As String, ByVal Key As String, ByVal sDefault As String) As String
        Dim Buffer As New StringBuilder(256)
        Dim bufLen As Int32
        IniGetString = sDefault
        bufLen = GetPrivateProfileString(Section, Key, sDefault, Buffer, Buffer.Capacity, _sFilename)
        ' bufLen counts the copied characters without the terminator. For example, the value "abc"
        ' gives bufLen 3 and returns "abc". A length of 0 leaves sDefault as the result.
        If bufLen > 0 Then IniGetString = Left(Buffer.ToString, bufLen)
    End Function

    ''' <summary>
    ''' The default here is empty, so a key that exists but has an empty value also returns False.
    ''' </summary>
    Function IniGetStringExist(ByVal Section As String, ByVal Key As String) As Boolean
        Dim Buffer As New StringBuilder(256)
        Dim bufLen As Int32
        Dim sDefault As String = ""
        bufLen = GetPrivateProfileString(Section, Key, sDefault, Buffer, Buffer.Capacity, _sFilename)
        Return (bufLen > 0)
    End Function

    Sub IniWriteString(ByVal Section As String, ByVal Key As String, ByVal Value As String)
        WritePrivateProfileString(Section, Key, Value, _sFilename)
        ' Without this flush, the written value may stay in the system cache and not yet be in the
        ' file.
        FlushPrivateProfileString(0, 0, 0, _sFilename)
    End Sub
End Class
