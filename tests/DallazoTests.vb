' Tests of the program's jobs, behind the licence check: frmMain is built and its handlers called.
Imports System.Data.SqlClient
Imports EvtaRex

Public Class StartTests
    <Fact>
    Public Sub AppStartOpensBothDatabasesFromTheShippedIni()
        Dim f As DALLAZO.frmMain = Nothing
        Dim msgs As List(Of String) = WithDialogs(Sub() f = NewMain())
        Assert.Empty(msgs)
        Assert.True(f.DosiCon.DBConnected)
        Assert.Equal(ConnectionState.Open, f.cnIRIS.State)
        f.Close()
    End Sub
End Class
