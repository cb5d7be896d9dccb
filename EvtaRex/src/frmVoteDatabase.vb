' A dialog that lets the user pick a SQL Server instance and a database on it, test the
' connection, and return the choice through the Server and Catalog properties. When the form is
' shown, servers are enumerated from the network; choosing a server refills the database list, and
' a stored Server or Catalog value is preselected when it appears in the list. The OK button is
' enabled only after the Test button succeeds, and a new selection in either list disables it
' again. Clicking OK copies both combo texts into the fields that the properties read.
Imports System.Data.SqlClient

Public Class frmVoteDatabase

    ''' <summary>
    ''' Holds the preselection value set by the caller before showing the form, and the confirmed
    ''' choice after OK. It is compared in upper case against the list entries.
    ''' </summary>
    Private sCatalog As String
    Private sServer As String

    ''' <summary>
    ''' Returns True only when a connection to the entered server and database reaches the Open
    ''' state. Every outcome is shown in a message box, and the result decides whether OK is
    ''' enabled.
    ''' </summary>
    Private Function CheckConnection() As Boolean
        Dim Connectionstring As String
        Dim Meldung As String

        ' Both fields must be filled. This exit happens before the wait cursor is set, so there is
        ' nothing to reset.
        If cmbServer.Text = "" Or cmbCatalog.Text = "" Then
            Meldung = "Wählen Sie einen SQL-Server und eine Datenbank aus."
            MessageBoxEx.Show(Meldung, "Fehler Verbindungstest")
            Return False
        Else
            Me.Cursor = Cursors.WaitCursor
            Me.Refresh()
        End If
        Connectionstring = "Data Source = " & cmbServer.Text & " ;Initial Catalog = " & cmbCatalog.Text _
& ";Connection Timeout = 15;Integrated Security = false;UID = dbuser;Pwd = <password>"

        Try
            Using tempCon As New SqlConnection(Connectionstring)
                tempCon.Open()
                If tempCon.State = ConnectionState.Open Then
                    Meldung = "Verbindung hergestellt."
                    MessageBoxEx.Show(Meldung, "Verbindungstest")
                    Return True
                Else
                    Meldung = "Verbindung misslungen."
                    MessageBoxEx.Show(Meldung, "Verbindungstest")
                    Return False
                End If

            End Using
        Catch ex As Exception
            MessageBoxEx.Show(ex.Message, "Fehler Verbindungstest")
            Return False
        Finally
            ' This runs on every return path inside Try, including Return True, so the wait cursor
            ' is restored in each case.
            Me.Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds the database list for the current server by reading the Databases schema collection
    ''' through master. It runs whenever the server selection changes.
    ''' </summary>
    Private Sub ReadCatalog()
        Dim Connectionstring As String
        Dim DataTableConnection As DataTable

        cmbCatalog.Items.Clear()
        cmbCatalog.Sorted = True
        Me.Cursor = Cursors.WaitCursor
        Me.Refresh()
        Connectionstring = "Data Source = " & cmbServer.Text & " ;Initial Catalog = master;Integrated Security = false;UID = dbuser;Pwd = <password>"

        Try
            Using tempCon As New SqlConnection(Connectionstring)
                tempCon.Open()
                DataTableConnection = tempCon.GetSchema(SqlClientMetaDataCollectionNames.Databases)

                For Each dataRow As DataRow In DataTableConnection.Rows

                    ' Column 0 holds the database name and column 1 its numeric id, so a database
                    ' with id 5 is listed and ids up to 4 are not.
                    If CShort(dataRow(1)) > 4 Then
                        ' Auslassen der internen SQL-DB's!
                        cmbCatalog.Items.Add(UCase(dataRow(0).ToString))
                    End If
                    Application.DoEvents()
                Next

                ' The names were added in upper case, so the stored catalog is upper-cased to
                ' match. Setting SelectedItem raises the catalog change event, which disables OK.
                If cmbCatalog.Items.Count > 0 Then
                    If Len(sCatalog) > 0 Then
                        cmbCatalog.SelectedItem = UCase(sCatalog)
                    End If
                End If
            End Using

        Catch ex As Exception
            MessageBoxEx.Show(ex.Message, "Fehler beim Lesen der Datenbanken")
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    Private Sub XReadCatalog()
        Dim connectionString As String
        cmbCatalog.Items.Clear()
        If cmbServer.Text = "" Then Exit Sub
        Me.Cursor = Cursors.WaitCursor
        Me.Refresh()

        connectionString = "Data Source = " + cmbServer.Text + " ;Integrated Security = True;Initial Catalog = master"

        Try
            Using tempCon As New SqlConnection(connectionString)
                tempCon.Open()
                Dim myCmd As New SqlCommand("exec sp_helpdb", tempCon)
                Dim myReader As SqlDataReader = myCmd.ExecuteReader()
                While myReader.Read
                    If CLng(myReader("dbid")) > 4 Then
                        cmbCatalog.Items.Add(myReader(0).ToString)
                    End If
                End While
            End Using
        Catch ex As Exception

        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Fills the server list with the instances the enumerator finds. If the first result is
    ''' missing or empty, the enumeration is tried one more time.
    ''' </summary>
    Private Sub ReadServer()
        Dim Meldung As String = ""
        Dim sDataTable As DataTable = Nothing
        Me.Cursor = Cursors.WaitCursor
        Application.DoEvents()
        Me.Cursor = Cursors.WaitCursor
        cmbServer.Items.Clear()
        cmbServer.Sorted = True
        Me.Refresh()
        Try
            sDataTable = Sql.SqlDataSourceEnumerator.Instance.GetDataSources()
            If IsNothing(sDataTable) OrElse sDataTable.Rows.Count < 1 Then
                sDataTable = Sql.SqlDataSourceEnumerator.Instance.GetDataSources()
            End If
            Application.DoEvents()
            For Each dataRow As DataRow In sDataTable.Rows
                ' A default instance has an empty InstanceName and is listed by its server name
                ' alone. A named instance is listed as server and instance, e.g. srv1 with
                ' sqlexpress becomes SRV1\SQLEXPRESS.
                If (dataRow("InstanceName").ToString = "") Then
                    cmbServer.Items.Add(UCase(dataRow("ServerName").ToString))
                Else
                    cmbServer.Items.Add(UCase(dataRow("ServerName").ToString & "\" & dataRow("InstanceName").ToString))
                End If
                Application.DoEvents()
            Next
            ' Selecting the stored server raises the server change event. That event loads the
            ' server's databases, and the stored catalog is then preselected.
            If cmbServer.Items.Count > 0 Then
                If Len(sServer) > 0 Then
                    cmbServer.SelectedItem = UCase(sServer)
                End If
            End If
        Catch ex As Exception
            MessageBoxEx.Show(ex.Message, "Fehler beim Lesen der SQL-Server")
        Finally
            Me.Cursor = Cursors.Default
            If sDataTable IsNot Nothing Then sDataTable.Dispose()
        End Try
        Me.Cursor = Cursors.Default
        Application.DoEvents()
        ' The list can end up empty when no server answers or when the enumeration throws. In that
        ' case the user is told to type the server and database by hand.
        If cmbServer.Items.Count < 1 Then
            Meldung = "Das .NET-Framework hat keine SQL-Server gefunden." & vbCrLf &
"Schliessen Sie die Maske und geben Sie den Namen" & vbCrLf &
"des SQL-Servers und der Datenbank manuell ein !"
            MessageBoxEx.Show(Meldung, "Fehler beim Lesen der SQL-Server")
        End If
    End Sub

    Public Property Catalog() As String
        Get
            Catalog = sCatalog
        End Get
        Set(ByVal value As String)
            sCatalog = value
        End Set
    End Property

    Public Property Server() As String
        Get
            Server = sServer
        End Get
        Set(ByVal value As String)
            sServer = value
        End Set
    End Property

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click

        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' The button is enabled only by a successful test, so the values stored here are the ones that
    ''' were last tested.
    ''' </summary>
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        sServer = cmbServer.Text
        sCatalog = cmbCatalog.Text
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnTest_Click(sender As Object, e As EventArgs) Handles btnTest.Click
        btnOk.Enabled = CheckConnection()
    End Sub

    Private Sub cmbCatalog_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmbCatalog.SelectedValueChanged
        btnOk.Enabled = False
    End Sub

    Private Sub cmbServer_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmbServer.SelectedValueChanged
        btnOk.Enabled = False
        ReadCatalog()
    End Sub

    ''' <summary>
    ''' The form stays disabled while the blocking server enumeration runs, so clicks are not
    ''' handled against a half-filled list. The DoEvents calls in ReadServer keep the form
    ''' repainting meanwhile.
    ''' </summary>
    Private Sub frmVoteDatabase_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        btnOk.Enabled = False
        Me.Cursor = Cursors.WaitCursor
        Me.Enabled = False
        Call ReadServer()
        Me.Enabled = True
        Me.Cursor = Cursors.Default
    End Sub
End Class
