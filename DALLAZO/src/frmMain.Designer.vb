Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Darf nicht geändert werden.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim StatusPanel1 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.btnDownloadAvailableDosimeter = New System.Windows.Forms.Button()
        Me.txtProtocol = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.tabMain = New System.Windows.Forms.TabControl()
        Me.tabCompany = New System.Windows.Forms.TabPage()
        Me.lblCompanyName = New System.Windows.Forms.Label()
        Me.btnAddressEdit = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.dgvCompanyAddress = New System.Windows.Forms.DataGridView()
        Me.dgvCompanys = New System.Windows.Forms.DataGridView()
        Me.tabEmployee = New System.Windows.Forms.TabPage()
        Me.btnPersonMonitored = New System.Windows.Forms.Button()
        Me.chkNotMonitored = New System.Windows.Forms.CheckBox()
        Me.btnIRISID = New System.Windows.Forms.Button()
        Me.btnPersonDelete = New System.Windows.Forms.Button()
        Me.dgvEmployees = New System.Windows.Forms.DataGridView()
        Me.btnPersonEdit = New System.Windows.Forms.Button()
        Me.lblDownloadEmployees = New System.Windows.Forms.Label()
        Me.btnPersonNew = New System.Windows.Forms.Button()
        Me.btnDownloadEmployees = New System.Windows.Forms.Button()
        Me.tabAvailable = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.dgvAssigned = New System.Windows.Forms.DataGridView()
        Me.dgvAvailable = New System.Windows.Forms.DataGridView()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblAssigned = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.chkAllTypes = New System.Windows.Forms.CheckBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.chkAllBN = New System.Windows.Forms.CheckBox()
        Me.btnLost = New System.Windows.Forms.Button()
        Me.lblUploadAssigned = New System.Windows.Forms.Label()
        Me.lblDosimeterNr = New System.Windows.Forms.Label()
        Me.btnUnassign = New System.Windows.Forms.Button()
        Me.btnAssign = New System.Windows.Forms.Button()
        Me.btnUploadAssigned = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmbDosimeterAvailable = New System.Windows.Forms.ComboBox()
        Me.cmbCompanyAvailable = New System.Windows.Forms.ComboBox()
        Me.lblDownloadAvailable = New System.Windows.Forms.Label()
        Me.tabResult = New System.Windows.Forms.TabPage()
        Me.lblResultFilter = New System.Windows.Forms.Label()
        Me.btnFilterResults = New System.Windows.Forms.Button()
        Me.lblDownloadResults = New System.Windows.Forms.Label()
        Me.cmbCompanyResults = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btnDownloadResults = New System.Windows.Forms.Button()
        Me.dgvResults = New System.Windows.Forms.DataGridView()
        Me.btnConnect = New System.Windows.Forms.Button()
        Me.btnTest = New System.Windows.Forms.Button()
        Me.btnInitialize = New System.Windows.Forms.Button()
        Me.sbrMain = New Infragistics.Win.UltraWinStatusBar.UltraStatusBar()
        Me.btnAbout = New System.Windows.Forms.Button()
        Me.btnDownloadAll = New System.Windows.Forms.Button()
        Me.tabMain.SuspendLayout()
        Me.tabCompany.SuspendLayout()
        CType(Me.dgvCompanyAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvCompanys, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabEmployee.SuspendLayout()
        CType(Me.dgvEmployees, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabAvailable.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        CType(Me.dgvAssigned, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvAvailable, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.tabResult.SuspendLayout()
        CType(Me.dgvResults, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbrMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnDownloadAvailableDosimeter
        '
        Me.btnDownloadAvailableDosimeter.Location = New System.Drawing.Point(5, 10)
        Me.btnDownloadAvailableDosimeter.Name = "btnDownloadAvailableDosimeter"
        Me.btnDownloadAvailableDosimeter.Size = New System.Drawing.Size(75, 21)
        Me.btnDownloadAvailableDosimeter.TabIndex = 0
        Me.btnDownloadAvailableDosimeter.Text = "Download"
        Me.btnDownloadAvailableDosimeter.UseVisualStyleBackColor = True
        '
        'txtProtocol
        '
        Me.txtProtocol.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtProtocol.Location = New System.Drawing.Point(12, 511)
        Me.txtProtocol.Multiline = True
        Me.txtProtocol.Name = "txtProtocol"
        Me.txtProtocol.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtProtocol.Size = New System.Drawing.Size(1164, 73)
        Me.txtProtocol.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(263, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(40, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Betrieb"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(418, 14)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(68, 13)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "Dosimetertyp"
        '
        'tabMain
        '
        Me.tabMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabMain.Controls.Add(Me.tabCompany)
        Me.tabMain.Controls.Add(Me.tabEmployee)
        Me.tabMain.Controls.Add(Me.tabAvailable)
        Me.tabMain.Controls.Add(Me.tabResult)
        Me.tabMain.Location = New System.Drawing.Point(12, 50)
        Me.tabMain.Name = "tabMain"
        Me.tabMain.SelectedIndex = 0
        Me.tabMain.Size = New System.Drawing.Size(1164, 455)
        Me.tabMain.TabIndex = 15
        '
        'tabCompany
        '
        Me.tabCompany.Controls.Add(Me.lblCompanyName)
        Me.tabCompany.Controls.Add(Me.btnAddressEdit)
        Me.tabCompany.Controls.Add(Me.Label6)
        Me.tabCompany.Controls.Add(Me.dgvCompanyAddress)
        Me.tabCompany.Controls.Add(Me.dgvCompanys)
        Me.tabCompany.Location = New System.Drawing.Point(4, 22)
        Me.tabCompany.Name = "tabCompany"
        Me.tabCompany.Size = New System.Drawing.Size(1156, 429)
        Me.tabCompany.TabIndex = 3
        Me.tabCompany.Text = "Betriebe"
        Me.tabCompany.UseVisualStyleBackColor = True
        '
        'lblCompanyName
        '
        Me.lblCompanyName.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblCompanyName.AutoSize = True
        Me.lblCompanyName.Location = New System.Drawing.Point(76, 306)
        Me.lblCompanyName.Name = "lblCompanyName"
        Me.lblCompanyName.Size = New System.Drawing.Size(13, 13)
        Me.lblCompanyName.TabIndex = 29
        Me.lblCompanyName.Tag = ""
        Me.lblCompanyName.Text = "?"
        '
        'btnAddressEdit
        '
        Me.btnAddressEdit.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAddressEdit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddressEdit.Location = New System.Drawing.Point(1075, 302)
        Me.btnAddressEdit.Name = "btnAddressEdit"
        Me.btnAddressEdit.Size = New System.Drawing.Size(75, 21)
        Me.btnAddressEdit.TabIndex = 28
        Me.btnAddressEdit.Text = "Ändern"
        Me.btnAddressEdit.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(9, 306)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(59, 13)
        Me.Label6.TabIndex = 26
        Me.Label6.Tag = ""
        Me.Label6.Text = "Adressen"
        '
        'dgvCompanyAddress
        '
        Me.dgvCompanyAddress.AllowUserToAddRows = False
        Me.dgvCompanyAddress.AllowUserToDeleteRows = False
        Me.dgvCompanyAddress.AllowUserToResizeRows = False
        Me.dgvCompanyAddress.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvCompanyAddress.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgvCompanyAddress.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvCompanyAddress.Location = New System.Drawing.Point(6, 331)
        Me.dgvCompanyAddress.Name = "dgvCompanyAddress"
        Me.dgvCompanyAddress.ReadOnly = True
        Me.dgvCompanyAddress.RowHeadersVisible = False
        Me.dgvCompanyAddress.Size = New System.Drawing.Size(1144, 90)
        Me.dgvCompanyAddress.TabIndex = 24
        '
        'dgvCompanys
        '
        Me.dgvCompanys.AllowUserToAddRows = False
        Me.dgvCompanys.AllowUserToDeleteRows = False
        Me.dgvCompanys.AllowUserToResizeRows = False
        Me.dgvCompanys.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvCompanys.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgvCompanys.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvCompanys.Location = New System.Drawing.Point(6, 10)
        Me.dgvCompanys.Name = "dgvCompanys"
        Me.dgvCompanys.ReadOnly = True
        Me.dgvCompanys.RowHeadersVisible = False
        Me.dgvCompanys.Size = New System.Drawing.Size(1144, 276)
        Me.dgvCompanys.TabIndex = 23
        '
        'tabEmployee
        '
        Me.tabEmployee.Controls.Add(Me.btnPersonMonitored)
        Me.tabEmployee.Controls.Add(Me.chkNotMonitored)
        Me.tabEmployee.Controls.Add(Me.btnIRISID)
        Me.tabEmployee.Controls.Add(Me.btnPersonDelete)
        Me.tabEmployee.Controls.Add(Me.dgvEmployees)
        Me.tabEmployee.Controls.Add(Me.btnPersonEdit)
        Me.tabEmployee.Controls.Add(Me.lblDownloadEmployees)
        Me.tabEmployee.Controls.Add(Me.btnPersonNew)
        Me.tabEmployee.Controls.Add(Me.btnDownloadEmployees)
        Me.tabEmployee.Location = New System.Drawing.Point(4, 22)
        Me.tabEmployee.Name = "tabEmployee"
        Me.tabEmployee.Padding = New System.Windows.Forms.Padding(3)
        Me.tabEmployee.Size = New System.Drawing.Size(1156, 429)
        Me.tabEmployee.TabIndex = 0
        Me.tabEmployee.Text = "Personen"
        Me.tabEmployee.UseVisualStyleBackColor = True
        '
        'btnPersonMonitored
        '
        Me.btnPersonMonitored.Location = New System.Drawing.Point(585, 10)
        Me.btnPersonMonitored.Name = "btnPersonMonitored"
        Me.btnPersonMonitored.Size = New System.Drawing.Size(75, 21)
        Me.btnPersonMonitored.TabIndex = 41
        Me.btnPersonMonitored.Text = "Abmelden"
        Me.btnPersonMonitored.UseVisualStyleBackColor = True
        Me.btnPersonMonitored.Visible = False
        '
        'chkNotMonitored
        '
        Me.chkNotMonitored.Location = New System.Drawing.Point(679, 2)
        Me.chkNotMonitored.Name = "chkNotMonitored"
        Me.chkNotMonitored.Size = New System.Drawing.Size(83, 39)
        Me.chkNotMonitored.TabIndex = 40
        Me.chkNotMonitored.Text = "inkl. nicht überwachte"
        Me.chkNotMonitored.UseVisualStyleBackColor = True
        '
        'btnIRISID
        '
        Me.btnIRISID.Location = New System.Drawing.Point(768, 10)
        Me.btnIRISID.Name = "btnIRISID"
        Me.btnIRISID.Size = New System.Drawing.Size(75, 21)
        Me.btnIRISID.TabIndex = 39
        Me.btnIRISID.Text = "IRIS-ID..."
        Me.btnIRISID.UseVisualStyleBackColor = True
        '
        'btnPersonDelete
        '
        Me.btnPersonDelete.Location = New System.Drawing.Point(492, 10)
        Me.btnPersonDelete.Name = "btnPersonDelete"
        Me.btnPersonDelete.Size = New System.Drawing.Size(75, 21)
        Me.btnPersonDelete.TabIndex = 38
        Me.btnPersonDelete.Text = "Löschen"
        Me.btnPersonDelete.UseVisualStyleBackColor = True
        '
        'dgvEmployees
        '
        Me.dgvEmployees.AllowUserToAddRows = False
        Me.dgvEmployees.AllowUserToDeleteRows = False
        Me.dgvEmployees.AllowUserToResizeRows = False
        Me.dgvEmployees.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvEmployees.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgvEmployees.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvEmployees.Location = New System.Drawing.Point(6, 42)
        Me.dgvEmployees.Margin = New System.Windows.Forms.Padding(0, 0, 3, 3)
        Me.dgvEmployees.Name = "dgvEmployees"
        Me.dgvEmployees.ReadOnly = True
        Me.dgvEmployees.RowHeadersVisible = False
        Me.dgvEmployees.Size = New System.Drawing.Size(1144, 381)
        Me.dgvEmployees.TabIndex = 13
        '
        'btnPersonEdit
        '
        Me.btnPersonEdit.Location = New System.Drawing.Point(400, 10)
        Me.btnPersonEdit.Name = "btnPersonEdit"
        Me.btnPersonEdit.Size = New System.Drawing.Size(75, 21)
        Me.btnPersonEdit.TabIndex = 35
        Me.btnPersonEdit.Text = "Ändern"
        Me.btnPersonEdit.UseVisualStyleBackColor = True
        '
        'lblDownloadEmployees
        '
        Me.lblDownloadEmployees.AutoSize = True
        Me.lblDownloadEmployees.Location = New System.Drawing.Point(90, 14)
        Me.lblDownloadEmployees.Name = "lblDownloadEmployees"
        Me.lblDownloadEmployees.Size = New System.Drawing.Size(38, 13)
        Me.lblDownloadEmployees.TabIndex = 25
        Me.lblDownloadEmployees.Tag = "Letzte Aktualisierung:"
        Me.lblDownloadEmployees.Text = "Stand:"
        '
        'btnPersonNew
        '
        Me.btnPersonNew.Location = New System.Drawing.Point(309, 10)
        Me.btnPersonNew.Name = "btnPersonNew"
        Me.btnPersonNew.Size = New System.Drawing.Size(75, 21)
        Me.btnPersonNew.TabIndex = 34
        Me.btnPersonNew.Text = "Neu"
        Me.btnPersonNew.UseVisualStyleBackColor = True
        '
        'btnDownloadEmployees
        '
        Me.btnDownloadEmployees.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDownloadEmployees.Location = New System.Drawing.Point(5, 10)
        Me.btnDownloadEmployees.Name = "btnDownloadEmployees"
        Me.btnDownloadEmployees.Size = New System.Drawing.Size(75, 21)
        Me.btnDownloadEmployees.TabIndex = 21
        Me.btnDownloadEmployees.Text = "Download"
        Me.btnDownloadEmployees.UseVisualStyleBackColor = True
        '
        'tabAvailable
        '
        Me.tabAvailable.Controls.Add(Me.TableLayoutPanel1)
        Me.tabAvailable.Controls.Add(Me.Label2)
        Me.tabAvailable.Controls.Add(Me.cmbDosimeterAvailable)
        Me.tabAvailable.Controls.Add(Me.cmbCompanyAvailable)
        Me.tabAvailable.Controls.Add(Me.lblDownloadAvailable)
        Me.tabAvailable.Controls.Add(Me.btnDownloadAvailableDosimeter)
        Me.tabAvailable.Controls.Add(Me.Label1)
        Me.tabAvailable.Controls.Add(Me.Label3)
        Me.tabAvailable.Location = New System.Drawing.Point(4, 22)
        Me.tabAvailable.Name = "tabAvailable"
        Me.tabAvailable.Padding = New System.Windows.Forms.Padding(3)
        Me.tabAvailable.Size = New System.Drawing.Size(1156, 429)
        Me.tabAvailable.TabIndex = 1
        Me.tabAvailable.Text = "Aktuell verfügbare Dosimeter"
        Me.tabAvailable.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.dgvAssigned, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.dgvAvailable, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 0, 1)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(6, 42)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 37.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(1147, 384)
        Me.TableLayoutPanel1.TabIndex = 32
        '
        'dgvAssigned
        '
        Me.dgvAssigned.AllowUserToAddRows = False
        Me.dgvAssigned.AllowUserToDeleteRows = False
        Me.dgvAssigned.AllowUserToResizeRows = False
        Me.dgvAssigned.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvAssigned.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgvAssigned.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvAssigned.Location = New System.Drawing.Point(0, 210)
        Me.dgvAssigned.Margin = New System.Windows.Forms.Padding(0, 0, 3, 3)
        Me.dgvAssigned.Name = "dgvAssigned"
        Me.dgvAssigned.ReadOnly = True
        Me.dgvAssigned.RowHeadersVisible = False
        Me.dgvAssigned.Size = New System.Drawing.Size(1144, 171)
        Me.dgvAssigned.TabIndex = 15
        '
        'dgvAvailable
        '
        Me.dgvAvailable.AllowUserToAddRows = False
        Me.dgvAvailable.AllowUserToDeleteRows = False
        Me.dgvAvailable.AllowUserToResizeRows = False
        Me.dgvAvailable.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvAvailable.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgvAvailable.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvAvailable.Location = New System.Drawing.Point(0, 0)
        Me.dgvAvailable.Margin = New System.Windows.Forms.Padding(0, 0, 3, 3)
        Me.dgvAvailable.Name = "dgvAvailable"
        Me.dgvAvailable.ReadOnly = True
        Me.dgvAvailable.RowHeadersVisible = False
        Me.dgvAvailable.Size = New System.Drawing.Size(1144, 170)
        Me.dgvAvailable.TabIndex = 13
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.lblAssigned)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.chkAllTypes)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.chkAllBN)
        Me.Panel1.Controls.Add(Me.btnLost)
        Me.Panel1.Controls.Add(Me.lblUploadAssigned)
        Me.Panel1.Controls.Add(Me.lblDosimeterNr)
        Me.Panel1.Controls.Add(Me.btnUnassign)
        Me.Panel1.Controls.Add(Me.btnAssign)
        Me.Panel1.Controls.Add(Me.btnUploadAssigned)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Location = New System.Drawing.Point(0, 176)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(0, 3, 3, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1144, 31)
        Me.Panel1.TabIndex = 14
        '
        'lblAssigned
        '
        Me.lblAssigned.AutoSize = True
        Me.lblAssigned.Location = New System.Drawing.Point(864, 9)
        Me.lblAssigned.Name = "lblAssigned"
        Me.lblAssigned.Size = New System.Drawing.Size(41, 13)
        Me.lblAssigned.TabIndex = 43
        Me.lblAssigned.Text = "x von y"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(639, 10)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(35, 13)
        Me.Label8.TabIndex = 42
        Me.Label8.Text = "alle ..."
        '
        'chkAllTypes
        '
        Me.chkAllTypes.AutoSize = True
        Me.chkAllTypes.Checked = True
        Me.chkAllTypes.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAllTypes.Location = New System.Drawing.Point(750, 9)
        Me.chkAllTypes.Name = "chkAllTypes"
        Me.chkAllTypes.Size = New System.Drawing.Size(99, 17)
        Me.chkAllTypes.TabIndex = 41
        Me.chkAllTypes.Text = "Dosimetertypen"
        Me.chkAllTypes.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(577, 10)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(59, 13)
        Me.Label7.TabIndex = 40
        Me.Label7.Text = "Anzeigen"
        '
        'chkAllBN
        '
        Me.chkAllBN.AutoSize = True
        Me.chkAllBN.Checked = True
        Me.chkAllBN.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAllBN.Location = New System.Drawing.Point(680, 9)
        Me.chkAllBN.Name = "chkAllBN"
        Me.chkAllBN.Size = New System.Drawing.Size(65, 17)
        Me.chkAllBN.TabIndex = 39
        Me.chkAllBN.Text = "Betriebe"
        Me.chkAllBN.UseVisualStyleBackColor = True
        '
        'btnLost
        '
        Me.btnLost.Location = New System.Drawing.Point(486, 6)
        Me.btnLost.Name = "btnLost"
        Me.btnLost.Size = New System.Drawing.Size(75, 21)
        Me.btnLost.TabIndex = 38
        Me.btnLost.Text = "Verloren"
        Me.btnLost.UseVisualStyleBackColor = True
        '
        'lblUploadAssigned
        '
        Me.lblUploadAssigned.AutoSize = True
        Me.lblUploadAssigned.Location = New System.Drawing.Point(90, 10)
        Me.lblUploadAssigned.Name = "lblUploadAssigned"
        Me.lblUploadAssigned.Size = New System.Drawing.Size(38, 13)
        Me.lblUploadAssigned.TabIndex = 37
        Me.lblUploadAssigned.Tag = ""
        Me.lblUploadAssigned.Text = "Stand:"
        '
        'lblDosimeterNr
        '
        Me.lblDosimeterNr.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDosimeterNr.Location = New System.Drawing.Point(229, 10)
        Me.lblDosimeterNr.Name = "lblDosimeterNr"
        Me.lblDosimeterNr.Size = New System.Drawing.Size(68, 13)
        Me.lblDosimeterNr.TabIndex = 36
        Me.lblDosimeterNr.Text = "Dosimeter"
        Me.lblDosimeterNr.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btnUnassign
        '
        Me.btnUnassign.Location = New System.Drawing.Point(394, 6)
        Me.btnUnassign.Name = "btnUnassign"
        Me.btnUnassign.Size = New System.Drawing.Size(75, 21)
        Me.btnUnassign.TabIndex = 35
        Me.btnUnassign.Text = "Freistellen"
        Me.btnUnassign.UseVisualStyleBackColor = True
        '
        'btnAssign
        '
        Me.btnAssign.Location = New System.Drawing.Point(303, 6)
        Me.btnAssign.Name = "btnAssign"
        Me.btnAssign.Size = New System.Drawing.Size(75, 21)
        Me.btnAssign.TabIndex = 34
        Me.btnAssign.Text = "Zuordnen"
        Me.btnAssign.UseVisualStyleBackColor = True
        '
        'btnUploadAssigned
        '
        Me.btnUploadAssigned.Location = New System.Drawing.Point(4, 6)
        Me.btnUploadAssigned.Name = "btnUploadAssigned"
        Me.btnUploadAssigned.Size = New System.Drawing.Size(75, 21)
        Me.btnUploadAssigned.TabIndex = 33
        Me.btnUploadAssigned.Text = "Upload"
        Me.btnUploadAssigned.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(1027, 7)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(117, 17)
        Me.Label4.TabIndex = 32
        Me.Label4.Text = "Lokal geändert"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(1037, 14)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(113, 17)
        Me.Label2.TabIndex = 31
        Me.Label2.Text = "Auswertestelle"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbDosimeterAvailable
        '
        Me.cmbDosimeterAvailable.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDosimeterAvailable.FormattingEnabled = True
        Me.cmbDosimeterAvailable.Location = New System.Drawing.Point(492, 10)
        Me.cmbDosimeterAvailable.Name = "cmbDosimeterAvailable"
        Me.cmbDosimeterAvailable.Size = New System.Drawing.Size(202, 21)
        Me.cmbDosimeterAvailable.Sorted = True
        Me.cmbDosimeterAvailable.TabIndex = 29
        '
        'cmbCompanyAvailable
        '
        Me.cmbCompanyAvailable.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCompanyAvailable.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbCompanyAvailable.FormattingEnabled = True
        Me.cmbCompanyAvailable.Location = New System.Drawing.Point(309, 10)
        Me.cmbCompanyAvailable.Name = "cmbCompanyAvailable"
        Me.cmbCompanyAvailable.Size = New System.Drawing.Size(91, 21)
        Me.cmbCompanyAvailable.Sorted = True
        Me.cmbCompanyAvailable.TabIndex = 28
        '
        'lblDownloadAvailable
        '
        Me.lblDownloadAvailable.AutoSize = True
        Me.lblDownloadAvailable.Location = New System.Drawing.Point(90, 14)
        Me.lblDownloadAvailable.Name = "lblDownloadAvailable"
        Me.lblDownloadAvailable.Size = New System.Drawing.Size(38, 13)
        Me.lblDownloadAvailable.TabIndex = 26
        Me.lblDownloadAvailable.Tag = "Letzte Aktualisierung:"
        Me.lblDownloadAvailable.Text = "Stand:"
        '
        'tabResult
        '
        Me.tabResult.Controls.Add(Me.lblResultFilter)
        Me.tabResult.Controls.Add(Me.btnFilterResults)
        Me.tabResult.Controls.Add(Me.lblDownloadResults)
        Me.tabResult.Controls.Add(Me.cmbCompanyResults)
        Me.tabResult.Controls.Add(Me.Label5)
        Me.tabResult.Controls.Add(Me.btnDownloadResults)
        Me.tabResult.Controls.Add(Me.dgvResults)
        Me.tabResult.Location = New System.Drawing.Point(4, 22)
        Me.tabResult.Name = "tabResult"
        Me.tabResult.Size = New System.Drawing.Size(1156, 429)
        Me.tabResult.TabIndex = 2
        Me.tabResult.Text = "Ergebnisse"
        Me.tabResult.UseVisualStyleBackColor = True
        '
        'lblResultFilter
        '
        Me.lblResultFilter.AutoEllipsis = True
        Me.lblResultFilter.AutoSize = True
        Me.lblResultFilter.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblResultFilter.Location = New System.Drawing.Point(510, 12)
        Me.lblResultFilter.Name = "lblResultFilter"
        Me.lblResultFilter.Size = New System.Drawing.Size(45, 17)
        Me.lblResultFilter.TabIndex = 32
        Me.lblResultFilter.Text = "Filter"
        '
        'btnFilterResults
        '
        Me.btnFilterResults.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFilterResults.Location = New System.Drawing.Point(418, 10)
        Me.btnFilterResults.Name = "btnFilterResults"
        Me.btnFilterResults.Size = New System.Drawing.Size(74, 21)
        Me.btnFilterResults.TabIndex = 29
        Me.btnFilterResults.Text = "Filter"
        Me.btnFilterResults.UseVisualStyleBackColor = True
        '
        'lblDownloadResults
        '
        Me.lblDownloadResults.AutoSize = True
        Me.lblDownloadResults.Location = New System.Drawing.Point(90, 14)
        Me.lblDownloadResults.Name = "lblDownloadResults"
        Me.lblDownloadResults.Size = New System.Drawing.Size(38, 13)
        Me.lblDownloadResults.TabIndex = 31
        Me.lblDownloadResults.Tag = "Letzte Aktualisierung:"
        Me.lblDownloadResults.Text = "Stand:"
        '
        'cmbCompanyResults
        '
        Me.cmbCompanyResults.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCompanyResults.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbCompanyResults.FormattingEnabled = True
        Me.cmbCompanyResults.Location = New System.Drawing.Point(309, 10)
        Me.cmbCompanyResults.Name = "cmbCompanyResults"
        Me.cmbCompanyResults.Size = New System.Drawing.Size(91, 21)
        Me.cmbCompanyResults.Sorted = True
        Me.cmbCompanyResults.TabIndex = 30
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(263, 14)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(40, 13)
        Me.Label5.TabIndex = 29
        Me.Label5.Text = "Betrieb"
        '
        'btnDownloadResults
        '
        Me.btnDownloadResults.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDownloadResults.Location = New System.Drawing.Point(5, 10)
        Me.btnDownloadResults.Name = "btnDownloadResults"
        Me.btnDownloadResults.Size = New System.Drawing.Size(75, 21)
        Me.btnDownloadResults.TabIndex = 23
        Me.btnDownloadResults.Text = "Download"
        Me.btnDownloadResults.UseVisualStyleBackColor = True
        '
        'dgvResults
        '
        Me.dgvResults.AllowUserToAddRows = False
        Me.dgvResults.AllowUserToDeleteRows = False
        Me.dgvResults.AllowUserToResizeRows = False
        Me.dgvResults.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvResults.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dgvResults.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvResults.Location = New System.Drawing.Point(6, 42)
        Me.dgvResults.Name = "dgvResults"
        Me.dgvResults.ReadOnly = True
        Me.dgvResults.RowHeadersVisible = False
        Me.dgvResults.Size = New System.Drawing.Size(1144, 381)
        Me.dgvResults.TabIndex = 22
        '
        'btnConnect
        '
        Me.btnConnect.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnConnect.Location = New System.Drawing.Point(311, 12)
        Me.btnConnect.Name = "btnConnect"
        Me.btnConnect.Size = New System.Drawing.Size(89, 21)
        Me.btnConnect.TabIndex = 20
        Me.btnConnect.Text = "Verbinden"
        Me.btnConnect.UseVisualStyleBackColor = True
        '
        'btnTest
        '
        Me.btnTest.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnTest.Location = New System.Drawing.Point(452, 12)
        Me.btnTest.Name = "btnTest"
        Me.btnTest.Size = New System.Drawing.Size(74, 21)
        Me.btnTest.TabIndex = 25
        Me.btnTest.Text = "Test"
        Me.btnTest.UseVisualStyleBackColor = True
        '
        'btnInitialize
        '
        Me.btnInitialize.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnInitialize.Location = New System.Drawing.Point(12, 12)
        Me.btnInitialize.Name = "btnInitialize"
        Me.btnInitialize.Size = New System.Drawing.Size(89, 21)
        Me.btnInitialize.TabIndex = 27
        Me.btnInitialize.Text = "Einstellungen"
        Me.btnInitialize.UseVisualStyleBackColor = True
        '
        'sbrMain
        '
        Me.sbrMain.Location = New System.Drawing.Point(0, 598)
        Me.sbrMain.Name = "sbrMain"
        StatusPanel1.SizingMode = Infragistics.Win.UltraWinStatusBar.PanelSizingMode.Spring
        StatusPanel1.Style = Infragistics.Win.UltraWinStatusBar.PanelStyle.Progress
        Me.sbrMain.Panels.AddRange(New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel() {StatusPanel1})
        Me.sbrMain.Size = New System.Drawing.Size(1188, 23)
        Me.sbrMain.TabIndex = 28
        Me.sbrMain.Text = "Bereit"
        '
        'btnAbout
        '
        Me.btnAbout.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAbout.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAbout.Location = New System.Drawing.Point(1098, 12)
        Me.btnAbout.Name = "btnAbout"
        Me.btnAbout.Size = New System.Drawing.Size(74, 21)
        Me.btnAbout.TabIndex = 29
        Me.btnAbout.Text = "Info"
        Me.btnAbout.UseVisualStyleBackColor = True
        '
        'btnDownloadAll
        '
        Me.btnDownloadAll.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDownloadAll.Location = New System.Drawing.Point(140, 12)
        Me.btnDownloadAll.Name = "btnDownloadAll"
        Me.btnDownloadAll.Size = New System.Drawing.Size(109, 21)
        Me.btnDownloadAll.TabIndex = 30
        Me.btnDownloadAll.Text = "Alles downloaden"
        Me.btnDownloadAll.UseVisualStyleBackColor = True
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1188, 621)
        Me.Controls.Add(Me.btnDownloadAll)
        Me.Controls.Add(Me.btnAbout)
        Me.Controls.Add(Me.sbrMain)
        Me.Controls.Add(Me.btnInitialize)
        Me.Controls.Add(Me.btnTest)
        Me.Controls.Add(Me.btnConnect)
        Me.Controls.Add(Me.tabMain)
        Me.Controls.Add(Me.txtProtocol)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMain"
        Me.Text = " IRIS - DosiCon"
        Me.tabMain.ResumeLayout(False)
        Me.tabCompany.ResumeLayout(False)
        Me.tabCompany.PerformLayout()
        CType(Me.dgvCompanyAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvCompanys, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabEmployee.ResumeLayout(False)
        Me.tabEmployee.PerformLayout()
        CType(Me.dgvEmployees, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabAvailable.ResumeLayout(False)
        Me.tabAvailable.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        CType(Me.dgvAssigned, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvAvailable, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.tabResult.ResumeLayout(False)
        Me.tabResult.PerformLayout()
        CType(Me.dgvResults, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbrMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
