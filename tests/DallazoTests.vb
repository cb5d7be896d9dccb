' Tests of the program's jobs, behind the licence check: frmMain is built and its handlers called.
Imports System.Data.SqlClient
Imports EvtaRex

Public Class StartTests
    <Fact>
    Public Sub AppStartOpensBothDatabasesFromTheShippedIni()
        Dim f As DALLAZO.frmMain = Nothing
        ' Building the main form must show no message, and afterwards both the DosiCon connection
        ' and the IRIS connection are open.
        Dim msgs As List(Of String) = WithDialogs(Sub() f = NewMain())
        Assert.Empty(msgs)
        Assert.True(f.DosiCon.DBConnected)
        Assert.Equal(ConnectionState.Open, f.cnIRIS.State)
        ' Each section's User key is changed and DatabaseOpen is run again, so each connection
        ' string must carry the user of its own section.
        Dim ini As New IniFile(Basics.Setting.IniFile)
        ini.IniWriteString("IRIS", "User", "iris")
        ini.IniWriteString("Options", "User", "dosicon")
        WithDialogs(Sub() Invoke(f, "DatabaseOpen"))
        Assert.Equal("iris", New SqlConnectionStringBuilder(f.cnIRIS.ConnectionString).UserID)
        Assert.Equal("dosicon", New SqlConnectionStringBuilder(CType(Field(f.DosiCon, "m_Conn"), SqlConnection).ConnectionString).UserID)
        f.Close()
    End Sub
End Class
