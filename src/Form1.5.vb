' Holds the main form's event handlers for review filtering, database script updates, search
' loading, debug lookups, option flags and the one-off upload wizards. Many handlers copy a
' control's state into form-level fields that other handlers read later. For example, a
' right-click stores DataGridViewRightclickedRow and the View Source menu item reads it. Searching
' empties the review table and all five cached result collections, reloads only the chosen record
' type, and then refreshes every count label. The two upload wizards count the accounts that have
' no X_Simpro_ID, ask for confirmation showing that count, and then pass each matching account
' number to UploadEXODebtor or UploadEXOSupplier.
Imports System.Text
Imports System.Xml
Imports System.Data.OleDb
Imports Microsoft.Win32
Imports System.Web.Script.Serialization


Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "Review Tab"

    ''' <summary>
    ''' Only the radio button that became checked applies its filter. CheckedChanged also fires on
    ''' the button being unchecked, and filtering there would overwrite the new choice. sender is
    ''' late-bound, so Checked is resolved at run time.
    ''' </summary>
    Private Sub ClientCreditsRadioButton_CheckedChanged(sender As Object, e As EventArgs) Handles ClientCreditsRadioButton.CheckedChanged
        If sender.Checked Then
            ' RowFilter uses DataView expression syntax, so the record type is a quoted literal
            ' compared exactly, and rows with any other RecordType text are hidden.
            simPRODataView.RowFilter = "RecordType = 'Client Credit'"
        End If
    End Sub

    Private Sub ClientPaymentsRadioButton_CheckedChanged(sender As Object, e As EventArgs) Handles ClientPaymentsRadioButton.CheckedChanged
        If sender.Checked Then
            simPRODataView.RowFilter = "RecordType = 'Client Payment'"
        End If
    End Sub


    ''' <summary>
    ''' Both tick buttons hand the job to SetRecordsforExport, passing only the export flag to
    ''' apply.
    ''' </summary>
    Private Sub UntickAllButton_Click(sender As Object, e As EventArgs) Handles UntickAllButton.Click
        SetRecordsforExport(False)
    End Sub

    Private Sub TickAllButton_Click(sender As Object, e As EventArgs) Handles TickAllButton.Click
        SetRecordsforExport(True)
    End Sub


#End Region


#Region "simPRO Connection"

    Private Sub UpdateInterfaceDBVerButton_Click(sender As Object, e As EventArgs) Handles UpdateInterfaceDBVerButton.Click

        '=====================================================================================
        'Description    :   Updates the syreDex Database Additions from Script
        '=====================================================================================
        'Check out the version of the syreDex Database Additions
        Dim EXOSQLConnectionString As String = Connectivity.SQLConnectionString(EXOSQLServer, EXOSQLDatabaseName, EXOSQLUserName, EXOSQLPassword)
        ' This local connection string shadows the form-level EXOSQLConnectionString for this
        ' handler. The version is read before asking, so the prompt can set the current value
        ' against Minimum_simPRO_DB_Interface_Version.
        simPROIfDBVerLabel.Text = GetsyreDexVersion(EXOSQLConnectionString)
        Dim Message = "This will install syreDex Database Additions into the EXO database " & EXOSQLDatabaseName & "" & vbCrLf & vbCrLf & _
            "The current syreDex Database Additions version is " & simPROIfDBVerLabel.Text & "." & vbCrLf & _
            "The minimum syreDex Database Additions version is " & Minimum_simPRO_DB_Interface_Version.ToString & "."
        ' Nothing is run unless the user presses OK. Cancel leaves the database and the label as
        ' just read.
        If MessageBox.Show(Message, "syreDex Database Additions Version Upgrade", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.OK Then

            Me.Cursor = Cursors.WaitCursor
            ' The button stays disabled while the script runs, so it cannot be pressed again
            ' mid-run.
            UpdateInterfaceDBVerButton.Enabled = False

            Dim EXOSQLConnection As New OleDbConnection(EXOSQLConnectionString)
            ' The script is fetched by resource name, so this string must match the embedded
            ' resource exactly. The connection is created here and handed over without being
            ' opened.
            Execute_EmbeddedSQLScriptFile("SQL Scripts.1.0.txt", EXOSQLConnection)

            ' The version is read again after the script so the label and the posting checks see
            ' what is now installed.
            simPROInterfaceVersion = GetsyreDexVersion(EXOSQLConnectionString)
            simPROIfDBVerLabel.Text = simPROInterfaceVersion.ToString

            Me.Cursor = Cursors.Default
            UpdateInterfaceDBVerButton.Enabled = True
        End If
    End Sub
#End Region


#Region "Data Synchronisation"

    ''' <summary>
    ''' Each of these checkbox handlers greys out both the caption and the count label of one record
    ''' type whenever its box is cleared, keeping the pair in step with the box.
    ''' </summary>
    Sub ClientsCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClientsCheckBox.CheckedChanged
        'only show label if they have bothered to load clients
        ClientsLabelLabel.Enabled = ClientsCheckBox.Checked
        ClientCountLabel.Enabled = ClientsCheckBox.Checked
    End Sub
    Sub SuppliersCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SuppliersCheckBox.CheckedChanged
        'only show label if they have bothered to load suppliers
        SuppliersLabelLabel.Enabled = SuppliersCheckBox.Checked
        SupplierCountLabel.Enabled = SuppliersCheckBox.Checked
    End Sub
    Sub DrInvoicesCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DrInvoicesCheckBox.CheckedChanged
        'only show label if they have bothered to load Debtor Invoices
        ClientInvoicesLabelLabel.Enabled = DrInvoicesCheckBox.Checked
        DrInvCountLabel.Enabled = DrInvoicesCheckBox.Checked
    End Sub
    Sub DrPaymentsCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DrPaymentsCheckBox.CheckedChanged
        'only show label if they have bothered to load Debtor Payments
        ClientPaymentLabelLabel.Enabled = DrPaymentsCheckBox.Checked
        DrPayCountLabel.Enabled = DrPaymentsCheckBox.Checked
    End Sub

    Sub CrInvoicesCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CrInvoicesCheckBox.CheckedChanged
        'only show label if they have bothered to load Creditor Invoices
        SupplierInvoiceLabelLabel.Enabled = CrInvoicesCheckBox.Checked
        SuppInvCountLabel.Enabled = CrInvoicesCheckBox.Checked
    End Sub


    Sub JobsCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles JobsCheckBox.CheckedChanged
    End Sub
    Sub EmployeesCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EmployeesCheckBox.CheckedChanged
        'only show label if they have bothered to load Employees
        EmployeeLabelLabel.Enabled = EmployeesCheckBox.Checked
        EmployeeCountLabel.Enabled = EmployeesCheckBox.Checked
    End Sub

    Private Sub simPRODataGridView_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs) Handles simPRODataGridView.CellMouseDown
        ' RowIndex is -1 for the column header, so this check limits the menu to data rows. Left
        ' clicks pass through to the grid's normal selection.
        If e.Button = Windows.Forms.MouseButtons.Right AndAlso e.RowIndex >= 0 Then

            'Show View Raw simPRO XML Source Item:
            DataGridViewRightclickedRow = e.RowIndex
            ' The stored row index is what the menu item's Click handler uses, since that handler
            ' gets no row information. The screen cursor position is converted to the grid's
            ' client coordinates, which Show expects.
            ContextMenuDataGrid.Show(CType(sender, Control), CType(sender, Control).PointToClient(Cursor.Position))

        End If
    End Sub

    Private Sub ToolStripMenuViewSource_Click(sender As Object, e As EventArgs) Handles ToolStripMenuViewSource.Click
        'Show Raw simPRO JSON as Formatted
        Dim RecordType = GetRecordType(DataGridViewRightclickedRow)
        Dim SimproID = GetsimPRO_ID(DataGridViewRightclickedRow)
        ' The text shown is the whole cached JSON string for the row's record type, not just the
        ' right-clicked record, so every record of that type appears.
        Dim JSON As String = simPRO_JSON_to_Formatted(RecordType)

        ' Show opens the dialog modelessly, so the main form stays usable while the text is
        ' displayed.
        ViewXMLDialog.DataSourceTextBox.Text = JSON
        ViewXMLDialog.Show()


    End Sub

    ''' <summary>
    ''' Maps a record type to its cached raw JSON string and formats it. Credits share the invoice
    ''' string of their side, and supplier and contractor invoices both use
    ''' JSON_SupplierInvoices_String. For example, "Client Credit" yields JSON_ClientInvoices_String
    ''' formatted. A type matching no Case leaves ReturnString empty before formatting.
    ''' </summary>
    Function simPRO_JSON_to_Formatted(RecordType As String)
        Dim ReturnString As String = ""

        Select Case RecordType
            Case "Client"
                ReturnString = JSON_Clients_String

            Case "Supplier", "Contractor"
                ReturnString = JSON_Suppliers_String

            Case "Client Invoice", "Client Credit"
                ReturnString = JSON_ClientInvoices_String

            Case "Client Payment"
                ReturnString = JSON_ClientPayments_String

            Case "Supplier Invoice", "Supplier Credit"
                ReturnString = JSON_SupplierInvoices_String

            Case "Contractor Invoice"
                ReturnString = JSON_SupplierInvoices_String

        End Select
        Return New JsonFormatter(ReturnString).Format()
    End Function

    Function simPRO_item_to_Formatted_XML(RecordType As String, simPRO_ID As String)

        Dim ReturnString As String = ""
        Dim XMLSearchItem As XmlNode = Nothing
        Dim ItemFound As Boolean = False

        Select Case RecordType

            Case "Client"
                For Each SearchItem In simPROCustomers.Result
                    If simPRO_ID = SearchItem.AccRecContactID Then
                        ItemFound = True
                        Exit For
                    End If
                Next
            Case "Supplier", "Contractor"
                For Each SearchItem In simPROSuppliers.Result
                    If simPRO_ID = SearchItem.AccPayContactID Then
                        ItemFound = True
                        Exit For
                    End If
                Next
            Case "Client Invoice", "Client Credit"
                For Each SearchItem In simPROCustomerInvoices.Result
                    If simPRO_ID = SearchItem.AccRecInvoiceNo Then
                        Exit For
                    End If
                Next
            Case "Client Payment"
                For Each SearchItem In simPROCustomerPayments.Result
                    If simPRO_ID = SearchItem.AccRecPaymentNo Then
                        Exit For
                    End If
                Next

            Case "Supplier Invoice"
                For Each SearchItem In simPROSupplierInvoices.Result
                    ' Supplier invoices and credits share one result list, so Type separates them.
                    ' And evaluates both operands every time, unlike AndAlso.
                    If simPRO_ID = SearchItem.AccPayReceiptID And SearchItem.Type = "Supplier Invoice" Then
                        Exit For
                    End If
                Next
            Case "Supplier Credit"
                For Each SearchItem In simPROSupplierInvoices.Result
                    If simPRO_ID = SearchItem.AccPayReceiptID And SearchItem.Type = "Supplier Credit" Then
                        Exit For
                    End If
                Next
            ' Record types with no branch here, such as "Contractor Invoice", skip the search
            ' entirely.
            Case Else

        End Select

        Return New JsonFormatter(ReturnString).Format()
    End Function

    Private Function GetNoFlagMode() As Boolean
        ' The path is the executable's full path minus its last four characters plus ".ini", so
        ' Interface.exe maps to Interface.ini in the same folder. This relies on a three-letter
        ' extension.
        Dim iniFilename As String = Application.ExecutablePath.Substring(0, Application.ExecutablePath.Length - 4) & ".ini"
        Dim ini As New IniFile(iniFilename)
        ' The setting is read with False as the default, assigned to a Boolean through VB's
        ' implicit conversion, and then written back under the same section and key before being
        ' returned.
        Dim LoadedNoFlagMode As Boolean = ini.GetString("simPROConnection", "NoFlagMode", False)
        ini.WriteBoolean("simPROConnection", "NoFlagMode", LoadedNoFlagMode)
        Return LoadedNoFlagMode
    End Function

    Private Sub DepartmentLabel_Click(sender As Object, e As EventArgs) Handles DepartmentLabel.Click
        'Show last added list of Departments...
        Dim LastImportedDepartment As Integer = GetLastDepartmentNo(EXOSQLConnectionString)
        ' The batch number is fetched first because GetDepartmentList is asked for that batch
        ' only, so the message lists just the most recent batch.
        Dim Message As String = "List of simPRO Departments added to EXO as Lookup Stock Items" & vbCrLf & _
                                " in New Department Batch #" & LastImportedDepartment.ToString & vbCrLf & vbCrLf & _
                                GetDepartmentList(EXOSQLConnectionString, LastImportedDepartment)
        MessageBox.Show(Message, "syreDex Interface - Last Departments added to EXO")
    End Sub

    Private Sub Form1_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        'Form is loaded - test the registration status
        TestRegistration()

        ' The title joins the ProductName from the executable's version resource with
        ' GetRegistrationString, after TestRegistration has already run.
        Dim VersionInfoStructure As FileVersionInfo = FileVersionInfo.GetVersionInfo(Application.ExecutablePath)
        Me.Text = VersionInfoStructure.ProductName + " " + GetRegistrationString()

    End Sub
#End Region

#Region "Extra Coding to Debug"

    ''' <summary>
    ''' Whenever the ExceptionLogTextBox window is changed, show the current Error Count
    ''' </summary>
    Private Sub ExceptionLogTextBox_TextChanged(sender As Object, e As EventArgs) Handles ExceptionLogTextBox.TextChanged
        ' The label reads ExceptionCounter only when the log text changes. Code that logs an
        ' exception must increment the counter before appending to ExceptionLogTextBox, or the
        ' label trails by one.
        ExceptionCountLabel.Text = ExceptionCounter.ToString
    End Sub

    ''' <summary>
    ''' Label15 shares this handler, so clicking either the count or its caption jumps to the
    ''' exception log tab.
    ''' </summary>
    Private Sub ExceptionCountLabel_Click(sender As Object, e As EventArgs) Handles ExceptionCountLabel.Click, Label15.Click
        TabControl1.SelectTab(TabPageExceptionLog)
    End Sub

    Private Sub DebugButtonTestExpense_Click(sender As Object, e As EventArgs) Handles DebugButtonTestExpense.Click
        ' The three outputs start at -1, so a value still showing -1 after the call marks a part
        ' the lookup left unset.
        Dim GLExpBranchNo As Integer = -1
        Dim GLExpenseAccount As Integer = -1
        Dim GLExpSubAccount As Integer = -1
        ' Both flags are shown beside the result because they are passed into the lookup together
        ' with the typed account text.
        IgnoreHyphensDebugLabel.Text = IgnoreHyphens.ToString
        UseSimPROGLBranchLabel.Text = UseSimPROGLBranch.ToString
        GetGLExpenseAccount(EXOSQLConnectionString, DebugTextBoxExp.Text, IgnoreHyphens, UseSimPROGLBranch, GLExpBranchNo, GLExpenseAccount, GLExpSubAccount)
        GLExpBr.Text = GLExpBranchNo.ToString
        GLExpenseTL.Text = GLExpenseAccount.ToString
        GLExpSubTL.Text = GLExpSubAccount.ToString
    End Sub

    ''' <summary>
    ''' Same test as the expense button, but through GetGLSalesAccount with the income text box and
    ''' labels.
    ''' </summary>
    Private Sub DebugButtonTestInc_Click(sender As Object, e As EventArgs) Handles DebugButtonTestInc.Click
        Dim GLIncBranchNo As Integer = -1
        Dim GLIncomeAccount As Integer = -1
        Dim GLIncSubAccount As Integer = -1
        IgnoreHyphensDebugLabel.Text = IgnoreHyphens.ToString
        UseSimPROGLBranchLabel.Text = UseSimPROGLBranch.ToString
        GetGLSalesAccount(EXOSQLConnectionString, DebugTextBoxInc.Text, IgnoreHyphens, UseSimPROGLBranch, GLIncBranchNo, GLIncomeAccount, GLIncSubAccount)
        GLIncBr.Text = GLIncBranchNo.ToString
        GLIncomeTL.Text = GLIncomeAccount.ToString
        GLIncSubTL.Text = GLIncSubAccount.ToString
    End Sub

    ''' <summary>
    ''' Same pattern for bank accounts via GetGLBankAccount, with its own text box and result
    ''' labels.
    ''' </summary>
    Private Sub DebugButtonTestBank_Click(sender As Object, e As EventArgs) Handles DebugButtonTestBank.Click
        Dim GLBankBranchNo As Integer = -1
        Dim GLBankAccount As Integer = -1
        Dim GLBankSubAccount As Integer = -1
        IgnoreHyphensDebugLabel.Text = IgnoreHyphens.ToString
        UseSimPROGLBranchLabel.Text = UseSimPROGLBranch.ToString
        GetGLBankAccount(EXOSQLConnectionString, DebugTextBoxBank.Text, IgnoreHyphens, UseSimPROGLBranch, GLBankBranchNo, GLBankAccount, GLBankSubAccount)
        GLBankBr.Text = GLBankBranchNo.ToString
        GLBankTL.Text = GLBankAccount.ToString
        GLBankSubTL.Text = GLBankSubAccount.ToString
    End Sub
#End Region

#Region "Company CheckBox Options"

    Private Sub CurrentPeriodOnlyCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles CurrentPeriodOnlyCheckBox.CheckedChanged
        ' These option handlers only copy a box into a form-level flag. The GL lookups, including
        ' the debug tests above, read the flag when called, so a change applies from the next
        ' lookup.
        CurrentPeriodOnly = CurrentPeriodOnlyCheckBox.Checked
    End Sub

    Private Sub IgnoreHyphensCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles IgnoreHyphensCheckBox.CheckedChanged
        IgnoreHyphens = IgnoreHyphensCheckBox.Checked
    End Sub

    Private Sub GetBranchFromsimPROCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles GetBranchFromsimPROCheckBox.CheckedChanged
        ' Clearing IgnoreHyphensCheckBox raises its CheckedChanged only if it was ticked, which
        ' then resets IgnoreHyphens to False. The box stays disabled while UseSimPROGLBranch is
        ' on, so the two options cannot both be set.
        UseSimPROGLBranch = GetBranchFromsimPROCheckBox.Checked
        IgnoreHyphensCheckBox.Checked = False
        IgnoreHyphensCheckBox.Enabled = Not UseSimPROGLBranch

        ' SetEXOConnectionControlsState gets True only when CompanySetupComboBox holds at least
        ' one item, and False for an empty list.
        If CompanySetupComboBox.Items.Count > 0 Then
            SetEXOConnectionControlsState(True)
        Else
            SetEXOConnectionControlsState(False)
        End If

    End Sub

#End Region

#Region "Load Data"


    ''' <summary>
    ''' Both search buttons share this handler and are disabled together during the load, so neither
    ''' can start a second search.
    ''' </summary>
    Private Sub SearchButton_Click(sender As Object, e As EventArgs) Handles SearchButton.Click, SearchButton2.Click
        'New SearchDialog Form, click OK or cancel.
        If Not SearchDialog.ShowDialog() = DialogResult.OK Then
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor
        SearchButton.Enabled = False
        SearchButton2.Enabled = False

        ' The review table and all five cached collections are emptied first. Only the collection
        ' for the chosen mode is reloaded, and the other four stay Nothing until their own search
        ' runs.
        Clear_simPRO_Table()
        simPROCustomers = Nothing
        simPROSuppliers = Nothing
        simPROCustomerInvoices = Nothing
        simPROCustomerPayments = Nothing
        simPROSupplierInvoices = Nothing

        ' Each mode passes a fixed search action name, the selected company and SearchDialogString
        ' to its loader, shows the count, and fills the review list from what was loaded. A mode
        ' with no Case loads nothing.
        Select Case SearchDialog.Mode
            Case SearchDialog.SearchMode.Client
                Load_Clients("AccRecContactSearch", SelectedCompanyNo, SearchDialogString)
                ClientCountLabel.Text = Count_Clients.ToString
                LoadToReviewList_Clients()

            Case SearchDialog.SearchMode.Supplier
                Load_Suppliers("AccPayContactSearch", SelectedCompanyNo, SearchDialogString)
                SupplierCountLabel.Text = Count_Suppliers.ToString
                LoadToReviewList_Suppliers()

            Case SearchDialog.SearchMode.ClientInvoice
                Load_DrInvoices("AccRecInvoiceSearch", SelectedCompanyNo, SearchDialogString)
                DrInvCountLabel.Text = Count_DrInvoices.ToString
                LoadToReviewList_ClientInvoices()

            Case SearchDialog.SearchMode.ClientPayment
                Load_DrPayments("AccRecPaymentSearch", SelectedCompanyNo, SearchDialogString)
                DrPayCountLabel.Text = Count_DrPayments.ToString
                LoadToReviewList_ClientPayments()

            Case SearchDialog.SearchMode.SupplierInvoice
                Load_CrInvoices("AccPayInvoiceSearch", SelectedCompanyNo, SearchDialogString)
                SuppInvCountLabel.Text = Count_CrInvoices.ToString
                LoadToReviewList_SupplierInvoices()

            Case Else

        End Select

        ' All five count labels are refreshed after the Select, so types not searched this time
        ' also show their current counts.
        ClientCountLabel.Text = Count_Clients.ToString
        SupplierCountLabel.Text = Count_Suppliers.ToString
        DrInvCountLabel.Text = Count_DrInvoices.ToString
        DrPayCountLabel.Text = Count_DrPayments.ToString
        SuppInvCountLabel.Text = Count_CrInvoices.ToString

        Me.Cursor = Cursors.Default
        SearchButton.Enabled = True
        SearchButton2.Enabled = True

        ' The data tab is selected last, so the user lands on the freshly filled review list.
        TabControl1.SelectTab(TabPageViewData)

    End Sub
#End Region

#Region "Initialisation"

    ''' <summary>
    ''' Matches the RemoteCertificateValidationCallback signature and accepts a server certificate
    ''' only when no SSL policy errors were reported, such as a name mismatch or an untrusted chain.
    ''' Being Shared, it can be registered without a form instance.
    ''' </summary>
    Public Shared Function ValidateServerCertificate(ByVal sender As Object, ByVal certificate As System.Security.Cryptography.X509Certificates.X509Certificate, ByVal chain As System.Security.Cryptography.X509Certificates.X509Chain, ByVal sslPolicyErrors As System.Net.Security.SslPolicyErrors) As Boolean

        Return sslPolicyErrors = System.Net.Security.SslPolicyErrors.None
    End Function


    Private Sub InitialisationTabButton_Click(sender As Object, e As EventArgs) Handles InitialisationTabButton.Click
        ' The initialisation page is kept outside the tab control until requested. TabPages looked
        ' up by name returns Nothing when the page is absent, so the page is appended once and
        ' later clicks only select it. This relies on TemporaryTab_DataInitialisation having the
        ' Name TabPageDataInitialisation.
        If TabControl1.TabPages("TabPageDataInitialisation") Is Nothing Then
            TabControl1.TabPages.Insert(TabControl1.TabPages.Count, TemporaryTab_DataInitialisation)
        End If
        TabControl1.SelectTab("TabPageDataInitialisation")

    End Sub

    Private Sub TabControl1_Selected(sender As Object, e As TabControlEventArgs) Handles TabControl1.Selected
        If e.TabPage.Name = "TabPageDataInitialisation" Then

        End If
    End Sub

    ''' <summary>
    ''' CInt throws on empty or non-numeric text in the account box. The returned ID is shown as is.
    ''' </summary>
    Private Sub DebugUploadDrButton_Click(sender As Object, e As EventArgs) Handles DebugUploadDrButton.Click
        'Test For Uploading Debtors
        Dim NewSimproID = UploadEXODebtor(EXOSQLConnectionString, SelectedCompanyNo, CInt(DebugDrAccNoTextBox.Text))
        DebugDrIDLabel.Text = NewSimproID
    End Sub


    ''' <summary>
    ''' Same single-account test as the debtor button, but via UploadEXOSupplier and the creditor
    ''' account box.
    ''' </summary>
    Private Sub DebugUploadSupButton_Click(sender As Object, e As EventArgs) Handles DebugUploadSupButton.Click
        'Test For Uploading Suppliers
        Dim NewSimproID = UploadEXOSupplier(EXOSQLConnectionString, SelectedCompanyNo, CInt(DebugCrAccNoTextBox.Text))
        DebugSupIDLabel.Text = NewSimproID

    End Sub


    ''' <summary>
    ''' Runs three steps in order: count the debtors lacking X_Simpro_ID, confirm using that count,
    ''' then upload each matching account.
    ''' </summary>
    Private Sub InitUploadDrButton_Click(sender As Object, e As EventArgs) Handles InitUploadDrButton.Click
        'Initial Wizard for uploading EXO Debtors into simPRO

        Dim AccNo As Integer
        Dim AccName As String
        Dim NewSimproID As String
        Dim ResultsOK As DialogResult

        Dim SQLstmt As String
        Dim Count As Integer

        InitUploadDrButton.Enabled = False
        Me.Cursor = Cursors.WaitCursor

        'Get Where Clause
        Dim WhereClause As String = ""

        'Get Count:
        Dim DBConnection As New OleDbConnection(EXOSQLConnectionString)
        Dim reader As OleDbDataReader
        ' The extra filter is pasted into both queries as raw SQL in brackets. For example,
        ' "AccGroup = 2" gives "...where X_Simpro_ID is NULL  and ( AccGroup = 2)". An empty box
        ' leaves both queries unfiltered.
        If DrWhereClauseTextBox.TextLength > 0 Then WhereClause = " and ( " & DrWhereClauseTextBox.Text & ")"

        Try
            DBConnection.Open()

            ' Only rows whose X_Simpro_ID is null are counted and uploaded, so accounts already
            ' holding an ID are skipped.
            SQLstmt = "select count(*) as Count from DR_ACCS where X_Simpro_ID is NULL "
            If DrWhereClauseTextBox.TextLength > 0 Then
                SQLstmt = SQLstmt & WhereClause
            End If
            Dim SQLcmd As New OleDbCommand(SQLstmt, DBConnection)
            reader = SQLcmd.ExecuteReader()
            While reader.Read()
                ' If the count query fails, its error is shown, Count stays 0, and the warning
                ' still appears with 0.
                Count = reader("Count")
            End While
            reader.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "SQL Error Message", MessageBoxButtons.OK)
        End Try

        ' The connection is closed between the count and the upload and reopened once the user has
        ' answered.
        DBConnection.Close()
        ' Rows are uploaded in Name order. AccName is read for each row, but only AccNo goes to
        ' the upload call.
        SQLstmt = "select AccNo, Name from DR_ACCS where X_Simpro_ID is NULL " & WhereClause & " Order by Name "

        Dim WarningMessage As String = "Debtors to be Upload: " & Count.ToString & vbCrLf & vbCrLf & _
                                       "This will upload EXO Debtors into simPRO as clients." & vbCrLf & vbCrLf & _
                                       "This is typically used as a once off synchronisation process to upload MYOB EXO Debtors to simPRO." & vbCrLf & vbCrLf & _
                                       "Only EXO Debtors without a simPRO ID will be uploaded." & vbCrLf & vbCrLf & _
                                       "EXO Database Name: " & EXOSQLDatabaseName & vbCrLf & _
                                       "simPRO Company ID: " & SelectedCompanyNo.ToString

        ' Cancel skips the upload loop and the Done box entirely.
        ResultsOK = MessageBox.Show(WarningMessage, "Upload selected EXO Debtors to simPRO", MessageBoxButtons.OKCancel)
        If ResultsOK = Windows.Forms.DialogResult.OK Then

            Try

                DBConnection.Open()

                Dim SQLcmd As New OleDbCommand(SQLstmt, DBConnection)
                reader = SQLcmd.ExecuteReader()
                While reader.Read()

                    AccNo = reader("AccNo")
                    AccName = reader("Name")

                    ' Each upload is given the connection string rather than DBConnection, whose
                    ' reader is still open over the result set.
                    NewSimproID = UploadEXODebtor(EXOSQLConnectionString, SelectedCompanyNo, AccNo)

                End While
                reader.Close()

            Catch ex As Exception
                MessageBox.Show(ex.Message, "SQL Error Message", MessageBoxButtons.OK)
            End Try

            DBConnection.Close()
            ' The Done box appears after the loop whether or not an error message was shown inside
            ' it.
            MessageBox.Show("Done", "Upload selected EXO Debtors to simPRO", MessageBoxButtons.OK)
        End If

        Me.Cursor = Cursors.Default
        InitUploadDrButton.Enabled = True
    End Sub

    ''' <summary>
    ''' Mirrors the debtor wizard on CR_ACCS, using CrWhereClauseTextBox as the filter and
    ''' UploadEXOSupplier for each row.
    ''' </summary>
    Private Sub InitUploadCrButton_Click(sender As Object, e As EventArgs) Handles InitUploadCrButton.Click
        'Initial Wizard for uploading EXO Creditors into simPRO

        Dim AccNo As Integer
        Dim AccName As String
        Dim NewSimproID As String
        Dim ResultsOK As DialogResult

        Dim SQLstmt As String
        Dim Count As Integer

        InitUploadCrButton.Enabled = False
        Me.Cursor = Cursors.WaitCursor

        'Get Where Clause
        Dim WhereClause As String = ""

        'Get Count:
        Dim DBConnection As New OleDbConnection(EXOSQLConnectionString)
        Dim reader As OleDbDataReader
        ' The creditor filter is wrapped the same way as the debtor one, so "AccGroup = 2" becomes
        ' " and ( AccGroup = 2)" in both the count and select queries.
        If CrWhereClauseTextBox.TextLength > 0 Then WhereClause = " and ( " & CrWhereClauseTextBox.Text & ")"

        Try
            DBConnection.Open()

            ' Counting only creditors with a null X_Simpro_ID keeps the figure in the warning in
            ' line with the rows the loop will upload.
            SQLstmt = "select count(*) as Count from CR_ACCS where X_Simpro_ID is NULL "
            If CrWhereClauseTextBox.TextLength > 0 Then
                SQLstmt = SQLstmt & WhereClause
            End If
            Dim SQLcmd As New OleDbCommand(SQLstmt, DBConnection)
            reader = SQLcmd.ExecuteReader()
            While reader.Read()
                ' If the count query fails, its error is shown, Count stays 0, and the warning
                ' still appears with 0.
                Count = reader("Count")
            End While
            reader.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "SQL Error Message", MessageBoxButtons.OK)
        End Try

        ' Closing here lets the same connection object be opened again for the upload pass after
        ' confirmation.
        DBConnection.Close()
        SQLstmt = "select AccNo, Name from CR_ACCS where X_Simpro_ID is NULL " & WhereClause & " Order by Name "

        Dim WarningMessage As String = "Creditors to be Upload: " & Count.ToString & vbCrLf & vbCrLf &
                                       "This will upload EXO Creditors into simPRO as suppliers." & vbCrLf & vbCrLf &
                                       "This is typically used as a once off synchronisation process to upload MYOB EXO Creditors to simPRO." & vbCrLf & vbCrLf &
                                       "Only EXO Creditors without a simPRO ID will be uploaded." & vbCrLf & vbCrLf &
                                       "EXO Database Name: " & EXOSQLDatabaseName & vbCrLf &
                                       "simPRO Company ID: " & SelectedCompanyNo.ToString

        ResultsOK = MessageBox.Show(WarningMessage, "Upload selected EXO Creditors to simPRO", MessageBoxButtons.OKCancel)
        If ResultsOK = Windows.Forms.DialogResult.OK Then

            Try

                DBConnection.Open()

                Dim SQLcmd As New OleDbCommand(SQLstmt, DBConnection)
                reader = SQLcmd.ExecuteReader()
                While reader.Read()

                    AccNo = reader("AccNo")
                    AccName = reader("Name")

                    ' Accounts go up one at a time in Name order. Each call gets the connection
                    ' string, the selected company and the account number, while the reader stays
                    ' open.
                    NewSimproID = UploadEXOSupplier(EXOSQLConnectionString, SelectedCompanyNo, AccNo)

                End While
                reader.Close()

            Catch ex As Exception
                MessageBox.Show(ex.Message, "SQL Error Message", MessageBoxButtons.OK)
            End Try

            DBConnection.Close()
            ' As with debtors, Done is shown once the loop ends, even if an error message
            ' interrupted it.
            MessageBox.Show("Done", "Upload selected EXO Creditors to simPRO", MessageBoxButtons.OK)
        End If

        Me.Cursor = Cursors.Default
        InitUploadCrButton.Enabled = True
    End Sub


#End Region


End Class
