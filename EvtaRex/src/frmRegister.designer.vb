<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRegister
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRegister))
        Me.txtKeyA = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtKeyB = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtKeyC = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtKeyD = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.btnRegister = New Infragistics.Win.Misc.UltraButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblArt = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.UltraGroupBox3 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.lblLocal = New Infragistics.Win.Misc.UltraLabel()
        Me.tmrCheckKey = New System.Windows.Forms.Timer(Me.components)
        CType(Me.txtKeyA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKeyB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKeyC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKeyD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        CType(Me.UltraGroupBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtKeyA
        '
        Appearance1.BackColor = System.Drawing.Color.White
        Appearance1.ForeColor = System.Drawing.Color.Black
        Appearance1.TextHAlignAsString = "Center"
        Me.txtKeyA.Appearance = Appearance1
        Me.txtKeyA.AutoSize = False
        Me.txtKeyA.BackColor = System.Drawing.Color.White
        Me.txtKeyA.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtKeyA.Location = New System.Drawing.Point(59, 31)
        Me.txtKeyA.MaxLength = 5
        Me.txtKeyA.Name = "txtKeyA"
        Me.txtKeyA.Size = New System.Drawing.Size(70, 24)
        Me.txtKeyA.TabIndex = 0
        Me.txtKeyA.Text = "ABCDE"
        Me.txtKeyA.WordWrap = False
        '
        'txtKeyB
        '
        Appearance2.BackColor = System.Drawing.Color.White
        Appearance2.ForeColor = System.Drawing.Color.Black
        Appearance2.TextHAlignAsString = "Center"
        Me.txtKeyB.Appearance = Appearance2
        Me.txtKeyB.AutoSize = False
        Me.txtKeyB.BackColor = System.Drawing.Color.White
        Me.txtKeyB.Font = New System.Drawing.Font("Courier New", 12.0!)
        Me.txtKeyB.Location = New System.Drawing.Point(135, 31)
        Me.txtKeyB.MaxLength = 5
        Me.txtKeyB.Name = "txtKeyB"
        Me.txtKeyB.Size = New System.Drawing.Size(70, 24)
        Me.txtKeyB.TabIndex = 1
        Me.txtKeyB.Text = "FGHIJ"
        Me.txtKeyB.WordWrap = False
        '
        'txtKeyC
        '
        Appearance3.BackColor = System.Drawing.Color.White
        Appearance3.ForeColor = System.Drawing.Color.Black
        Appearance3.TextHAlignAsString = "Center"
        Me.txtKeyC.Appearance = Appearance3
        Me.txtKeyC.AutoSize = False
        Me.txtKeyC.BackColor = System.Drawing.Color.White
        Me.txtKeyC.Font = New System.Drawing.Font("Courier New", 12.0!)
        Me.txtKeyC.Location = New System.Drawing.Point(211, 31)
        Me.txtKeyC.MaxLength = 5
        Me.txtKeyC.Name = "txtKeyC"
        Me.txtKeyC.Size = New System.Drawing.Size(70, 24)
        Me.txtKeyC.TabIndex = 2
        Me.txtKeyC.Text = "lmnop"
        Me.txtKeyC.WordWrap = False
        '
        'txtKeyD
        '
        Appearance4.BackColor = System.Drawing.Color.White
        Appearance4.ForeColor = System.Drawing.Color.Black
        Appearance4.TextHAlignAsString = "Center"
        Me.txtKeyD.Appearance = Appearance4
        Me.txtKeyD.AutoSize = False
        Me.txtKeyD.BackColor = System.Drawing.Color.White
        Me.txtKeyD.Font = New System.Drawing.Font("Courier New", 12.0!)
        Me.txtKeyD.Location = New System.Drawing.Point(287, 31)
        Me.txtKeyD.MaxLength = 5
        Me.txtKeyD.Name = "txtKeyD"
        Me.txtKeyD.Size = New System.Drawing.Size(70, 24)
        Me.txtKeyD.TabIndex = 3
        Me.txtKeyD.Text = "qrstu"
        Me.txtKeyD.WordWrap = False
        '
        'btnRegister
        '
        Me.btnRegister.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRegister.Location = New System.Drawing.Point(257, 33)
        Me.btnRegister.Name = "btnRegister"
        Me.btnRegister.Size = New System.Drawing.Size(100, 30)
        Me.btnRegister.TabIndex = 44
        Me.btnRegister.Text = "Registrieren"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(11, 72)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(33, 20)
        Me.Label2.TabIndex = 50
        Me.Label2.Text = "Art"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblArt
        '
        Appearance5.TextHAlignAsString = "Left"
        Me.lblArt.Appearance = Appearance5
        Me.lblArt.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblArt.Location = New System.Drawing.Point(59, 72)
        Me.lblArt.Name = "lblArt"
        Me.lblArt.Size = New System.Drawing.Size(298, 22)
        Me.lblArt.TabIndex = 51
        Me.lblArt.Text = "30 Tage Demo-Version   Rest 30 Tage"
        Me.lblArt.WrapText = False
        '
        'UltraGroupBox1
        '
        Me.UltraGroupBox1.Controls.Add(Me.Label1)
        Me.UltraGroupBox1.Controls.Add(Me.lblArt)
        Me.UltraGroupBox1.Controls.Add(Me.txtKeyD)
        Me.UltraGroupBox1.Controls.Add(Me.txtKeyC)
        Me.UltraGroupBox1.Controls.Add(Me.Label2)
        Me.UltraGroupBox1.Controls.Add(Me.txtKeyA)
        Me.UltraGroupBox1.Controls.Add(Me.txtKeyB)
        Me.UltraGroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraGroupBox1.Location = New System.Drawing.Point(12, 11)
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.Size = New System.Drawing.Size(371, 107)
        Me.UltraGroupBox1.TabIndex = 56
        Me.UltraGroupBox1.Text = "Lizenz"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(6, 34)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(38, 20)
        Me.Label1.TabIndex = 52
        Me.Label1.Text = "Key"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'UltraGroupBox3
        '
        Me.UltraGroupBox3.Controls.Add(Me.lblLocal)
        Me.UltraGroupBox3.Controls.Add(Me.btnRegister)
        Me.UltraGroupBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraGroupBox3.Location = New System.Drawing.Point(12, 124)
        Me.UltraGroupBox3.Name = "UltraGroupBox3"
        Me.UltraGroupBox3.Size = New System.Drawing.Size(371, 84)
        Me.UltraGroupBox3.TabIndex = 58
        Me.UltraGroupBox3.Text = "Registrierung"
        '
        'lblLocal
        '
        Appearance6.ForeColor = System.Drawing.Color.DarkRed
        Me.lblLocal.Appearance = Appearance6
        Me.lblLocal.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLocal.Location = New System.Drawing.Point(10, 26)
        Me.lblLocal.Name = "lblLocal"
        Me.lblLocal.Size = New System.Drawing.Size(227, 49)
        Me.lblLocal.TabIndex = 55
        Me.lblLocal.Text = "Zur Registrierung führen Sie SISy bitte direkt auf dem PC aus, auf dem das Progra" & _
    "mm gespeichert ist."
        '
        'tmrCheckKey
        '
        Me.tmrCheckKey.Interval = 2000
        '
        'frmRegister
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(394, 221)
        Me.Controls.Add(Me.UltraGroupBox3)
        Me.Controls.Add(Me.UltraGroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRegister"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = " SISy - Registrierung"
        CType(Me.txtKeyA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKeyB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKeyC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKeyD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        Me.UltraGroupBox1.PerformLayout()
        CType(Me.UltraGroupBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txtKeyA As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtKeyB As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtKeyC As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtKeyD As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents btnRegister As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblArt As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents UltraGroupBox3 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents lblLocal As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents tmrCheckKey As System.Windows.Forms.Timer
End Class
