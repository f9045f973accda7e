Imports syreDex
Imports System.Windows.Forms

Public Class SimproConnectionTests
    <Fact>
    Public Sub TestConnectionShowsTheVersionAndAWrongSecretGivesTheCross()
        FreshStandIns()
        Dim Form = StartProgram()
        ' A successful test puts the simPRO version into both the status bar and the connectivity
        ' icon's tooltip.
        Handle(Form, "simPROTestConnectionButton_Click")
        Assert.Equal("simPRO version 13.2.1 (Australia)", Form.ToolStripStatusLabel1.Text)
        Assert.Equal("simPRO version 13.2.1 (Australia)", Form.ToolTip1.GetToolTip(Form.simPROConnectivityPictureBox))

        Form.simPROOAuthSecretTextBox.Text = "not-the-secret"
        ' A typed secret only takes effect once Save Setup has stored it, so the form is saved
        ' before testing again.
        Handle(Form, "SaveSetupButton_Click")
        Handle(Form, "simPROTestConnectionButton_Click")
        Assert.Equal("", Form.ToolStripStatusLabel1.Text)
        Assert.Equal("Connection to simPRO has failed", Form.ToolTip1.GetToolTip(Form.simPROConnectivityPictureBox))
        ' The secret is stored as Base64 of its UTF-8 bytes, the same way WriteIni writes the
        ' correct one.
        Assert.Equal(Convert.ToBase64String(Text.Encoding.UTF8.GetBytes("not-the-secret")), New IniFile(IniFileName).GetString("simPROConnection", "OAuthSecret", ""))
    End Sub

    <Fact>
    Public Sub TheLoginTestLinkFollowsTheServerAsItIsTyped()
        ' Uses the default Form1 without running Load. The link label follows the server box
        ' through its change handling alone.
        Dim Form = syreDex.My.MyProject.Forms.Form1
        Form.simPROServerTextBox.Text = "acme.simprosuite.example"
        Assert.Equal("https://acme.simprosuite.example/", Form.simPROLoginTestLinkLabel.Text)
        Form.simPROServerTextBox.Text = "http://127.0.0.1:18080"
        Assert.Equal("http://127.0.0.1:18080/", Form.simPROLoginTestLinkLabel.Text)
    End Sub

    <Fact>
    Public Sub ARequestWithAWrongSignatureIsRefused()
        FreshStandIns()
        StartProgram()
        Dim Response As String = ""
        ' simPROOAuthSecret is module state used to sign each request. With the wrong value the
        ' call returns False, and Response still carries the server's error text.
        simPROOAuthSecret = "not-the-secret"
        Assert.False(simPRO_JSON_Query("{""id"":0,""method"":""VersionRetrieve"",""params"":[]}", Response))
        Assert.Contains("OAuth signature", Response)
        ' Puts the right secret back. Without this, later calls in the same process would keep
        ' signing with the wrong one.
        simPROOAuthSecret = simPROSecret
        Assert.True(simPRO_JSON_Query("{""id"":0,""method"":""VersionRetrieve"",""params"":[]}", Response))
    End Sub

    <Fact>
    Public Sub LoadsCompaniesIntoSetupAndShowsEachOnesEXOSettings()
        FreshStandIns()
        Dim Form = StartProgram("[simPROConnection]" & vbLf & "DebugMode=True" & vbLf)
        Handle(Form, "GetCompanyCountButton_Click")
        Assert.Equal("2", Form.CompanyCountLabel.Text)

        ' Loading the setup list selects the first company and fills the EXO fields from
        ' [EXOConnection-1].
        Handle(Form, "LoadsimPROCompaniesSetupButton_Click")
        Assert.Equal({"ID 1 - Stand-in Plumbing", "ID 2 - Stand-in Electrical"}, Form.CompanySetupComboBox.Items.Cast(Of String)().ToArray())
        Assert.Equal("1", Form.CompanyIDSetupLabel.Text)
        Assert.Equal(EXOServer, Form.SQLServerTextBox.Text)
        Assert.True(Form.SQLTestConnectionButton.Enabled)
        ' Changing the selection reloads the fields from [EXOConnection-2], whose EXOBranchNo is
        ' 1.
        Form.CompanySetupComboBox.SelectedIndex = 1
        Assert.Equal("2", Form.CompanyIDSetupLabel.Text)
        Assert.Equal("1", Form.EXOBranchNoTextBox.Text)

        ' A branch number that is not a whole number saves nothing.
        Form.SQLServerTextBox.Text = "elsewhere"
        Form.EXOBranchNoTextBox.Text = "one"
        Assert.Equal({"The EXO Branch No must be a whole number."}, AnsweringMessageBoxes("OK", Sub() Handle(Form, "SaveSetupButton_Click")))
        Assert.Equal(EXOServer, New IniFile(IniFileName).GetString("EXOConnection-2", "EXOSQLServer", ""))
    End Sub
End Class

Public Class SimproLoadTests
    <Fact>
    Public Sub LoadListsWhatIsNotYetExportedForEachEnabledType()
        FreshStandIns()
        Dim Form = StartProgram()
        Handle(Form, "LoadButton_Click")
        ' The record counts add up to 19 (3 + 2 + 7 + 2 + 5), but there are 20 rows, because
        ' payment 7002 gives two rows, as the next checks show.
        Assert.Equal({"3", "2", "7", "2", "5"}, {Form.ClientCountLabel.Text, Form.SupplierCountLabel.Text, Form.DrInvCountLabel.Text, Form.DrPayCountLabel.Text, Form.SuppInvCountLabel.Text})
        Dim Rows = ReviewRows()
        Assert.Equal(20, Rows.Count)
        Assert.Contains("Client|101", Rows)
        ' Client 103 exists, since a search later finds it, but Load does not list it.
        Assert.DoesNotContain("Client|103", Rows)
        Assert.Contains("Supplier|201", Rows)
        ' Supplier records are listed as either Supplier or Contractor. Credits and contractor
        ' invoices get record types of their own.
        Assert.Contains("Contractor|202", Rows)
        Assert.Contains("Client Credit|5002", Rows)
        Assert.Equal(2, Rows.LongCount(Function(R) R = "Client Payment|7002"))
        Assert.Contains("Supplier Credit|8002", Rows)
        Assert.Contains("Contractor Invoice|8003", Rows)

        ' A record that can't be read, or a type that was never loaded, goes to the Exception Log;
        ' the other records still load.
        simPROCustomers = Nothing
        ' Three single records are broken and the customer list is removed. That makes four
        ' exceptions, and each one is logged instead of stopping the load.
        simPROCustomerInvoices.Result(0).Departments = Nothing
        simPROCustomerPayments.Result(0).Invoices(0).Amount = "n/a"
        simPROSupplierInvoices.Result(0).Departments = Nothing
        ' Only four of the loaders run after clearing, so suppliers are not reloaded: 20 rows less
        ' 3 clients, 2 suppliers and one row for each broken record leaves 12.
        Clear_simPRO_Table()
        LoadToReviewList_Clients()
        LoadToReviewList_ClientInvoices()
        LoadToReviewList_ClientPayments()
        LoadToReviewList_SupplierInvoices()
        Assert.Equal(12, ReviewRows().Count)
        Assert.Equal(4, Form.ExceptionCounter)
        Assert.Contains("Client Invoice 5001 could not be loaded for review.", Form.ExceptionLogTextBox.Text)

        ' With an export type switched off on the Setup page, Load leaves it out.
        Form.ClientsCheckBox.Checked = False
        ' With clients and the supplier invoice group switched off and saved, Load gives 20 less 3
        ' clients and 5 supplier-side rows, which is 12.
        Form.CrInvoicesCheckBox.Checked = False
        Handle(Form, "SaveSetupButton_Click")
        Handle(Form, "LoadButton_Click")
        Assert.Equal(12, ReviewRows().Count)
        Assert.DoesNotContain(ReviewRows(), Function(R) R.StartsWith("Client|") Or R.StartsWith("Supplier Invoice|"))
    End Sub

    <Fact>
    Public Sub ViewDataFiltersByTypeAndTicksOnlyWhatIsShown()
        FreshStandIns()
        Dim Form = StartProgram()
        Handle(Form, "LoadButton_Click")
        ' Each radio button filters simPRODataView by record type. Client payments show 3 rows
        ' because 7002 appears twice.
        Form.ClientsRadioButton.Checked = True
        Assert.Equal(3, simPRODataView.Count)
        ' Contractor invoices, which are counted with supplier invoices, can still be viewed on
        ' their own.
        Form.ContractorInvoicesRadioButton.Checked = True
        Assert.Equal({"Contractor Invoice|8003"}, ReviewRows())
        Form.ClientPaymentsRadioButton.Checked = True
        Assert.Equal(3, simPRODataView.Count)

        ' Untick All only changes the rows the current filter shows, so the payments are cleared
        ' while client 101 stays ticked.
        Handle(Form, "UntickAllButton_Click")
        Assert.False(GetExportValue("Client Payment", "7001"))
        Assert.True(GetExportValue("Client", "101"))
        Form.AllRadioButton.Checked = True
        Assert.Equal(20, simPRODataView.Count)
        ' With the All filter every row is visible, so Tick All reaches payment 7001 again.
        Handle(Form, "TickAllButton_Click")
        Assert.True(GetExportValue("Client Payment", "7001"))
    End Sub

    <Fact>
    Public Sub ViewSourceShowsTheLoadedJsonFormattedAndCopiesIt()
        FreshStandIns()
        Dim Form = StartProgram()
        Handle(Form, "LoadButton_Click")
        ' Stands in for a right-click on the Supplier Credit 8002 row. ReviewRows follows the
        ' view's order, so its index is the grid row.
        Form.DataGridViewRightclickedRow = ReviewRows().IndexOf("Supplier Credit|8002")
        Handle(Form, "ToolStripMenuViewSource_Click")
        Dim Dialog = syreDex.My.MyProject.Forms.ViewXMLDialog
        ' The dialog shows the whole supplier-invoice response, formatted, not only the clicked
        ' record. The eight-space line is a field of a record nested two levels deep.
        Assert.Equal(New JsonFormatter(JSON_SupplierInvoices_String).Format(), Dialog.DataSourceTextBox.Text)
        Assert.Contains("        ""AccPayInvoiceNo"": ""CP-CR7"",", Dialog.DataSourceTextBox.Text)
        Handle(Dialog, "ButtonCopyToClipBoard_Click")
        Assert.Equal(Dialog.DataSourceTextBox.Text, Clipboard.GetText())
        Dialog.Close()
    End Sub
End Class

Public Class SimproSearchTests
    ''' <summary>
    ''' Search... as a user runs it: the dialog comes up, a type is picked, text (and dates) typed,
    ''' OK pressed.
    ''' </summary>
    Private Function Search(ByVal Form As syreDex.Form1, ByVal Pick As Func(Of SearchDialog, RadioButton), ByVal Text As String, Optional ByVal FirstDate As Date = Nothing, Optional ByVal LastDate As Date = Nothing) As List(Of String)
        Dim Dialog = NewSearchDialog()
        ' The choices are made from the dialog's Shown event, so they happen while
        ' SearchButton_Click has the dialog open, as a user's would.
        AddHandler Dialog.Shown, Sub()
                                     Pick(Dialog).Checked = True
                                     FillSearchDialog(Dialog, Text, FirstDate, LastDate)
                                     Dialog.OK_Button.PerformClick()
                                 End Sub
        Handle(Form, "SearchButton_Click")
        ' A finished search switches the window to the View Data tab.
        Assert.Same(Form.TabPageViewData, Form.TabControl1.SelectedTab)
        Return ReviewRows()
    End Function

    <Fact>
    Public Sub SearchesEachTypeByTextAndDateRange()
        FreshStandIns()
        Dim Form = StartProgram()
        Assert.Equal({"Client|101"}, Search(Form, Function(D) D.ClientSearchRadioButton, "harbour"))
        ' Each search resets the count labels, so after a supplier search the client count reads
        ' 0.
        Assert.Equal("1", Form.ClientCountLabel.Text)
        Assert.Equal({"Client|103"}, Search(Form, Function(D) D.ClientSearchRadioButton, "tom@oldmill"))
        Assert.Equal({"Contractor|202"}, Search(Form, Function(D) D.SupplierSearchRadioButton, "spark"))
        Assert.Equal("0", Form.ClientCountLabel.Text)
        Assert.Equal({"Client Invoice|5001"}, Search(Form, Function(D) D.ClientInvoicesSearchRadioButton, "PO-778"))
        ' Empty text with a date range lists client invoices and credits issued in that range.
        Assert.Equal({"Client Credit|5002", "Client Invoice|5003", "Client Invoice|5004"},
                     Search(Form, Function(D) D.ClientInvoicesSearchRadioButton, "", #12/4/2026#, #12/5/2026#))
        Assert.Equal({"Client Payment|7001"}, Search(Form, Function(D) D.ClientPaymentsSearchRadioButton, "7001"))
        ' Payment 7002 again gives two rows.
        Assert.Equal({"Client Payment|7002", "Client Payment|7002"}, Search(Form, Function(D) D.ClientPaymentsSearchRadioButton, "Greenfield", #12/1/2026#, #12/31/2026#))
        Assert.Equal({"Supplier Invoice|8004", "Supplier Invoice|8005"}, Search(Form, Function(D) D.SupplierInvoicesSearchRadioButton, "CP-100", #12/6/2026#, #12/31/2026#))
        Assert.Equal("2", Form.SuppInvCountLabel.Text)
    End Sub
End Class

Public Class SimproFlagTests
    <Fact>
    Public Sub AFlaggedRecordIsNoLongerRetrievedForExport()
        FreshStandIns()
        Dim Form = StartProgram()
        ' Each Flag call marks one record in simPRO. A creditor is named by a JSON id and type
        ' pair, and a supplier invoice by its record type.
        Flag_Debtor("101", 1)
        Flag_Creditor("[202,""Contractor""]", 1)
        Flag_DebtorInvoice("5001", 1)
        Flag_DebtorPayment("7001", 1)
        Flag_SupplierInvoice("8002", "Supplier Credit", 1)
        Handle(Form, "LoadButton_Click")
        ' Each count is one less than an unflagged load's 3, 2, 7, 2, 5, because each type had one
        ' record flagged.
        Assert.Equal({"2", "1", "6", "1", "4"}, {Form.ClientCountLabel.Text, Form.SupplierCountLabel.Text, Form.DrInvCountLabel.Text, Form.DrPayCountLabel.Text, Form.SuppInvCountLabel.Text})
        Assert.DoesNotContain("Client|101", ReviewRows())
        Assert.DoesNotContain("Supplier Credit|8002", ReviewRows())
    End Sub

    <Fact>
    Public Sub NoFlagModeLeavessimPROUnflagged()
        FreshStandIns()
        ' NoFlagMode=True in the ini switches the form into its no-flag mode.
        Dim Form = StartProgram("[simPROConnection]" & vbLf & "NoFlagMode=True" & vbLf)
        Assert.True(Form.NoFlagDebugMode)
        Handle(Form, "LoadButton_Click")
        Post_Clients(1, True)
        Post_DebtorInvoices(1)
        Handle(Form, "LoadButton_Click")
        ' After posting client and debtor invoice records, a reload still finds 3 clients and 7
        ' invoices, since nothing was flagged in simPRO.
        Assert.Equal({"3", "7"}, {Form.ClientCountLabel.Text, Form.DrInvCountLabel.Text})
        ' The posted client did reach EXO. count(*) comes back as a Long, so 1L is compared.
        Assert.Equal(1L, EXOValue("select count(*) from DR_ACCS where X_SIMPRO_ID = 'CLI101'"))
    End Sub
End Class
