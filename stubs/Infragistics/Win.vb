' Stand-in for the commercial Infragistics WinForms controls: the shared types of Infragistics.Win
' (Appearance, ValueListItem and the enums that the designers set), written from the callers.
Imports System.Drawing
Imports System.Windows.Forms

Namespace Infragistics.Win

    Public Enum DefaultableBoolean
        [Default]
        [True]
        [False]
    End Enum

    Public Enum UIElementBorderStyle
        [Default]
        None
        Solid
        Dotted
    End Enum

    Public Enum GradientStyle
        [Default]
        Vertical
        Horizontal
    End Enum

    Public Enum GradientAlignment
        [Default]
        Element
    End Enum

    Public Enum TextTrimming
        [Default]
        EllipsisCharacter
    End Enum

    Public Enum HeaderStyle
        [Default]
        WindowsXPCommand
    End Enum

    Public Enum ValueListSortStyle
        None
        Ascending
    End Enum

    Public Enum DropDownStyle
        [Default]
        DropDown
        DropDownList
    End Enum

    Public Enum ButtonDisplayStyle
        [Default]
        Always
    End Enum

    ''' <summary>Font settings of an Appearance.</summary>
    Public Class FontData
        Private ReadOnly oOwner As Appearance
        Private eBold As DefaultableBoolean = DefaultableBoolean.Default
        Private fSize As Single = 0

        Friend Sub New(owner As Appearance)
            oOwner = owner
        End Sub

        Public Property Bold As DefaultableBoolean
            Get
                Return eBold
            End Get
            Set(value As DefaultableBoolean)
                eBold = value
                oOwner.OnChanged()
            End Set
        End Property

        Public Property BoldAsString As String
            Get
                Return eBold.ToString
            End Get
            Set(value As String)
                Bold = CType([Enum].Parse(GetType(DefaultableBoolean), value, True), DefaultableBoolean)
            End Set
        End Property

        Public Property SizeInPoints As Single
            Get
                Return fSize
            End Get
            Set(value As Single)
                fSize = value
                oOwner.OnChanged()
            End Set
        End Property

        ''' <summary>The font that these settings make of a base font.</summary>
        Friend Function Apply(baseFont As Font) As Font
            If eBold = DefaultableBoolean.Default AndAlso fSize <= 0 Then Return baseFont
            Dim style As FontStyle = baseFont.Style
            If eBold = DefaultableBoolean.True Then style = style Or FontStyle.Bold
            If eBold = DefaultableBoolean.False Then style = style And Not FontStyle.Bold
            Return New Font(baseFont.FontFamily, If(fSize > 0, fSize, baseFont.SizeInPoints), style, GraphicsUnit.Point)
        End Function
    End Class

    ''' <summary>
    ''' Colours, font and alignment of an element. Controls that own one apply it to the standard
    ''' control they are built on and follow its changes.
    ''' </summary>
    Public Class Appearance
        Private cBack As Color = Color.Empty
        Private cFore As Color = Color.Empty
        Private sHAlign As String = ""
        Private ReadOnly oFont As FontData

        Friend Event Changed As EventHandler

        Public Sub New()
            oFont = New FontData(Me)
        End Sub

        Friend Sub OnChanged()
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        ''' <summary>
        ''' AlphaLevel, BackColor2, BorderColor, the gradient settings and TextTrimming are only
        ''' stored in this stub: setting them raises no Changed event and ApplyTo ignores them,
        ''' whereas Infragistics paints with them.
        ''' </summary>
        Public Property AlphaLevel As Short
        Public Property BackColor2 As Color
        Public Property BorderColor As Color
        Public Property BackGradientStyle As GradientStyle
        Public Property BackGradientAlignment As GradientAlignment
        Public Property TextTrimming As TextTrimming

        Public Property BackColor As Color
            Get
                Return cBack
            End Get
            Set(value As Color)
                cBack = value
                OnChanged()
            End Set
        End Property

        Public Property ForeColor As Color
            Get
                Return cFore
            End Get
            Set(value As Color)
                cFore = value
                OnChanged()
            End Set
        End Property

        Private oImage As Image
        Public Property ImageBackground As Image
            Get
                Return oImage
            End Get
            Set(value As Image)
                oImage = value
                OnChanged()
            End Set
        End Property

        Public Property TextHAlignAsString As String
            Get
                Return sHAlign
            End Get
            Set(value As String)
                sHAlign = If(value, "")
                OnChanged()
            End Set
        End Property

        Public ReadOnly Property FontData As FontData
            Get
                Return oFont
            End Get
        End Property

        ''' <summary>Left, Center or Right of TextHAlignAsString as a HorizontalAlignment.</summary>
        Friend Function HAlign(defaultAlign As HorizontalAlignment) As HorizontalAlignment
            Select Case sHAlign.ToLowerInvariant
                Case "left" : Return HorizontalAlignment.Left
                Case "center" : Return HorizontalAlignment.Center
                Case "right" : Return HorizontalAlignment.Right
            End Select
            Return defaultAlign
        End Function

        Friend Function Font(baseFont As Font) As Font
            Return oFont.Apply(baseFont)
        End Function

        ''' <summary>Applies colours and font to a control.</summary>
        Friend Sub ApplyTo(ctl As Control)
            If Not cBack.IsEmpty Then ctl.BackColor = cBack
            If Not cFore.IsEmpty Then ctl.ForeColor = cFore
            Dim f As Font = oFont.Apply(ctl.Font)
            If f IsNot ctl.Font Then ctl.Font = f
        End Sub
    End Class

    ''' <summary>An entry of a value list: the value, its text and the list object it came from.</summary>
    Public Class ValueListItem
        Public Property DataValue As Object
        Public Property DisplayText As String
        Public Property Appearance As Appearance
        Public Property CheckState As CheckState

        Private oListObject As Object
        Public ReadOnly Property ListObject As Object
            Get
                Return oListObject
            End Get
        End Property

        Public Sub New()
        End Sub

        Friend Sub New(value As Object, text As String, listObject As Object)
            DataValue = value
            DisplayText = text
            oListObject = listObject
        End Sub

        Public Overrides Function ToString() As String
            If Not String.IsNullOrEmpty(DisplayText) Then Return DisplayText
            Return If(DataValue Is Nothing, "", DataValue.ToString)
        End Function
    End Class

    ''' <summary>The items of an option set; the owner rebuilds its display when they change.</summary>
    Public Class ValueListItemsCollection
        Inherits System.Collections.ObjectModel.Collection(Of ValueListItem)

        Friend Event Changed As EventHandler

        Public Sub AddRange(items As ValueListItem())
            For Each item As ValueListItem In items
                MyBase.InsertItem(Count, item)
            Next
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As ValueListItem)
            MyBase.InsertItem(index, item)
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub
    End Class

    ''' <summary>Reads the rows and fields of a bound DataSource (DataTable, DataView, DataSet with DataMember, lists).</summary>
    Friend Module BindingHelper
        Friend Function GetList(dataSource As Object, dataMember As String) As IList
            If dataSource Is Nothing Then Return Nothing
            Return TryCast(ListBindingHelper.GetList(dataSource, If(dataMember, "")), IList)
        End Function

        Friend Function GetFields(list As IList) As System.ComponentModel.PropertyDescriptorCollection
            If TypeOf list Is System.ComponentModel.ITypedList Then Return DirectCast(list, System.ComponentModel.ITypedList).GetItemProperties(Nothing)
            If list IsNot Nothing AndAlso list.Count > 0 Then Return System.ComponentModel.TypeDescriptor.GetProperties(list(0))
            Return New System.ComponentModel.PropertyDescriptorCollection(Nothing)
        End Function

        Friend Function FieldValue(item As Object, field As String) As Object
            If item Is Nothing Then Return Nothing
            Dim pd As System.ComponentModel.PropertyDescriptor = System.ComponentModel.TypeDescriptor.GetProperties(item).Find(field, True)
            If pd Is Nothing Then Return Nothing
            Return pd.GetValue(item)
        End Function

        ''' <summary>Loose equality of two values as the controls compare them (Integer, Long, enum, text).</summary>
        Friend Function SameValue(a As Object, b As Object) As Boolean
            If a Is Nothing OrElse b Is Nothing OrElse TypeOf a Is DBNull OrElse TypeOf b Is DBNull Then
                Return (a Is Nothing OrElse TypeOf a Is DBNull) AndAlso (b Is Nothing OrElse TypeOf b Is DBNull)
            End If
            Try
                Return CBool(CObj(a) = CObj(b))
            Catch ex As Exception
                Return a.ToString = b.ToString
            End Try
        End Function
    End Module

End Namespace
