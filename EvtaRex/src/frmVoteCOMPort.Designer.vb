<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmVoteCOMPort
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.lstCOMPorts = New System.Windows.Forms.ListBox()
        Me.btnUsePort = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(335, 103)
        Me.btnClose.Margin = New System.Windows.Forms.Padding(5)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(91, 31)
        Me.btnClose.TabIndex = 2
        Me.btnClose.Text = "&Schliessen"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'lstCOMPorts
        '
        Me.lstCOMPorts.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstCOMPorts.FormattingEnabled = True
        Me.lstCOMPorts.ItemHeight = 15
        Me.lstCOMPorts.Location = New System.Drawing.Point(16, 15)
        Me.lstCOMPorts.Margin = New System.Windows.Forms.Padding(4)
        Me.lstCOMPorts.Name = "lstCOMPorts"
        Me.lstCOMPorts.Size = New System.Drawing.Size(410, 79)
        Me.lstCOMPorts.TabIndex = 0
        '
        'btnUsePort
        '
        Me.btnUsePort.Location = New System.Drawing.Point(16, 103)
        Me.btnUsePort.Margin = New System.Windows.Forms.Padding(5)
        Me.btnUsePort.Name = "btnUsePort"
        Me.btnUsePort.Size = New System.Drawing.Size(187, 31)
        Me.btnUsePort.TabIndex = 1
        Me.btnUsePort.Text = "&COM-Port x verwenden"
        Me.btnUsePort.UseVisualStyleBackColor = True
        '
        'frmVoteCOMPort
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(439, 145)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnUsePort)
        Me.Controls.Add(Me.lstCOMPorts)
        Me.Controls.Add(Me.btnClose)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "frmVoteCOMPort"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "COM-Port-Einstellung"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents lstCOMPorts As System.Windows.Forms.ListBox
    Friend WithEvents btnUsePort As System.Windows.Forms.Button
End Class
