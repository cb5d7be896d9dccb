' Stand-in for the commercial Infragistics WinForms controls: the layout model of
' Infragistics.Win.UltraWinGrid (layout, override, bands, columns, rows, cells, event args) that
' UltraGrid and UltraCombo share, written from the callers.
Imports System.ComponentModel
Imports System.Windows.Forms

Namespace Infragistics.Win.UltraWinGrid

    ''' <summary>
    ''' The enums here have only a few of the members that the library's enums of the same names
    ''' have.
    ''' </summary>
    Public Enum ViewStyleBand
        [Default]
        OutlookGroupBy
    End Enum

    Public Enum ScrollStyle
        [Default]
        Immediate
    End Enum

    Public Enum ScrollBounds
        [Default]
        ScrollToFill
    End Enum

    Public Enum HeaderClickAction
        [Default]
        SortMulti
    End Enum

    Public Enum AutoFitStyle
        None
        ExtendLastColumn
    End Enum

    Public Enum UltraComboStyle
        DropDown
        DropDownList
    End Enum

    Public Enum CellClickAction
        [Default]
        RowSelect
        EditAndSelectText
    End Enum

    Public Enum SortIndicator
        [Default]
        Disabled
        Ascending
    End Enum

    Public Enum SelectType
        [Default]
        None
        [Single]
    End Enum

    Public Enum AllowColSwapping
        [Default]
        NotAllowed
    End Enum

    Public Enum AllowColSizing
        [Default]
        None
    End Enum

    Public Enum AllowColMoving
        [Default]
        NotAllowed
    End Enum

    Public Enum AllowAddNew
        [Default]
        No
    End Enum

    ''' <summary>What a grid or combo does when its layout or its rows change.</summary>
    Friend Interface IGridOwner
        Sub LayoutChanged()
        Sub RowChanged(row As UltraGridRow)
        Sub ActivateRow(row As UltraGridRow)
    End Interface

    ''' <summary>
    ''' Setting a property on this override only stores the value and tells no owner, so the grid or
    ''' combo is not asked to redraw. The library's UltraGrid shows override changes.
    ''' </summary>
    Public Class UltraGridOverride
        Public Property ActiveCellAppearance As Appearance
        Public Property ActiveRowAppearance As Appearance
        Public Property CardAreaAppearance As Appearance
        Public Property CellAppearance As Appearance
        Public Property GroupByRowAppearance As Appearance
        Public Property HeaderAppearance As Appearance
        Public Property RowAppearance As Appearance
        Public Property TemplateAddRowAppearance As Appearance
        Public Property AllowAddNew As AllowAddNew
        Public Property AllowColMoving As AllowColMoving
        Public Property AllowColSizing As AllowColSizing
        Public Property AllowColSwapping As AllowColSwapping
        Public Property AllowDelete As DefaultableBoolean
        Public Property AllowGroupBy As DefaultableBoolean
        Public Property AllowUpdate As DefaultableBoolean
        Public Property BorderStyleCell As UIElementBorderStyle
        Public Property BorderStyleRow As UIElementBorderStyle
        Public Property CellClickAction As CellClickAction
        Public Property CellPadding As Integer
        Public Property HeaderClickAction As HeaderClickAction
        Public Property HeaderStyle As HeaderStyle
        Public Property RowSelectors As DefaultableBoolean
        Public Property SelectTypeCell As SelectType
        Public Property SelectTypeCol As SelectType
        Public Property SelectTypeRow As SelectType
    End Class

    Public Class GroupByBox
        Public Property Appearance As Appearance
        Public Property BandLabelAppearance As Appearance
        Public Property PromptAppearance As Appearance
        Public Property BorderStyle As UIElementBorderStyle
        Public Property Hidden As Boolean
    End Class

    Public Class UltraGridLayout
        Friend Owner As IGridOwner
        Private ReadOnly oBands As New BandsCollection(Me)
        Private ReadOnly oOverride As New UltraGridOverride
        Private ReadOnly oGroupByBox As New GroupByBox
        Private eAutoFit As AutoFitStyle

        ''' <summary>
        ''' Only AutoFitStyle reports a change to the owner through Changed. These auto-properties
        ''' just store their value, while the library's grid shows changes to them.
        ''' </summary>
        Public Property Appearance As Appearance
        Public Property BorderStyle As UIElementBorderStyle
        Public Property CaptionVisible As DefaultableBoolean
        Public Property MaxColScrollRegions As Integer
        Public Property MaxRowScrollRegions As Integer
        Public Property ScrollBounds As ScrollBounds
        Public Property ScrollStyle As ScrollStyle
        Public Property ViewStyleBand As ViewStyleBand

        Public Property AutoFitStyle As AutoFitStyle
            Get
                Return eAutoFit
            End Get
            Set(value As AutoFitStyle)
                eAutoFit = value
                Changed()
            End Set
        End Property

        Public ReadOnly Property Bands As BandsCollection
            Get
                Return oBands
            End Get
        End Property

        ''' <summary>The designer's bands: kept as the layout's bands until data is bound.</summary>
        Public ReadOnly Property BandsSerializer As BandsCollection
            Get
                Return oBands
            End Get
        End Property

        Public ReadOnly Property Override As UltraGridOverride
            Get
                Return oOverride
            End Get
        End Property

        Public ReadOnly Property GroupByBox As GroupByBox
            Get
                Return oGroupByBox
            End Get
        End Property

        Friend Sub Changed()
            If Owner IsNot Nothing Then Owner.LayoutChanged()
        End Sub
    End Class

    Public Class BandsCollection
        Inherits System.Collections.ObjectModel.Collection(Of UltraGridBand)

        Private ReadOnly oLayout As UltraGridLayout

        Friend Sub New(layout As UltraGridLayout)
            oLayout = layout
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As UltraGridBand)
            item.Layout = oLayout
            MyBase.InsertItem(index, item)
        End Sub
    End Class

    Public Class UltraGridBand
        Friend Layout As UltraGridLayout
        Private ReadOnly sKey As String
        Private ReadOnly oColumns As New ColumnsCollection(Me)
        Private ReadOnly oOverride As New UltraGridOverride
        Private bColHeaders As Boolean = True

        Public Property GroupHeadersVisible As Boolean = True

        ''' <summary>
        ''' The parentIndex argument is ignored and no parent band is recorded, so this stub has no
        ''' band hierarchy. In the library, parentIndex links a band to its parent band for
        ''' hierarchical data.
        ''' </summary>
        Public Sub New(key As String, parentIndex As Integer)
            sKey = key
        End Sub

        Public ReadOnly Property Key As String
            Get
                Return sKey
            End Get
        End Property

        Public ReadOnly Property Columns As ColumnsCollection
            Get
                Return oColumns
            End Get
        End Property

        Public ReadOnly Property Override As UltraGridOverride
            Get
                Return oOverride
            End Get
        End Property

        Public Property ColHeadersVisible As Boolean
            Get
                Return bColHeaders
            End Get
            Set(value As Boolean)
                bColHeaders = value
                Changed()
            End Set
        End Property

        Friend Sub Changed()
            If Layout IsNot Nothing Then Layout.Changed()
        End Sub
    End Class

    Public Class ColumnsCollection
        Inherits System.Collections.ObjectModel.Collection(Of UltraGridColumn)

        Private ReadOnly oBand As UltraGridBand

        Friend Sub New(band As UltraGridBand)
            oBand = band
        End Sub

        Public Sub AddRange(columns As Object())
            For Each c As UltraGridColumn In columns
                Add(c)
            Next
        End Sub

        Public Overloads Function Exists(key As String) As Boolean
            Return Find(key) IsNot Nothing
        End Function

        Friend Function Find(key As String) As UltraGridColumn
            For Each c As UltraGridColumn In Me
                If String.Equals(c.Key, key, StringComparison.OrdinalIgnoreCase) Then Return c
            Next
            Return Nothing
        End Function

        Default Public Overloads ReadOnly Property Item(key As String) As UltraGridColumn
            Get
                Dim c As UltraGridColumn = Find(key)
                If c Is Nothing Then Throw New ArgumentException("Key not found: " & key, NameOf(key))
                Return c
            End Get
        End Property

        Protected Overrides Sub InsertItem(index As Integer, item As UltraGridColumn)
            item.Band = oBand
            MyBase.InsertItem(index, item)
        End Sub
    End Class

    Public Class ColumnHeader
        Private ReadOnly oColumn As UltraGridColumn
        Private sCaption As String = ""
        Private lPos As Integer = -1
        Private oAppearance As Appearance

        Friend Sub New(column As UltraGridColumn)
            oColumn = column
        End Sub

        Public Property Caption As String
            Get
                Return If(sCaption = "", oColumn.Key, sCaption)
            End Get
            Set(value As String)
                sCaption = If(value, "")
                oColumn.Changed()
            End Set
        End Property

        Public Property VisiblePosition As Integer
            Get
                Return If(lPos < 0, oColumn.Index, lPos)
            End Get
            Set(value As Integer)
                lPos = value
                oColumn.Changed()
            End Set
        End Property

        Public Property Appearance As Appearance
            Get
                Return oAppearance
            End Get
            Set(value As Appearance)
                oAppearance = value
                oColumn.Changed()
            End Set
        End Property
    End Class

    Public Class UltraGridColumn
        Friend Band As UltraGridBand
        Friend Descriptor As PropertyDescriptor
        Private ReadOnly sKey As String
        Private ReadOnly oHeader As ColumnHeader
        Private bHidden As Boolean
        Private lWidth As Integer
        Private eSort As SortIndicator
        Private oCellAppearance As Appearance

        Public Sub New(key As String)
            sKey = key
            oHeader = New ColumnHeader(Me)
        End Sub

        Public ReadOnly Property Key As String
            Get
                Return sKey
            End Get
        End Property

        Public ReadOnly Property Index As Integer
            Get
                Return If(Band Is Nothing, -1, Band.Columns.IndexOf(Me))
            End Get
        End Property

        Public ReadOnly Property Header As ColumnHeader
            Get
                Return oHeader
            End Get
        End Property

        Public Property Hidden As Boolean
            Get
                Return bHidden
            End Get
            Set(value As Boolean)
                bHidden = value
                Changed()
            End Set
        End Property

        Public Property Width As Integer
            Get
                Return lWidth
            End Get
            Set(value As Integer)
                lWidth = value
                Changed()
            End Set
        End Property

        Public Property SortIndicator As SortIndicator
            Get
                Return eSort
            End Get
            Set(value As SortIndicator)
                eSort = value
                Changed()
            End Set
        End Property

        Public Property CellAppearance As Appearance
            Get
                Return oCellAppearance
            End Get
            Set(value As Appearance)
                oCellAppearance = value
                Changed()
            End Set
        End Property

        Friend Sub Changed()
            If Band IsNot Nothing Then Band.Changed()
        End Sub
    End Class

    Public Class UltraGridCell
        Private ReadOnly oRow As UltraGridRow
        Private ReadOnly oColumn As UltraGridColumn
        Private oAppearance As Appearance

        Friend Sub New(row As UltraGridRow, column As UltraGridColumn)
            oRow = row
            oColumn = column
        End Sub

        Public ReadOnly Property Column As UltraGridColumn
            Get
                Return oColumn
            End Get
        End Property

        Public ReadOnly Property Row As UltraGridRow
            Get
                Return oRow
            End Get
        End Property

        ''' <summary>
        ''' Value is read-only in this stub and only reads through the column's descriptor or
        ''' FieldValue. The library's UltraGridCell lets Value be set, which writes back to the
        ''' bound row.
        ''' </summary>
        Public ReadOnly Property Value As Object
            Get
                If oColumn.Descriptor Is Nothing Then Return FieldValue(oRow.ListObject, oColumn.Key)
                Return oColumn.Descriptor.GetValue(oRow.ListObject)
            End Get
        End Property

        Public ReadOnly Property Text As String
            Get
                Dim v As Object = Value
                Return If(v Is Nothing, "", v.ToString)
            End Get
        End Property

        ''' <summary>The cell's own appearance, drawn over the column's.</summary>
        Public ReadOnly Property Appearance As Appearance
            Get
                If oAppearance Is Nothing Then
                    oAppearance = New Appearance
                    AddHandler oAppearance.Changed, Sub() oRow.Changed()
                End If
                Return oAppearance
            End Get
        End Property

        Friend ReadOnly Property HasAppearance As Boolean
            Get
                Return oAppearance IsNot Nothing
            End Get
        End Property
    End Class

    Public Class CellsCollection
        Private ReadOnly oRow As UltraGridRow
        Private ReadOnly oCells As New Dictionary(Of UltraGridColumn, UltraGridCell)

        Friend Sub New(row As UltraGridRow)
            oRow = row
        End Sub

        Default Public ReadOnly Property Item(key As String) As UltraGridCell
            Get
                Return Item(oRow.Band.Columns(key))
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As UltraGridCell
            Get
                Return Item(oRow.Band.Columns(index))
            End Get
        End Property

        Default Public ReadOnly Property Item(column As UltraGridColumn) As UltraGridCell
            Get
                Dim c As UltraGridCell = Nothing
                If Not oCells.TryGetValue(column, c) Then
                    c = New UltraGridCell(oRow, column)
                    oCells.Add(column, c)
                End If
                Return c
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return oRow.Band.Columns.Count
            End Get
        End Property

        Friend Function Find(column As UltraGridColumn) As UltraGridCell
            Dim c As UltraGridCell = Nothing
            oCells.TryGetValue(column, c)
            Return c
        End Function
    End Class

    ''' <summary>A row of the bound list: the list object and its cells.</summary>
    Public Class UltraGridRow
        Friend Owner As GridData
        Friend lIndex As Integer
        Private ReadOnly oListObject As Object
        Private ReadOnly oCells As CellsCollection

        Friend Sub New(owner As GridData, listObject As Object)
            Me.Owner = owner
            oListObject = listObject
            oCells = New CellsCollection(Me)
        End Sub

        Public ReadOnly Property Index As Integer
            Get
                Return lIndex
            End Get
        End Property

        Public ReadOnly Property ListObject As Object
            Get
                Return oListObject
            End Get
        End Property

        Public ReadOnly Property Band As UltraGridBand
            Get
                ' Every row reports band 0 here, whatever list it came from. In the library, rows
                ' of child bands report their own band.
                Return Owner.Layout.Bands(0)
            End Get
        End Property

        Public ReadOnly Property Cells As CellsCollection
            Get
                Return oCells
            End Get
        End Property

        Public Function GetCellValue(column As UltraGridColumn) As Object
            Return oCells(column).Value
        End Function

        ''' <summary>Makes this row the active (current) row of its grid.</summary>
        Public Sub Activate()
            If Owner.Owner IsNot Nothing Then Owner.Owner.ActivateRow(Me)
        End Sub

        Friend Sub Changed()
            If Owner.Owner IsNot Nothing Then Owner.Owner.RowChanged(Me)
        End Sub

        ''' <summary>The text of the display column (UltraCombo shows it).</summary>
        Public Overrides Function ToString() As String
            Dim c As UltraGridColumn = Owner.DisplayColumn
            If c Is Nothing Then Return ""
            Return oCells(c).Text
        End Function
    End Class

    Public Class RowEnumerator
        Implements IEnumerator

        Private ReadOnly oRows As IList(Of UltraGridRow)
        Private lPos As Integer = -1

        Friend Sub New(rows As IList(Of UltraGridRow))
            oRows = rows
        End Sub

        Public ReadOnly Property Current As UltraGridRow
            Get
                Return oRows(lPos)
            End Get
        End Property

        Private ReadOnly Property CurrentObject As Object Implements IEnumerator.Current
            Get
                Return Current
            End Get
        End Property

        Public Function MoveNext() As Boolean Implements IEnumerator.MoveNext
            lPos += 1
            Return lPos < oRows.Count
        End Function

        Public Sub Reset() Implements IEnumerator.Reset
            lPos = -1
        End Sub
    End Class

    Public Class RowsCollection
        Implements IEnumerable

        Private ReadOnly oData As GridData

        Friend Sub New(data As GridData)
            oData = data
        End Sub

        Default Public ReadOnly Property Item(index As Integer) As UltraGridRow
            Get
                Return oData.Rows(index)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return oData.Rows.Count
            End Get
        End Property

        Public Function GetEnumerator() As RowEnumerator
            Return New RowEnumerator(oData.Rows.ToArray)
        End Function

        Private Function GetEnumeratorObject() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    Public Class InitializeLayoutEventArgs
        Inherits EventArgs

        Private ReadOnly oLayout As UltraGridLayout

        Public Sub New(layout As UltraGridLayout)
            oLayout = layout
        End Sub

        Public ReadOnly Property Layout As UltraGridLayout
            Get
                Return oLayout
            End Get
        End Property
    End Class

    Public Class InitializeRowEventArgs
        Inherits EventArgs

        Private ReadOnly oRow As UltraGridRow
        Private ReadOnly bReInitialize As Boolean

        Public Sub New(row As UltraGridRow, reInitialize As Boolean)
            oRow = row
            bReInitialize = reInitialize
        End Sub

        Public ReadOnly Property Row As UltraGridRow
            Get
                Return oRow
            End Get
        End Property

        Public ReadOnly Property ReInitialize As Boolean
            Get
                Return bReInitialize
            End Get
        End Property
    End Class

    Public Class DoubleClickRowEventArgs
        Inherits EventArgs

        Private ReadOnly oRow As UltraGridRow

        Public Sub New(row As UltraGridRow)
            oRow = row
        End Sub

        Public ReadOnly Property Row As UltraGridRow
            Get
                Return oRow
            End Get
        End Property
    End Class

    ''' <summary>
    ''' The bound data of a grid or combo: reads the list of DataSource/DataMember, builds band 0
    ''' from its fields (keeping the designer's column settings), raises InitializeLayout once and
    ''' InitializeRow for each row as it is bound or changed, and follows the list's changes.
    ''' </summary>
    Friend Class GridData
        Friend Owner As IGridOwner
        Friend ReadOnly Layout As New UltraGridLayout
        Friend ReadOnly Rows As New List(Of UltraGridRow)
        Friend DataSource As Object
        Friend DataMember As String = ""
        Friend DisplayMember As String = ""
        Friend ValueMember As String = ""
        Friend List As IList
        Private oBindingList As IBindingList

        Friend Event InitializeLayout As EventHandler(Of InitializeLayoutEventArgs)
        Friend Event InitializeRow As EventHandler(Of InitializeRowEventArgs)
        Friend Event Bound As EventHandler

        Friend Sub New(owner As IGridOwner)
            Me.Owner = owner
            Layout.Owner = owner
        End Sub

        Friend ReadOnly Property DisplayColumn As UltraGridColumn
            Get
                Return FindColumn(DisplayMember)
            End Get
        End Property

        Friend ReadOnly Property ValueColumn As UltraGridColumn
            Get
                Return FindColumn(ValueMember)
            End Get
        End Property

        Private Function FindColumn(key As String) As UltraGridColumn
            If Layout.Bands.Count = 0 Then Return Nothing
            Dim cols As ColumnsCollection = Layout.Bands(0).Columns
            If Not String.IsNullOrEmpty(key) Then Return cols.Find(key)
            Return If(cols.Count > 0, cols(0), Nothing)
        End Function

        Friend Sub Bind()
            If oBindingList IsNot Nothing Then RemoveHandler oBindingList.ListChanged, AddressOf List_Changed
            List = GetList(DataSource, DataMember)
            oBindingList = TryCast(List, IBindingList)
            If oBindingList IsNot Nothing Then AddHandler oBindingList.ListChanged, AddressOf List_Changed
            Rows.Clear()

            ' Band 0 gets the list's fields as columns, in their order; a column the designer set
            ' up under the same key keeps its settings.
            If Layout.Bands.Count = 0 Then Layout.Bands.Add(New UltraGridBand("Band 0", -1))
            Dim band As UltraGridBand = Layout.Bands(0)
            Dim oldCols As New List(Of UltraGridColumn)(band.Columns)
            band.Columns.Clear()
            If List IsNot Nothing Then
                For Each pd As PropertyDescriptor In GetFields(List)
                    Dim col As UltraGridColumn = oldCols.Find(Function(c) String.Equals(c.Key, pd.Name, StringComparison.OrdinalIgnoreCase))
                    If col Is Nothing Then col = New UltraGridColumn(pd.Name)
                    col.Descriptor = pd
                    band.Columns.Add(col)
                Next
            End If
            RaiseEvent Bound(Me, EventArgs.Empty)

            If List IsNot Nothing Then
                RaiseEvent InitializeLayout(Owner, New InitializeLayoutEventArgs(Layout))
                Owner.LayoutChanged()
                For Each item As Object In List
                    AddRow(Rows.Count, item)
                Next
            End If
            Owner.LayoutChanged()
        End Sub

        Private Sub AddRow(index As Integer, item As Object)
            Dim row As New UltraGridRow(Me, item)
            Rows.Insert(index, row)
            Renumber()
            RaiseEvent InitializeRow(Owner, New InitializeRowEventArgs(row, False))
        End Sub

        Private Sub Renumber()
            For i As Integer = 0 To Rows.Count - 1
                Rows(i).lIndex = i
            Next
        End Sub

        Private Sub List_Changed(sender As Object, e As ListChangedEventArgs)
            Select Case e.ListChangedType
                Case ListChangedType.ItemAdded
                    AddRow(e.NewIndex, List(e.NewIndex))
                Case ListChangedType.ItemDeleted
                    If e.NewIndex >= 0 AndAlso e.NewIndex < Rows.Count Then Rows.RemoveAt(e.NewIndex)
                    Renumber()
                Case ListChangedType.ItemChanged
                    If e.NewIndex >= 0 AndAlso e.NewIndex < Rows.Count Then
                        RaiseEvent InitializeRow(Owner, New InitializeRowEventArgs(Rows(e.NewIndex), True))
                        Owner.RowChanged(Rows(e.NewIndex))
                    End If
                    Exit Sub
                Case ListChangedType.PropertyDescriptorAdded, ListChangedType.PropertyDescriptorChanged, ListChangedType.PropertyDescriptorDeleted
                    Bind()
                    Exit Sub
                Case Else
                    ' Reset or move (sorting, filtering): the rows follow the list's new order and
                    ' keep their cells; rows new to the grid are initialised.
                    Dim known As New Dictionary(Of Object, UltraGridRow)
                    For Each r As UltraGridRow In Rows
                        If Not known.ContainsKey(r.ListObject) Then known.Add(r.ListObject, r)
                    Next
                    Rows.Clear()
                    Dim added As New List(Of UltraGridRow)
                    For Each item As Object In List
                        Dim r As UltraGridRow = Nothing
                        If Not known.TryGetValue(item, r) Then
                            r = New UltraGridRow(Me, item)
                            added.Add(r)
                        End If
                        Rows.Add(r)
                    Next
                    Renumber()
                    For Each r As UltraGridRow In added
                        RaiseEvent InitializeRow(Owner, New InitializeRowEventArgs(r, False))
                    Next
            End Select
            Owner.LayoutChanged()
        End Sub
    End Class

End Namespace
