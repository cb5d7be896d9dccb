' Tests of the helper library's jobs, through its own public calls.
Imports System.IO
Imports EvtaRex

Public Class IniFileTests
    <Fact>
    Public Sub WritesAndReadsBackKeysAndSections()
        Dim sFile As String = Path.Combine(Path.GetTempPath(), "ini" & Guid.NewGuid.ToString("N") & ".ini")
        Dim ini As New IniFile(sFile)
        ini.IniWriteString("Options", "Catalog", "DosiCon")
        ini.IniWriteString("IRIS", "Catalog", "IRIS")
        ini.IniWriteString("Options", "Catalog", "Other")
        Assert.Equal("Other", ini.IniGetString("options", "CATALOG", "x"))
        Assert.Equal("IRIS", ini.IniGetString("IRIS", "Catalog", "x"))
        Assert.Equal("none", ini.IniGetString("Options", "Missing", "none"))
        Assert.False(ini.IniGetStringExist("Options", "Missing"))
        File.Delete(sFile)
    End Sub
End Class
