' Stand-in for Microsoft.VisualBasic.PowerPacks (Visual Basic Power Packs): ShapeContainer with
' its Shapes and LineShape, as frmInit uses them. The container draws its lines.
Imports System.Drawing
Imports System.Windows.Forms

Namespace Microsoft.VisualBasic.PowerPacks

    ''' <summary>A shape drawn by the ShapeContainer that is its Parent.</summary>
    Public MustInherit Class Shape
        Private oParent As ShapeContainer

        Public Property Name As String = ""

        Public Property Parent As ShapeContainer
            Get
                Return oParent
            End Get
            Set(value As ShapeContainer)
                If oParent Is value Then Exit Property
                If oParent IsNot Nothing Then oParent.Shapes.Remove(Me)
                oParent = value
                If oParent IsNot Nothing AndAlso Not oParent.Shapes.Contains(Me) Then oParent.Shapes.Add(Me)
            End Set
        End Property

        Friend Sub Invalidate()
            If oParent IsNot Nothing Then oParent.Invalidate()
        End Sub

        Friend MustOverride Sub Draw(g As Graphics)
    End Class

    ''' <summary>A line from (X1, Y1) to (X2, Y2) in its container's coordinates.</summary>
    Public Class LineShape
        Inherits Shape

        Private lX1, lX2, lY1, lY2 As Integer

        ''' <summary>
        ''' Setting BorderColor or BorderWidth does not invalidate the container in this stub, so
        ''' the change shows only at the next repaint; the Power Packs LineShape redraws at once.
        ''' </summary>
        Public Property BorderColor As Color = SystemColors.WindowText
        Public Property BorderWidth As Integer = 1

        Public Property X1 As Integer
            Get
                Return lX1
            End Get
            Set(value As Integer)
                lX1 = value
                Invalidate()
            End Set
        End Property

        Public Property X2 As Integer
            Get
                Return lX2
            End Get
            Set(value As Integer)
                lX2 = value
                Invalidate()
            End Set
        End Property

        Public Property Y1 As Integer
            Get
                Return lY1
            End Get
            Set(value As Integer)
                lY1 = value
                Invalidate()
            End Set
        End Property

        Public Property Y2 As Integer
            Get
                Return lY2
            End Get
            Set(value As Integer)
                lY2 = value
                Invalidate()
            End Set
        End Property

        Friend Overrides Sub Draw(g As Graphics)
            Using p As New Pen(BorderColor, BorderWidth)
                g.DrawLine(p, lX1, lY1, lX2, lY2)
            End Using
        End Sub
    End Class

    Public Class ShapeCollection
        Inherits System.Collections.ObjectModel.Collection(Of Shape)

        Private ReadOnly oOwner As ShapeContainer

        Friend Sub New(owner As ShapeContainer)
            oOwner = owner
        End Sub

        Public Sub AddRange(shapes As Shape())
            For Each s As Shape In shapes
                Add(s)
            Next
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As Shape)
            MyBase.InsertItem(index, item)
            item.Parent = oOwner
            oOwner.Invalidate()
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            Dim item As Shape = Me(index)
            MyBase.RemoveItem(index)
            If item.Parent Is oOwner Then item.Parent = Nothing
            oOwner.Invalidate()
        End Sub
    End Class

    ''' <summary>A control that draws its shapes over its parent's background.</summary>
    Public Class ShapeContainer
        Inherits Control

        Private ReadOnly oShapes As ShapeCollection

        Public Sub New()
            oShapes = New ShapeCollection(Me)
            SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint, True)
            BackColor = Color.Transparent
        End Sub

        Public ReadOnly Property Shapes As ShapeCollection
            Get
                Return oShapes
            End Get
        End Property

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            For Each s As Shape In oShapes
                s.Draw(e.Graphics)
            Next
        End Sub
    End Class

End Namespace
