Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "Form Initialisation Code"

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim dataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        dataGridViewCellStyle2 = New System.Windows.Forms.DataGridViewCellStyle
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.SearchButton = New System.Windows.Forms.Button
        Me.ExceptionCountLabel = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.DeptCountLabel = New System.Windows.Forms.Label
        Me.DepartmentLabel = New System.Windows.Forms.Label
        Me.SuppliersLabelLabel = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.DrInvCountLabel = New System.Windows.Forms.Label
        Me.DrPayCountLabel = New System.Windows.Forms.Label
        Me.SuppInvCountLabel = New System.Windows.Forms.Label
        Me.EmployeeCountLabel = New System.Windows.Forms.Label
        Me.SupplierCountLabel = New System.Windows.Forms.Label
        Me.ClientCountLabel = New System.Windows.Forms.Label
        Me.PostToEXOButton = New System.Windows.Forms.Button
        Me.EmployeeLabelLabel = New System.Windows.Forms.Label
        Me.SupplierInvoiceLabelLabel = New System.Windows.Forms.Label
        Me.ClientPaymentLabelLabel = New System.Windows.Forms.Label
        Me.ClientInvoicesLabelLabel = New System.Windows.Forms.Label
        Me.ClientsLabelLabel = New System.Windows.Forms.Label
        Me.LoadButton = New System.Windows.Forms.Button
        Me.MYOBEXOCompanyNameLabel = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.CompanyComboBox = New System.Windows.Forms.ComboBox
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.TabPageViewData = New System.Windows.Forms.TabPage
        Me.Label35 = New System.Windows.Forms.Label
        Me.Label34 = New System.Windows.Forms.Label
        Me.Label33 = New System.Windows.Forms.Label
        Me.Label32 = New System.Windows.Forms.Label
        Me.SearchButton2 = New System.Windows.Forms.Button
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.ContractorInvoicesRadioButton = New System.Windows.Forms.RadioButton
        Me.ContractorsRadioButton = New System.Windows.Forms.RadioButton
        Me.ClientCreditsRadioButton = New System.Windows.Forms.RadioButton
        Me.SupplierCreditsRadioButton = New System.Windows.Forms.RadioButton
        Me.UntickAllButton = New System.Windows.Forms.Button
        Me.TickAllButton = New System.Windows.Forms.Button
        Me.SupplierInvoicesRadioButton = New System.Windows.Forms.RadioButton
        Me.ClientPaymentsRadioButton = New System.Windows.Forms.RadioButton
        Me.ClientInvoicesRadioButton = New System.Windows.Forms.RadioButton
        Me.SuppliersRadioButton = New System.Windows.Forms.RadioButton
        Me.ClientsRadioButton = New System.Windows.Forms.RadioButton
        Me.AllRadioButton = New System.Windows.Forms.RadioButton
        Me.simPRODataGridView = New System.Windows.Forms.DataGridView
        Me.TabPageExceptionLog = New System.Windows.Forms.TabPage
        Me.ExceptionLogTextBox = New System.Windows.Forms.TextBox
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.GroupBox9 = New System.Windows.Forms.GroupBox
        Me.InitialisationTabButton = New System.Windows.Forms.Button
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.AddCompanyIDtoDeptCheckBox = New System.Windows.Forms.CheckBox
        Me.UseSimproDeptCodesCheckBox = New System.Windows.Forms.CheckBox
        Me.GetBranchFromsimPROCheckBox = New System.Windows.Forms.CheckBox
        Me.IgnoreHyphensCheckBox = New System.Windows.Forms.CheckBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.Parameter2Label = New System.Windows.Forms.Label
        Me.Parameter1Label = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.CurrentPeriodOnlyCheckBox = New System.Windows.Forms.CheckBox
        Me.CrInvoicesCheckBox = New System.Windows.Forms.CheckBox
        Me.EmployeesCheckBox = New System.Windows.Forms.CheckBox
        Me.JobsCheckBox = New System.Windows.Forms.CheckBox
        Me.DrPaymentsCheckBox = New System.Windows.Forms.CheckBox
        Me.DrInvoicesCheckBox = New System.Windows.Forms.CheckBox
        Me.SuppliersCheckBox = New System.Windows.Forms.CheckBox
        Me.ClientsCheckBox = New System.Windows.Forms.CheckBox
        Me.SaveSetupButton = New System.Windows.Forms.Button
        Me.SQLGroupBox = New System.Windows.Forms.GroupBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.EXOBranchNoTextBox = New System.Windows.Forms.TextBox
        Me.UpdateInterfaceDBVerButton = New System.Windows.Forms.Button
        Me.simPROIfDBVerLabel = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.EXODBVerLabel = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.CompanyIDSetupLabel = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.LoadsimPROCompaniesSetupButton = New System.Windows.Forms.Button
        Me.Label10 = New System.Windows.Forms.Label
        Me.CompanySetupComboBox = New System.Windows.Forms.ComboBox
        Me.SQLConnectionPictureBox = New System.Windows.Forms.PictureBox
        Me.SQLTestConnectionButton = New System.Windows.Forms.Button
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.SQLPasswordTextBox = New System.Windows.Forms.TextBox
        Me.SQLUsernameTextBox = New System.Windows.Forms.TextBox
        Me.SQLDatabaseTextBox = New System.Windows.Forms.TextBox
        Me.SQLServerTextBox = New System.Windows.Forms.TextBox
        Me.simPROConnectionGroupBox = New System.Windows.Forms.GroupBox
        Me.simPROOAuthSecretTextBox = New System.Windows.Forms.TextBox
        Me.simPROOAuthKeyTextBox = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.simPROLoginTestLinkLabel = New System.Windows.Forms.LinkLabel
        Me.simPROConnectivityPictureBox = New System.Windows.Forms.PictureBox
        Me.simPROTestConnectionButton = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.simPROServerTextBox = New System.Windows.Forms.TextBox
        Me.TabPageDataInitialisation = New System.Windows.Forms.TabPage
        Me.GroupBox8 = New System.Windows.Forms.GroupBox
        Me.ButtonPreviewCrUpload = New System.Windows.Forms.Button
        Me.ButtonPreviewDrUpload = New System.Windows.Forms.Button
        Me.Label29 = New System.Windows.Forms.Label
        Me.Label36 = New System.Windows.Forms.Label
        Me.DrWhereClauseTextBox = New System.Windows.Forms.TextBox
        Me.CrWhereClauseTextBox = New System.Windows.Forms.TextBox
        Me.InitUploadCrButton = New System.Windows.Forms.Button
        Me.Label28 = New System.Windows.Forms.Label
        Me.InitUploadDrButton = New System.Windows.Forms.Button
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.Label27 = New System.Windows.Forms.Label
        Me.LoadAllButton = New System.Windows.Forms.Button
        Me.TabPageDebug = New System.Windows.Forms.TabPage
        Me.GroupBox11 = New System.Windows.Forms.GroupBox
        Me.DebugUploadSupButton = New System.Windows.Forms.Button
        Me.DebugSupIDLabel = New System.Windows.Forms.Label
        Me.DebugCrAccNoTextBox = New System.Windows.Forms.TextBox
        Me.Label31 = New System.Windows.Forms.Label
        Me.DebugDrIDLabel = New System.Windows.Forms.Label
        Me.Label30 = New System.Windows.Forms.Label
        Me.DebugUploadDrButton = New System.Windows.Forms.Button
        Me.DebugDrAccNoTextBox = New System.Windows.Forms.TextBox
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.UseSimPROGLBranchLabel = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.GLExpBr = New System.Windows.Forms.Label
        Me.GLIncBr = New System.Windows.Forms.Label
        Me.GLBankBr = New System.Windows.Forms.Label
        Me.GLBankSubTL = New System.Windows.Forms.Label
        Me.DebugButtonTestBank = New System.Windows.Forms.Button
        Me.GLBankTL = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.DebugTextBoxBank = New System.Windows.Forms.TextBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.IgnoreHyphensDebugLabel = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.GLIncSubTL = New System.Windows.Forms.Label
        Me.GLExpSubTL = New System.Windows.Forms.Label
        Me.DebugTextBoxInc = New System.Windows.Forms.TextBox
        Me.DebugButtonTestInc = New System.Windows.Forms.Button
        Me.GLIncomeTL = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.GLExpenseTL = New System.Windows.Forms.Label
        Me.DebugButtonTestExpense = New System.Windows.Forms.Button
        Me.Label16 = New System.Windows.Forms.Label
        Me.DebugTextBoxExp = New System.Windows.Forms.TextBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.LedgerTestDateTimePicker = New System.Windows.Forms.DateTimePicker
        Me.TestEXOPeriodSeqnoButton = New System.Windows.Forms.Button
        Me.PeriodSeqnoLabel = New System.Windows.Forms.Label
        Me.LedgerTextBox = New System.Windows.Forms.TextBox
        Me.InternetConnectivityGroupBox = New System.Windows.Forms.GroupBox
        Me.PictureBox4 = New System.Windows.Forms.PictureBox
        Me.Button2 = New System.Windows.Forms.Button
        Me.CompanyCountLabel = New System.Windows.Forms.Label
        Me.GetCompanyCountButton = New System.Windows.Forms.Button
        Me.VersionLabel = New System.Windows.Forms.Label
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.DatabaseLabel = New System.Windows.Forms.Label
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.NoFlagLabel = New System.Windows.Forms.Label
        Me.InternetConnectivityPictureBox = New System.Windows.Forms.PictureBox
        Me.InternetTestButton = New System.Windows.Forms.Button
        Me.ContextMenuDataGrid = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuViewSource = New System.Windows.Forms.ToolStripMenuItem
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageViewData.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.simPRODataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageExceptionLog.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SQLGroupBox.SuspendLayout()
        CType(Me.SQLConnectionPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.simPROConnectionGroupBox.SuspendLayout()
        CType(Me.simPROConnectivityPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageDataInitialisation.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.TabPageDebug.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.InternetConnectivityGroupBox.SuspendLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        CType(Me.InternetConnectivityPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuDataGrid.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPageViewData)
        Me.TabControl1.Controls.Add(Me.TabPageExceptionLog)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPageDataInitialisation)
        Me.TabControl1.Controls.Add(Me.TabPageDebug)
        Me.TabControl1.Location = New System.Drawing.Point(1, 2)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(669, 506)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.Transparent
        Me.TabPage1.Controls.Add(Me.SearchButton)
        Me.TabPage1.Controls.Add(Me.ExceptionCountLabel)
        Me.TabPage1.Controls.Add(Me.Label15)
        Me.TabPage1.Controls.Add(Me.DeptCountLabel)
        Me.TabPage1.Controls.Add(Me.DepartmentLabel)
        Me.TabPage1.Controls.Add(Me.SuppliersLabelLabel)
        Me.TabPage1.Controls.Add(Me.Label20)
        Me.TabPage1.Controls.Add(Me.DrInvCountLabel)
        Me.TabPage1.Controls.Add(Me.DrPayCountLabel)
        Me.TabPage1.Controls.Add(Me.SuppInvCountLabel)
        Me.TabPage1.Controls.Add(Me.EmployeeCountLabel)
        Me.TabPage1.Controls.Add(Me.SupplierCountLabel)
        Me.TabPage1.Controls.Add(Me.ClientCountLabel)
        Me.TabPage1.Controls.Add(Me.PostToEXOButton)
        Me.TabPage1.Controls.Add(Me.EmployeeLabelLabel)
        Me.TabPage1.Controls.Add(Me.SupplierInvoiceLabelLabel)
        Me.TabPage1.Controls.Add(Me.ClientPaymentLabelLabel)
        Me.TabPage1.Controls.Add(Me.ClientInvoicesLabelLabel)
        Me.TabPage1.Controls.Add(Me.ClientsLabelLabel)
        Me.TabPage1.Controls.Add(Me.LoadButton)
        Me.TabPage1.Controls.Add(Me.MYOBEXOCompanyNameLabel)
        Me.TabPage1.Controls.Add(Me.Label11)
        Me.TabPage1.Controls.Add(Me.Label9)
        Me.TabPage1.Controls.Add(Me.CompanyComboBox)
        Me.TabPage1.Controls.Add(Me.PictureBox2)
        Me.TabPage1.Controls.Add(Me.PictureBox1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(661, 480)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Main"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'SearchButton
        '
        Me.SearchButton.Location = New System.Drawing.Point(90, 349)
        Me.SearchButton.Name = "SearchButton"
        Me.SearchButton.Size = New System.Drawing.Size(93, 46)
        Me.SearchButton.TabIndex = 30
        Me.SearchButton.Text = "Search ..."
        Me.ToolTip1.SetToolTip(Me.SearchButton, "Load specific transactions from simPRO based on search criteria.")
        Me.SearchButton.UseVisualStyleBackColor = True
        '
        'ExceptionCountLabel
        '
        Me.ExceptionCountLabel.AutoSize = True
        Me.ExceptionCountLabel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.ExceptionCountLabel.Location = New System.Drawing.Point(404, 414)
        Me.ExceptionCountLabel.Name = "ExceptionCountLabel"
        Me.ExceptionCountLabel.Size = New System.Drawing.Size(108, 13)
        Me.ExceptionCountLabel.TabIndex = 29
        Me.ExceptionCountLabel.Text = "ExceptionCountLabel"
        Me.ToolTip1.SetToolTip(Me.ExceptionCountLabel, "The number of transaction exceptions when attempting to export to EXO.")
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label15.Location = New System.Drawing.Point(331, 414)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(59, 13)
        Me.Label15.TabIndex = 28
        Me.Label15.Text = "Exceptions"
        Me.ToolTip1.SetToolTip(Me.Label15, "The number of transaction exceptions when attempting to export to EXO.")
        '
        'DeptCountLabel
        '
        Me.DeptCountLabel.AutoSize = True
        Me.DeptCountLabel.Location = New System.Drawing.Point(169, 318)
        Me.DeptCountLabel.Name = "DeptCountLabel"
        Me.DeptCountLabel.Size = New System.Drawing.Size(84, 13)
        Me.DeptCountLabel.TabIndex = 27
        Me.DeptCountLabel.Text = "DeptCountLabel"
        Me.ToolTip1.SetToolTip(Me.DeptCountLabel, "This is the number of new simPRO Departments just added to EXO as Lookup Stock It" & _
                "ems.")
        Me.DeptCountLabel.Visible = False
        '
        'DepartmentLabel
        '
        Me.DepartmentLabel.AutoSize = True
        Me.DepartmentLabel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.DepartmentLabel.Location = New System.Drawing.Point(71, 318)
        Me.DepartmentLabel.Name = "DepartmentLabel"
        Me.DepartmentLabel.Size = New System.Drawing.Size(92, 13)
        Me.DepartmentLabel.TabIndex = 26
        Me.DepartmentLabel.Text = "New Departments"
        Me.ToolTip1.SetToolTip(Me.DepartmentLabel, "Click to view the last batch of simPRO Departments just added.")
        Me.DepartmentLabel.Visible = False
        '
        'SuppliersLabelLabel
        '
        Me.SuppliersLabelLabel.AutoSize = True
        Me.SuppliersLabelLabel.Location = New System.Drawing.Point(339, 162)
        Me.SuppliersLabelLabel.Name = "SuppliersLabelLabel"
        Me.SuppliersLabelLabel.Size = New System.Drawing.Size(50, 13)
        Me.SuppliersLabelLabel.TabIndex = 24
        Me.SuppliersLabelLabel.Text = "Suppliers"
        Me.SuppliersLabelLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.Location = New System.Drawing.Point(316, 98)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(219, 20)
        Me.Label20.TabIndex = 23
        Me.Label20.Text = "Data to Export to MYOB EXO"
        '
        'DrInvCountLabel
        '
        Me.DrInvCountLabel.AutoSize = True
        Me.DrInvCountLabel.Location = New System.Drawing.Point(405, 187)
        Me.DrInvCountLabel.Name = "DrInvCountLabel"
        Me.DrInvCountLabel.Size = New System.Drawing.Size(87, 13)
        Me.DrInvCountLabel.TabIndex = 21
        Me.DrInvCountLabel.Text = "DrInvCountLabel"
        Me.ToolTip1.SetToolTip(Me.DrInvCountLabel, "Number of new Client Invoices and Credits from simPRO")
        '
        'DrPayCountLabel
        '
        Me.DrPayCountLabel.AutoSize = True
        Me.DrPayCountLabel.Location = New System.Drawing.Point(405, 211)
        Me.DrPayCountLabel.Name = "DrPayCountLabel"
        Me.DrPayCountLabel.Size = New System.Drawing.Size(90, 13)
        Me.DrPayCountLabel.TabIndex = 20
        Me.DrPayCountLabel.Text = "DrPayCountLabel"
        Me.ToolTip1.SetToolTip(Me.DrPayCountLabel, "Number of new Client Payments from simPRO")
        '
        'SuppInvCountLabel
        '
        Me.SuppInvCountLabel.AutoSize = True
        Me.SuppInvCountLabel.Location = New System.Drawing.Point(405, 236)
        Me.SuppInvCountLabel.Name = "SuppInvCountLabel"
        Me.SuppInvCountLabel.Size = New System.Drawing.Size(101, 13)
        Me.SuppInvCountLabel.TabIndex = 19
        Me.SuppInvCountLabel.Text = "SuppInvCountLabel"
        Me.ToolTip1.SetToolTip(Me.SuppInvCountLabel, "Number of new Supplier Invoices and Credits from simPRO")
        '
        'EmployeeCountLabel
        '
        Me.EmployeeCountLabel.AutoSize = True
        Me.EmployeeCountLabel.Location = New System.Drawing.Point(405, 292)
        Me.EmployeeCountLabel.Name = "EmployeeCountLabel"
        Me.EmployeeCountLabel.Size = New System.Drawing.Size(107, 13)
        Me.EmployeeCountLabel.TabIndex = 18
        Me.EmployeeCountLabel.Text = "EmployeeCountLabel"
        Me.EmployeeCountLabel.Visible = False
        '
        'SupplierCountLabel
        '
        Me.SupplierCountLabel.AutoSize = True
        Me.SupplierCountLabel.Location = New System.Drawing.Point(405, 162)
        Me.SupplierCountLabel.Name = "SupplierCountLabel"
        Me.SupplierCountLabel.Size = New System.Drawing.Size(99, 13)
        Me.SupplierCountLabel.TabIndex = 17
        Me.SupplierCountLabel.Text = "SupplierCountLabel"
        Me.ToolTip1.SetToolTip(Me.SupplierCountLabel, "Number of new or updated Suppliers or Contractors from simPRO")
        '
        'ClientCountLabel
        '
        Me.ClientCountLabel.AutoSize = True
        Me.ClientCountLabel.Location = New System.Drawing.Point(405, 138)
        Me.ClientCountLabel.Name = "ClientCountLabel"
        Me.ClientCountLabel.Size = New System.Drawing.Size(87, 13)
        Me.ClientCountLabel.TabIndex = 16
        Me.ClientCountLabel.Text = "ClientCountLabel"
        Me.ToolTip1.SetToolTip(Me.ClientCountLabel, "Number of new or updated Clients from simPRO")
        '
        'PostToEXOButton
        '
        Me.PostToEXOButton.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.PostToEXOButton.Location = New System.Drawing.Point(349, 349)
        Me.PostToEXOButton.Name = "PostToEXOButton"
        Me.PostToEXOButton.Size = New System.Drawing.Size(138, 46)
        Me.PostToEXOButton.TabIndex = 15
        Me.PostToEXOButton.Text = "Post Data to MYOB EXO"
        Me.ToolTip1.SetToolTip(Me.PostToEXOButton, "Send the new or updated simPRO items through to MYOB EXO.  Items will not be poste" & _
                "d more than once." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "It is ok to click this button multiple times.")
        Me.PostToEXOButton.UseVisualStyleBackColor = True
        '
        'EmployeeLabelLabel
        '
        Me.EmployeeLabelLabel.AutoSize = True
        Me.EmployeeLabelLabel.Location = New System.Drawing.Point(332, 292)
        Me.EmployeeLabelLabel.Name = "EmployeeLabelLabel"
        Me.EmployeeLabelLabel.Size = New System.Drawing.Size(58, 13)
        Me.EmployeeLabelLabel.TabIndex = 14
        Me.EmployeeLabelLabel.Text = "Employees"
        Me.EmployeeLabelLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.EmployeeLabelLabel.Visible = False
        '
        'SupplierInvoiceLabelLabel
        '
        Me.SupplierInvoiceLabelLabel.AutoSize = True
        Me.SupplierInvoiceLabelLabel.Location = New System.Drawing.Point(303, 236)
        Me.SupplierInvoiceLabelLabel.Name = "SupplierInvoiceLabelLabel"
        Me.SupplierInvoiceLabelLabel.Size = New System.Drawing.Size(88, 13)
        Me.SupplierInvoiceLabelLabel.TabIndex = 12
        Me.SupplierInvoiceLabelLabel.Text = "Supplier Invoices"
        Me.SupplierInvoiceLabelLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ClientPaymentLabelLabel
        '
        Me.ClientPaymentLabelLabel.AutoSize = True
        Me.ClientPaymentLabelLabel.Location = New System.Drawing.Point(308, 211)
        Me.ClientPaymentLabelLabel.Name = "ClientPaymentLabelLabel"
        Me.ClientPaymentLabelLabel.Size = New System.Drawing.Size(82, 13)
        Me.ClientPaymentLabelLabel.TabIndex = 10
        Me.ClientPaymentLabelLabel.Text = "Client Payments"
        Me.ClientPaymentLabelLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ClientInvoicesLabelLabel
        '
        Me.ClientInvoicesLabelLabel.AutoSize = True
        Me.ClientInvoicesLabelLabel.Location = New System.Drawing.Point(316, 187)
        Me.ClientInvoicesLabelLabel.Name = "ClientInvoicesLabelLabel"
        Me.ClientInvoicesLabelLabel.Size = New System.Drawing.Size(76, 13)
        Me.ClientInvoicesLabelLabel.TabIndex = 9
        Me.ClientInvoicesLabelLabel.Text = "Client Invoices"
        Me.ClientInvoicesLabelLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ClientsLabelLabel
        '
        Me.ClientsLabelLabel.AutoSize = True
        Me.ClientsLabelLabel.Location = New System.Drawing.Point(352, 138)
        Me.ClientsLabelLabel.Name = "ClientsLabelLabel"
        Me.ClientsLabelLabel.Size = New System.Drawing.Size(38, 13)
        Me.ClientsLabelLabel.TabIndex = 8
        Me.ClientsLabelLabel.Text = "Clients"
        Me.ClientsLabelLabel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'LoadButton
        '
        Me.LoadButton.Location = New System.Drawing.Point(90, 227)
        Me.LoadButton.Name = "LoadButton"
        Me.LoadButton.Size = New System.Drawing.Size(93, 65)
        Me.LoadButton.TabIndex = 7
        Me.LoadButton.Text = "Load New Data from simPRO"
        Me.ToolTip1.SetToolTip(Me.LoadButton, "Load new items from simPRO. This does not send them to MYOB EXO. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "You can click this multiple times.")
        Me.LoadButton.UseVisualStyleBackColor = True
        '
        'MYOBEXOCompanyNameLabel
        '
        Me.MYOBEXOCompanyNameLabel.AutoSize = True
        Me.MYOBEXOCompanyNameLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MYOBEXOCompanyNameLabel.Location = New System.Drawing.Point(27, 164)
        Me.MYOBEXOCompanyNameLabel.Name = "MYOBEXOCompanyNameLabel"
        Me.MYOBEXOCompanyNameLabel.Size = New System.Drawing.Size(238, 20)
        Me.MYOBEXOCompanyNameLabel.TabIndex = 6
        Me.MYOBEXOCompanyNameLabel.Text = "MYOBEXOCompanyNameLabel"
        Me.ToolTip1.SetToolTip(Me.MYOBEXOCompanyNameLabel, "This is the MYOB EXO company linked to the current simPRO company.")
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(18, 142)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(110, 13)
        Me.Label11.TabIndex = 5
        Me.Label11.Text = "MYOB EXO Company"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(7, 81)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(92, 13)
        Me.Label9.TabIndex = 4
        Me.Label9.Text = "simPRO Company"
        '
        'CompanyComboBox
        '
        Me.CompanyComboBox.FormattingEnabled = True
        Me.CompanyComboBox.Location = New System.Drawing.Point(7, 97)
        Me.CompanyComboBox.Name = "CompanyComboBox"
        Me.CompanyComboBox.Size = New System.Drawing.Size(303, 21)
        Me.CompanyComboBox.TabIndex = 3
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(345, 6)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(157, 69)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox2.TabIndex = 1
        Me.PictureBox2.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(189, 6)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(150, 45)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'TabPageViewData
        '
        Me.TabPageViewData.BackColor = System.Drawing.Color.Transparent
        Me.TabPageViewData.Controls.Add(Me.Label35)
        Me.TabPageViewData.Controls.Add(Me.Label34)
        Me.TabPageViewData.Controls.Add(Me.Label33)
        Me.TabPageViewData.Controls.Add(Me.Label32)
        Me.TabPageViewData.Controls.Add(Me.SearchButton2)
        Me.TabPageViewData.Controls.Add(Me.GroupBox3)
        Me.TabPageViewData.Controls.Add(Me.simPRODataGridView)
        Me.TabPageViewData.Location = New System.Drawing.Point(4, 22)
        Me.TabPageViewData.Name = "TabPageViewData"
        Me.TabPageViewData.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageViewData.Size = New System.Drawing.Size(661, 480)
        Me.TabPageViewData.TabIndex = 1
        Me.TabPageViewData.Text = "View Data"
        Me.TabPageViewData.UseVisualStyleBackColor = True
        '
        'Label35
        '
        Me.Label35.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(421, 451)
        Me.Label35.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(202, 26)
        Me.Label35.TabIndex = 35
        Me.Label35.Text = "Do not export items from simPRO to EXO;" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "but Flag items as exported anyway."
        '
        'Label34
        '
        Me.Label34.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(354, 450)
        Me.Label34.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(64, 13)
        Me.Label34.TabIndex = 34
        Me.Label34.Text = "Skip Export:"
        '
        'Label33
        '
        Me.Label33.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(354, 415)
        Me.Label33.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(40, 13)
        Me.Label33.TabIndex = 33
        Me.Label33.Text = "Export:"
        '
        'Label32
        '
        Me.Label32.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(421, 415)
        Me.Label32.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(168, 26)
        Me.Label32.TabIndex = 32
        Me.Label32.Text = "Export items from simPRO to EXO " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "and flag them as being Exported. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'SearchButton2
        '
        Me.SearchButton2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.SearchButton2.Location = New System.Drawing.Point(90, 418)
        Me.SearchButton2.Name = "SearchButton2"
        Me.SearchButton2.Size = New System.Drawing.Size(93, 46)
        Me.SearchButton2.TabIndex = 31
        Me.SearchButton2.Text = "&Search ..."
        Me.ToolTip1.SetToolTip(Me.SearchButton2, "Load specific transactions from simPRO based on search criteria.")
        Me.SearchButton2.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.Controls.Add(Me.ContractorInvoicesRadioButton)
        Me.GroupBox3.Controls.Add(Me.ContractorsRadioButton)
        Me.GroupBox3.Controls.Add(Me.ClientCreditsRadioButton)
        Me.GroupBox3.Controls.Add(Me.SupplierCreditsRadioButton)
        Me.GroupBox3.Controls.Add(Me.UntickAllButton)
        Me.GroupBox3.Controls.Add(Me.TickAllButton)
        Me.GroupBox3.Controls.Add(Me.SupplierInvoicesRadioButton)
        Me.GroupBox3.Controls.Add(Me.ClientPaymentsRadioButton)
        Me.GroupBox3.Controls.Add(Me.ClientInvoicesRadioButton)
        Me.GroupBox3.Controls.Add(Me.SuppliersRadioButton)
        Me.GroupBox3.Controls.Add(Me.ClientsRadioButton)
        Me.GroupBox3.Controls.Add(Me.AllRadioButton)
        Me.GroupBox3.Location = New System.Drawing.Point(7, 6)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(620, 104)
        Me.GroupBox3.TabIndex = 1
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Select simPRO Records"
        '
        'ContractorInvoicesRadioButton
        '
        Me.ContractorInvoicesRadioButton.AutoSize = True
        Me.ContractorInvoicesRadioButton.Location = New System.Drawing.Point(128, 74)
        Me.ContractorInvoicesRadioButton.Name = "ContractorInvoicesRadioButton"
        Me.ContractorInvoicesRadioButton.Size = New System.Drawing.Size(117, 17)
        Me.ContractorInvoicesRadioButton.TabIndex = 13
        Me.ContractorInvoicesRadioButton.TabStop = True
        Me.ContractorInvoicesRadioButton.Text = "Contractor Invoices"
        Me.ToolTip1.SetToolTip(Me.ContractorInvoicesRadioButton, "Filter the loaded simPRO items and display only Contractor Invoices")
        Me.ContractorInvoicesRadioButton.UseVisualStyleBackColor = True
        '
        'ContractorsRadioButton
        '
        Me.ContractorsRadioButton.AutoSize = True
        Me.ContractorsRadioButton.Location = New System.Drawing.Point(51, 74)
        Me.ContractorsRadioButton.Name = "ContractorsRadioButton"
        Me.ContractorsRadioButton.Size = New System.Drawing.Size(79, 17)
        Me.ContractorsRadioButton.TabIndex = 12
        Me.ContractorsRadioButton.TabStop = True
        Me.ContractorsRadioButton.Text = "Contractors"
        Me.ToolTip1.SetToolTip(Me.ContractorsRadioButton, "Filter the loaded simPRO items and display only Contractors")
        Me.ContractorsRadioButton.UseVisualStyleBackColor = True
        '
        'ClientCreditsRadioButton
        '
        Me.ClientCreditsRadioButton.AutoSize = True
        Me.ClientCreditsRadioButton.Location = New System.Drawing.Point(236, 27)
        Me.ClientCreditsRadioButton.Name = "ClientCreditsRadioButton"
        Me.ClientCreditsRadioButton.Size = New System.Drawing.Size(86, 17)
        Me.ClientCreditsRadioButton.TabIndex = 11
        Me.ClientCreditsRadioButton.TabStop = True
        Me.ClientCreditsRadioButton.Text = "Client Credits"
        Me.ToolTip1.SetToolTip(Me.ClientCreditsRadioButton, "Filter the loaded simPRO items and display only Client Credit Notes")
        Me.ClientCreditsRadioButton.UseVisualStyleBackColor = True
        '
        'SupplierCreditsRadioButton
        '
        Me.SupplierCreditsRadioButton.AutoSize = True
        Me.SupplierCreditsRadioButton.Location = New System.Drawing.Point(236, 50)
        Me.SupplierCreditsRadioButton.Name = "SupplierCreditsRadioButton"
        Me.SupplierCreditsRadioButton.Size = New System.Drawing.Size(98, 17)
        Me.SupplierCreditsRadioButton.TabIndex = 10
        Me.SupplierCreditsRadioButton.TabStop = True
        Me.SupplierCreditsRadioButton.Text = "Supplier Credits"
        Me.ToolTip1.SetToolTip(Me.SupplierCreditsRadioButton, "Filter the loaded simPRO items and display only Supplier Credit Notes.")
        Me.SupplierCreditsRadioButton.UseVisualStyleBackColor = True
        '
        'UntickAllButton
        '
        Me.UntickAllButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UntickAllButton.Location = New System.Drawing.Point(528, 27)
        Me.UntickAllButton.Name = "UntickAllButton"
        Me.UntickAllButton.Size = New System.Drawing.Size(86, 41)
        Me.UntickAllButton.TabIndex = 9
        Me.UntickAllButton.Tag = "syreDex.0.1.0.12"
        Me.UntickAllButton.Text = "&UnTick All for Export to EXO"
        Me.ToolTip1.SetToolTip(Me.UntickAllButton, "Untick all currently displayed simPRO items to inhibit their export to MYOB EXO")
        Me.UntickAllButton.UseVisualStyleBackColor = True
        '
        'TickAllButton
        '
        Me.TickAllButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TickAllButton.Location = New System.Drawing.Point(436, 27)
        Me.TickAllButton.Name = "TickAllButton"
        Me.TickAllButton.Size = New System.Drawing.Size(86, 41)
        Me.TickAllButton.TabIndex = 8
        Me.TickAllButton.Tag = "syreDex.0.1.0.12"
        Me.TickAllButton.Text = "&Tick All for Export to EXO"
        Me.ToolTip1.SetToolTip(Me.TickAllButton, "Tick all currently displayed simPRO items for export to MYOB EXO")
        Me.TickAllButton.UseVisualStyleBackColor = True
        '
        'SupplierInvoicesRadioButton
        '
        Me.SupplierInvoicesRadioButton.AutoSize = True
        Me.SupplierInvoicesRadioButton.Location = New System.Drawing.Point(128, 50)
        Me.SupplierInvoicesRadioButton.Name = "SupplierInvoicesRadioButton"
        Me.SupplierInvoicesRadioButton.Size = New System.Drawing.Size(106, 17)
        Me.SupplierInvoicesRadioButton.TabIndex = 6
        Me.SupplierInvoicesRadioButton.TabStop = True
        Me.SupplierInvoicesRadioButton.Text = "Supplier Invoices"
        Me.ToolTip1.SetToolTip(Me.SupplierInvoicesRadioButton, "Filter the loaded simPRO items and display only Supplier Invoices")
        Me.SupplierInvoicesRadioButton.UseVisualStyleBackColor = True
        '
        'ClientPaymentsRadioButton
        '
        Me.ClientPaymentsRadioButton.AutoSize = True
        Me.ClientPaymentsRadioButton.Location = New System.Drawing.Point(332, 27)
        Me.ClientPaymentsRadioButton.Name = "ClientPaymentsRadioButton"
        Me.ClientPaymentsRadioButton.Size = New System.Drawing.Size(100, 17)
        Me.ClientPaymentsRadioButton.TabIndex = 5
        Me.ClientPaymentsRadioButton.TabStop = True
        Me.ClientPaymentsRadioButton.Text = "Client Payments"
        Me.ToolTip1.SetToolTip(Me.ClientPaymentsRadioButton, "Filter the loaded simPRO items and display only Client Payments")
        Me.ClientPaymentsRadioButton.UseVisualStyleBackColor = True
        '
        'ClientInvoicesRadioButton
        '
        Me.ClientInvoicesRadioButton.AutoSize = True
        Me.ClientInvoicesRadioButton.Location = New System.Drawing.Point(128, 27)
        Me.ClientInvoicesRadioButton.Name = "ClientInvoicesRadioButton"
        Me.ClientInvoicesRadioButton.Size = New System.Drawing.Size(94, 17)
        Me.ClientInvoicesRadioButton.TabIndex = 4
        Me.ClientInvoicesRadioButton.TabStop = True
        Me.ClientInvoicesRadioButton.Text = "Client Invoices"
        Me.ToolTip1.SetToolTip(Me.ClientInvoicesRadioButton, "Filter the loaded simPRO items and display only Client Invoices")
        Me.ClientInvoicesRadioButton.UseVisualStyleBackColor = True
        '
        'SuppliersRadioButton
        '
        Me.SuppliersRadioButton.AutoSize = True
        Me.SuppliersRadioButton.Location = New System.Drawing.Point(51, 50)
        Me.SuppliersRadioButton.Name = "SuppliersRadioButton"
        Me.SuppliersRadioButton.Size = New System.Drawing.Size(68, 17)
        Me.SuppliersRadioButton.TabIndex = 2
        Me.SuppliersRadioButton.TabStop = True
        Me.SuppliersRadioButton.Text = "Suppliers"
        Me.ToolTip1.SetToolTip(Me.SuppliersRadioButton, "Filter the loaded simPRO items and display only Suppliers")
        Me.SuppliersRadioButton.UseVisualStyleBackColor = True
        '
        'ClientsRadioButton
        '
        Me.ClientsRadioButton.AutoSize = True
        Me.ClientsRadioButton.Location = New System.Drawing.Point(51, 27)
        Me.ClientsRadioButton.Name = "ClientsRadioButton"
        Me.ClientsRadioButton.Size = New System.Drawing.Size(56, 17)
        Me.ClientsRadioButton.TabIndex = 1
        Me.ClientsRadioButton.TabStop = True
        Me.ClientsRadioButton.Text = "Clients"
        Me.ToolTip1.SetToolTip(Me.ClientsRadioButton, "Filter the loaded simPRO items and display only Clients")
        Me.ClientsRadioButton.UseVisualStyleBackColor = True
        '
        'AllRadioButton
        '
        Me.AllRadioButton.AutoSize = True
        Me.AllRadioButton.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AllRadioButton.Location = New System.Drawing.Point(6, 19)
        Me.AllRadioButton.Name = "AllRadioButton"
        Me.AllRadioButton.Size = New System.Drawing.Size(44, 21)
        Me.AllRadioButton.TabIndex = 0
        Me.AllRadioButton.TabStop = True
        Me.AllRadioButton.Text = "All"
        Me.ToolTip1.SetToolTip(Me.AllRadioButton, "Remove filtering and display all simPRO items that have been loaded.")
        Me.AllRadioButton.UseVisualStyleBackColor = True
        '
        'simPRODataGridView
        '
        Me.simPRODataGridView.AllowUserToAddRows = False
        Me.simPRODataGridView.AllowUserToDeleteRows = False
        Me.simPRODataGridView.AllowUserToResizeRows = False
        dataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.GradientInactiveCaption
        Me.simPRODataGridView.AlternatingRowsDefaultCellStyle = dataGridViewCellStyle2
        Me.simPRODataGridView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.simPRODataGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.simPRODataGridView.Location = New System.Drawing.Point(7, 116)
        Me.simPRODataGridView.Name = "simPRODataGridView"
        Me.simPRODataGridView.RowTemplate.Height = 24
        Me.simPRODataGridView.Size = New System.Drawing.Size(620, 296)
        Me.simPRODataGridView.TabIndex = 0
        '
        'TabPageExceptionLog
        '
        Me.TabPageExceptionLog.BackColor = System.Drawing.Color.Transparent
        Me.TabPageExceptionLog.Controls.Add(Me.ExceptionLogTextBox)
        Me.TabPageExceptionLog.Location = New System.Drawing.Point(4, 22)
        Me.TabPageExceptionLog.Name = "TabPageExceptionLog"
        Me.TabPageExceptionLog.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageExceptionLog.Size = New System.Drawing.Size(661, 480)
        Me.TabPageExceptionLog.TabIndex = 2
        Me.TabPageExceptionLog.Text = "Exception Log"
        Me.TabPageExceptionLog.UseVisualStyleBackColor = True
        '
        'ExceptionLogTextBox
        '
        Me.ExceptionLogTextBox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ExceptionLogTextBox.Location = New System.Drawing.Point(7, 27)
        Me.ExceptionLogTextBox.MaxLength = 100000
        Me.ExceptionLogTextBox.Multiline = True
        Me.ExceptionLogTextBox.Name = "ExceptionLogTextBox"
        Me.ExceptionLogTextBox.ReadOnly = True
        Me.ExceptionLogTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.ExceptionLogTextBox.Size = New System.Drawing.Size(630, 447)
        Me.ExceptionLogTextBox.TabIndex = 0
        Me.ExceptionLogTextBox.WordWrap = False
        '
        'TabPage4
        '
        Me.TabPage4.BackColor = System.Drawing.Color.Transparent
        Me.TabPage4.Controls.Add(Me.GroupBox9)
        Me.TabPage4.Controls.Add(Me.GroupBox5)
        Me.TabPage4.Controls.Add(Me.GroupBox4)
        Me.TabPage4.Controls.Add(Me.GroupBox1)
        Me.TabPage4.Controls.Add(Me.SaveSetupButton)
        Me.TabPage4.Controls.Add(Me.SQLGroupBox)
        Me.TabPage4.Controls.Add(Me.simPROConnectionGroupBox)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(661, 480)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Setup"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.InitialisationTabButton)
        Me.GroupBox9.Location = New System.Drawing.Point(386, 399)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(103, 69)
        Me.GroupBox9.TabIndex = 6
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "Initialisation"
        '
        'InitialisationTabButton
        '
        Me.InitialisationTabButton.Location = New System.Drawing.Point(6, 20)
        Me.InitialisationTabButton.Name = "InitialisationTabButton"
        Me.InitialisationTabButton.Size = New System.Drawing.Size(88, 40)
        Me.InitialisationTabButton.TabIndex = 25
        Me.InitialisationTabButton.Text = "Data Initialisation ..."
        Me.ToolTip1.SetToolTip(Me.InitialisationTabButton, "Open the Data Initialisation page. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "This can be used to populate either" & _
                " a simPRO database from an MYOB EXO database,  or vice-versa.")
        Me.InitialisationTabButton.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox5.Controls.Add(Me.AddCompanyIDtoDeptCheckBox)
        Me.GroupBox5.Controls.Add(Me.UseSimproDeptCodesCheckBox)
        Me.GroupBox5.Controls.Add(Me.GetBranchFromsimPROCheckBox)
        Me.GroupBox5.Controls.Add(Me.IgnoreHyphensCheckBox)
        Me.GroupBox5.Location = New System.Drawing.Point(495, 267)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(153, 125)
        Me.GroupBox5.TabIndex = 4
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Settings"
        '
        'AddCompanyIDtoDeptCheckBox
        '
        Me.AddCompanyIDtoDeptCheckBox.AutoSize = True
        Me.AddCompanyIDtoDeptCheckBox.Location = New System.Drawing.Point(6, 99)
        Me.AddCompanyIDtoDeptCheckBox.Margin = New System.Windows.Forms.Padding(2)
        Me.AddCompanyIDtoDeptCheckBox.Name = "AddCompanyIDtoDeptCheckBox"
        Me.AddCompanyIDtoDeptCheckBox.Size = New System.Drawing.Size(144, 17)
        Me.AddCompanyIDtoDeptCheckBox.TabIndex = 3
        Me.AddCompanyIDtoDeptCheckBox.Text = "Add Company ID to Dept"
        Me.ToolTip1.SetToolTip(Me.AddCompanyIDtoDeptCheckBox, resources.GetString("AddCompanyIDtoDeptCheckBox.ToolTip"))
        Me.AddCompanyIDtoDeptCheckBox.UseVisualStyleBackColor = True
        '
        'UseSimproDeptCodesCheckBox
        '
        Me.UseSimproDeptCodesCheckBox.AutoSize = True
        Me.UseSimproDeptCodesCheckBox.Location = New System.Drawing.Point(6, 77)
        Me.UseSimproDeptCodesCheckBox.Margin = New System.Windows.Forms.Padding(2)
        Me.UseSimproDeptCodesCheckBox.Name = "UseSimproDeptCodesCheckBox"
        Me.UseSimproDeptCodesCheckBox.Size = New System.Drawing.Size(145, 17)
        Me.UseSimproDeptCodesCheckBox.TabIndex = 2
        Me.UseSimproDeptCodesCheckBox.Text = "Use simPRO Dept Codes"
        Me.ToolTip1.SetToolTip(Me.UseSimproDeptCodesCheckBox, resources.GetString("UseSimproDeptCodesCheckBox.ToolTip"))
        Me.UseSimproDeptCodesCheckBox.UseVisualStyleBackColor = True
        '
        'GetBranchFromsimPROCheckBox
        '
        Me.GetBranchFromsimPROCheckBox.AutoSize = True
        Me.GetBranchFromsimPROCheckBox.Location = New System.Drawing.Point(6, 19)
        Me.GetBranchFromsimPROCheckBox.Name = "GetBranchFromsimPROCheckBox"
        Me.GetBranchFromsimPROCheckBox.Size = New System.Drawing.Size(147, 17)
        Me.GetBranchFromsimPROCheckBox.TabIndex = 1
        Me.GetBranchFromsimPROCheckBox.Text = "Get Branch From simPRO"
        Me.ToolTip1.SetToolTip(Me.GetBranchFromsimPROCheckBox, "Get the GL Branch for Expense and Revenue Accounts from simPRO. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Use Hyphens to separat" & _
                "e the code segments.")
        Me.GetBranchFromsimPROCheckBox.UseVisualStyleBackColor = True
        '
        'IgnoreHyphensCheckBox
        '
        Me.IgnoreHyphensCheckBox.AutoSize = True
        Me.IgnoreHyphensCheckBox.Location = New System.Drawing.Point(6, 42)
        Me.IgnoreHyphensCheckBox.Name = "IgnoreHyphensCheckBox"
        Me.IgnoreHyphensCheckBox.Size = New System.Drawing.Size(144, 17)
        Me.IgnoreHyphensCheckBox.TabIndex = 0
        Me.IgnoreHyphensCheckBox.Text = "Ignore Account Hyphens"
        Me.ToolTip1.SetToolTip(Me.IgnoreHyphensCheckBox, "Ignore Hyphens within GL Account Codes from simPRO")
        Me.IgnoreHyphensCheckBox.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Parameter2Label)
        Me.GroupBox4.Controls.Add(Me.Parameter1Label)
        Me.GroupBox4.Controls.Add(Me.Label12)
        Me.GroupBox4.Location = New System.Drawing.Point(7, 399)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(373, 68)
        Me.GroupBox4.TabIndex = 2
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "General Setup"
        '
        'Parameter2Label
        '
        Me.Parameter2Label.AutoSize = True
        Me.Parameter2Label.Location = New System.Drawing.Point(149, 34)
        Me.Parameter2Label.Name = "Parameter2Label"
        Me.Parameter2Label.Size = New System.Drawing.Size(87, 13)
        Me.Parameter2Label.TabIndex = 24
        Me.Parameter2Label.Text = "Parameter2Label"
        '
        'Parameter1Label
        '
        Me.Parameter1Label.AutoSize = True
        Me.Parameter1Label.Location = New System.Drawing.Point(149, 16)
        Me.Parameter1Label.Name = "Parameter1Label"
        Me.Parameter1Label.Size = New System.Drawing.Size(87, 13)
        Me.Parameter1Label.TabIndex = 23
        Me.Parameter1Label.Text = "Parameter1Label"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(7, 16)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(136, 13)
        Me.Label12.TabIndex = 22
        Me.Label12.Text = "Command Line Parameters:"
        Me.ToolTip1.SetToolTip(Me.Label12, "Command Line: syreDex.exe <companyID> <auto> e.g . syredex 0 auto")
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.CurrentPeriodOnlyCheckBox)
        Me.GroupBox1.Controls.Add(Me.CrInvoicesCheckBox)
        Me.GroupBox1.Controls.Add(Me.EmployeesCheckBox)
        Me.GroupBox1.Controls.Add(Me.JobsCheckBox)
        Me.GroupBox1.Controls.Add(Me.DrPaymentsCheckBox)
        Me.GroupBox1.Controls.Add(Me.DrInvoicesCheckBox)
        Me.GroupBox1.Controls.Add(Me.SuppliersCheckBox)
        Me.GroupBox1.Controls.Add(Me.ClientsCheckBox)
        Me.GroupBox1.Location = New System.Drawing.Point(494, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(154, 255)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Export"
        '
        'CurrentPeriodOnlyCheckBox
        '
        Me.CurrentPeriodOnlyCheckBox.AutoSize = True
        Me.CurrentPeriodOnlyCheckBox.Location = New System.Drawing.Point(7, 229)
        Me.CurrentPeriodOnlyCheckBox.Name = "CurrentPeriodOnlyCheckBox"
        Me.CurrentPeriodOnlyCheckBox.Size = New System.Drawing.Size(117, 17)
        Me.CurrentPeriodOnlyCheckBox.TabIndex = 9
        Me.CurrentPeriodOnlyCheckBox.Text = "Current Period Only"
        Me.ToolTip1.SetToolTip(Me.CurrentPeriodOnlyCheckBox, "This prevents the export of transactions into MYOB EXO " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "unless they are within the Curre" & _
                "nt Period (Age 0).")
        Me.CurrentPeriodOnlyCheckBox.UseVisualStyleBackColor = True
        '
        'CrInvoicesCheckBox
        '
        Me.CrInvoicesCheckBox.AutoSize = True
        Me.CrInvoicesCheckBox.Location = New System.Drawing.Point(7, 135)
        Me.CrInvoicesCheckBox.Name = "CrInvoicesCheckBox"
        Me.CrInvoicesCheckBox.Size = New System.Drawing.Size(107, 17)
        Me.CrInvoicesCheckBox.TabIndex = 5
        Me.CrInvoicesCheckBox.Text = "Supplier Invoices"
        Me.ToolTip1.SetToolTip(Me.CrInvoicesCheckBox, "Enable simPRO Supplier Invoices and Credits for export to MYOB EXO.")
        Me.CrInvoicesCheckBox.UseVisualStyleBackColor = True
        '
        'EmployeesCheckBox
        '
        Me.EmployeesCheckBox.AutoSize = True
        Me.EmployeesCheckBox.Location = New System.Drawing.Point(7, 206)
        Me.EmployeesCheckBox.Name = "EmployeesCheckBox"
        Me.EmployeesCheckBox.Size = New System.Drawing.Size(77, 17)
        Me.EmployeesCheckBox.TabIndex = 8
        Me.EmployeesCheckBox.Text = "Employees"
        Me.ToolTip1.SetToolTip(Me.EmployeesCheckBox, "Enable simPRO Employees for export to MYOB EXO.")
        Me.EmployeesCheckBox.UseVisualStyleBackColor = True
        Me.EmployeesCheckBox.Visible = False
        '
        'JobsCheckBox
        '
        Me.JobsCheckBox.AutoSize = True
        Me.JobsCheckBox.Location = New System.Drawing.Point(7, 182)
        Me.JobsCheckBox.Name = "JobsCheckBox"
        Me.JobsCheckBox.Size = New System.Drawing.Size(48, 17)
        Me.JobsCheckBox.TabIndex = 7
        Me.JobsCheckBox.Text = "Jobs"
        Me.ToolTip1.SetToolTip(Me.JobsCheckBox, "Enable simPRO Jobs for export to MYOB EXO.")
        Me.JobsCheckBox.UseVisualStyleBackColor = True
        Me.JobsCheckBox.Visible = False
        '
        'DrPaymentsCheckBox
        '
        Me.DrPaymentsCheckBox.AutoSize = True
        Me.DrPaymentsCheckBox.Location = New System.Drawing.Point(7, 111)
        Me.DrPaymentsCheckBox.Name = "DrPaymentsCheckBox"
        Me.DrPaymentsCheckBox.Size = New System.Drawing.Size(101, 17)
        Me.DrPaymentsCheckBox.TabIndex = 4
        Me.DrPaymentsCheckBox.Text = "Client Payments"
        Me.ToolTip1.SetToolTip(Me.DrPaymentsCheckBox, "Enable simPRO Payments for export to MYOB EXO.")
        Me.DrPaymentsCheckBox.UseVisualStyleBackColor = True
        '
        'DrInvoicesCheckBox
        '
        Me.DrInvoicesCheckBox.AutoSize = True
        Me.DrInvoicesCheckBox.Location = New System.Drawing.Point(7, 88)
        Me.DrInvoicesCheckBox.Name = "DrInvoicesCheckBox"
        Me.DrInvoicesCheckBox.Size = New System.Drawing.Size(95, 17)
        Me.DrInvoicesCheckBox.TabIndex = 3
        Me.DrInvoicesCheckBox.Text = "Client Invoices"
        Me.ToolTip1.SetToolTip(Me.DrInvoicesCheckBox, "Enable simPRO Client Invoices and Credits for export to MYOB EXO.")
        Me.DrInvoicesCheckBox.UseVisualStyleBackColor = True
        '
        'SuppliersCheckBox
        '
        Me.SuppliersCheckBox.AutoSize = True
        Me.SuppliersCheckBox.Location = New System.Drawing.Point(7, 41)
        Me.SuppliersCheckBox.Name = "SuppliersCheckBox"
        Me.SuppliersCheckBox.Size = New System.Drawing.Size(69, 17)
        Me.SuppliersCheckBox.TabIndex = 1
        Me.SuppliersCheckBox.Text = "Suppliers"
        Me.ToolTip1.SetToolTip(Me.SuppliersCheckBox, "Enable simPRO Suppliers for export to MYOB EXO.")
        Me.SuppliersCheckBox.UseVisualStyleBackColor = True
        '
        'ClientsCheckBox
        '
        Me.ClientsCheckBox.AutoSize = True
        Me.ClientsCheckBox.Location = New System.Drawing.Point(7, 17)
        Me.ClientsCheckBox.Name = "ClientsCheckBox"
        Me.ClientsCheckBox.Size = New System.Drawing.Size(57, 17)
        Me.ClientsCheckBox.TabIndex = 0
        Me.ClientsCheckBox.Text = "Clients"
        Me.ToolTip1.SetToolTip(Me.ClientsCheckBox, "Enable simPRO Clients for export to MYOB EXO.")
        Me.ClientsCheckBox.UseVisualStyleBackColor = True
        '
        'SaveSetupButton
        '
        Me.SaveSetupButton.Image = CType(resources.GetObject("SaveSetupButton.Image"), System.Drawing.Image)
        Me.SaveSetupButton.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.SaveSetupButton.Location = New System.Drawing.Point(495, 404)
        Me.SaveSetupButton.Name = "SaveSetupButton"
        Me.SaveSetupButton.Size = New System.Drawing.Size(153, 63)
        Me.SaveSetupButton.TabIndex = 5
        Me.SaveSetupButton.Text = "Save Settings"
        Me.SaveSetupButton.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.SaveSetupButton, "Save all settings on this page.  " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Each Company connection must be saved separatel" & _
                "y.")
        Me.SaveSetupButton.UseVisualStyleBackColor = True
        '
        'SQLGroupBox
        '
        Me.SQLGroupBox.Controls.Add(Me.Label14)
        Me.SQLGroupBox.Controls.Add(Me.EXOBranchNoTextBox)
        Me.SQLGroupBox.Controls.Add(Me.UpdateInterfaceDBVerButton)
        Me.SQLGroupBox.Controls.Add(Me.simPROIfDBVerLabel)
        Me.SQLGroupBox.Controls.Add(Me.Label25)
        Me.SQLGroupBox.Controls.Add(Me.EXODBVerLabel)
        Me.SQLGroupBox.Controls.Add(Me.Label24)
        Me.SQLGroupBox.Controls.Add(Me.CompanyIDSetupLabel)
        Me.SQLGroupBox.Controls.Add(Me.Label13)
        Me.SQLGroupBox.Controls.Add(Me.LoadsimPROCompaniesSetupButton)
        Me.SQLGroupBox.Controls.Add(Me.Label10)
        Me.SQLGroupBox.Controls.Add(Me.CompanySetupComboBox)
        Me.SQLGroupBox.Controls.Add(Me.SQLConnectionPictureBox)
        Me.SQLGroupBox.Controls.Add(Me.SQLTestConnectionButton)
        Me.SQLGroupBox.Controls.Add(Me.Label8)
        Me.SQLGroupBox.Controls.Add(Me.Label6)
        Me.SQLGroupBox.Controls.Add(Me.Label5)
        Me.SQLGroupBox.Controls.Add(Me.Label4)
        Me.SQLGroupBox.Controls.Add(Me.SQLPasswordTextBox)
        Me.SQLGroupBox.Controls.Add(Me.SQLUsernameTextBox)
        Me.SQLGroupBox.Controls.Add(Me.SQLDatabaseTextBox)
        Me.SQLGroupBox.Controls.Add(Me.SQLServerTextBox)
        Me.SQLGroupBox.Location = New System.Drawing.Point(7, 149)
        Me.SQLGroupBox.Name = "SQLGroupBox"
        Me.SQLGroupBox.Size = New System.Drawing.Size(480, 244)
        Me.SQLGroupBox.TabIndex = 1
        Me.SQLGroupBox.TabStop = False
        Me.SQLGroupBox.Text = "MYOB EXO Connection Settings"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(6, 155)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(106, 13)
        Me.Label14.TabIndex = 22
        Me.Label14.Text = "EXO Branch Number"
        '
        'EXOBranchNoTextBox
        '
        Me.EXOBranchNoTextBox.Location = New System.Drawing.Point(120, 152)
        Me.EXOBranchNoTextBox.Name = "EXOBranchNoTextBox"
        Me.EXOBranchNoTextBox.Size = New System.Drawing.Size(49, 20)
        Me.EXOBranchNoTextBox.TabIndex = 6
        Me.EXOBranchNoTextBox.Text = "0"
        Me.ToolTip1.SetToolTip(Me.EXOBranchNoTextBox, "This is the EXO Branch Number to use on transactions that are loaded into the EXO" & _
                " database." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "If Branches are not used in EXO, then set the Branch Number to 0.")
        '
        'UpdateInterfaceDBVerButton
        '
        Me.UpdateInterfaceDBVerButton.Location = New System.Drawing.Point(286, 196)
        Me.UpdateInterfaceDBVerButton.Name = "UpdateInterfaceDBVerButton"
        Me.UpdateInterfaceDBVerButton.Size = New System.Drawing.Size(122, 34)
        Me.UpdateInterfaceDBVerButton.TabIndex = 8
        Me.UpdateInterfaceDBVerButton.Text = "Update Database Additions Version ..."
        Me.ToolTip1.SetToolTip(Me.UpdateInterfaceDBVerButton, "This will force the database interface setup script to be re-run.")
        Me.UpdateInterfaceDBVerButton.UseVisualStyleBackColor = True
        '
        'simPROIfDBVerLabel
        '
        Me.simPROIfDBVerLabel.AutoSize = True
        Me.simPROIfDBVerLabel.Location = New System.Drawing.Point(164, 207)
        Me.simPROIfDBVerLabel.Name = "simPROIfDBVerLabel"
        Me.simPROIfDBVerLabel.Size = New System.Drawing.Size(108, 13)
        Me.simPROIfDBVerLabel.TabIndex = 19
        Me.simPROIfDBVerLabel.Text = "simPROIfDBVerLabel"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(6, 207)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(140, 13)
        Me.Label25.TabIndex = 18
        Me.Label25.Text = " Database Additions Version"
        '
        'EXODBVerLabel
        '
        Me.EXODBVerLabel.AutoSize = True
        Me.EXODBVerLabel.Location = New System.Drawing.Point(164, 184)
        Me.EXODBVerLabel.Name = "EXODBVerLabel"
        Me.EXODBVerLabel.Size = New System.Drawing.Size(86, 13)
        Me.EXODBVerLabel.TabIndex = 17
        Me.EXODBVerLabel.Text = "EXODBVerLabel"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(7, 184)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(85, 13)
        Me.Label24.TabIndex = 16
        Me.Label24.Text = "EXO DB Version"
        '
        'CompanyIDSetupLabel
        '
        Me.CompanyIDSetupLabel.AutoSize = True
        Me.CompanyIDSetupLabel.Location = New System.Drawing.Point(292, 43)
        Me.CompanyIDSetupLabel.Name = "CompanyIDSetupLabel"
        Me.CompanyIDSetupLabel.Size = New System.Drawing.Size(116, 13)
        Me.CompanyIDSetupLabel.TabIndex = 15
        Me.CompanyIDSetupLabel.Text = "CompanyIDSetupLabel"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(221, 43)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(65, 13)
        Me.Label13.TabIndex = 14
        Me.Label13.Text = "Company ID"
        '
        'LoadsimPROCompaniesSetupButton
        '
        Me.LoadsimPROCompaniesSetupButton.Location = New System.Drawing.Point(10, 17)
        Me.LoadsimPROCompaniesSetupButton.Name = "LoadsimPROCompaniesSetupButton"
        Me.LoadsimPROCompaniesSetupButton.Size = New System.Drawing.Size(92, 48)
        Me.LoadsimPROCompaniesSetupButton.TabIndex = 0
        Me.LoadsimPROCompaniesSetupButton.Text = "Load simPRO Companies"
        Me.ToolTip1.SetToolTip(Me.LoadsimPROCompaniesSetupButton, "Load the list of simPRO companies from the simPRO server.")
        Me.LoadsimPROCompaniesSetupButton.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(107, 22)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(92, 13)
        Me.Label10.TabIndex = 12
        Me.Label10.Text = "simPRO Company"
        '
        'CompanySetupComboBox
        '
        Me.CompanySetupComboBox.FormattingEnabled = True
        Me.CompanySetupComboBox.Location = New System.Drawing.Point(199, 19)
        Me.CompanySetupComboBox.Name = "CompanySetupComboBox"
        Me.CompanySetupComboBox.Size = New System.Drawing.Size(275, 21)
        Me.CompanySetupComboBox.TabIndex = 1
        '
        'SQLConnectionPictureBox
        '
        Me.SQLConnectionPictureBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SQLConnectionPictureBox.Location = New System.Drawing.Point(413, 72)
        Me.SQLConnectionPictureBox.Name = "SQLConnectionPictureBox"
        Me.SQLConnectionPictureBox.Size = New System.Drawing.Size(40, 40)
        Me.SQLConnectionPictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.SQLConnectionPictureBox.TabIndex = 10
        Me.SQLConnectionPictureBox.TabStop = False
        '
        'SQLTestConnectionButton
        '
        Me.SQLTestConnectionButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SQLTestConnectionButton.Location = New System.Drawing.Point(286, 75)
        Me.SQLTestConnectionButton.Name = "SQLTestConnectionButton"
        Me.SQLTestConnectionButton.Size = New System.Drawing.Size(92, 37)
        Me.SQLTestConnectionButton.TabIndex = 7
        Me.SQLTestConnectionButton.Text = "Test Connection"
        Me.SQLTestConnectionButton.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(6, 129)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(79, 13)
        Me.Label8.TabIndex = 7
        Me.Label8.Text = "SQL Username"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 101)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(108, 13)
        Me.Label6.TabIndex = 9
        Me.Label6.Text = "SQL Database Name"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 78)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(96, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "SQL Server Name "
        '
        'Label4
        '
        Me.Label4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(257, 129)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(53, 13)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Password"
        '
        'SQLPasswordTextBox
        '
        Me.SQLPasswordTextBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SQLPasswordTextBox.Location = New System.Drawing.Point(324, 122)
        Me.SQLPasswordTextBox.Name = "SQLPasswordTextBox"
        Me.SQLPasswordTextBox.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.SQLPasswordTextBox.Size = New System.Drawing.Size(129, 20)
        Me.SQLPasswordTextBox.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.SQLPasswordTextBox, "SQL Server Password")
        '
        'SQLUsernameTextBox
        '
        Me.SQLUsernameTextBox.Location = New System.Drawing.Point(120, 125)
        Me.SQLUsernameTextBox.Name = "SQLUsernameTextBox"
        Me.SQLUsernameTextBox.Size = New System.Drawing.Size(110, 20)
        Me.SQLUsernameTextBox.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.SQLUsernameTextBox, "SQL Server User Name")
        '
        'SQLDatabaseTextBox
        '
        Me.SQLDatabaseTextBox.Location = New System.Drawing.Point(120, 98)
        Me.SQLDatabaseTextBox.Name = "SQLDatabaseTextBox"
        Me.SQLDatabaseTextBox.Size = New System.Drawing.Size(150, 20)
        Me.SQLDatabaseTextBox.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.SQLDatabaseTextBox, "MYOB EXO Database Name")
        '
        'SQLServerTextBox
        '
        Me.SQLServerTextBox.Location = New System.Drawing.Point(120, 75)
        Me.SQLServerTextBox.Name = "SQLServerTextBox"
        Me.SQLServerTextBox.Size = New System.Drawing.Size(150, 20)
        Me.SQLServerTextBox.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.SQLServerTextBox, "SQL Server Name or SQL Server Instance Name")
        '
        'simPROConnectionGroupBox
        '
        Me.simPROConnectionGroupBox.Controls.Add(Me.simPROOAuthSecretTextBox)
        Me.simPROConnectionGroupBox.Controls.Add(Me.simPROOAuthKeyTextBox)
        Me.simPROConnectionGroupBox.Controls.Add(Me.Label7)
        Me.simPROConnectionGroupBox.Controls.Add(Me.simPROLoginTestLinkLabel)
        Me.simPROConnectionGroupBox.Controls.Add(Me.simPROConnectivityPictureBox)
        Me.simPROConnectionGroupBox.Controls.Add(Me.simPROTestConnectionButton)
        Me.simPROConnectionGroupBox.Controls.Add(Me.Label3)
        Me.simPROConnectionGroupBox.Controls.Add(Me.Label2)
        Me.simPROConnectionGroupBox.Controls.Add(Me.Label1)
        Me.simPROConnectionGroupBox.Controls.Add(Me.simPROServerTextBox)
        Me.simPROConnectionGroupBox.Location = New System.Drawing.Point(7, 6)
        Me.simPROConnectionGroupBox.Name = "simPROConnectionGroupBox"
        Me.simPROConnectionGroupBox.Size = New System.Drawing.Size(480, 137)
        Me.simPROConnectionGroupBox.TabIndex = 0
        Me.simPROConnectionGroupBox.TabStop = False
        Me.simPROConnectionGroupBox.Text = "simPRO Accounting Link Settings"
        '
        'simPROOAuthSecretTextBox
        '
        Me.simPROOAuthSecretTextBox.Location = New System.Drawing.Point(82, 64)
        Me.simPROOAuthSecretTextBox.Margin = New System.Windows.Forms.Padding(2)
        Me.simPROOAuthSecretTextBox.Name = "simPROOAuthSecretTextBox"
        Me.simPROOAuthSecretTextBox.Size = New System.Drawing.Size(389, 20)
        Me.simPROOAuthSecretTextBox.TabIndex = 11
        Me.ToolTip1.SetToolTip(Me.simPROOAuthSecretTextBox, "OAuth Secret or Consumer Secret key")
        '
        'simPROOAuthKeyTextBox
        '
        Me.simPROOAuthKeyTextBox.Location = New System.Drawing.Point(82, 41)
        Me.simPROOAuthKeyTextBox.Margin = New System.Windows.Forms.Padding(2)
        Me.simPROOAuthKeyTextBox.Name = "simPROOAuthKeyTextBox"
        Me.simPROOAuthKeyTextBox.Size = New System.Drawing.Size(189, 20)
        Me.simPROOAuthKeyTextBox.TabIndex = 10
        Me.ToolTip1.SetToolTip(Me.simPROOAuthKeyTextBox, "OAuth Key or Consumer Key")
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(3, 117)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(143, 13)
        Me.Label7.TabIndex = 9
        Me.Label7.Text = "User Login to simPRO server"
        '
        'simPROLoginTestLinkLabel
        '
        Me.simPROLoginTestLinkLabel.AutoSize = True
        Me.simPROLoginTestLinkLabel.Location = New System.Drawing.Point(153, 117)
        Me.simPROLoginTestLinkLabel.Name = "simPROLoginTestLinkLabel"
        Me.simPROLoginTestLinkLabel.Size = New System.Drawing.Size(138, 13)
        Me.simPROLoginTestLinkLabel.TabIndex = 8
        Me.simPROLoginTestLinkLabel.TabStop = True
        Me.simPROLoginTestLinkLabel.Text = "simPROLoginTestLinkLabel"
        '
        'simPROConnectivityPictureBox
        '
        Me.simPROConnectivityPictureBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.simPROConnectivityPictureBox.Location = New System.Drawing.Point(430, 88)
        Me.simPROConnectivityPictureBox.Name = "simPROConnectivityPictureBox"
        Me.simPROConnectivityPictureBox.Size = New System.Drawing.Size(40, 40)
        Me.simPROConnectivityPictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.simPROConnectivityPictureBox.TabIndex = 7
        Me.simPROConnectivityPictureBox.TabStop = False
        '
        'simPROTestConnectionButton
        '
        Me.simPROTestConnectionButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.simPROTestConnectionButton.Location = New System.Drawing.Point(324, 88)
        Me.simPROTestConnectionButton.Name = "simPROTestConnectionButton"
        Me.simPROTestConnectionButton.Size = New System.Drawing.Size(92, 37)
        Me.simPROTestConnectionButton.TabIndex = 3
        Me.simPROTestConnectionButton.Text = "Test Connection"
        Me.ToolTip1.SetToolTip(Me.simPROTestConnectionButton, "Test the connection to the simPRO server with " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "the OAuth Key and Secret Key. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Note: This function us" & _
                "es ""saved"" settings.")
        Me.simPROTestConnectionButton.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(8, 44)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(58, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "OAuth Key"
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 64)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(71, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "OAuth Secret"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(130, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "simPRO Server     https://"
        '
        'simPROServerTextBox
        '
        Me.simPROServerTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.simPROServerTextBox.Location = New System.Drawing.Point(138, 17)
        Me.simPROServerTextBox.Name = "simPROServerTextBox"
        Me.simPROServerTextBox.Size = New System.Drawing.Size(332, 20)
        Me.simPROServerTextBox.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.simPROServerTextBox, "simPRO Server URL - Do not include ""https://"" or  ""/api/"" or ""/staff/interface""")
        '
        'TabPageDataInitialisation
        '
        Me.TabPageDataInitialisation.Controls.Add(Me.GroupBox8)
        Me.TabPageDataInitialisation.Controls.Add(Me.GroupBox7)
        Me.TabPageDataInitialisation.Location = New System.Drawing.Point(4, 22)
        Me.TabPageDataInitialisation.Name = "TabPageDataInitialisation"
        Me.TabPageDataInitialisation.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageDataInitialisation.Size = New System.Drawing.Size(661, 480)
        Me.TabPageDataInitialisation.TabIndex = 5
        Me.TabPageDataInitialisation.Text = "Data Initialisation"
        Me.TabPageDataInitialisation.UseVisualStyleBackColor = True
        '
        'GroupBox8
        '
        Me.GroupBox8.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox8.Controls.Add(Me.ButtonPreviewCrUpload)
        Me.GroupBox8.Controls.Add(Me.ButtonPreviewDrUpload)
        Me.GroupBox8.Controls.Add(Me.Label29)
        Me.GroupBox8.Controls.Add(Me.Label36)
        Me.GroupBox8.Controls.Add(Me.DrWhereClauseTextBox)
        Me.GroupBox8.Controls.Add(Me.CrWhereClauseTextBox)
        Me.GroupBox8.Controls.Add(Me.InitUploadCrButton)
        Me.GroupBox8.Controls.Add(Me.Label28)
        Me.GroupBox8.Controls.Add(Me.InitUploadDrButton)
        Me.GroupBox8.Location = New System.Drawing.Point(36, 243)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(600, 216)
        Me.GroupBox8.TabIndex = 24
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Initialise Data in simPRO from MYOB EXO"
        '
        'ButtonPreviewCrUpload
        '
        Me.ButtonPreviewCrUpload.Location = New System.Drawing.Point(14, 132)
        Me.ButtonPreviewCrUpload.Name = "ButtonPreviewCrUpload"
        Me.ButtonPreviewCrUpload.Size = New System.Drawing.Size(112, 66)
        Me.ButtonPreviewCrUpload.TabIndex = 11
        Me.ButtonPreviewCrUpload.Text = "PREVIEW" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " simPRO Suppliers..."
        Me.ButtonPreviewCrUpload.UseVisualStyleBackColor = True
        '
        'ButtonPreviewDrUpload
        '
        Me.ButtonPreviewDrUpload.Location = New System.Drawing.Point(14, 62)
        Me.ButtonPreviewDrUpload.Name = "ButtonPreviewDrUpload"
        Me.ButtonPreviewDrUpload.Size = New System.Drawing.Size(112, 67)
        Me.ButtonPreviewDrUpload.TabIndex = 10
        Me.ButtonPreviewDrUpload.Text = "PREVIEW " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "simPRO Clients..."
        Me.ButtonPreviewDrUpload.UseVisualStyleBackColor = True
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(247, 80)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(110, 26)
        Me.Label29.TabIndex = 4
        Me.Label29.Text = "Debtor SQL Filter" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(partial Where clause)"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(247, 145)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(110, 26)
        Me.Label36.TabIndex = 7
        Me.Label36.Text = "Creditor SQL Filter" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "(partial Where clause)"
        '
        'DrWhereClauseTextBox
        '
        Me.DrWhereClauseTextBox.Location = New System.Drawing.Point(363, 80)
        Me.DrWhereClauseTextBox.Multiline = True
        Me.DrWhereClauseTextBox.Name = "DrWhereClauseTextBox"
        Me.DrWhereClauseTextBox.Size = New System.Drawing.Size(220, 34)
        Me.DrWhereClauseTextBox.TabIndex = 6
        Me.DrWhereClauseTextBox.Text = "ACCNO not in (0)"
        Me.ToolTip1.SetToolTip(Me.DrWhereClauseTextBox, "Partial Where clause used for filtering EXO Debtors to be uploaded to simPRO")
        '
        'CrWhereClauseTextBox
        '
        Me.CrWhereClauseTextBox.Location = New System.Drawing.Point(363, 145)
        Me.CrWhereClauseTextBox.Multiline = True
        Me.CrWhereClauseTextBox.Name = "CrWhereClauseTextBox"
        Me.CrWhereClauseTextBox.Size = New System.Drawing.Size(221, 34)
        Me.CrWhereClauseTextBox.TabIndex = 8
        Me.CrWhereClauseTextBox.Text = "ACCNO not in (0)"
        Me.ToolTip1.SetToolTip(Me.CrWhereClauseTextBox, "Partial Where clause used for filtering EXO Creditors to be uploaded to simPRO")
        '
        'InitUploadCrButton
        '
        Me.InitUploadCrButton.Location = New System.Drawing.Point(132, 132)
        Me.InitUploadCrButton.Name = "InitUploadCrButton"
        Me.InitUploadCrButton.Size = New System.Drawing.Size(109, 66)
        Me.InitUploadCrButton.TabIndex = 9
        Me.InitUploadCrButton.Text = "UPLOAD to " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "simPRO Suppliers..."
        Me.InitUploadCrButton.UseVisualStyleBackColor = True
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(11, 19)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(364, 26)
        Me.Label28.TabIndex = 1
        Me.Label28.Text = "This is used to initialise a simPRO database from an established MYOB EXO" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " database."
        '
        'InitUploadDrButton
        '
        Me.InitUploadDrButton.Location = New System.Drawing.Point(132, 62)
        Me.InitUploadDrButton.Name = "InitUploadDrButton"
        Me.InitUploadDrButton.Size = New System.Drawing.Size(109, 67)
        Me.InitUploadDrButton.TabIndex = 5
        Me.InitUploadDrButton.Text = "UPLOAD to" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "simPRO Clients..."
        Me.InitUploadDrButton.UseVisualStyleBackColor = True
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.Label27)
        Me.GroupBox7.Controls.Add(Me.LoadAllButton)
        Me.GroupBox7.Location = New System.Drawing.Point(36, 53)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(600, 168)
        Me.GroupBox7.TabIndex = 23
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Initialise Data in MYOB EXO from simPRO"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(16, 38)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(359, 26)
        Me.Label27.TabIndex = 23
        Me.Label27.Text = "This is used to initialse an MYOB EXO database with Clients, Suppliers and" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Contractors from an est" & _
            "ablished simPRO database." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'LoadAllButton
        '
        Me.LoadAllButton.Location = New System.Drawing.Point(19, 80)
        Me.LoadAllButton.Name = "LoadAllButton"
        Me.LoadAllButton.Size = New System.Drawing.Size(222, 67)
        Me.LoadAllButton.TabIndex = 22
        Me.LoadAllButton.Text = "DOWNLOAD All Accounts" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "From simPRO into MYOB EXO..."
        Me.ToolTip1.SetToolTip(Me.LoadAllButton, "This is used to download and post all Clients, Suppliers and Contractors to MYOB " & _
                "EXO in accordance with " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "the Export Checkboxes on the setup page.")
        Me.LoadAllButton.UseVisualStyleBackColor = True
        '
        'TabPageDebug
        '
        Me.TabPageDebug.BackColor = System.Drawing.Color.Transparent
        Me.TabPageDebug.Controls.Add(Me.GroupBox11)
        Me.TabPageDebug.Controls.Add(Me.GroupBox6)
        Me.TabPageDebug.Controls.Add(Me.GroupBox2)
        Me.TabPageDebug.Controls.Add(Me.InternetConnectivityGroupBox)
        Me.TabPageDebug.Controls.Add(Me.CompanyCountLabel)
        Me.TabPageDebug.Controls.Add(Me.GetCompanyCountButton)
        Me.TabPageDebug.Location = New System.Drawing.Point(4, 22)
        Me.TabPageDebug.Name = "TabPageDebug"
        Me.TabPageDebug.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageDebug.Size = New System.Drawing.Size(661, 480)
        Me.TabPageDebug.TabIndex = 4
        Me.TabPageDebug.Text = "Debug"
        Me.TabPageDebug.UseVisualStyleBackColor = True
        '
        'GroupBox11
        '
        Me.GroupBox11.Controls.Add(Me.DebugUploadSupButton)
        Me.GroupBox11.Controls.Add(Me.DebugSupIDLabel)
        Me.GroupBox11.Controls.Add(Me.DebugCrAccNoTextBox)
        Me.GroupBox11.Controls.Add(Me.Label31)
        Me.GroupBox11.Controls.Add(Me.DebugDrIDLabel)
        Me.GroupBox11.Controls.Add(Me.Label30)
        Me.GroupBox11.Controls.Add(Me.DebugUploadDrButton)
        Me.GroupBox11.Controls.Add(Me.DebugDrAccNoTextBox)
        Me.GroupBox11.Location = New System.Drawing.Point(377, 92)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(258, 154)
        Me.GroupBox11.TabIndex = 16
        Me.GroupBox11.TabStop = False
        Me.GroupBox11.Text = "Update simpro from EXO"
        '
        'DebugUploadSupButton
        '
        Me.DebugUploadSupButton.Location = New System.Drawing.Point(102, 67)
        Me.DebugUploadSupButton.Name = "DebugUploadSupButton"
        Me.DebugUploadSupButton.Size = New System.Drawing.Size(56, 39)
        Me.DebugUploadSupButton.TabIndex = 23
        Me.DebugUploadSupButton.Text = "Upload Supplier"
        Me.DebugUploadSupButton.UseVisualStyleBackColor = True
        '
        'DebugSupIDLabel
        '
        Me.DebugSupIDLabel.AutoSize = True
        Me.DebugSupIDLabel.Location = New System.Drawing.Point(164, 80)
        Me.DebugSupIDLabel.Name = "DebugSupIDLabel"
        Me.DebugSupIDLabel.Size = New System.Drawing.Size(95, 13)
        Me.DebugSupIDLabel.TabIndex = 21
        Me.DebugSupIDLabel.Text = "DebugSupIDLabel"
        '
        'DebugCrAccNoTextBox
        '
        Me.DebugCrAccNoTextBox.Location = New System.Drawing.Point(53, 80)
        Me.DebugCrAccNoTextBox.Name = "DebugCrAccNoTextBox"
        Me.DebugCrAccNoTextBox.Size = New System.Drawing.Size(43, 20)
        Me.DebugCrAccNoTextBox.TabIndex = 20
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(1, 84)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(53, 13)
        Me.Label31.TabIndex = 19
        Me.Label31.Text = "Cr AccNo"
        '
        'DebugDrIDLabel
        '
        Me.DebugDrIDLabel.AutoSize = True
        Me.DebugDrIDLabel.Location = New System.Drawing.Point(164, 18)
        Me.DebugDrIDLabel.Name = "DebugDrIDLabel"
        Me.DebugDrIDLabel.Size = New System.Drawing.Size(87, 13)
        Me.DebugDrIDLabel.TabIndex = 18
        Me.DebugDrIDLabel.Text = "DebugDrIDLabel"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(-1, 18)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(54, 13)
        Me.Label30.TabIndex = 17
        Me.Label30.Text = "Dr AccNo"
        '
        'DebugUploadDrButton
        '
        Me.DebugUploadDrButton.Location = New System.Drawing.Point(102, 13)
        Me.DebugUploadDrButton.Name = "DebugUploadDrButton"
        Me.DebugUploadDrButton.Size = New System.Drawing.Size(56, 38)
        Me.DebugUploadDrButton.TabIndex = 16
        Me.DebugUploadDrButton.Text = "Upload Client"
        Me.DebugUploadDrButton.UseVisualStyleBackColor = True
        '
        'DebugDrAccNoTextBox
        '
        Me.DebugDrAccNoTextBox.Location = New System.Drawing.Point(53, 17)
        Me.DebugDrAccNoTextBox.Name = "DebugDrAccNoTextBox"
        Me.DebugDrAccNoTextBox.Size = New System.Drawing.Size(43, 20)
        Me.DebugDrAccNoTextBox.TabIndex = 15
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.UseSimPROGLBranchLabel)
        Me.GroupBox6.Controls.Add(Me.Label26)
        Me.GroupBox6.Controls.Add(Me.GLExpBr)
        Me.GroupBox6.Controls.Add(Me.GLIncBr)
        Me.GroupBox6.Controls.Add(Me.GLBankBr)
        Me.GroupBox6.Controls.Add(Me.GLBankSubTL)
        Me.GroupBox6.Controls.Add(Me.DebugButtonTestBank)
        Me.GroupBox6.Controls.Add(Me.GLBankTL)
        Me.GroupBox6.Controls.Add(Me.Label23)
        Me.GroupBox6.Controls.Add(Me.Label22)
        Me.GroupBox6.Controls.Add(Me.Label21)
        Me.GroupBox6.Controls.Add(Me.DebugTextBoxBank)
        Me.GroupBox6.Controls.Add(Me.Label19)
        Me.GroupBox6.Controls.Add(Me.IgnoreHyphensDebugLabel)
        Me.GroupBox6.Controls.Add(Me.Label17)
        Me.GroupBox6.Controls.Add(Me.GLIncSubTL)
        Me.GroupBox6.Controls.Add(Me.GLExpSubTL)
        Me.GroupBox6.Controls.Add(Me.DebugTextBoxInc)
        Me.GroupBox6.Controls.Add(Me.DebugButtonTestInc)
        Me.GroupBox6.Controls.Add(Me.GLIncomeTL)
        Me.GroupBox6.Controls.Add(Me.Label18)
        Me.GroupBox6.Controls.Add(Me.GLExpenseTL)
        Me.GroupBox6.Controls.Add(Me.DebugButtonTestExpense)
        Me.GroupBox6.Controls.Add(Me.Label16)
        Me.GroupBox6.Controls.Add(Me.DebugTextBoxExp)
        Me.GroupBox6.Location = New System.Drawing.Point(40, 252)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(579, 183)
        Me.GroupBox6.TabIndex = 14
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "GL Code Validation"
        '
        'UseSimPROGLBranchLabel
        '
        Me.UseSimPROGLBranchLabel.AutoSize = True
        Me.UseSimPROGLBranchLabel.Location = New System.Drawing.Point(225, 167)
        Me.UseSimPROGLBranchLabel.Name = "UseSimPROGLBranchLabel"
        Me.UseSimPROGLBranchLabel.Size = New System.Drawing.Size(140, 13)
        Me.UseSimPROGLBranchLabel.TabIndex = 24
        Me.UseSimPROGLBranchLabel.Text = "UseSimPROGLBranchLabel"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(19, 167)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(187, 13)
        Me.Label26.TabIndex = 23
        Me.Label26.Text = "Use simPRO Accounts for GL Branch:"
        '
        'GLExpBr
        '
        Me.GLExpBr.AutoSize = True
        Me.GLExpBr.Location = New System.Drawing.Point(334, 46)
        Me.GLExpBr.Name = "GLExpBr"
        Me.GLExpBr.Size = New System.Drawing.Size(49, 13)
        Me.GLExpBr.TabIndex = 22
        Me.GLExpBr.Text = "GLExpBr"
        '
        'GLIncBr
        '
        Me.GLIncBr.AutoSize = True
        Me.GLIncBr.Location = New System.Drawing.Point(334, 77)
        Me.GLIncBr.Name = "GLIncBr"
        Me.GLIncBr.Size = New System.Drawing.Size(46, 13)
        Me.GLIncBr.TabIndex = 21
        Me.GLIncBr.Text = "GLIncBr"
        '
        'GLBankBr
        '
        Me.GLBankBr.AutoSize = True
        Me.GLBankBr.Location = New System.Drawing.Point(334, 108)
        Me.GLBankBr.Name = "GLBankBr"
        Me.GLBankBr.Size = New System.Drawing.Size(56, 13)
        Me.GLBankBr.TabIndex = 20
        Me.GLBankBr.Text = "GLBankBr"
        '
        'GLBankSubTL
        '
        Me.GLBankSubTL.AutoSize = True
        Me.GLBankSubTL.Location = New System.Drawing.Point(491, 108)
        Me.GLBankSubTL.Name = "GLBankSubTL"
        Me.GLBankSubTL.Size = New System.Drawing.Size(78, 13)
        Me.GLBankSubTL.TabIndex = 19
        Me.GLBankSubTL.Text = "GLBankSubTL"
        '
        'DebugButtonTestBank
        '
        Me.DebugButtonTestBank.Location = New System.Drawing.Point(209, 100)
        Me.DebugButtonTestBank.Name = "DebugButtonTestBank"
        Me.DebugButtonTestBank.Size = New System.Drawing.Size(91, 28)
        Me.DebugButtonTestBank.TabIndex = 18
        Me.DebugButtonTestBank.Text = "Test Bank"
        Me.DebugButtonTestBank.UseVisualStyleBackColor = True
        '
        'GLBankTL
        '
        Me.GLBankTL.AutoSize = True
        Me.GLBankTL.Location = New System.Drawing.Point(400, 108)
        Me.GLBankTL.Name = "GLBankTL"
        Me.GLBankTL.Size = New System.Drawing.Size(59, 13)
        Me.GLBankTL.TabIndex = 17
        Me.GLBankTL.Text = "GLBankTL"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.Location = New System.Drawing.Point(334, 16)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(58, 13)
        Me.Label23.TabIndex = 16
        Me.Label23.Text = "GL Branch"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(491, 16)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(82, 13)
        Me.Label22.TabIndex = 15
        Me.Label22.Text = "GL Subaccount"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.Location = New System.Drawing.Point(400, 16)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(64, 13)
        Me.Label21.TabIndex = 14
        Me.Label21.Text = "GL Account"
        '
        'DebugTextBoxBank
        '
        Me.DebugTextBoxBank.Location = New System.Drawing.Point(103, 101)
        Me.DebugTextBoxBank.Name = "DebugTextBoxBank"
        Me.DebugTextBoxBank.Size = New System.Drawing.Size(100, 20)
        Me.DebugTextBoxBank.TabIndex = 13
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(7, 108)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(75, 13)
        Me.Label19.TabIndex = 12
        Me.Label19.Text = "Bank Account"
        '
        'IgnoreHyphensDebugLabel
        '
        Me.IgnoreHyphensDebugLabel.AutoSize = True
        Me.IgnoreHyphensDebugLabel.Location = New System.Drawing.Point(225, 142)
        Me.IgnoreHyphensDebugLabel.Name = "IgnoreHyphensDebugLabel"
        Me.IgnoreHyphensDebugLabel.Size = New System.Drawing.Size(137, 13)
        Me.IgnoreHyphensDebugLabel.TabIndex = 11
        Me.IgnoreHyphensDebugLabel.Text = "IgnoreHyphensDebugLabel"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(19, 142)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(189, 13)
        Me.Label17.TabIndex = 10
        Me.Label17.Text = "Ignore Hyphens in GL Account Codes:"
        '
        'GLIncSubTL
        '
        Me.GLIncSubTL.AutoSize = True
        Me.GLIncSubTL.Location = New System.Drawing.Point(491, 77)
        Me.GLIncSubTL.Name = "GLIncSubTL"
        Me.GLIncSubTL.Size = New System.Drawing.Size(68, 13)
        Me.GLIncSubTL.TabIndex = 9
        Me.GLIncSubTL.Text = "GLIncSubTL"
        Me.GLIncSubTL.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'GLExpSubTL
        '
        Me.GLExpSubTL.AutoSize = True
        Me.GLExpSubTL.Location = New System.Drawing.Point(491, 46)
        Me.GLExpSubTL.Name = "GLExpSubTL"
        Me.GLExpSubTL.Size = New System.Drawing.Size(71, 13)
        Me.GLExpSubTL.TabIndex = 8
        Me.GLExpSubTL.Text = "GLExpSubTL"
        Me.GLExpSubTL.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'DebugTextBoxInc
        '
        Me.DebugTextBoxInc.Location = New System.Drawing.Point(103, 74)
        Me.DebugTextBoxInc.Name = "DebugTextBoxInc"
        Me.DebugTextBoxInc.Size = New System.Drawing.Size(100, 20)
        Me.DebugTextBoxInc.TabIndex = 7
        '
        'DebugButtonTestInc
        '
        Me.DebugButtonTestInc.Location = New System.Drawing.Point(209, 66)
        Me.DebugButtonTestInc.Name = "DebugButtonTestInc"
        Me.DebugButtonTestInc.Size = New System.Drawing.Size(91, 28)
        Me.DebugButtonTestInc.TabIndex = 6
        Me.DebugButtonTestInc.Text = "Test Income"
        Me.DebugButtonTestInc.UseVisualStyleBackColor = True
        '
        'GLIncomeTL
        '
        Me.GLIncomeTL.AutoSize = True
        Me.GLIncomeTL.Location = New System.Drawing.Point(400, 77)
        Me.GLIncomeTL.Name = "GLIncomeTL"
        Me.GLIncomeTL.Size = New System.Drawing.Size(69, 13)
        Me.GLIncomeTL.TabIndex = 5
        Me.GLIncomeTL.Text = "GLIncomeTL"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(6, 77)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(76, 13)
        Me.Label18.TabIndex = 4
        Me.Label18.Text = "Sales Account"
        '
        'GLExpenseTL
        '
        Me.GLExpenseTL.AutoSize = True
        Me.GLExpenseTL.Location = New System.Drawing.Point(400, 46)
        Me.GLExpenseTL.Name = "GLExpenseTL"
        Me.GLExpenseTL.Size = New System.Drawing.Size(75, 13)
        Me.GLExpenseTL.TabIndex = 3
        Me.GLExpenseTL.Text = "GLExpenseTL"
        '
        'DebugButtonTestExpense
        '
        Me.DebugButtonTestExpense.Location = New System.Drawing.Point(209, 35)
        Me.DebugButtonTestExpense.Name = "DebugButtonTestExpense"
        Me.DebugButtonTestExpense.Size = New System.Drawing.Size(91, 28)
        Me.DebugButtonTestExpense.TabIndex = 2
        Me.DebugButtonTestExpense.Text = "Test Expense"
        Me.DebugButtonTestExpense.UseVisualStyleBackColor = True
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(6, 46)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(91, 13)
        Me.Label16.TabIndex = 1
        Me.Label16.Text = "Expense Account"
        '
        'DebugTextBoxExp
        '
        Me.DebugTextBoxExp.Location = New System.Drawing.Point(103, 43)
        Me.DebugTextBoxExp.Name = "DebugTextBoxExp"
        Me.DebugTextBoxExp.Size = New System.Drawing.Size(100, 20)
        Me.DebugTextBoxExp.TabIndex = 0
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.LedgerTestDateTimePicker)
        Me.GroupBox2.Controls.Add(Me.TestEXOPeriodSeqnoButton)
        Me.GroupBox2.Controls.Add(Me.PeriodSeqnoLabel)
        Me.GroupBox2.Controls.Add(Me.LedgerTextBox)
        Me.GroupBox2.Location = New System.Drawing.Point(7, 134)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(362, 100)
        Me.GroupBox2.TabIndex = 13
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "GroupBox2"
        '
        'LedgerTestDateTimePicker
        '
        Me.LedgerTestDateTimePicker.Location = New System.Drawing.Point(22, 19)
        Me.LedgerTestDateTimePicker.Name = "LedgerTestDateTimePicker"
        Me.LedgerTestDateTimePicker.Size = New System.Drawing.Size(200, 20)
        Me.LedgerTestDateTimePicker.TabIndex = 8
        '
        'TestEXOPeriodSeqnoButton
        '
        Me.TestEXOPeriodSeqnoButton.Location = New System.Drawing.Point(22, 45)
        Me.TestEXOPeriodSeqnoButton.Name = "TestEXOPeriodSeqnoButton"
        Me.TestEXOPeriodSeqnoButton.Size = New System.Drawing.Size(138, 23)
        Me.TestEXOPeriodSeqnoButton.TabIndex = 7
        Me.TestEXOPeriodSeqnoButton.Text = "Get EXO Period Seqno"
        Me.TestEXOPeriodSeqnoButton.UseVisualStyleBackColor = True
        '
        'PeriodSeqnoLabel
        '
        Me.PeriodSeqnoLabel.AutoSize = True
        Me.PeriodSeqnoLabel.Location = New System.Drawing.Point(245, 55)
        Me.PeriodSeqnoLabel.Name = "PeriodSeqnoLabel"
        Me.PeriodSeqnoLabel.Size = New System.Drawing.Size(94, 13)
        Me.PeriodSeqnoLabel.TabIndex = 9
        Me.PeriodSeqnoLabel.Text = "PeriodSeqnoLabel"
        '
        'LedgerTextBox
        '
        Me.LedgerTextBox.Location = New System.Drawing.Point(180, 47)
        Me.LedgerTextBox.Name = "LedgerTextBox"
        Me.LedgerTextBox.Size = New System.Drawing.Size(42, 20)
        Me.LedgerTextBox.TabIndex = 10
        Me.LedgerTextBox.Text = "D"
        Me.LedgerTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'InternetConnectivityGroupBox
        '
        Me.InternetConnectivityGroupBox.Controls.Add(Me.InternetConnectivityPictureBox)
        Me.InternetConnectivityGroupBox.Controls.Add(Me.InternetTestButton)
        Me.InternetConnectivityGroupBox.Location = New System.Drawing.Point(377, 21)
        Me.InternetConnectivityGroupBox.Name = "InternetConnectivityGroupBox"
        Me.InternetConnectivityGroupBox.Size = New System.Drawing.Size(178, 65)
        Me.InternetConnectivityGroupBox.TabIndex = 12
        Me.InternetConnectivityGroupBox.TabStop = False
        Me.InternetConnectivityGroupBox.Text = "Internet Connectivity Test"
        '
        'PictureBox4
        '
        Me.PictureBox4.Location = New System.Drawing.Point(130, 16)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(40, 40)
        Me.PictureBox4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox4.TabIndex = 8
        Me.PictureBox4.TabStop = False
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(10, 19)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(92, 37)
        Me.Button2.TabIndex = 7
        Me.Button2.Text = "Test Connection"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'CompanyCountLabel
        '
        Me.CompanyCountLabel.AutoSize = True
        Me.CompanyCountLabel.Location = New System.Drawing.Point(186, 56)
        Me.CompanyCountLabel.Name = "CompanyCountLabel"
        Me.CompanyCountLabel.Size = New System.Drawing.Size(105, 13)
        Me.CompanyCountLabel.TabIndex = 1
        Me.CompanyCountLabel.Text = "CompanyCountLabel"
        '
        'GetCompanyCountButton
        '
        Me.GetCompanyCountButton.Location = New System.Drawing.Point(40, 51)
        Me.GetCompanyCountButton.Name = "GetCompanyCountButton"
        Me.GetCompanyCountButton.Size = New System.Drawing.Size(131, 23)
        Me.GetCompanyCountButton.TabIndex = 0
        Me.GetCompanyCountButton.Text = "Get Company Count"
        Me.GetCompanyCountButton.UseVisualStyleBackColor = True
        '
        'VersionLabel
        '
        Me.VersionLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.VersionLabel.AutoSize = True
        Me.VersionLabel.Enabled = False
        Me.VersionLabel.Location = New System.Drawing.Point(2, 511)
        Me.VersionLabel.Name = "VersionLabel"
        Me.VersionLabel.Size = New System.Drawing.Size(68, 13)
        Me.VersionLabel.TabIndex = 0
        Me.VersionLabel.Text = "VersionLabel"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 530)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(669, 22)
        Me.StatusStrip1.TabIndex = 1
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(121, 17)
        Me.ToolStripStatusLabel1.Text = "ToolStripStatusLabel1"
        '
        'DatabaseLabel
        '
        Me.DatabaseLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DatabaseLabel.AutoSize = True
        Me.DatabaseLabel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.DatabaseLabel.Location = New System.Drawing.Point(76, 511)
        Me.DatabaseLabel.Name = "DatabaseLabel"
        Me.DatabaseLabel.Size = New System.Drawing.Size(79, 13)
        Me.DatabaseLabel.TabIndex = 2
        Me.DatabaseLabel.Text = "DatabaseLabel"
        Me.ToolTip1.SetToolTip(Me.DatabaseLabel, "Double-Click to view the Config file.")
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "blank.bmp")
        Me.ImageList1.Images.SetKeyName(1, "cross.bmp")
        Me.ImageList1.Images.SetKeyName(2, "Tick.bmp")
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 15000
        Me.ToolTip1.InitialDelay = 500
        Me.ToolTip1.IsBalloon = True
        Me.ToolTip1.ReshowDelay = 100
        '
        'NoFlagLabel
        '
        Me.NoFlagLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NoFlagLabel.AutoSize = True
        Me.NoFlagLabel.BackColor = System.Drawing.Color.Red
        Me.NoFlagLabel.Location = New System.Drawing.Point(439, 511)
        Me.NoFlagLabel.Name = "NoFlagLabel"
        Me.NoFlagLabel.Size = New System.Drawing.Size(227, 13)
        Me.NoFlagLabel.TabIndex = 28
        Me.NoFlagLabel.Text = "Test Mode: No items will be flagged in simPRO"
        Me.ToolTip1.SetToolTip(Me.NoFlagLabel, "syreDex is currently in a Test Mode where flagging of items in simPRO is disab" & _
                "led. Hence no data in simPRO will be affected.")
        '
        'InternetConnectivityPictureBox
        '
        Me.InternetConnectivityPictureBox.Location = New System.Drawing.Point(130, 16)
        Me.InternetConnectivityPictureBox.Name = "InternetConnectivityPictureBox"
        Me.InternetConnectivityPictureBox.Size = New System.Drawing.Size(40, 40)
        Me.InternetConnectivityPictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.InternetConnectivityPictureBox.TabIndex = 8
        Me.InternetConnectivityPictureBox.TabStop = False
        '
        'InternetTestButton
        '
        Me.InternetTestButton.Location = New System.Drawing.Point(10, 19)
        Me.InternetTestButton.Name = "InternetTestButton"
        Me.InternetTestButton.Size = New System.Drawing.Size(92, 37)
        Me.InternetTestButton.TabIndex = 7
        Me.InternetTestButton.Text = "Test Connection"
        Me.InternetTestButton.UseVisualStyleBackColor = True
        '
        'ContextMenuDataGrid
        '
        Me.ContextMenuDataGrid.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuViewSource})
        Me.ContextMenuDataGrid.Name = "ContextMenuStrip1"
        Me.ContextMenuDataGrid.Size = New System.Drawing.Size(166, 26)
        '
        'ToolStripMenuViewSource
        '
        Me.ToolStripMenuViewSource.Name = "ToolStripMenuViewSource"
        Me.ToolStripMenuViewSource.Size = New System.Drawing.Size(165, 22)
        Me.ToolStripMenuViewSource.Text = "View Source Data"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(669, 552)
        Me.Controls.Add(Me.DatabaseLabel)
        Me.Controls.Add(Me.NoFlagLabel)
        Me.Controls.Add(Me.VersionLabel)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.TabControl1)
        Me.MinimumSize = New System.Drawing.Size(684, 589)
        Me.Name = "Form1"
        Me.Text = "Form1"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageViewData.ResumeLayout(False)
        Me.TabPageViewData.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.simPRODataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageExceptionLog.ResumeLayout(False)
        Me.TabPageExceptionLog.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.SQLGroupBox.ResumeLayout(False)
        Me.SQLGroupBox.PerformLayout()
        CType(Me.SQLConnectionPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.simPROConnectionGroupBox.ResumeLayout(False)
        Me.simPROConnectionGroupBox.PerformLayout()
        CType(Me.simPROConnectivityPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageDataInitialisation.ResumeLayout(False)
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.TabPageDebug.ResumeLayout(False)
        Me.TabPageDebug.PerformLayout()
        Me.GroupBox11.ResumeLayout(False)
        Me.GroupBox11.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.InternetConnectivityGroupBox.ResumeLayout(False)
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        CType(Me.InternetConnectivityPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuDataGrid.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region

End Class
