' Stands in for ADODB (Microsoft ActiveX Data Objects, the COM interop assembly ADODB): the
' members of Connection, Recordset, Fields and Field and the cursor and lock enums that the helper
' library's clsEPD calls. It hands on to System.Data.SqlClient: the OLE DB connection string
' (Provider=SQLOLEDB...) becomes a SqlClient one, a Recordset loads the rows of its query into a
' DataTable through a SqlDataAdapter, and AddNew/Update inserts the new row with a parameterised
' INSERT.
Imports System.Data
Imports System.Data.Common
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions

Namespace ADODB

    Public Enum CursorTypeEnum
        adOpenUnspecified = -1
        adOpenForwardOnly = 0
        adOpenKeyset = 1
        adOpenDynamic = 2
        adOpenStatic = 3
    End Enum

    Public Enum LockTypeEnum
        adLockUnspecified = -1
        adLockReadOnly = 1
        adLockPessimistic = 2
        adLockOptimistic = 3
        adLockBatchOptimistic = 4
    End Enum

    Public Class Connection
        Private m_Conn As SqlConnection

        ''' <summary>
        ''' The OLE DB connection string, as ADO takes it.
        ''' </summary>
        Public Property ConnectionString As String = ""

        ''' <summary>
        ''' ObjectStateEnum: 0 = adStateClosed, 1 = adStateOpen.
        ''' </summary>
        Public ReadOnly Property State As Integer
            Get
                If m_Conn Is Nothing OrElse m_Conn.State <> ConnectionState.Open Then Return 0
                Return 1
            End Get
        End Property

        Friend ReadOnly Property SqlConnection As SqlConnection
            Get
                Return m_Conn
            End Get
        End Property

        Public Sub Open(Optional ConnectionString As String = "")
            If ConnectionString <> "" Then Me.ConnectionString = ConnectionString
            m_Conn = New SqlConnection(ToSqlClient(Me.ConnectionString))
            m_Conn.Open()
        End Sub

        Public Sub Close()
            m_Conn.Close()
        End Sub

        ''' <summary>
        ''' Runs a statement that returns no rows; RecordsAffected receives the row count.
        ''' </summary>
        Public Sub Execute(CommandText As String, Optional ByRef RecordsAffected As Object = Nothing)
            Using cmd As New SqlCommand(CommandText, m_Conn)
                RecordsAffected = cmd.ExecuteNonQuery()
            End Using
        End Sub

        ''' <summary>
        ''' Drops the OLE DB keywords (Provider and those SqlClient does not know, such as Auto
        ''' Translate) and turns Integrated Security=SSPI into True; the others are the same in both.
        ''' </summary>
        Friend Shared Function ToSqlClient(sOleDb As String) As String
            Dim ole As New DbConnectionStringBuilder With {.ConnectionString = sOleDb}
            Dim csb As New SqlConnectionStringBuilder
            For Each sKey As String In ole.Keys
                Dim sValue As String = CStr(ole(sKey))
                Select Case LCase(sKey)
                    Case "provider"
                    Case "integrated security"
                        csb.IntegratedSecurity = (LCase(sValue) = "sspi" OrElse LCase(sValue) = "true" OrElse LCase(sValue) = "yes")
                    Case Else
                        Try
                            csb(sKey) = sValue
                        Catch ex As ArgumentException
                        End Try
                End Select
            Next
            Return csb.ConnectionString
        End Function
    End Class

    ''' <summary>
    ''' Holds all rows of its query. RecordCount is the number of rows loaded (ADO itself reports
    ''' -1 for a forward-only server cursor).
    ''' </summary>
    Public Class Recordset
        Private m_Conn As Connection
        Private m_Source As String
        Private m_Table As DataTable
        Private m_Pos As Integer
        Private m_NewRow As DataRow
        Private m_NewColumns As List(Of String)
        Private m_Fields As Fields

        Public Sub Open(Source As Object, ActiveConnection As Connection, Optional CursorType As CursorTypeEnum = CursorTypeEnum.adOpenUnspecified, Optional LockType As LockTypeEnum = LockTypeEnum.adLockUnspecified)
            m_Conn = ActiveConnection
            m_Source = CStr(Source)
            m_Table = New DataTable
            Using adp As New SqlDataAdapter(m_Source, m_Conn.SqlConnection)
                adp.Fill(m_Table)
            End Using
            m_Pos = 0
            m_NewRow = Nothing
            m_Fields = New Fields(Me)
        End Sub

        Public Sub Close()
            m_Table = Nothing
            m_NewRow = Nothing
            m_Fields = Nothing
        End Sub

        Public ReadOnly Property RecordCount As Integer
            Get
                Return m_Table.Rows.Count
            End Get
        End Property

        Public ReadOnly Property EOF As Boolean
            Get
                Return m_Pos >= m_Table.Rows.Count
            End Get
        End Property

        Public ReadOnly Property Fields As Fields
            Get
                Return m_Fields
            End Get
        End Property

        Friend ReadOnly Property Table As DataTable
            Get
                Return m_Table
            End Get
        End Property

        Public Sub MoveNext()
            m_Pos += 1
        End Sub

        ''' <summary>
        ''' Starts a new row; the fields set until Update are the ones inserted.
        ''' </summary>
        Public Sub AddNew()
            m_NewRow = m_Table.NewRow
            m_NewColumns = New List(Of String)
        End Sub

        ''' <summary>
        ''' Inserts the row begun by AddNew into the table the query reads from, and makes it the
        ''' current row.
        ''' </summary>
        Public Sub Update()
            If m_NewRow Is Nothing Then Exit Sub
            Dim sTable As String = Regex.Match(m_Source, "\bfrom\s+([\w\.\[\]]+)", RegexOptions.IgnoreCase).Groups(1).Value
            Using cmd As New SqlCommand("", m_Conn.SqlConnection)
                Dim sNames As New List(Of String)
                Dim sValues As New List(Of String)
                For i As Integer = 0 To m_NewColumns.Count - 1
                    sNames.Add("[" & m_NewColumns(i) & "]")
                    sValues.Add("@p" & i.ToString)
                    cmd.Parameters.AddWithValue("@p" & i.ToString, m_NewRow(m_NewColumns(i)))
                Next
                cmd.CommandText = "insert into " & sTable & " (" & String.Join(", ", sNames) & ") values (" & String.Join(", ", sValues) & ")"
                cmd.ExecuteNonQuery()
            End Using
            m_Table.Rows.Add(m_NewRow)
            m_Pos = m_Table.Rows.Count - 1
            m_NewRow = Nothing
        End Sub

        Friend Function GetValue(lColumn As Integer) As Object
            If m_NewRow IsNot Nothing Then Return m_NewRow(lColumn)
            If EOF Then Throw New InvalidOperationException("Either BOF or EOF is True, or the current record has been deleted.")
            Return m_Table.Rows(m_Pos)(lColumn)
        End Function

        Friend Sub SetValue(lColumn As Integer, oValue As Object)
            If m_NewRow Is Nothing Then Throw New NotSupportedException("Only a row begun by AddNew can be changed.")
            If oValue Is Nothing Then oValue = DBNull.Value
            m_NewRow(lColumn) = oValue
            If Not m_NewColumns.Contains(m_Table.Columns(lColumn).ColumnName) Then m_NewColumns.Add(m_Table.Columns(lColumn).ColumnName)
        End Sub
    End Class

    Public Class Fields
        Private m_Recordset As Recordset

        Friend Sub New(rs As Recordset)
            m_Recordset = rs
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return m_Recordset.Table.Columns.Count
            End Get
        End Property

        ''' <summary>
        ''' Index is the column's position or its name (case is ignored).
        ''' </summary>
        Default Public ReadOnly Property Item(Index As Object) As Field
            Get
                Dim lColumn As Integer
                If TypeOf Index Is String Then
                    lColumn = m_Recordset.Table.Columns.IndexOf(CStr(Index))
                Else
                    lColumn = CInt(Index)
                End If
                If lColumn < 0 OrElse lColumn >= Count Then Throw New IndexOutOfRangeException("Item cannot be found in the collection corresponding to the requested name or ordinal.")
                Return New Field(m_Recordset, lColumn)
            End Get
        End Property
    End Class

    Public Class Field
        Private m_Recordset As Recordset
        Private m_Column As Integer

        Friend Sub New(rs As Recordset, lColumn As Integer)
            m_Recordset = rs
            m_Column = lColumn
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return m_Recordset.Table.Columns(m_Column).ColumnName
            End Get
        End Property

        Public Property Value As Object
            Get
                Return m_Recordset.GetValue(m_Column)
            End Get
            Set(value As Object)
                m_Recordset.SetValue(m_Column, value)
            End Set
        End Property
    End Class

End Namespace
