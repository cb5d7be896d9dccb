' Stand-in for the commercial Infragistics WinForms controls: Infragistics.Win.UltraWinStatusBar
' (UltraStatusBar with its panels) built on a StatusStrip with labels and progress bars.
Imports System.ComponentModel
Imports System.Windows.Forms

Namespace Infragistics.Win.UltraWinStatusBar

    Public Enum PanelSizingMode
        [Default]
        Spring
    End Enum

    ''' <summary>
    ''' Only Text, Date and Progress exist here, while the Infragistics PanelStyle enum has further
    ''' styles such as Time.
    ''' </summary>
    Public Enum PanelStyle
        Text
        [Date]
        Progress
    End Enum

    ''' <summary>Range and value of a panel's progress bar.</summary>
    Public Class ProgressBarInfo
        Private ReadOnly oBar As ToolStripProgressBar

        Friend Sub New(bar As ToolStripProgressBar)
            oBar = bar
        End Sub

        Public Property Minimum As Integer
            Get
                Return oBar.Minimum
            End Get
            Set(value As Integer)
                oBar.Minimum = value
            End Set
        End Property

        Public Property Maximum As Integer
            Get
                Return oBar.Maximum
            End Get
            Set(value As Integer)
                oBar.Maximum = value
            End Set
        End Property

        Public Property Value As Integer
            Get
                Return oBar.Value
            End Get
            Set(value As Integer)
                oBar.Value = Math.Max(oBar.Minimum, Math.Min(oBar.Maximum, value))
            End Set
        End Property
    End Class

    ''' <summary>
    ''' A panel of the status bar: a label with its text (Style Text) or today's date (Style Date),
    ''' or a progress bar (Style Progress).
    ''' </summary>
    Public Class UltraStatusPanel
        Friend ReadOnly Label As New ToolStripStatusLabel With {.TextAlign = Drawing.ContentAlignment.MiddleLeft}
        Friend ReadOnly Bar As New ToolStripProgressBar
        Private ReadOnly oProgress As ProgressBarInfo
        Private eStyle As PanelStyle = PanelStyle.Text
        Private eSizing As PanelSizingMode
        Private sText As String = ""

        Public Sub New()
            oProgress = New ProgressBarInfo(Bar)
            Apply()
        End Sub

        Public ReadOnly Property ProgressBarInfo As ProgressBarInfo
            Get
                Return oProgress
            End Get
        End Property

        Public Property Style As PanelStyle
            Get
                Return eStyle
            End Get
            Set(value As PanelStyle)
                eStyle = value
                Apply()
            End Set
        End Property

        Public Property SizingMode As PanelSizingMode
            Get
                Return eSizing
            End Get
            Set(value As PanelSizingMode)
                eSizing = value
                Apply()
            End Set
        End Property

        Public Property Text As String
            Get
                Return sText
            End Get
            Set(value As String)
                sText = If(value, "")
                Apply()
            End Set
        End Property

        Private Sub Apply()
            Label.Visible = (eStyle <> PanelStyle.Progress)
            Bar.Visible = (eStyle = PanelStyle.Progress)
            Label.Spring = (eSizing = PanelSizingMode.Spring)
            Label.Text = If(eStyle = PanelStyle.Date, Date.Today.ToShortDateString, sText)
        End Sub
    End Class

    Public Class UltraStatusPanelsCollection
        Inherits System.Collections.ObjectModel.Collection(Of UltraStatusPanel)

        Private ReadOnly oBar As UltraStatusBar

        Friend Sub New(bar As UltraStatusBar)
            oBar = bar
        End Sub

        Public Sub AddRange(panels As UltraStatusPanel())
            For Each p As UltraStatusPanel In panels
                Add(p)
            Next
        End Sub

        ''' <summary>
        ''' Only inserting is passed on to the strip; removing, replacing or clearing panels leaves
        ''' their label and bar on the StatusStrip, whereas the Infragistics bar stops showing a
        ''' panel removed from Panels.
        ''' </summary>
        Protected Overrides Sub InsertItem(index As Integer, item As UltraStatusPanel)
            MyBase.InsertItem(index, item)
            oBar.Items.Insert(index * 2, item.Bar)
            oBar.Items.Insert(index * 2, item.Label)
        End Sub
    End Class

    Public Class UltraStatusBar
        Inherits StatusStrip
        Implements ISupportInitialize

        Private ReadOnly oPanels As UltraStatusPanelsCollection

        Public Sub New()
            oPanels = New UltraStatusPanelsCollection(Me)
        End Sub

        Public ReadOnly Property Panels As UltraStatusPanelsCollection
            Get
                Return oPanels
            End Get
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            SuspendLayout()
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            ResumeLayout(False)
        End Sub
    End Class

End Namespace
