<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPageViewData As System.Windows.Forms.TabPage
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents VersionLabel As System.Windows.Forms.Label
    Friend WithEvents DatabaseLabel As System.Windows.Forms.Label
    Friend WithEvents TabPageExceptionLog As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents simPROConnectionGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents simPROServerTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents simPROTestConnectionButton As System.Windows.Forms.Button
    Friend WithEvents SQLGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents SaveSetupButton As System.Windows.Forms.Button
    Friend WithEvents SQLServerTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents SQLPasswordTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SQLUsernameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SQLDatabaseTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SQLTestConnectionButton As System.Windows.Forms.Button
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents SQLConnectionPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents simPROConnectivityPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents simPROLoginTestLinkLabel As System.Windows.Forms.LinkLabel
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents TabPageDebug As System.Windows.Forms.TabPage
    Friend WithEvents CompanyCountLabel As System.Windows.Forms.Label
    Friend WithEvents GetCompanyCountButton As System.Windows.Forms.Button
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents CompanyComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents CompanySetupComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents MYOBEXOCompanyNameLabel As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents LoadsimPROCompaniesSetupButton As System.Windows.Forms.Button
    Friend WithEvents CompanyIDSetupLabel As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents LoadButton As System.Windows.Forms.Button
    Friend WithEvents EmployeeLabelLabel As System.Windows.Forms.Label
    Friend WithEvents SupplierInvoiceLabelLabel As System.Windows.Forms.Label
    Friend WithEvents ClientPaymentLabelLabel As System.Windows.Forms.Label
    Friend WithEvents ClientInvoicesLabelLabel As System.Windows.Forms.Label
    Friend WithEvents ClientsLabelLabel As System.Windows.Forms.Label
    Friend WithEvents PostToEXOButton As System.Windows.Forms.Button
    Friend WithEvents DrInvCountLabel As System.Windows.Forms.Label
    Friend WithEvents DrPayCountLabel As System.Windows.Forms.Label
    Friend WithEvents SuppInvCountLabel As System.Windows.Forms.Label
    Friend WithEvents EmployeeCountLabel As System.Windows.Forms.Label
    Friend WithEvents SupplierCountLabel As System.Windows.Forms.Label
    Friend WithEvents ClientCountLabel As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents SuppliersLabelLabel As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ClientsCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents EmployeesCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents JobsCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents DrPaymentsCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents DrInvoicesCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents SuppliersCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents CrInvoicesCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents LedgerTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PeriodSeqnoLabel As System.Windows.Forms.Label
    Friend WithEvents LedgerTestDateTimePicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents TestEXOPeriodSeqnoButton As System.Windows.Forms.Button
    Friend WithEvents DepartmentLabel As System.Windows.Forms.Label
    Friend WithEvents DeptCountLabel As System.Windows.Forms.Label
    Friend WithEvents simPRODataGridView As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents SuppliersRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents ClientsRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents AllRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents ClientPaymentsRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents ClientInvoicesRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents SupplierInvoicesRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents UntickAllButton As System.Windows.Forms.Button
    Friend WithEvents TickAllButton As System.Windows.Forms.Button
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents EXODBVerLabel As System.Windows.Forms.Label
    Friend WithEvents simPROIfDBVerLabel As System.Windows.Forms.Label
    Friend WithEvents UpdateInterfaceDBVerButton As System.Windows.Forms.Button
    Friend WithEvents InternetConnectivityGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents InternetConnectivityPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents InternetTestButton As System.Windows.Forms.Button
    Friend WithEvents ContextMenuDataGrid As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuViewSource As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NoFlagLabel As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Parameter2Label As System.Windows.Forms.Label
    Friend WithEvents Parameter1Label As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents EXOBranchNoTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CurrentPeriodOnlyCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ExceptionLogTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ExceptionCountLabel As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents IgnoreHyphensCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents GLExpenseTL As System.Windows.Forms.Label
    Friend WithEvents DebugButtonTestExpense As System.Windows.Forms.Button
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents DebugTextBoxExp As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents GLIncomeTL As System.Windows.Forms.Label
    Friend WithEvents GLIncSubTL As System.Windows.Forms.Label
    Friend WithEvents GLExpSubTL As System.Windows.Forms.Label
    Friend WithEvents DebugTextBoxInc As System.Windows.Forms.TextBox
    Friend WithEvents DebugButtonTestInc As System.Windows.Forms.Button
    Friend WithEvents IgnoreHyphensDebugLabel As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents SearchButton As System.Windows.Forms.Button
    Friend WithEvents SearchButton2 As System.Windows.Forms.Button
    Friend WithEvents SupplierCreditsRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents DebugTextBoxBank As System.Windows.Forms.TextBox
    Friend WithEvents GLBankBr As System.Windows.Forms.Label
    Friend WithEvents GLBankSubTL As System.Windows.Forms.Label
    Friend WithEvents DebugButtonTestBank As System.Windows.Forms.Button
    Friend WithEvents GLBankTL As System.Windows.Forms.Label
    Friend WithEvents GLExpBr As System.Windows.Forms.Label
    Friend WithEvents GLIncBr As System.Windows.Forms.Label
    Friend WithEvents GetBranchFromsimPROCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents UseSimPROGLBranchLabel As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents TabPageDataInitialisation As System.Windows.Forms.TabPage
    Friend WithEvents InitialisationTabButton As System.Windows.Forms.Button
    Friend WithEvents LoadAllButton As System.Windows.Forms.Button
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents InitUploadDrButton As System.Windows.Forms.Button
    Friend WithEvents GroupBox11 As System.Windows.Forms.GroupBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents DebugUploadDrButton As System.Windows.Forms.Button
    Friend WithEvents DebugDrAccNoTextBox As System.Windows.Forms.TextBox
    Friend WithEvents DebugDrIDLabel As System.Windows.Forms.Label
    Friend WithEvents DebugSupIDLabel As System.Windows.Forms.Label
    Friend WithEvents DebugCrAccNoTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents DebugUploadSupButton As System.Windows.Forms.Button
    Friend WithEvents AddCompanyIDtoDeptCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents UseSimproDeptCodesCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents simPROOAuthSecretTextBox As System.Windows.Forms.TextBox
    Friend WithEvents simPROOAuthKeyTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents ClientCreditsRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents ContractorsRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents ContractorInvoicesRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents DrWhereClauseTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CrWhereClauseTextBox As System.Windows.Forms.TextBox
    Friend WithEvents InitUploadCrButton As System.Windows.Forms.Button
    Friend WithEvents ButtonPreviewCrUpload As System.Windows.Forms.Button
    Friend WithEvents ButtonPreviewDrUpload As System.Windows.Forms.Button


End Class
