Imports System.Data.SqlClient
Imports ADODB
Public Class clsEPD
    Private m_EPDSystems As New List(Of clsEPDDescription)
    Public Property EPDSystems() As List(Of clsEPDDescription)
        Get
            Return m_EPDSystems
        End Get
        Set(ByVal value As List(Of clsEPDDescription))
            m_EPDSystems = value
        End Set
    End Property
    ''' <summary>
    ''' For EPD systems 2 and 3, makes every dosimeter (DNr) have one row in each area of its
    ''' system. It first moves unassigned rows (DCNr = 0) to the system's lowest area Nr. It then
    ''' deletes duplicate rows and finds dosimeters that appear in fewer areas than the system has.
    ''' For each of these it copies the most recently edited row into every missing area. The area
    ''' loop reads EPDSystems, so GetEPDSystems must have filled the list beforehand, or no copies
    ''' are made.
    ''' </summary>
    Public Sub CopyDosimeter2Bereich(con As SqlConnection)

        Dim lDCNr As Integer
        Dim lLastDCNr As Integer
        Dim lRecNr As Integer
        Dim lLastRecNr As Integer
        Dim lDNr As Integer
        Dim lReturn As Integer
        Dim sSQL As String
        Dim lDosi As New SqlDataAdapter
        Dim dsDosi As New DataSet
        Dim row As DataRow

        Dim dsAreas As New DataSet
        Dim rowLastDosi As DataRow


        ' Only system types 2 and 3 are processed; areas whose EPDSystem is stored as 0 become
        ' type 1 in ReadData and are never copied here.
        For lSystem = 2 To 3


            sSQL = "select count(Nr) from RadosDosimeter where EPDSystem = " & lSystem.ToString & " and DCNr = 0"
            lReturn = ExecuteScalar(con, sSQL, False)
            If lReturn > 0 Then
                ' The lowest area Nr of the system is the default home for unassigned dosimeters;
                ' e.g. areas 4, 6, 9 of system 2 make every DCNr = 0 row of system 2 move to area
                ' 4.
                sSQL = "select min(Nr) from RadosBereiche where EPDSystem = " & lSystem.ToString
                lDCNr = ExecuteScalar(con, sSQL, False)
                sSQL = "update RadosDosimeter set DCNr = " & lDCNr.ToString & " where EPDSystem = " & lSystem.ToString & " and DCNr = 0"
                lReturn = ExecuteQuery(con, sSQL, "")
            End If

            ' This is not filtered by EPDSystem and keeps, per (DCNr, DNr) pair, only the row with
            ' the lowest Nr; e.g. Nr 5 and 9 both with DCNr 4 and DNr 100 leaves only Nr 5. It
            ' runs after the reassignment above, so a moved row that duplicates an existing one is
            ' removed before counting.
            sSQL = "delete from RadosDosimeter where Nr NOT IN (select MIN(X.Nr) from RadosDosimeter As X group by X.DCNr, X.DNr)"
            lReturn = ExecuteQuery(con, sSQL, "")


            ' After de-duplication the row count per DNr is its number of areas; with 3 areas in
            ' system 2, a DNr found in 1 area gives 1 < 3 and is selected, one found in all 3 is
            ' not.
            sSQL = "select DNr, count(DCNr) from RadosDosimeter where EPDSystem = " & lSystem.ToString & " group by DNr having count(DCNr) < (select count(Nr) from RadosBereiche where EPDSystem = " & lSystem.ToString & ") order by DNr"
            lDosi = New SqlDataAdapter(sSQL, con)
            dsDosi = New DataSet
            lDosi.Fill(dsDosi)
            If dsDosi.Tables(0).Rows.Count > 0 Then
                For Each row In dsDosi.Tables(0).Rows
                    lDNr = CNull2Int32(row("DNr"))
                    ' The template is the newest row by EditAt, ties going to the lowest DCNr; its
                    ' DCNr and Nr drive the skip test and the copy below.
                    sSQL = "select top 1 * from RadosDosimeter where EPDSystem = " & lSystem.ToString & " and DNr = " & lDNr.ToString & " order by EditAt desc, DCNr"
                    rowLastDosi = GetDataRow(con, sSQL)
                    If IsNothing(rowLastDosi) = False Then
                        lLastDCNr = CNull2Int32(rowLastDosi("DCNr"))
                        lLastRecNr = CNull2Int32(rowLastDosi("Nr"))
                        ' Areas are taken from the in-memory list, not re-read, so areas added to
                        ' RadosBereiche after GetEPDSystems ran are not filled.
                        For lAreaIdx = 0 To EPDSystems.Count - 1
                            If EPDSystems(lAreaIdx).SystemType = lSystem Then
                                lRecNr = EPDSystems(lAreaIdx).RecNr
                                ' Skips the area the source row belongs to and any area that
                                ' already holds this dosimeter.
                                Dim cmdCount As New SqlCommand("select count(Nr) from RadosDosimeter where EPDSystem = @System and DNr = @DNr and DCNr = @DCNr", con)
                                cmdCount.Parameters.AddWithValue("@System", lSystem)
                                cmdCount.Parameters.AddWithValue("@DNr", lDNr)
                                cmdCount.Parameters.AddWithValue("@DCNr", lRecNr)
                                lReturn = CInt(cmdCount.ExecuteScalar)
                                cmdCount.Dispose()
                                If lLastDCNr <> lRecNr AndAlso lReturn = 0 Then
                                    ' The insert-select copies the template unchanged, DCNr
                                    ' included, so the copy first sits in the template's area. The
                                    ' helper's return value is taken as the new row's Nr. Only
                                    ' when that value is positive does the following update move
                                    ' the row to the target area.
                                    sSQL = "insert into RadosDosimeter (DCNr, DNr, PNr, RadosNr, Status, Datum, ZuPNr, Zweck, EPDSystem, EditBy, EditAt, RWPAreaNr, RWPNr) select DCNr, DNr, PNr, RadosNr, Status, Datum, ZuPNr, Zweck, EPDSystem, EditBy, EditAt, RWPAreaNr, RWPNr from RadosDosimeter where Nr = " & lLastRecNr.ToString
                                    lReturn = ExecuteScalar(con, sSQL, True)
                                    If lReturn > 0 Then
                                        sSQL = "update RadosDosimeter set DCNr = " & lRecNr.ToString & " where Nr = " & lReturn.ToString
                                        lReturn = ExecuteQuery(con, sSQL, "")
                                    End If
                                End If
                            End If
                            ' Lets the UI process messages once per listed area, since the loops
                            ' can issue many queries per dosimeter.
                            Application.DoEvents()
                        Next
                    End If
                Next
            End If
        Next

        dsAreas.Dispose()
        dsDosi.Dispose()
        lDosi.Dispose()
    End Sub
    ''' <summary>
    ''' Performs the same three steps as CopyDosimeter2Bereich through an ADODB connection. Instead
    ''' of an insert-select, a missing area row is created with AddNew on a keyset recordset,
    ''' copying the template field by field. It also loops over EPDSystems, so the list must be
    ''' loaded first.
    ''' </summary>
    Public Sub XCopyDosimeter2Bereich(cn As Connection)
        
        Dim lDCNr As Integer
        Dim lLastDCNr As Integer
        Dim lRecNr As Integer
        Dim lAffected As Integer
        Dim lDNr As Integer
        Dim sSQL As String
        Dim idx As Integer

        Dim rsAreas As New Recordset
        Dim rsDosi As New Recordset
        Dim rsLastDosi As New Recordset
        Dim rsTarget As New Recordset


        For lSystem = 2 To 3


            sSQL = "select count(Nr) from RadosDosimeter where EPDSystem = " & lSystem.ToString & " and DCNr = 0"
            ' rsDosi is reused for the count and later for the dosimeter list. It is closed before
            ' reopening because ADO raises an error when Open is called on an already open
            ' recordset.
            rsDosi.Open(sSQL, cn, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
            If CNull2Int32(rsDosi.Fields(0).Value) > 0 Then
                sSQL = "select min(Nr) from RadosBereiche where EPDSystem = " & lSystem.ToString
                rsAreas.Open(sSQL, cn, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
                lDCNr = CNull2Int32(rsAreas.Fields(0).Value)
                rsAreas.Close()
                sSQL = "update RadosDosimeter set DCNr = " & lDCNr.ToString & " where EPDSystem = " & lSystem.ToString & " and DCNr = 0"
                cn.Execute(sSQL, lAffected)
            End If
            rsDosi.Close()

            sSQL = "delete from RadosDosimeter where Nr NOT IN (select MIN(X.Nr) from RadosDosimeter As X group by X.DCNr, X.DNr)"
            cn.Execute(sSQL, lAffected)

            sSQL = "select DNr, count(DCNr) from RadosDosimeter where EPDSystem = " & lSystem.ToString & " group by DNr having count(DCNr) < (select count(Nr) from RadosBereiche where EPDSystem = " & lSystem.ToString & ") order by DNr"
            rsDosi.Open(sSQL, cn, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
            If rsDosi.RecordCount > 0 Then
                Do
                    lDNr = CNull2Int32(rsDosi.Fields("DNr").Value)
                    sSQL = "select top 1 * from RadosDosimeter where EPDSystem = " & lSystem.ToString & " and DNr = " & lDNr.ToString & " order by EditAt desc, DCNr"
                    rsLastDosi.Open(sSQL, cn, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
                    If rsLastDosi.RecordCount = 1 Then
                        lLastDCNr = CNull2Int32(rsLastDosi.Fields("DCNr").Value)
                        For lAreaIdx = 0 To EPDSystems.Count - 1
                            If EPDSystems(lAreaIdx).SystemType = lSystem Then
                                lRecNr = EPDSystems(lAreaIdx).RecNr
                                If lLastDCNr <> lRecNr Then
                                    ' Opening the target query both tests for an existing row and
                                    ' provides the updatable recordset used for AddNew when none
                                    ' exists.
                                    sSQL = "select * from RadosDosimeter where EPDSystem = " & lSystem.ToString & " and DNr = " & lDNr.ToString & " and DCNr = " & lRecNr.ToString
                                    rsTarget.Open(sSQL, cn, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
                                    If rsTarget.RecordCount = 0 Then
                                        rsTarget.AddNew()
                                        ' Fields are copied by position, which relies on both
                                        ' recordsets selecting * from the same table. Nr is
                                        ' skipped by a case-insensitive name match, so the new row
                                        ' does not take the template's Nr.
                                        For idx = 0 To rsLastDosi.Fields.Count - 1
                                            If LCase(rsLastDosi.Fields(idx).Name) <> LCase("Nr") Then
                                                rsTarget.Fields(idx).Value = rsLastDosi.Fields(idx).Value
                                            End If
                                        Next
                                        ' DCNr is overwritten after the copy so the new row
                                        ' belongs to the target area instead of the template's.
                                        rsTarget.Fields("DCNr").Value = lRecNr
                                        rsTarget.Update()
                                    End If
                                    rsTarget.Close()
                                End If
                            End If
                            Application.DoEvents()
                        Next
                    End If
                    rsLastDosi.Close()
                    rsDosi.MoveNext()
                    Application.DoEvents()
                Loop Until rsDosi.EOF
            End If
            rsDosi.Close()
        Next
    End Sub
    ''' <summary>
    ''' Returns BatteryTestLimit only when the area has ChkBatteryTest set. It returns 0 when the
    ''' area row is missing or the test is off; e.g. a flag of True with limit 20 gives 20, and
    ''' False gives 0 whatever the limit.
    ''' </summary>
    Public Function GetBatteryMinimum(con As SqlConnection, ByVal lAreaNr As Integer) As Integer
        GetBatteryMinimum = 0
        Dim sSQL As String = "select ChkBatteryTest, BatteryTestLimit from RadosBereiche where Nr = " & lAreaNr.ToString
        Dim rowAreas As DataRow = GetDataRow(con, sSQL)
        If rowAreas Is Nothing Then Return 0
        If CNull2Boolean(rowAreas("ChkBatteryTest")) = True Then
            GetBatteryMinimum = CNull2Int32(rowAreas("BatteryTestLimit"))
        End If
    End Function
    ''' <summary>
    ''' Ordering by DCNr makes the result the lowest area Nr holding this dosimeter in its system;
    ''' it is 0 when the dosimeter has no row.
    ''' </summary>
    Public Function GetDosimeterBereich(con As SqlConnection, oDosimeter As clsAutomess.clsDosimeter) As Integer
        With oDosimeter
            Dim sSQL As String = "select top 1 DCNr from RadosDosimeter where EPDSystem = " & .System.ToString & " and DNr = " & .Serial.ToString & " order by DCNr"
            Dim iRow As DataRow = GetDataRow(con, sSQL)
            If iRow Is Nothing Then Return 0
            Return CNull2Int32(iRow("DCNr"))
        End With
    End Function
    Public Function GetDosimeterRecID2Serial(con As SqlConnection, oDosimeter As clsAutomess.clsDosimeter) As Integer
        With oDosimeter
            ' Uses the same filter and order as GetDosimeterBereich, so the Nr returned belongs to
            ' the row whose DCNr that function reports.
            Dim sSQL As String = "select top 1 Nr from RadosDosimeter where EPDSystem = " & .System.ToString & " and DNr = " & .Serial.ToString & " order by DCNr"
            Dim iRow As DataRow = GetDataRow(con, sSQL)
            If iRow Is Nothing Then Return 0
            Return CNull2Int32(iRow("Nr"))
        End With
    End Function
    Public Function GetDosimeterZweck(cn As Connection, oDosimeter As clsAutomess.clsDosimeter) As Integer
        Dim rsZweck As New Recordset
        Dim sSql As String

        ' Any failure while opening or reading is ignored, leaving the initial -1 as the result.
        On Error Resume Next

        GetDosimeterZweck = -1
        With oDosimeter
            sSql = "select Zweck from RadosDosimeter where EPDSystem = " & .System.ToString & " and DNr = " & .Serial.ToString
            rsZweck.Open(sSql, cn, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
            If rsZweck.RecordCount > 0 Then
                ' When the dosimeter has rows in several areas, only the first row's Zweck is
                ' returned, with no ordering given.
                GetDosimeterZweck = CNull2Int32(rsZweck.Fields("Zweck").Value)
            End If
        End With
        rsZweck.Close()

        ' Restores normal error handling; the Close above also ran under Resume Next, so closing
        ' an unopened recordset raises nothing.
        On Error GoTo 0
    End Function
    ''' <summary>
    ''' Returns an empty string when no area has this Nr.
    ''' </summary>
    Public Function GetEPDAreaName(con As SqlConnection, lAreaID As Integer) As String
        GetEPDAreaName = ""
        Dim sSQL As String = "select RadosName from RadosBereiche where Nr = " & lAreaID.ToString
        Dim rowArea As DataRow = GetDataRow(con, sSQL)
        If rowArea Is Nothing Then Return ""
        Return CNull2Str(rowArea("RadosName"))
    End Function
    ''' <summary>
    ''' Looks up the name in the EPDSystem table by its Nr; an empty string means no such system.
    ''' </summary>
    Public Function GetEPDSystemName(con As SqlConnection, lEPDSystem As Integer) As String
        GetEPDSystemName = ""
        Dim sSQL As String = "select Name from EPDSystem where Nr = " & lEPDSystem.ToString
        Dim rowSystem As DataRow = GetDataRow(con, sSQL)
        If rowSystem Is Nothing Then Return ""
        Return CNull2Str(rowSystem("Name"))
    End Function
    ''' <summary>
    ''' Rebuilds EPDSystems with one clsEPDDescription per row of RadosBereiche, in Nr order. Each
    ''' entry runs its own query in its constructor. When the highest area Nr is below 1, the list
    ''' is left empty and nothing is loaded.
    ''' </summary>
    Public Sub GetEPDSystems(con As SqlConnection)
        Dim sSQL As String
        Dim oAdp As SqlDataAdapter
        Dim dsEPD As New DataSet
        Dim rowEPD As DataRow
        Dim lNr As Integer
        Dim lCnt As Integer

        If Not m_EPDSystems Is Nothing Then
            m_EPDSystems.Clear()
            lCnt = ExecuteScalar(con, "select max(Nr) from RadosBereiche", False)
            If lCnt < 1 Then Exit Sub
        End If

        sSQL = "select Nr from RadosBereiche order by Nr"
        oAdp = New SqlDataAdapter(sSQL, con)
        dsEPD = New DataSet
        oAdp.Fill(dsEPD)
        If dsEPD.Tables(0).Rows.Count > 0 Then
            For Each rowEPD In dsEPD.Tables(0).Rows
                lNr = CNull2Int32(rowEPD("Nr"))
                m_EPDSystems.Add(New clsEPDDescription(con, lNr))
            Next
        End If
        dsEPD.Dispose()
        oAdp.Dispose()
    End Sub
    ''' <summary>
    ''' Linear search by area Nr that returns the first match, or Nothing when the list is empty or
    ''' has no match.
    ''' </summary>
    Public Function GetEPDSystemFromList(lRecNr As Integer) As clsEPDDescription
        If m_EPDSystems.Count < 1 Then Return Nothing
        For Each rec As clsEPDDescription In m_EPDSystems
            If rec.RecNr = lRecNr Then Return rec
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' A missing RecNr also returns 0, the same as a match at the first position; e.g. looking up 7
    ''' in a list without 7 gives index 0.
    ''' </summary>
    Public Function GetEPDSystemIndex(lRecNr As Integer) As Integer
        Dim idx As Integer = 0
        If m_EPDSystems.Count < 1 Then Return 0
        For idx = 0 To m_EPDSystems.Count - 1
            If m_EPDSystems(idx).RecNr = lRecNr Then Return idx
        Next
        Return 0
    End Function
End Class
''' <summary>
''' Holds one RadosBereiche row: area name, server and database names, the area Nr and the EPD
''' system type. ReadData never sets Available; only ClearData resets it.
''' </summary>
Public Class clsEPDDescription
    Private m_Available As Boolean
    Private m_Catalog As String
    Private m_DataSource As String
    Private m_Name As String
    Private m_RecNr As Integer
    Private m_SystemType As Integer

    Public Property Available() As Boolean
        Get
            Return m_Available
        End Get
        Set(ByVal value As Boolean)
            m_Available = value
        End Set
    End Property
    Public Property Catalog() As String
        Get
            Return m_Catalog
        End Get
        Set(ByVal value As String)
            m_Catalog = value
        End Set
    End Property
    Public Property DataSource() As String
        Get
            Return m_DataSource
        End Get
        Set(ByVal value As String)
            m_DataSource = value
        End Set
    End Property
    Public Property Name() As String
        Get
            Return m_Name
        End Get
        Set(ByVal value As String)
            m_Name = value
        End Set
    End Property
    Public Property RecNr() As Integer
        Get
            Return m_RecNr
        End Get
        Set(ByVal value As Integer)
            m_RecNr = value
        End Set
    End Property
    Public Property SystemType() As Integer
        Get
            Return m_SystemType
        End Get
        Set(ByVal value As Integer)
            m_SystemType = value
        End Set
    End Property

    ''' <summary>
    ''' Catalog and DataSource are not reset here, so a ReadData that finds no row keeps their
    ''' previous values.
    ''' </summary>
    Public Sub ClearData()
        m_Available = False
        m_Name = ""
        m_RecNr = 0
        m_SystemType = 0
    End Sub

    ''' <summary>
    ''' Loads the area immediately, so each instance costs one query against the given connection.
    ''' </summary>
    Public Sub New(con As SqlConnection, lRecNr As Integer)
        ReadData(con, lRecNr)
    End Sub
    Public Sub ReadData(con As SqlConnection, ByVal lRecNr As Integer)
        Dim sSQL As String
        Dim oAdp As SqlDataAdapter
        Dim dsEPD As New DataSet
        Dim rowEPD As DataRow

        ClearData()

        sSQL = "select * from RadosBereiche where Nr = " & lRecNr.ToString
        oAdp = New SqlDataAdapter(sSQL, con)
        dsEPD = New DataSet
        oAdp.Fill(dsEPD)
        ' Only exactly one matching row is read; zero rows leave the values cleared by ClearData.
        If dsEPD.Tables(0).Rows.Count = 1 Then
            rowEPD = dsEPD.Tables(0).Rows(0)
            m_Name = CNull2Str(rowEPD("RadosName"))
            m_DataSource = CNull2Str(rowEPD("ServerName"))
            m_Catalog = CNull2Str(rowEPD("DBName"))
            m_RecNr = CNull2Int32(rowEPD("Nr"))
            m_SystemType = CNull2Int32(rowEPD("EPDSystem"))
            ' A stored system type of 0 is treated as 1, so SystemType is never 0 after a
            ' successful read.
            If m_SystemType = 0 Then m_SystemType = 1
        End If
        dsEPD.Dispose()
        oAdp.Dispose()

    End Sub
End Class
