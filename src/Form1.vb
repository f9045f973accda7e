Partial Public Class Form1

    Public SelectedCompanyNo As Integer 'Currently selected simPRO Company number for company combo dropdown
    Public CompanyCount As Integer 'Number of companies derived from simPRO DB Table: Dealer Network Access
    Public EXOSQLServer As String 'SQL Server Hostname/IP address
    Public EXOSQLDatabaseName As String 'SQL Database to use for the selected system/company
    Public EXOSQLUserName As String 'SQL User name to use while connecting to database
    Public EXOSQLPassword As String 'SQL Password to use while connecting to database
    Public EXOSQLPasswordBase64 As String 'The SQL Password as stored in the ini file (Base64)
    Public EXOBranchNo As Integer 'EXO Branch Number
    Public EXOSQLConnectionString As String 'EXO SQL connection string
    Public ApplicationTitle As String 'Application Window Title
    Public DebugMode As Boolean 'Run in Debug Mode (show and run debug tab and functions)
    Public NoFlagDebugMode As Boolean 'Run in No Export Flag (Invoiced) Debug Mode (allow to rerun exports on already exported Invoices/Credits/Expenses)
    ''' <summary>
    ''' These values index positions in the DataGridView image list, so its images must stay in
    ''' blank, cross, tick order. Reordering or inserting images makes rows show the wrong status
    ''' icon.
    ''' </summary>
    Public Const acsImageBlank As Integer = 0 'DataGridView Image List array reference for Untick image (blank cell)
    Public Const acsImageCross As Integer = 1 'DataGridView Image List array reference for Cross (failed row item)
    Public Const acsImageTick As Integer = 2 'DataGridView Image List array reference for Tick (successful row item)
    Public ExportClients As Boolean 'Setting options for simPRO DB queries for data filtering
    Public ExportSuppliers As Boolean 'Setting options for simPRO DB queries for data filtering
    Public ExportClientInvoices As Boolean 'Setting options for simPRO DB queries for data filtering
    Public ExportClientPayments As Boolean 'Setting options for simPRO DB queries for data filtering
    Public ExportSupplierInvoices As Boolean 'Setting options for simPRO DB queries for data filtering
    Public CurrentPeriodOnly As Boolean 'Setting options for simPRO DB queries for data filtering
    Public IgnoreHyphens As Boolean 'Setting options for simPRO DB queries for General Ledger account balancing
    Public UseSimPROGLBranch As Boolean 'Setting options for simPRO DB queries for  Ledger account balancing
    Public UseSimproDeptCodes As Boolean 'Setting options for simPRO DB queries for data filtering (UseSimproDeptCodesCheckBox.Checked)
    Public AddCompanyIDtoDept As Boolean 'Setting options for simPRO DB queries for data filtering (AddCompanyIDtoDeptCheckBox.Checked)
    Public simPROInterfaceVersion As Integer 'The version number of the simPRO DB Interface 
    Public Const Minimum_simPRO_DB_Interface_Version As Integer = 2023 'Minimum version of Interface change sets required to be installed
    ''' <summary>
    ''' Versions are compared as whole numbers against this floor, so by the EXOVersionOK rule a
    ''' database reporting exactly 7400 passes and 7399 fails.
    ''' </summary>
    Public Const Minimum_EXO_DB_Version As Integer = 7400 'Minimum EXO database version compatibility
    Public SQLConnectionOK As Boolean 'A test of the SQL DB connections to both DB being successful
    Public EXOVersionOK As Boolean 'Returns whether the EXO database version is compatibile (>= Minimum_EXO_DB_Version)
    Public EXOVersion As Integer 'EXO Database version number - looked up from source database
    Public EXOsimPRO_IF_OK As Boolean 'Returns whether the minimum simPRO interface DB version has been met a to whether the interface is ready for export
    Public DataGridViewRightclickedRow As Integer 'Context meny for datagridviews
    Public ExceptionCounter As Integer 'Counter according to the number of exceptions that have occurred
    Public SearchDialogString As String 'Paste to clipboard in context menu on datagridview
    Private InternetConnectivityTestURL As String = "http://www.google.com.au/" 'Url to fetch to test whether the server has internet access
    Private TemporaryTab_DataInitialisation As TabPage

    ''' <summary>
    ''' InitializeComponent creates the designer controls, and they are Nothing until it runs. Any
    ''' code that reads or sets a control must come after this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
