' Stand-in for the commercial Infragistics WinForms controls: Infragistics.Win.UltraWinEditors
' (UltraTextEditor, UltraComboEditor, UltraOptionSet, UltraDateTimeEditor) built on the standard
' WinForms TextBox, ComboBox, RadioButtons and DateTimePicker.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace Infragistics.Win.UltraWinEditors

    ''' <summary>A TextBox whose Appearance sets colours, font and text alignment.</summary>
    Public Class UltraTextEditor
        Inherits TextBox
        Implements ISupportInitialize

        Private oAppearance As Appearance

        Public Property Appearance As Appearance
            Get
                Return oAppearance
            End Get
            Set(value As Appearance)
                If oAppearance IsNot Nothing Then RemoveHandler oAppearance.Changed, AddressOf ApplyAppearance
                oAppearance = value
                If oAppearance IsNot Nothing Then AddHandler oAppearance.Changed, AddressOf ApplyAppearance
                ApplyAppearance(Me, EventArgs.Empty)
            End Set
        End Property

        Private Sub ApplyAppearance(sender As Object, e As EventArgs)
            If oAppearance Is Nothing Then Exit Sub
            oAppearance.ApplyTo(Me)
            TextAlign = oAppearance.HAlign(HorizontalAlignment.Left)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>
    ''' A ComboBox whose entries are ValueListItems made from the rows of DataSource: DataValue from
    ''' ValueMember, DisplayText from DisplayMember, ListObject the row itself.
    ''' </summary>
    Public Class UltraComboEditor
        Inherits ComboBox
        Implements ISupportInitialize

        Private oDataSource As Object
        Private oBindingList As IBindingList
        Private sDisplayMember As String = ""
        Private sValueMember As String = ""
        Private eSortStyle As ValueListSortStyle = ValueListSortStyle.None
        Private bFilling As Boolean

        Public Event SelectionChanged As EventHandler

        Public Sub New()
            MyBase.DropDownStyle = ComboBoxStyle.DropDown
        End Sub

        Public Shadows Property DataSource As Object
            Get
                Return oDataSource
            End Get
            Set(value As Object)
                If oBindingList IsNot Nothing Then RemoveHandler oBindingList.ListChanged, AddressOf List_Changed
                oDataSource = value
                oBindingList = TryCast(GetList(value, ""), IBindingList)
                If oBindingList IsNot Nothing Then AddHandler oBindingList.ListChanged, AddressOf List_Changed
                FillItems()
            End Set
        End Property

        Public Shadows Property DisplayMember As String
            Get
                Return sDisplayMember
            End Get
            Set(value As String)
                sDisplayMember = If(value, "")
                FillItems()
            End Set
        End Property

        Public Shadows Property ValueMember As String
            Get
                Return sValueMember
            End Get
            Set(value As String)
                sValueMember = If(value, "")
                FillItems()
            End Set
        End Property

        Public Shadows Property DropDownStyle As Infragistics.Win.DropDownStyle
            Get
                Return If(MyBase.DropDownStyle = ComboBoxStyle.DropDownList, Infragistics.Win.DropDownStyle.DropDownList, Infragistics.Win.DropDownStyle.DropDown)
            End Get
            Set(value As Infragistics.Win.DropDownStyle)
                MyBase.DropDownStyle = If(value = Infragistics.Win.DropDownStyle.DropDownList, ComboBoxStyle.DropDownList, ComboBoxStyle.DropDown)
            End Set
        End Property

        ''' <summary>
        ''' Only Ascending turns sorting on here, by display text, and any other style leaves the
        ''' items in list order, while Infragistics also sorts by the descending styles.
        ''' </summary>
        Public Property SortStyle As ValueListSortStyle
            Get
                Return eSortStyle
            End Get
            Set(value As ValueListSortStyle)
                eSortStyle = value
                MyBase.Sorted = (value = ValueListSortStyle.Ascending)
            End Set
        End Property

        Public Shadows ReadOnly Property SelectedItem As ValueListItem
            Get
                Return TryCast(MyBase.SelectedItem, ValueListItem)
            End Get
        End Property

        ''' <summary>DataValue of the selected item; setting it selects the item with that value or none.</summary>
        Public Property Value As Object
            Get
                Dim item As ValueListItem = SelectedItem
                Return If(item Is Nothing, Nothing, item.DataValue)
            End Get
            Set(value As Object)
                Dim idx As Integer = -1
                For i As Integer = 0 To Items.Count - 1
                    If SameValue(DirectCast(Items(i), ValueListItem).DataValue, value) Then idx = i : Exit For
                Next
                SelectedIndex = idx
            End Set
        End Property

        Private Sub List_Changed(sender As Object, e As ListChangedEventArgs)
            FillItems()
        End Sub

        Private Sub FillItems()
            Dim oldValue As Object = Value
            Dim bHadSelection As Boolean = SelectedIndex >= 0
            bFilling = True
            BeginUpdate()
            Items.Clear()
            Dim list As IList = GetList(oDataSource, "")
            If list IsNot Nothing Then
                For Each row As Object In list
                    Dim v As Object = If(sValueMember = "", row, FieldValue(row, sValueMember))
                    Dim t As Object = If(sDisplayMember = "", v, FieldValue(row, sDisplayMember))
                    Items.Add(New ValueListItem(v, If(t Is Nothing, "", t.ToString), row))
                Next
            End If
            EndUpdate()
            bFilling = False
            If bHadSelection Then Value = oldValue
        End Sub

        Protected Overrides Sub OnSelectedIndexChanged(e As EventArgs)
            MyBase.OnSelectedIndexChanged(e)
            If Not bFilling Then RaiseEvent SelectionChanged(Me, EventArgs.Empty)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>A row of RadioButtons, one per ValueListItem; CheckedIndex is the checked one or -1.</summary>
    Public Class UltraOptionSet
        Inherits Panel
        Implements ISupportInitialize

        Private ReadOnly oItems As New ValueListItemsCollection
        Private oAppearance As Appearance
        Private eBorderStyle As UIElementBorderStyle = UIElementBorderStyle.Default
        Private lSpacing As Integer
        Private bInit As Boolean

        Public Sub New()
            MyBase.BorderStyle = Windows.Forms.BorderStyle.FixedSingle
            AddHandler oItems.Changed, AddressOf Items_Changed
        End Sub

        Public ReadOnly Property Items As ValueListItemsCollection
            Get
                Return oItems
            End Get
        End Property

        Public Property Appearance As Appearance
            Get
                Return oAppearance
            End Get
            Set(value As Appearance)
                If oAppearance IsNot Nothing Then RemoveHandler oAppearance.Changed, AddressOf Items_Changed
                oAppearance = value
                If oAppearance IsNot Nothing Then AddHandler oAppearance.Changed, AddressOf Items_Changed
                BuildButtons()
            End Set
        End Property

        ''' <summary>
        ''' Only None removes the border here and every other style draws the same single line,
        ''' while in Infragistics each UIElementBorderStyle draws its own kind of border.
        ''' </summary>
        Public Shadows Property BorderStyle As UIElementBorderStyle
            Get
                Return eBorderStyle
            End Get
            Set(value As UIElementBorderStyle)
                eBorderStyle = value
                MyBase.BorderStyle = If(value = UIElementBorderStyle.None, Windows.Forms.BorderStyle.None, Windows.Forms.BorderStyle.FixedSingle)
            End Set
        End Property

        Public Property ItemSpacingHorizontal As Integer
            Get
                Return lSpacing
            End Get
            Set(value As Integer)
                lSpacing = value
                ArrangeButtons()
            End Set
        End Property

        Public Property CheckedIndex As Integer
            Get
                For i As Integer = 0 To Controls.Count - 1
                    If DirectCast(Controls(i), RadioButton).Checked Then Return i
                Next
                Return -1
            End Get
            Set(value As Integer)
                For i As Integer = 0 To Controls.Count - 1
                    DirectCast(Controls(i), RadioButton).Checked = (i = value)
                Next
            End Set
        End Property

        Private Sub Items_Changed(sender As Object, e As EventArgs)
            BuildButtons()
        End Sub

        ''' <summary>One RadioButton per item, checked as the item's CheckState says.</summary>
        Private Sub BuildButtons()
            If bInit Then Exit Sub
            Dim lChecked As Integer = CheckedIndex
            SuspendLayout()
            Controls.Clear()
            ' Only the font is taken from the Appearance of the set and of each item, and their
            ' colours are not applied here, while in Infragistics the appearance also colours the
            ' option set.
            Dim baseFont As Font = If(oAppearance Is Nothing, Font, oAppearance.Font(Font))
            For i As Integer = 0 To oItems.Count - 1
                Dim item As ValueListItem = oItems(i)
                Dim rb As New RadioButton With {.Text = item.ToString, .AutoSize = False, .TabStop = (i = 0)}
                rb.Font = If(item.Appearance Is Nothing, baseFont, item.Appearance.Font(baseFont))
                rb.Checked = If(lChecked >= 0, i = lChecked, item.CheckState = CheckState.Checked)
                Controls.Add(rb)
            Next
            ArrangeButtons()
            ResumeLayout(False)
        End Sub

        Private Sub ArrangeButtons()
            Dim x As Integer = 0
            For Each rb As Control In Controls
                Dim sz As Size = TextRenderer.MeasureText(rb.Text, rb.Font)
                rb.Size = New Size(sz.Width + 20, Math.Max(sz.Height + 2, Height))
                rb.Location = New Point(x, 0)
                x += rb.Width + lSpacing
            Next
        End Sub

        Protected Overrides Sub OnFontChanged(e As EventArgs)
            MyBase.OnFontChanged(e)
            BuildButtons()
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            bInit = True
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            bInit = False
            BuildButtons()
        End Sub
    End Class

    ''' <summary>
    ''' A DateTimePicker whose Value may be Nothing (an empty editor); DateTime is the date it holds.
    ''' </summary>
    Public Class UltraDateTimeEditor
        Inherits DateTimePicker
        Implements ISupportInitialize

        Private bNull As Boolean
        Private bSetting As Boolean

        ''' <summary>
        ''' The Appearance is only stored here and nothing applies it, while in Infragistics it sets
        ''' the editor's colours and font.
        ''' </summary>
        Public Property Appearance As Appearance
        ''' <summary>
        ''' This setting is stored and ignored, so the picker's drop-down button always shows, while
        ''' in Infragistics it decides when the button is displayed.
        ''' </summary>
        Public Property DropDownButtonDisplayStyle As ButtonDisplayStyle

        Public Sub New()
            Format = DateTimePickerFormat.Short
        End Sub

        Public Property DateTime As Date
            Get
                Return MyBase.Value
            End Get
            Set(value As Date)
                SetDate(value, False)
            End Set
        End Property

        Public Shadows Property Value As Object
            Get
                If bNull Then Return Nothing
                Return MyBase.Value
            End Get
            Set(value As Object)
                If value Is Nothing OrElse TypeOf value Is DBNull Then
                    SetDate(MyBase.Value, True)
                Else
                    SetDate(CDate(value), False)
                End If
            End Set
        End Property

        Private Sub SetDate(d As Date, isNull As Boolean)
            bSetting = True
            Try
                MyBase.Value = d
            Finally
                bSetting = False
            End Try
            bNull = isNull
            If bNull Then
                CustomFormat = " "
                Format = DateTimePickerFormat.Custom
            Else
                Format = DateTimePickerFormat.Short
            End If
        End Sub

        ''' <summary>A date the user picks fills an empty editor.</summary>
        Protected Overrides Sub OnValueChanged(eventargs As EventArgs)
            If Not bSetting AndAlso bNull Then
                bNull = False
                Format = DateTimePickerFormat.Short
            End If
            MyBase.OnValueChanged(eventargs)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
