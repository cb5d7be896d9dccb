' Stand-in for the commercial Infragistics WinForms controls: Infragistics.Win.UltraWinGrid
' UltraGrid (on a DataGridView) and UltraCombo (on a ComboBox whose drop-down lists the rows with
' their visible columns).
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace Infragistics.Win.UltraWinGrid

    ''' <summary>The selected rows of an UltraGrid: its DataGridView's selected rows.</summary>
    Public Class SelectedRowsCollection
        Private ReadOnly oGrid As UltraGrid

        Friend Sub New(grid As UltraGrid)
            oGrid = grid
        End Sub

        Private Function Selection() As List(Of UltraGridRow)
            Dim l As New List(Of UltraGridRow)
            For Each r As DataGridViewRow In oGrid.View.SelectedRows
                If r.Index >= 0 AndAlso r.Index < oGrid.Data.Rows.Count Then l.Add(oGrid.Data.Rows(r.Index))
            Next
            l.Sort(Function(a, b) a.Index.CompareTo(b.Index))
            Return l
        End Function

        Default Public ReadOnly Property Item(index As Integer) As UltraGridRow
            Get
                Return Selection()(index)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return Selection().Count
            End Get
        End Property

        Public Sub Add(row As UltraGridRow)
            If row.Index < oGrid.View.Rows.Count Then oGrid.View.Rows(row.Index).Selected = True
        End Sub

        Public Sub Clear()
            oGrid.View.ClearSelection()
        End Sub
    End Class

    Public Class Selected
        Private ReadOnly oRows As SelectedRowsCollection

        Friend Sub New(grid As UltraGrid)
            oRows = New SelectedRowsCollection(grid)
        End Sub

        Public ReadOnly Property Rows As SelectedRowsCollection
            Get
                Return oRows
            End Get
        End Property
    End Class

    ''' <summary>
    ''' A grid of the rows of DataSource/DataMember, shown by a DataGridView bound to the same
    ''' list; band 0's columns (Hidden, Header.Caption, Width, VisiblePosition, SortIndicator,
    ''' alignment) and the override's editing and selection settings apply to it.
    ''' </summary>
    Public Class UltraGrid
        Inherits Control
        Implements ISupportInitialize, IGridOwner

        Friend ReadOnly Data As GridData
        Friend ReadOnly View As New DataGridView
        Private ReadOnly oSelected As Selected
        Private ReadOnly oRows As RowsCollection
        Private bInit As Boolean

        Public Event InitializeLayout As EventHandler(Of InitializeLayoutEventArgs)
        Public Event InitializeRow As EventHandler(Of InitializeRowEventArgs)
        Public Event DoubleClickRow As EventHandler(Of DoubleClickRowEventArgs)

        Public Sub New()
            Data = New GridData(Me)
            oSelected = New Selected(Me)
            oRows = New RowsCollection(Data)
            AddHandler Data.InitializeLayout, Sub(s, e) RaiseEvent InitializeLayout(Me, e)
            AddHandler Data.InitializeRow, Sub(s, e) RaiseEvent InitializeRow(Me, e)
            AddHandler Data.Bound, AddressOf Data_Bound
            With View
                .Dock = DockStyle.Fill
                .AllowUserToAddRows = False
                .AutoGenerateColumns = True
                .BindingContext = New BindingContext
                .BackgroundColor = SystemColors.Window
            End With
            AddHandler View.CellFormatting, AddressOf View_CellFormatting
            AddHandler View.CellDoubleClick, AddressOf View_CellDoubleClick
            Controls.Add(View)
        End Sub

        Public Property DataSource As Object
            Get
                Return Data.DataSource
            End Get
            Set(value As Object)
                Data.DataSource = value
                If Not bInit Then Data.Bind()
            End Set
        End Property

        Public Property DataMember As String
            Get
                Return Data.DataMember
            End Get
            Set(value As String)
                Data.DataMember = If(value, "")
                If Not bInit AndAlso Data.DataSource IsNot Nothing Then Data.Bind()
            End Set
        End Property

        Public ReadOnly Property DisplayLayout As UltraGridLayout
            Get
                Return Data.Layout
            End Get
        End Property

        Public ReadOnly Property Rows As RowsCollection
            Get
                Return oRows
            End Get
        End Property

        Public ReadOnly Property Selected As Selected
            Get
                Return oSelected
            End Get
        End Property

        ''' <summary>The DataGridView shows the same list; its columns are made before InitializeLayout.</summary>
        Private Sub Data_Bound(sender As Object, e As EventArgs)
            View.DataSource = Nothing
            View.Columns.Clear()
            View.DataSource = Data.List
        End Sub

        Private Function ViewColumn(col As UltraGridColumn) As DataGridViewColumn
            For Each c As DataGridViewColumn In View.Columns
                If String.Equals(c.DataPropertyName, col.Key, StringComparison.OrdinalIgnoreCase) Then Return c
            Next
            Return Nothing
        End Function

        ''' <summary>The band's column and the override's settings as the DataGridView's.</summary>
        Private Sub ApplyLayout()
            ' Only band 0's columns and override settings reach the DataGridView in this stub, so
            ' any other band's settings have no effect, unlike the Infragistics grid, which lays
            ' out and shows every band, child bands included.
            If bInit OrElse Data.Layout.Bands.Count = 0 Then Exit Sub
            Dim lay As UltraGridLayout = Data.Layout
            Dim band As UltraGridBand = lay.Bands(0)
            Dim ov As UltraGridOverride = lay.Override, bov As UltraGridOverride = band.Override

            View.RowHeadersVisible = (bov.RowSelectors <> DefaultableBoolean.False AndAlso (bov.RowSelectors = DefaultableBoolean.True OrElse ov.RowSelectors <> DefaultableBoolean.False))
            View.ColumnHeadersVisible = band.ColHeadersVisible
            View.ReadOnly = (If(bov.AllowUpdate <> DefaultableBoolean.Default, bov.AllowUpdate, ov.AllowUpdate) = DefaultableBoolean.False)
            View.AllowUserToDeleteRows = (If(bov.AllowDelete <> DefaultableBoolean.Default, bov.AllowDelete, ov.AllowDelete) <> DefaultableBoolean.False)
            View.AllowUserToResizeColumns = (bov.AllowColSizing <> AllowColSizing.None AndAlso ov.AllowColSizing <> AllowColSizing.None)
            View.AllowUserToOrderColumns = (bov.AllowColMoving <> AllowColMoving.NotAllowed AndAlso ov.AllowColMoving <> AllowColMoving.NotAllowed)
            Dim click As CellClickAction = If(bov.CellClickAction <> CellClickAction.Default, bov.CellClickAction, ov.CellClickAction)
            View.SelectionMode = If(click = CellClickAction.RowSelect, DataGridViewSelectionMode.FullRowSelect, DataGridViewSelectionMode.RowHeaderSelect)
            Dim selRow As SelectType = If(bov.SelectTypeRow <> SelectType.Default, bov.SelectTypeRow, ov.SelectTypeRow)
            ' Only SelectType.Default allows several selected rows here, so Extended gives single
            ' selection in this stub, whereas in Infragistics SelectType.Extended lets the user
            ' select several rows with Shift and Ctrl.
            View.MultiSelect = (selRow = SelectType.Default)
            View.BorderStyle = If(lay.BorderStyle = UIElementBorderStyle.None, BorderStyle.None, BorderStyle.FixedSingle)
            If lay.Appearance IsNot Nothing AndAlso Not lay.Appearance.BackColor.IsEmpty Then View.BackgroundColor = lay.Appearance.BackColor
            Dim active As Appearance = If(bov.ActiveRowAppearance, ov.ActiveRowAppearance)
            If active IsNot Nothing Then
                If Not active.BackColor.IsEmpty Then View.DefaultCellStyle.SelectionBackColor = active.BackColor
                If Not active.ForeColor.IsEmpty Then View.DefaultCellStyle.SelectionForeColor = active.ForeColor
            End If
            Dim hdr As Appearance = If(bov.HeaderAppearance, ov.HeaderAppearance)

            Dim ordered As New List(Of UltraGridColumn)(band.Columns)
            ordered.Sort(Function(a, b) If(a.Header.VisiblePosition <> b.Header.VisiblePosition, a.Header.VisiblePosition.CompareTo(b.Header.VisiblePosition), a.Index.CompareTo(b.Index)))
            Dim lastVisible As DataGridViewColumn = Nothing
            Dim sortCol As DataGridViewColumn = Nothing
            For i As Integer = 0 To ordered.Count - 1
                Dim col As UltraGridColumn = ordered(i)
                Dim vc As DataGridViewColumn = ViewColumn(col)
                If vc Is Nothing Then Continue For
                vc.DisplayIndex = Math.Min(i, View.Columns.Count - 1)
                vc.Visible = Not col.Hidden
                vc.HeaderText = col.Header.Caption
                vc.AutoSizeMode = DataGridViewAutoSizeColumnMode.NotSet
                If col.Width > 0 Then vc.Width = col.Width
                vc.SortMode = If(col.SortIndicator = SortIndicator.Disabled, DataGridViewColumnSortMode.NotSortable, DataGridViewColumnSortMode.Automatic)
                ' Only an Ascending indicator sorts the view in this stub; a Descending indicator
                ' leaves the rows unsorted, whereas an Infragistics column with a Descending
                ' indicator sorts its rows descending.
                If col.SortIndicator = SortIndicator.Ascending Then sortCol = vc
                Dim hAppearance As Appearance = If(col.Header.Appearance, hdr)
                If hAppearance IsNot Nothing Then vc.HeaderCell.Style.Alignment = CellAlign(hAppearance.HAlign(HorizontalAlignment.Left))
                If col.CellAppearance IsNot Nothing Then
                    vc.DefaultCellStyle.Alignment = CellAlign(col.CellAppearance.HAlign(HorizontalAlignment.Left))
                    If Not col.CellAppearance.BackColor.IsEmpty Then vc.DefaultCellStyle.BackColor = col.CellAppearance.BackColor
                    If Not col.CellAppearance.ForeColor.IsEmpty Then vc.DefaultCellStyle.ForeColor = col.CellAppearance.ForeColor
                End If
                If vc.Visible Then lastVisible = vc
            Next
            If lay.AutoFitStyle = AutoFitStyle.ExtendLastColumn AndAlso lastVisible IsNot Nothing Then
                lastVisible.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            End If
            If sortCol IsNot Nothing AndAlso View.SortedColumn IsNot sortCol AndAlso Data.List IsNot Nothing Then
                View.Sort(sortCol, ListSortDirection.Ascending)
            End If
            View.Invalidate()
        End Sub

        Private Shared Function CellAlign(a As HorizontalAlignment) As DataGridViewContentAlignment
            Select Case a
                Case HorizontalAlignment.Center : Return DataGridViewContentAlignment.MiddleCenter
                Case HorizontalAlignment.Right : Return DataGridViewContentAlignment.MiddleRight
            End Select
            Return DataGridViewContentAlignment.MiddleLeft
        End Function

        ''' <summary>Cell appearances that InitializeRow set are drawn as the cells' style.</summary>
        Private Sub View_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs)
            If e.RowIndex < 0 OrElse e.RowIndex >= Data.Rows.Count OrElse e.ColumnIndex < 0 Then Exit Sub
            Dim col As UltraGridColumn = Data.Layout.Bands(0).Columns.Find(View.Columns(e.ColumnIndex).DataPropertyName)
            If col Is Nothing Then Exit Sub
            Dim cell As UltraGridCell = Data.Rows(e.RowIndex).Cells.Find(col)
            If cell Is Nothing OrElse Not cell.HasAppearance Then Exit Sub
            Dim a As Appearance = cell.Appearance
            If Not a.BackColor.IsEmpty Then e.CellStyle.BackColor = a.BackColor
            If Not a.ForeColor.IsEmpty Then e.CellStyle.ForeColor = a.ForeColor
            e.CellStyle.Font = a.Font(If(e.CellStyle.Font, Font))
        End Sub

        Private Sub View_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs)
            If e.RowIndex >= 0 AndAlso e.RowIndex < Data.Rows.Count Then
                RaiseEvent DoubleClickRow(Me, New DoubleClickRowEventArgs(Data.Rows(e.RowIndex)))
            End If
        End Sub

        Private Sub LayoutChanged() Implements IGridOwner.LayoutChanged
            ApplyLayout()
        End Sub

        Private Sub RowChanged(row As UltraGridRow) Implements IGridOwner.RowChanged
            If row.Index < View.Rows.Count Then View.InvalidateRow(row.Index)
        End Sub

        Private Sub ActivateRow(row As UltraGridRow) Implements IGridOwner.ActivateRow
            If row.Index >= View.Rows.Count Then Exit Sub
            For Each c As DataGridViewCell In View.Rows(row.Index).Cells
                If c.Visible Then View.CurrentCell = c : Exit Sub
            Next
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            bInit = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            bInit = False
            If Data.DataSource IsNot Nothing Then Data.Bind() Else ApplyLayout()
        End Sub
    End Class

    ''' <summary>
    ''' A drop-down list of the rows of DataSource: the box shows DisplayMember, Value is the
    ''' ValueMember of the selected row, and the list draws each row's visible columns.
    ''' </summary>
    Public Class UltraCombo
        Inherits ComboBox
        Implements ISupportInitialize, IGridOwner

        Friend ReadOnly Data As GridData
        Private ReadOnly oRows As RowsCollection
        Private lDropDownWidth As Integer
        Private ReadOnly oTextWidths As New Dictionary(Of UltraGridColumn, Integer)
        Private bFilling As Boolean
        Private bInit As Boolean

        Public Event InitializeLayout As EventHandler(Of InitializeLayoutEventArgs)
        Public Event InitializeRow As EventHandler(Of InitializeRowEventArgs)
        Public Event ValueChanged As EventHandler

        Public Sub New()
            Data = New GridData(Me)
            oRows = New RowsCollection(Data)
            AddHandler Data.InitializeLayout, Sub(s, e) RaiseEvent InitializeLayout(Me, e)
            AddHandler Data.InitializeRow, Sub(s, e) RaiseEvent InitializeRow(Me, e)
            DrawMode = DrawMode.OwnerDrawFixed
        End Sub

        Public Shadows Property DataSource As Object
            Get
                Return Data.DataSource
            End Get
            Set(value As Object)
                Data.DataSource = value
                If Not bInit Then Data.Bind()
            End Set
        End Property

        Public Shadows Property DisplayMember As String
            Get
                Return Data.DisplayMember
            End Get
            Set(value As String)
                Data.DisplayMember = If(value, "")
                FillItems()
            End Set
        End Property

        Public Shadows Property ValueMember As String
            Get
                Return Data.ValueMember
            End Get
            Set(value As String)
                Data.ValueMember = If(value, "")
            End Set
        End Property

        Public ReadOnly Property DisplayLayout As UltraGridLayout
            Get
                Return Data.Layout
            End Get
        End Property

        Public ReadOnly Property Rows As RowsCollection
            Get
                Return oRows
            End Get
        End Property

        Public Shadows Property DropDownStyle As UltraComboStyle
            Get
                Return If(MyBase.DropDownStyle = ComboBoxStyle.DropDownList, UltraComboStyle.DropDownList, UltraComboStyle.DropDown)
            End Get
            Set(value As UltraComboStyle)
                MyBase.DropDownStyle = If(value = UltraComboStyle.DropDownList, ComboBoxStyle.DropDownList, ComboBoxStyle.DropDown)
            End Set
        End Property

        ''' <summary>Width of the drop-down; -1 fits it to the visible columns.</summary>
        Public Shadows Property DropDownWidth As Integer
            Get
                Return lDropDownWidth
            End Get
            Set(value As Integer)
                lDropDownWidth = value
                ApplyDropDownWidth()
            End Set
        End Property

        Public ReadOnly Property SelectedRow As UltraGridRow
            Get
                Return TryCast(SelectedItem, UltraGridRow)
            End Get
        End Property

        ''' <summary>ValueMember of the selected row; setting it selects the row with that value or none.</summary>
        Public Property Value As Object
            Get
                Dim row As UltraGridRow = SelectedRow
                Dim col As UltraGridColumn = Data.ValueColumn
                If row Is Nothing OrElse col Is Nothing Then Return Nothing
                Return row.Cells(col).Value
            End Get
            Set(value As Object)
                Dim col As UltraGridColumn = Data.ValueColumn
                Dim idx As Integer = -1
                If col IsNot Nothing Then
                    For i As Integer = 0 To Items.Count - 1
                        If SameValue(DirectCast(Items(i), UltraGridRow).Cells(col).Value, value) Then idx = i : Exit For
                    Next
                End If
                SelectedIndex = idx
            End Set
        End Property

        ''' <summary>The display text; in a drop-down list setting it selects the row with that text.</summary>
        Public Overrides Property Text As String
            Get
                Return MyBase.Text
            End Get
            Set(value As String)
                If MyBase.DropDownStyle = ComboBoxStyle.DropDownList Then
                    SelectedIndex = FindStringExact(If(value, ""))
                Else
                    MyBase.Text = value
                End If
            End Set
        End Property

        Private Function VisibleColumns() As List(Of UltraGridColumn)
            Dim l As New List(Of UltraGridColumn)
            If Data.Layout.Bands.Count = 0 Then Return l
            For Each c As UltraGridColumn In Data.Layout.Bands(0).Columns
                If Not c.Hidden Then l.Add(c)
            Next
            l.Sort(Function(a, b) If(a.Header.VisiblePosition <> b.Header.VisiblePosition, a.Header.VisiblePosition.CompareTo(b.Header.VisiblePosition), a.Index.CompareTo(b.Index)))
            Return l
        End Function

        ''' <summary>A column's Width, or the width of its longest text (measured once per fill).</summary>
        Private Function ColumnWidth(c As UltraGridColumn) As Integer
            If c.Width > 0 Then Return c.Width
            Dim w As Integer = 20
            If oTextWidths.TryGetValue(c, w) Then Return w
            w = 20
            For Each r As UltraGridRow In Data.Rows
                w = Math.Max(w, TextRenderer.MeasureText(r.Cells(c).Text, Font).Width + 6)
            Next
            oTextWidths(c) = w
            Return w
        End Function

        ''' <summary>The rows as items, sorted by a column whose SortIndicator is Ascending.</summary>
        Private Sub FillItems()
            Dim selected As UltraGridRow = SelectedRow
            oTextWidths.Clear()
            Dim rows As New List(Of UltraGridRow)(Data.Rows)
            If Data.Layout.Bands.Count > 0 Then
                For Each c As UltraGridColumn In Data.Layout.Bands(0).Columns
                    ' As in the grid, only an Ascending indicator sorts the items here; Descending
                    ' is ignored, whereas the Infragistics UltraCombo sorts such a column
                    ' descending.
                    If c.SortIndicator = SortIndicator.Ascending Then
                        Dim sortCol As UltraGridColumn = c
                        rows = rows.OrderBy(Function(r) r.Cells(sortCol).Text, StringComparer.CurrentCultureIgnoreCase).ToList
                        Exit For
                    End If
                Next
            End If
            bFilling = True
            BeginUpdate()
            Items.Clear()
            Items.AddRange(rows.ToArray)
            SelectedIndex = If(selected Is Nothing, -1, Items.IndexOf(selected))
            EndUpdate()
            bFilling = False
            ApplyDropDownWidth()
            If SelectedRow IsNot selected Then OnSelectedIndexChanged(EventArgs.Empty)
        End Sub

        Private Sub ApplyDropDownWidth()
            Dim w As Integer = lDropDownWidth
            If w < 0 Then
                w = 0
                For Each c As UltraGridColumn In VisibleColumns()
                    w += ColumnWidth(c)
                Next
                w += SystemInformation.VerticalScrollBarWidth
            End If
            MyBase.DropDownWidth = Math.Max(Math.Max(w, Width), 1)
        End Sub

        ''' <summary>The box shows the display text; the list shows each visible column side by side.</summary>
        Protected Overrides Sub OnDrawItem(e As DrawItemEventArgs)
            ' The drop-down draws only each visible column's text side by side, with no column
            ' headers, whereas the Infragistics UltraCombo drops down a grid that shows column
            ' headers.
            e.DrawBackground()
            If e.Index >= 0 AndAlso e.Index < Items.Count Then
                Dim row As UltraGridRow = DirectCast(Items(e.Index), UltraGridRow)
                Dim fore As Color = If((e.State And DrawItemState.Selected) = DrawItemState.Selected, SystemColors.HighlightText, ForeColor)
                If (e.State And DrawItemState.ComboBoxEdit) = DrawItemState.ComboBoxEdit Then
                    TextRenderer.DrawText(e.Graphics, row.ToString, Font, e.Bounds, fore, TextFormatFlags.Left Or TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis)
                Else
                    Dim x As Integer = e.Bounds.X
                    For Each c As UltraGridColumn In VisibleColumns()
                        Dim w As Integer = ColumnWidth(c)
                        Dim rc As New Rectangle(x, e.Bounds.Y, w, e.Bounds.Height)
                        TextRenderer.DrawText(e.Graphics, row.Cells(c).Text, Font, rc, fore, TextFormatFlags.Left Or TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis)
                        x += w
                    Next
                End If
            End If
            e.DrawFocusRectangle()
            MyBase.OnDrawItem(e)
        End Sub

        Protected Overrides Sub OnSelectedIndexChanged(e As EventArgs)
            MyBase.OnSelectedIndexChanged(e)
            If Not bFilling Then RaiseEvent ValueChanged(Me, EventArgs.Empty)
        End Sub

        Private Sub LayoutChanged() Implements IGridOwner.LayoutChanged
            If Not bInit Then FillItems()
        End Sub

        Private Sub RowChanged(row As UltraGridRow) Implements IGridOwner.RowChanged
            Invalidate()
        End Sub

        Private Sub ActivateRow(row As UltraGridRow) Implements IGridOwner.ActivateRow
            SelectedIndex = Items.IndexOf(row)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            bInit = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            bInit = False
            If Data.DataSource IsNot Nothing Then Data.Bind()
        End Sub
    End Class

End Namespace
