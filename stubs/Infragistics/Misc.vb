' Stand-in for the commercial Infragistics WinForms controls: Infragistics.Win.Misc (UltraLabel,
' UltraPanel, UltraButton, UltraGroupBox) built on the standard WinForms controls.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace Infragistics.Win.Misc

    ''' <summary>A Label whose Appearance sets colours, font and horizontal alignment.</summary>
    Public Class UltraLabel
        Inherits Label

        Private oAppearance As Appearance

        ''' <summary>
        ''' WrapText is only stored and nothing here reads it, so the label never follows it, while
        ''' in Infragistics UltraLabel it decides whether the text wraps.
        ''' </summary>
        Public Property WrapText As Boolean = True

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
            Select Case oAppearance.HAlign(HorizontalAlignment.Left)
                Case HorizontalAlignment.Center : TextAlign = ContentAlignment.TopCenter
                Case HorizontalAlignment.Right : TextAlign = ContentAlignment.TopRight
                Case Else : TextAlign = ContentAlignment.TopLeft
            End Select
        End Sub
    End Class

    ''' <summary>A Panel whose Appearance sets colours and the stretched background image.</summary>
    Public Class UltraPanel
        Inherits Panel

        Private oAppearance As Appearance

        ''' <summary>The panel holds its child controls itself.</summary>
        Public ReadOnly Property ClientArea As Control
            Get
                Return Me
            End Get
        End Property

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
            BackgroundImage = oAppearance.ImageBackground
            BackgroundImageLayout = ImageLayout.Stretch
        End Sub
    End Class

    Public Class UltraButton
        Inherits Button
    End Class

    Public Class UltraGroupBox
        Inherits GroupBox
        Implements ISupportInitialize

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
            SuspendLayout()
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            ResumeLayout(False)
        End Sub
    End Class

End Namespace
