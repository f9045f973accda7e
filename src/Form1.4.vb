' Runs the main form: on load it reads setup, counts companies through Simpro, picks a company
' (the first one, or a numeric first command-line argument), opens that company's EXO SQL
' connection, checks the EXO and interface database versions, and enables buttons from the
' results. SelectedCompanyNo, CompanyCount, EXOSQLConnectionString, EXOVersion and
' simPROInterfaceVersion are declared outside these methods. They are written by the load handler,
' both company combo boxes and the SQL connection test, and read by later actions, so whichever
' ran last decides the company and database used next. LoadButton_Click fills the review table,
' and PostToEXOButton_Click posts what that load counted, then reloads.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ConfigurationMessage As String
        ' The file version info of the running executable supplies the version label, the window
        ' title and ApplicationTitle.
        Dim version As FileVersionInfo = FileVersionInfo.GetVersionInfo(Application.ExecutablePath)

        VersionLabel.Text = version.FileVersion
        Me.Text = version.ProductName + " " + GetRegistrationString()   'v1.2.35'

        ApplicationTitle = version.FileName

        'v4.2.0'
        NoFlagDebugMode = GetNoFlagMode()
        ' The indicator label is shown exactly when GetNoFlagMode reports that mode is on.
        NoFlagLabel.Visible = NoFlagDebugMode

        ToolStripStatusLabel1.Text = ""

        'v1.0.2'
        System.Net.ServicePointManager.ServerCertificateValidationCallback = AddressOf ValidateServerCertificate

        ' CompanyCount stays 0 when the setup page fails to load, and that 0 later disables the
        ' company combo, Load, both Search buttons and Post to EXO.
        CompanyCount = 0
        Dim SetupPageOK As Boolean = SetupPage.LoadSetupPage()
        If SetupPageOK Then
            ' The count taken here sets the loop bounds in LoadCompanyList, so the combo index and
            ' the Simpro company index stay in step.
            CompanyCount = Simpro.GetCompanyCount
        Else
            ConfigurationMessage = "simPRO connection details need to be setup." & ControlChars.CrLf & ControlChars.CrLf & "Please use the Setup page."    '45'
            MessageBox.Show(ConfigurationMessage, "syreDex Configuration Required")
        End If
        If CompanyCount > 0 Then
            Simpro.Load_simPRO_Companies()
            ' The default company is the one at index 0. It may be replaced by the command-line
            ' argument below, before the EXO connection is loaded for it.
            SelectedCompanyNo = Simpro.GetCompanyID(0)
        End If

        'Changed in v2' - Moved assignment of SelectedCompanyNo to before the The Load_EXO_Company_Connection funcion is called 
        'so that the simPROInterfaceVersion can be retreived 
        'v4.2.1' - Create a variable to allow command line parameter of simPROCompanyID.
        Dim CommandLineParameter1 As String
        Dim CommandLineParameter1_AsNumber As Double

        'v4.3.0' - Add utility info to forms
        Parameter1Label.Text = ""
        Parameter2Label.Text = ""
        'v4.2.1' - Check command line to read simPROCompanyID
        If Environment.GetCommandLineArgs.Length >= 2 Then  ' Check if parameter was passed.
            CommandLineParameter1 = Environment.GetCommandLineArgs(1)
            Parameter1Label.Text = CommandLineParameter1    'v4.3.0'
            If IsNumeric(Environment.GetCommandLineArgs(1)) Then
                ' Val reads the leading number and Math.Round rounds it to a whole number, so
                ' "12.6" gives 13. A non-numeric argument such as "abc" fails IsNumeric, so the
                ' default company is kept.
                CommandLineParameter1_AsNumber = Math.Round(Val(CommandLineParameter1), 0)
                SelectedCompanyNo = CommandLineParameter1_AsNumber  'v2'
            End If
        End If

        ' The EXO server, database, user, password and branch used below are read from the shared
        ' EXO variables that this call fills for SelectedCompanyNo.
        Dim SetupSQLFound As Boolean = SetupPage.Load_EXO_Company_Connection(SelectedCompanyNo)
        If SetupSQLFound Then
            'Changed in v4.2.1 - Pass SelectedCompanyNo to Load_EXO_Company_Connection()
            EXOSQLConnectionString = Connectivity.SQLConnectionString(EXOSQLServer, EXOSQLDatabaseName, EXOSQLUserName, EXOSQLPassword)

            EXOVersion = GetEXOVersion(EXOSQLConnectionString)  'v1.0.6'

            EXODBVerLabel.Text = EXOVersion.ToString

            ' The interface version is read only when the EXO database meets its minimum version.
            EXOVersionOK = EXOVersion >= Minimum_EXO_DB_Version   'v1.2.7'
            MYOBEXOCompanyNameLabel.Text = EXOSQLDatabaseName

            If EXOVersionOK Then
                simPROInterfaceVersion = GetsyreDexVersion(EXOSQLConnectionString)
                simPROIfDBVerLabel.Text = simPROInterfaceVersion.ToString
                ' This runs the interface upgrade handler directly, passing Nothing for sender and
                ' e, whenever the interface version read back is below its minimum.
                If simPROInterfaceVersion < Minimum_simPRO_DB_Interface_Version Then UpdateInterfaceDBVerButton_Click(Nothing, Nothing)
            Else
                ConfigurationMessage = "Minimum EXO Database version is " & Minimum_EXO_DB_Version.ToString & "." & ControlChars.CrLf & ControlChars.CrLf _
                & "Current EXO Database version is " & EXOVersion.ToString & "."
                MessageBox.Show(ConfigurationMessage, "syreDex - EXO Version")
            End If

            ' EXOsimPRO_IF_OK is the flag tested later to decide whether Post to EXO starts
            ' enabled.
            If simPROInterfaceVersion >= Minimum_simPRO_DB_Interface_Version Then
                EXOsimPRO_IF_OK = True
            Else
                EXOsimPRO_IF_OK = False
            End If
        Else
            ConfigurationMessage = "EXO connection details need to be setup." & ControlChars.CrLf & ControlChars.CrLf & "Please use the Setup page."    '45'
            MessageBox.Show(ConfigurationMessage, "syreDex Configuration Required")
            ' These placeholders replace version numbers that cannot be read without an EXO
            ' connection.
            EXODBVerLabel.Text = "- - - -"
            MYOBEXOCompanyNameLabel.Text = "No EXO Connection"
            simPROIfDBVerLabel.Text = "- - - -"
            UpdateInterfaceDBVerButton.Enabled = False
        End If

        '1/ Set up EXO database and company ID labels
        DatabaseLabel.Text = "EXO database:" & EXOSQLServer & "\" & EXOSQLDatabaseName _
        & " br:" & EXOBranchNo.ToString & ".  simPRO Company ID:" & SelectedCompanyNo.ToString

        ' With zero or one company there is nothing to choose, so the combo is locked.
        If CompanyCount <= 1 Then
            CompanyComboBox.Enabled = False
        Else
            CompanyComboBox.Enabled = True
        End If

        '2/ Set up simPRO Company combo box
        LoadCompanyList()
        ' Setting SelectedIndex raises CompanyComboBox_SelectedIndexChanged, which reloads the EXO
        ' connection and sets Post to EXO. The checks further down this method run afterwards and
        ' overwrite that button state.
        If Len(EXOSQLDatabaseName) > 0 And CompanyComboBox.Items.Count > 0 Then CompanyComboBox.SelectedIndex = Simpro.GetCompanyIndex(SelectedCompanyNo)
        SetupPage.CompanyIDSetup = 0
        ' CompanyIDSetup starts at 0 until a company is picked in the setup combo.
        CompanyIDSetupLabel.Text = SetupPage.CompanyIDSetup

        'Debug tab
        If Not DebugMode Then TabControl1.Controls.Remove(TabControl1.TabPages("TabPageDebug"))  'TabPageDebug is simPRO tab

        'Now remove the 'Data Initialisation' tab - Only required at intial setup of the database
        TemporaryTab_DataInitialisation = TabControl1.TabPages("TabPageDataInitialisation")
        ' The page object is kept in TemporaryTab_DataInitialisation before removal.
        ' TabPages.Remove only detaches it, so it can be added back later.
        TabControl1.TabPages.Remove(TabControl1.TabPages("TabPageDataInitialisation"))

        ' These counters are filled by LoadButton_Click, once for each record type it loads.
        ClientCountLabel.Text = 0
        SupplierCountLabel.Text = 0
        EmployeeCountLabel.Text = 0
        DrInvCountLabel.Text = 0
        DrPayCountLabel.Text = 0
        SuppInvCountLabel.Text = 0
        DeptCountLabel.Text = 0

        Create_simPRO_DataTable()
        Setup_Dataview_Grid()

        'v1.0.2'
        AllRadioButton.Checked = True

        If CompanyCount = 0 Then
            LoadButton.Enabled = False
            SearchButton.Enabled = False
            SearchButton2.Enabled = False
        Else
            LoadButton.Enabled = True
            SearchButton.Enabled = True
            SearchButton2.Enabled = True
        End If

        ' Posting needs both a company and a passing interface version check. This overrides
        ' whatever the combo selection handler set earlier.
        If CompanyCount = 0 Or Not EXOsimPRO_IF_OK Then
            PostToEXOButton.Enabled = False
        Else
            PostToEXOButton.Enabled = True
        End If
        ' The EXO connection controls on the setup page stay locked until a company is picked in
        ' CompanySetupComboBox.
        SetEXOConnectionControlsState(False)

        'v4.3.0' - Add utility info to forms & handle autorun with PostToEXOButton_Click
        If Environment.GetCommandLineArgs.Length = 3 Then  ' Check if parameter was passed.
            Dim CommandLineParameter2 As String = Environment.GetCommandLineArgs(2)
            Parameter2Label.Text = CommandLineParameter2    'v4.3.0'
            ' LCase makes the keyword case-insensitive, so "AUTO" and "Auto" both match.
            If LCase(CommandLineParameter2) = "auto" Then
                ' An unattended run loads, posts while Post to EXO is enabled, then closes the
                ' form. PostToEXOButton_Click itself reloads the list before returning.
                LoadButton_Click(Nothing, Nothing)
                If PostToEXOButton.Enabled Then PostToEXOButton_Click(Nothing, Nothing)
                Me.Close()
            End If
        End If

        ' The exception log and counter start empty. PostToEXOButton_Click resets them the same
        ' way at the start of each post.
        ExceptionLogTextBox.Text = ""
        ExceptionCounter = 0
        ExceptionCountLabel.Text = ExceptionCounter.ToString
    End Sub
    ''' <summary>
    ''' Binds the grid to simPRODataView and maps the first five grid columns, by position, to the
    ''' view's columns. Only the description column fills the spare width; the other four size to
    ''' their content.
    ''' </summary>
    Private Sub Setup_Dataview_Grid()
        simPRODataGridView.DataSource = simPRODataView  'DataView

        ' Format the Grid columns
        simPRODataGridView.Columns(0).DataPropertyName = "RecordDescription"
        simPRODataGridView.Columns(0).HeaderText = "Data from simPRO to Export"
        simPRODataGridView.Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

        simPRODataGridView.Columns(1).DataPropertyName = "RecordType"
        simPRODataGridView.Columns(1).HeaderText = "Record Type"
        simPRODataGridView.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells

        simPRODataGridView.Columns(2).DataPropertyName = "simPRO_ID"
        simPRODataGridView.Columns(2).HeaderText = "simPRO_ID"
        simPRODataGridView.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells

        'v1.0.0' - Add option to prevent export of selected records
        simPRODataGridView.Columns(3).DataPropertyName = "Export"
        simPRODataGridView.Columns(3).HeaderText = "Export"
        simPRODataGridView.Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells

        simPRODataGridView.Columns(4).DataPropertyName = "Skip"
        simPRODataGridView.Columns(4).HeaderText = "Skip Export"
        simPRODataGridView.Columns(4).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
    End Sub
    Private Sub DatabaseLabel_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DatabaseLabel.DoubleClick
        ' Opens the settings file beside the executable in Notepad for hand editing.
        Dim filename As String
        ' Swaps the last four characters of the executable path for ".ini", so
        ' C:\Tools\syreDex.exe becomes C:\Tools\syreDex.ini.
        filename = Application.ExecutablePath.Substring(0, Application.ExecutablePath.Length - 4) & ".ini"
        Process.Start("notepad.exe", filename)
    End Sub
    Private Sub SaveSetupButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveSetupButton.Click
        ' The argument tells SaveSetupPage whether any company has been loaded into the setup
        ' combo.
        SetupPage.SaveSetupPage(CompanySetupComboBox.Items.Count > 0)
    End Sub
    ''' <summary>
    ''' Tests the connection details typed on the setup page. It also writes the shared EXOVersion
    ''' and simPROInterfaceVersion, so later checks of those variables see the values from this
    ''' test.
    ''' </summary>
    Private Sub SQLTestConnectionButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SQLTestConnectionButton.Click
        Cursor = Cursors.WaitCursor
        Dim SQLPassword As String
        'v1.2.35'
        If SQLPasswordTextBox.TextLength > 0 Then
            SQLPassword = SQLPasswordTextBox.Text
        Else
            SQLPassword = EXOSQLPassword
        End If

        If IsSQLConnectionOK(SQLServerTextBox.Text, SQLDatabaseTextBox.Text, SQLUsernameTextBox.Text, SQLPassword) Then
            ' acsImageTick and acsImageCross index the tick and cross images in ImageList1.
            SQLConnectionPictureBox.Image = ImageList1.Images(acsImageTick)
            UpdateInterfaceDBVerButton.Enabled = True

            'Changed in v1.2.2' - Add simPRO Database Interface version number retrieval
            Dim TestEXOSQLConnectionString As String
            TestEXOSQLConnectionString = SQLConnectionString(SQLServerTextBox.Text, SQLDatabaseTextBox.Text, SQLUsernameTextBox.Text, SQLPassword)

            EXOVersion = GetEXOVersion(TestEXOSQLConnectionString)

            EXODBVerLabel.Text = EXOVersion.ToString

            ' The interface version is read here even when the EXO version is below its minimum.
            simPROInterfaceVersion = GetsyreDexVersion(TestEXOSQLConnectionString)
            simPROIfDBVerLabel.Text = simPROInterfaceVersion.ToString
        Else
            SQLConnectionPictureBox.Image = ImageList1.Images(acsImageCross)
            UpdateInterfaceDBVerButton.Enabled = False
            EXODBVerLabel.Text = "- - - -"
            simPROIfDBVerLabel.Text = "- - - -"
        End If
        Cursor = Cursors.Default

    End Sub
    Private Sub InternetTestButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InternetTestButton.Click
        If IsInternetConnectionAvailable(InternetConnectivityTestURL) Then
            InternetConnectivityPictureBox.Image = ImageList1.Images(acsImageTick)
        Else
            InternetConnectivityPictureBox.Image = ImageList1.Images(acsImageCross)
        End If
    End Sub
    Private Sub simPROTestConnectionButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles simPROTestConnectionButton.Click
        Cursor = Cursors.WaitCursor
        ' Disabling the button while the check runs stops a second click from starting another
        ' check.
        simPROTestConnectionButton.Enabled = False
        Dim simPROConnection As String = Simpro.Is_simPROConnectionOK
        ' In Visual Basic a String compared with Nothing also equals "", so an empty reply counts
        ' as a failed connection.
        If simPROConnection = Nothing Then
            simPROConnectivityPictureBox.Image = ImageList1.Images(acsImageCross)
            ToolTip1.SetToolTip(simPROConnectivityPictureBox, "Connection to simPRO has failed")
        Else
            simPROConnectivityPictureBox.Image = ImageList1.Images(acsImageTick)
            ToolTip1.SetToolTip(simPROConnectivityPictureBox, simPROConnection)
        End If
        ' On failure this shows the returned empty or Nothing value, which blanks the status
        ' label.
        ToolStripStatusLabel1.Text = simPROConnection
        Cursor = Cursors.Default
        simPROTestConnectionButton.Enabled = True
    End Sub
    Public Sub simPROServerTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles simPROServerTextBox.TextChanged
        ' The test link is rebuilt on every keystroke, so it always matches the server text typed
        ' so far.
        simPROLoginTestLinkLabel.Text = Simpro.Create_simPRO_User_URL(simPROServerTextBox.Text)
    End Sub
    Private Sub simPROLoginTestLinkLabel_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles simPROLoginTestLinkLabel.LinkClicked
        ' Process.Start opens the link text with the shell's default handler.
        Process.Start(simPROLoginTestLinkLabel.Text)
    End Sub
    Private Sub GetCompanyCountButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GetCompanyCountButton.Click
        CompanyCountLabel.Text = Simpro.GetCompanyCount
    End Sub
    Private Sub LoadCompanyList()
        ' Items are added in index order from 0 to CompanyCount - 1, so the combo index can be
        ' passed straight to Simpro.GetCompanyID. When CompanyCount is 0 the list stays empty.
        CompanyComboBox.Items.Clear()
        For i As Integer = 0 To CompanyCount - 1
            ' For a company with ID 3, the item text is "ID 3 - " followed by the company name.
            CompanyComboBox.Items.Add(("ID " & Simpro.GetCompanyID(i).ToString & " - ") + Simpro.GetCompanyName(i))
        Next
    End Sub
    ''' <summary>
    ''' Switches the working company and refreshes its EXO connection, version checks and the Post
    ''' to EXO state. The combo index must match the Simpro company index set up in LoadCompanyList.
    ''' </summary>
    Private Sub CompanyComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CompanyComboBox.SelectedIndexChanged
        Dim ConfigurationMessage As String
        'v1.2.8'
        SelectedCompanyNo = Simpro.GetCompanyID(CompanyComboBox.SelectedIndex)
        SetupPage.Load_EXO_Company_Connection(SelectedCompanyNo)
        EXOSQLConnectionString = SQLConnectionString(EXOSQLServer, EXOSQLDatabaseName, EXOSQLUserName, EXOSQLPassword)

        ' Unlike the form load, which shows the database name, this label shows the company name
        ' read from the EXO database.
        MYOBEXOCompanyNameLabel.Text = GetEXOCompanyName(EXOSQLConnectionString)

        DatabaseLabel.Text = "EXO database:" & EXOSQLServer & "\" & EXOSQLDatabaseName _
        & " br:" & EXOBranchNo.ToString & ".  simPRO Company ID:" & SelectedCompanyNo.ToString

        EXOVersion = GetEXOVersion(EXOSQLConnectionString)
        ' This repeats the version checks done during form load, so a company whose EXO database
        ' is too old is reported as soon as it is picked.
        EXOVersionOK = EXOVersion >= Minimum_EXO_DB_Version
        If EXOVersionOK Then  'v1.2.7'
            simPROInterfaceVersion = GetsyreDexVersion(EXOSQLConnectionString)
            simPROIfDBVerLabel.Text = simPROInterfaceVersion.ToString
            If simPROInterfaceVersion < Minimum_simPRO_DB_Interface_Version Then UpdateInterfaceDBVerButton_Click(Nothing, Nothing)
        Else
            ConfigurationMessage = "Minimum EXO Database version is " & Minimum_EXO_DB_Version.ToString & "." & ControlChars.CrLf & ControlChars.CrLf _
            & "Current EXO Database version is " & EXOVersion.ToString & "."
            MessageBox.Show(ConfigurationMessage, "syreDex - EXO Version")
        End If
        ' An empty company name means the EXO connection returned no company, so posting is
        ' disabled, as it is below the minimum EXO or interface version.
        If MYOBEXOCompanyNameLabel.Text = "" Or Not EXOVersionOK Or simPROInterfaceVersion < Minimum_simPRO_DB_Interface_Version Then
            PostToEXOButton.Enabled = False
        Else
            PostToEXOButton.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Reloads the company list into both combo boxes. Setting the setup combo to index 0 raises
    ''' its SelectedIndexChanged handler, which fills the connection boxes and enables them.
    ''' </summary>
    Private Sub LoadsimPROCompaniesSetupButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadsimPROCompaniesSetupButton.Click
        Cursor = Cursors.WaitCursor
        LoadsimPROCompaniesSetupButton.Enabled = False
        ' The refreshed CompanyCount also sets the bounds used by LoadCompanyList.
        CompanyCount = Simpro.GetCompanyCount
        CompanySetupComboBox.Items.Clear()
        For i As Integer = 0 To CompanyCount - 1
            CompanySetupComboBox.Items.Add(("ID " & Simpro.GetCompanyID(i).ToString & " - ") + Simpro.GetCompanyName(i))
        Next
        If CompanyCount > 0 Then
            CompanySetupComboBox.SelectedIndex = 0
            LoadCompanyList()
            CompanyComboBox.Enabled = True
        End If
        LoadsimPROCompaniesSetupButton.Enabled = True
        Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Picking a company in setup also changes SelectedCompanyNo, so the main screen then works
    ''' against that company too.
    ''' </summary>
    Private Sub CompanySetupComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CompanySetupComboBox.SelectedIndexChanged

        SetupPage.CompanyIDSetup = Simpro.GetCompanyID(CompanySetupComboBox.SelectedIndex)
        CompanyIDSetupLabel.Text = SetupPage.CompanyIDSetup

        'Changed in v1.2.31 - delete assignment of SetupPage SQL parameters to EXO...parameters
        SelectedCompanyNo = Simpro.GetCompanyID(CompanySetupComboBox.SelectedIndex)
        SetupPage.Load_EXO_Company_Connection(SelectedCompanyNo)
        EXOSQLConnectionString = Connectivity.SQLConnectionString(EXOSQLServer, EXOSQLDatabaseName, EXOSQLUserName, EXOSQLPassword)

        ' This loads the connection again for CompanyIDSetup, and the shared EXO variables it
        ' fills are copied into the editable boxes below.
        SetupPage.Load_EXO_Company_Connection(SetupPage.CompanyIDSetup)
        SQLServerTextBox.Text = EXOSQLServer
        SQLDatabaseTextBox.Text = EXOSQLDatabaseName
        SQLUsernameTextBox.Text = EXOSQLUserName
        'v1.2.31'
        SQLPasswordTextBox.Text = ""
        EXOBranchNoTextBox.Text = EXOBranchNo.ToString

        If CompanySetupComboBox.Items.Count > 0 Then
            SetEXOConnectionControlsState(True)
        Else
            SetEXOConnectionControlsState(False)
        End If

    End Sub
    'v1.2.31'
    Private Sub SetEXOConnectionControlsState(ByVal ControlEnabled As Boolean)
        CompanySetupComboBox.Enabled = ControlEnabled
        SQLTestConnectionButton.Enabled = ControlEnabled
        UpdateInterfaceDBVerButton.Enabled = ControlEnabled
        SQLServerTextBox.Enabled = ControlEnabled
        SQLDatabaseTextBox.Enabled = ControlEnabled
        SQLUsernameTextBox.Enabled = ControlEnabled
        SQLPasswordTextBox.Enabled = ControlEnabled
        ' The branch box stays disabled whenever UseSimPROGLBranch is set, even when the other
        ' controls are enabled.
        EXOBranchNoTextBox.Enabled = ControlEnabled And Not UseSimPROGLBranch
    End Sub
    ''' <summary>
    ''' Rebuilds the review list from scratch. For each record type whose Export flag is set, it
    ''' loads records for SelectedCompanyNo through SimproExo, shows the count, and adds them to the
    ''' review table. Posting, Load All and auto mode all call it, so its counts decide what the
    ''' next post sends.
    ''' </summary>
    Private Sub LoadButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadButton.Click
        Dim NewUnlinkedDeptMsg As String
        Cursor = Cursors.WaitCursor
        LoadButton.Enabled = False

        '1/ Empty the out the table with the list of client, suppliers and invoices for export
        Clear_simPRO_Table()

        '2/ First pass brings down just the contact id and lastmodified date
        If ExportClients Then
            SimproExo.Load_Clients("AccRecContactRetrieveExport", SelectedCompanyNo, "")
            ClientCountLabel.Text = SimproExo.Count_Clients.ToString
            LoadToReviewList_Clients()
        End If
        If ExportSuppliers Then
            SimproExo.Load_Suppliers("AccPayContactRetrieveExport", SelectedCompanyNo, "")
            SupplierCountLabel.Text = SimproExo.Count_Suppliers.ToString
            LoadToReviewList_Suppliers()
        End If
        If ExportClientInvoices Then
            SimproExo.Load_DrInvoices("AccRecInvoiceRetrieveExport", SelectedCompanyNo, "")
            DrInvCountLabel.Text = SimproExo.Count_DrInvoices.ToString
            LoadToReviewList_ClientInvoices()
        End If
        If ExportClientPayments Then
            SimproExo.Load_DrPayments("AccRecPaymentRetrieveExport", SelectedCompanyNo, "")
            DrPayCountLabel.Text = SimproExo.Count_DrPayments.ToString
            LoadToReviewList_ClientPayments()
        End If
        If ExportSupplierInvoices Then
            SimproExo.Load_CrInvoices("AccPayInvoiceRetrieveExport", SelectedCompanyNo, "")
            SuppInvCountLabel.Text = SimproExo.Count_CrInvoices.ToString
            LoadToReviewList_SupplierInvoices()
        End If

        'v1.2.31'
        SimproExo.Load_Departments("", SelectedCompanyNo)

        Dim NewDeptCount As Integer = SimproExo.Process_Departments(SelectedCompanyNo)
        DeptCountLabel.Text = NewDeptCount.ToString

        'v1.2.31' - Check if new EXO dteparmetns have been created
        If NewDeptCount > 0 Then
            'v1.2.35 - Get the last departmet no
            Dim LastDeptNo As Integer = GetLastDepartmentNo(EXOSQLConnectionString) + 1
            SetLastDepartmentNo(EXOSQLConnectionString, LastDeptNo)  'v1.2.33'

            NewUnlinkedDeptMsg = "There have been " & DeptCountLabel.Text _
            & " new simPRO departments created as Lookup Stock Items in EXO. Their GL " & "Coding may need to be reviewed."
        End If


        ' The cursor and the button are restored only after all loads finish, so a second click
        ' cannot start while one is running.
        Cursor = Cursors.Default
        LoadButton.Enabled = True

    End Sub
    ''' <summary>
    ''' A one-off bulk sync. After the user confirms, it loads all clients and suppliers with the
    ''' retrieve-all calls, posts them straight away, processes departments, and then runs the
    ''' normal load.
    ''' </summary>
    Private Sub LoadAllButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadAllButton.Click
        Dim NewUnlinkedDeptMsg As String
        LoadAllButton.Enabled = False
        Cursor = Cursors.WaitCursor

        Dim LoadAllWarning As String = "This will load or merge all simPRO Clients, Suppliers and Contractors from simPRO regardless of whether they have previously been exported." _
        & ControlChars.CrLf & ControlChars.CrLf & "This is used as a once off synchronisation process to load data into MYOB EXO from simPRO." & ControlChars.CrLf _
        & ControlChars.CrLf & "Only the items ticked for Export will be loaded." & ControlChars.CrLf _
        & ControlChars.CrLf & "No items will be Flagged in simPRO as being exported." & ControlChars.CrLf _
        & ControlChars.CrLf & "EXO Database Name: " & EXOSQLDatabaseName _
        & ControlChars.CrLf & "simPRO Company ID: " & SelectedCompanyNo.ToString

        ' Cancel skips all the work; only the cursor and the button are restored below.
        If MessageBox.Show(LoadAllWarning, "syreDex Load All Items", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) = DialogResult.OK Then
            Cursor = Cursors.WaitCursor
            '1/ Empty the out the table with the list of client, suppliers and invoices for export
            Clear_simPRO_Table()

            '2/ First pass brings down just the contact id and lastmodified date
            If ExportClients Then
                ' The retrieve-all names differ from the retrieve-export names used by
                ' LoadButton_Click; everything else in the call is the same.
                SimproExo.Load_Clients("AccRecContactRetrieveAll", SelectedCompanyNo, "")    '<-- Changed in v4.1.26 pass SelectedCompanyNo to Load_Clients
                ClientCountLabel.Text = SimproExo.Count_Clients.ToString
                LoadToReviewList_Clients()
            End If
            If ExportSuppliers Then
                SimproExo.Load_Suppliers("AccPayContactRetrieveAll", SelectedCompanyNo, "")
                SupplierCountLabel.Text = SimproExo.Count_Suppliers.ToString
                LoadToReviewList_Suppliers()
            End If
            ' The post uses the counts from the loads just above. A load that returns nothing
            ' skips its post.
            If ExportClients And SimproExo.Count_Clients > 0 Then
                ' This passes False where PostToEXOButton_Click passes True. The warning text
                ' tells the user that nothing is flagged as exported in this mode.
                SimproExo.Post_Clients(SelectedCompanyNo, False)
            End If
            If ExportSuppliers And SimproExo.Count_Suppliers > 0 Then
                SimproExo.Post_Suppliers(SelectedCompanyNo, False)
            End If

            'v1.2.31'
            SimproExo.Load_Departments("", SelectedCompanyNo)
            Dim NewDeptCount As Integer = SimproExo.Process_Departments(SelectedCompanyNo)
            DeptCountLabel.Text = NewDeptCount.ToString

            'v1.2.31 - Check if new EXO dteparmetns have been created
            If NewDeptCount > 0 Then
                NewUnlinkedDeptMsg = "There have been " & DeptCountLabel.Text _
                & " new simPRO departments created as Lookup Stock Items in EXO. Their GL " & "Coding may need to be reviewed."
            End If

            ' The normal load clears the table, so the grid ends up showing the usual export list
            ' rather than the bulk load.
            LoadButton_Click(Nothing, Nothing)
        End If
        Cursor = Cursors.Default
        LoadAllButton.Enabled = True
    End Sub
    ''' <summary>
    ''' Posts what the last load found, then reloads the list so only items still waiting stay in
    ''' the grid. A load must come first, because each post is guarded by a SimproExo count from
    ''' that load.
    ''' </summary>
    Private Sub PostToEXOButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PostToEXOButton.Click
        ' The registration check runs before any posting.
        TestRegistration()

        ' Clearing the log here makes the exception count cover only this posting run.
        ExceptionLogTextBox.Text = ""
        ExceptionCounter = 0
        ExceptionCountLabel.Text = ExceptionCounter.ToString

        Cursor = Cursors.WaitCursor
        PostToEXOButton.Enabled = False

        ' Each post needs both its Export flag and a count above zero. Contacts are posted before
        ' client invoices, client payments and supplier invoices.
        If ExportClients And SimproExo.Count_Clients > 0 Then
            SimproExo.Post_Clients(SelectedCompanyNo, True)
        End If
        If ExportSuppliers And SimproExo.Count_Suppliers > 0 Then
            SimproExo.Post_Suppliers(SelectedCompanyNo, True)
        End If
        If ExportClientInvoices And SimproExo.Count_DrInvoices > 0 Then
            SimproExo.Post_DebtorInvoices(SelectedCompanyNo)
        End If
        If ExportClientPayments And SimproExo.Count_DrPayments > 0 Then
            SimproExo.Post_DebtorPayments(SelectedCompanyNo)
        End If
        If ExportSupplierInvoices And SimproExo.Count_CrInvoices > 0 Then
            SimproExo.Post_SupplierInvoices(SelectedCompanyNo)
        End If

        '5/ Reload the datagrid with any remaining untransferred 
        'invoices or results (due to some error or skip chacked)
        Cursor = Cursors.Default
        ' LoadButton_Click sets and clears its own wait cursor, so the default cursor is restored
        ' before the call.
        LoadButton_Click(Nothing, Nothing)
        PostToEXOButton.Enabled = True
    End Sub
    Private Sub TestEXOPeriodSeqnoButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TestEXOPeriodSeqnoButton.Click
        ' Shows the period sequence number found for the picked date and the typed ledger text,
        ' using the current EXO connection.
        PeriodSeqnoLabel.Text = GetEXOPeriodSeqno(EXOSQLConnectionString, LedgerTestDateTimePicker.Value, LedgerTextBox.Text).ToString
    End Sub
    Private Sub AllRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AllRadioButton.CheckedChanged
        ' A CheckedChanged event fires for both the button being cleared and the one being set.
        ' Testing Checked makes only the newly set button apply its filter. An empty RowFilter
        ' shows every row.
        If sender.Checked Then
            simPRODataView.RowFilter = ""
        End If
    End Sub
    Private Sub ClientsRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClientsRadioButton.CheckedChanged
        If sender.Checked Then
            ' Each filter compares RecordType with an exact text such as 'Client', so a type
            ' spelled differently in the table matches no rows.
            simPRODataView.RowFilter = "RecordType = 'Client'"
        End If
    End Sub
    Private Sub SuppliersRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SuppliersRadioButton.CheckedChanged
        If sender.Checked Then
            simPRODataView.RowFilter = "RecordType = 'Supplier'"
        End If
    End Sub
    Private Sub ContractorsRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ContractorsRadioButton.CheckedChanged
        If sender.Checked Then
            simPRODataView.RowFilter = "RecordType = 'Contractor'"
        End If
    End Sub
    Private Sub ClientInvoicesRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClientInvoicesRadioButton.CheckedChanged
        If sender.Checked Then
            ' Record types that contain a space, such as 'Client Invoice', are still a single
            ' quoted literal in the filter expression.
            simPRODataView.RowFilter = "RecordType = 'Client Invoice'"
        End If
    End Sub
    Private Sub SupplierInvoicesRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SupplierInvoicesRadioButton.CheckedChanged
        If sender.Checked Then
            simPRODataView.RowFilter = "RecordType = 'Supplier Invoice'"
        End If
    End Sub
    Private Sub SupplierCreditsRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SupplierCreditsRadioButton.CheckedChanged
        If sender.Checked Then
            simPRODataView.RowFilter = "RecordType = 'Supplier Credit'"
        End If
    End Sub
    Private Sub ContractorInvoicesRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ContractorInvoicesRadioButton.CheckedChanged
        If sender.Checked Then
            simPRODataView.RowFilter = "RecordType = 'Contractor Invoice'"
        End If
    End Sub

End Class
