''' <summary>
''' Lets the user choose which kind of record to search and builds a search string that the OK
''' button passes back through Form1.SearchDialogString. On load, each radio button is enabled from
''' the matching Form1 checkbox, and the button for Mode is checked. Each radio button's
''' CheckedChanged handler then rewrites Mode, the entity label and the date-range controls.
''' CreateSearchString reads Mode, the entity text and the optional dates, so whichever handler ran
''' last decides the string's format.
''' </summary>
Public Class SearchDialog

    ''' <summary>
    ''' The values skip 3, so Supplier is 2 and ClientInvoice to SupplierInvoice are 4 to 6; an
    ''' unset Mode is 0, which matches no member and falls to the Case Else branches in
    ''' SearchDialog_Load and CreateSearchString.
    ''' </summary>
    Public Enum SearchMode
        Client = 1
        Supplier
        ClientInvoice = 4
        ClientPayment
        SupplierInvoice
    End Enum

    ''' <summary>
    ''' Being public, it can be set before the dialog loads to preselect a radio button; any radio
    ''' button that becomes checked overwrites it.
    ''' </summary>
    Public Mode As SearchMode
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' The string is stored before DialogResult is set, so it is in place when the dialog
        ' closes; Cancel leaves Form1's value untouched.
        Form1.SearchDialogString = CreateSearchString()
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub SearchDialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Only let the user pick from the tables that are downloadable
        ClientSearchRadioButton.Enabled = Form1.ClientsCheckBox.Checked
        SupplierSearchRadioButton.Enabled = Form1.SuppliersCheckBox.Checked
        ClientInvoicesSearchRadioButton.Enabled = Form1.DrInvoicesCheckBox.Checked
        ClientPaymentsSearchRadioButton.Enabled = Form1.DrPaymentsCheckBox.Checked
        SupplierInvoicesSearchRadioButton.Enabled = Form1.CrInvoicesCheckBox.Checked

        ' Setting Checked to True raises that button's CheckedChanged handler, which sets Mode,
        ' the label and the date controls, so this Select only picks the button.
        Select Case Mode

            Case SearchMode.Client
                ClientSearchRadioButton.Checked = True

            Case SearchMode.Supplier
                SupplierSearchRadioButton.Checked = True

            Case SearchMode.ClientInvoice
                ClientInvoicesSearchRadioButton.Checked = True

            Case SearchMode.ClientPayment
                ClientPaymentsSearchRadioButton.Checked = True

            Case SearchMode.SupplierInvoice
                SupplierInvoicesSearchRadioButton.Checked = True

            ' Each True assignment runs that button's handler and overwrites Mode, so the last one
            ' wins: the first of client, supplier, client invoices, client payments, supplier
            ' invoices whose Form1 box is ticked. With none ticked, Mode stays 0.
            Case Else
                SupplierInvoicesSearchRadioButton.Checked = Form1.CrInvoicesCheckBox.Checked
                ClientPaymentsSearchRadioButton.Checked = Form1.DrPaymentsCheckBox.Checked
                ClientInvoicesSearchRadioButton.Checked = Form1.DrInvoicesCheckBox.Checked
                SupplierSearchRadioButton.Checked = Form1.SuppliersCheckBox.Checked
                ClientSearchRadioButton.Checked = Form1.ClientsCheckBox.Checked
        End Select

        ' Called directly so the pickers and labels match the checkbox even when no radio handler
        ' ran above.
        DateRangeCheckBox_CheckedChanged(Nothing, Nothing)

        TestButton.Visible = Form1.DebugMode
        TestSearchStringTextBox.Visible = Form1.DebugMode
    End Sub

    ''' <summary>
    ''' Only toggles Enabled; the radio handlers set visibility. Sender and e are unused, which is
    ''' why other methods pass Nothing.
    ''' </summary>
    Private Sub DateRangeCheckBox_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateRangeCheckBox.CheckedChanged

        FirstDateIssuedDateTimePicker.Enabled = DateRangeCheckBox.Checked
        FirstDateIssuedLabel.Enabled = DateRangeCheckBox.Checked

        LastDateIssuedDateTimePicker.Enabled = DateRangeCheckBox.Checked
        LastDateIssuedLabel.Enabled = DateRangeCheckBox.Checked

    End Sub

    ''' <summary>
    ''' CheckedChanged fires on unchecking as well as checking, so the If limits the work to the
    ''' newly checked button. Clearing the checkbox and then calling its handler disables the
    ''' pickers even when it was already False and raised no event; all date controls are then
    ''' hidden.
    ''' </summary>
    Private Sub ClientSearchRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClientSearchRadioButton.CheckedChanged
        If ClientSearchRadioButton.Checked Then
            Mode = SearchMode.Client
            EntityLabel.Text = "Client Name (partial)"
            DateRangeCheckBox.Checked = False
            DateRangeCheckBox_CheckedChanged(Nothing, Nothing)
            DateRangeCheckBox.Visible = False
            FirstDateIssuedDateTimePicker.Visible = False
            LastDateIssuedDateTimePicker.Visible = False
            FirstDateIssuedLabel.Visible = False
            LastDateIssuedLabel.Visible = False
        End If
    End Sub


    ''' <summary>
    ''' Same pattern as the client handler, but the date controls are shown, still unchecked and
    ''' disabled, so a date range is opt-in.
    ''' </summary>
    Private Sub ClientInvoicesSearchRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClientInvoicesSearchRadioButton.CheckedChanged
        If ClientInvoicesSearchRadioButton.Checked Then
            Mode = SearchMode.ClientInvoice
            EntityLabel.Text = "Client Invoice Details (partial)"
            DateRangeCheckBox.Checked = False
            DateRangeCheckBox_CheckedChanged(Nothing, Nothing)
            DateRangeCheckBox.Visible = True
            FirstDateIssuedDateTimePicker.Visible = True
            LastDateIssuedDateTimePicker.Visible = True
            FirstDateIssuedLabel.Visible = True
            LastDateIssuedLabel.Visible = True
        End If
    End Sub


    ''' <summary>
    ''' Shows the date controls, like the client invoice handler.
    ''' </summary>
    Private Sub ClientPaymentsSearchRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClientPaymentsSearchRadioButton.CheckedChanged
        If ClientPaymentsSearchRadioButton.Checked Then
            Mode = SearchMode.ClientPayment
            EntityLabel.Text = "Client Payment Details (partial)"
            DateRangeCheckBox.Checked = False
            DateRangeCheckBox_CheckedChanged(Nothing, Nothing)
            DateRangeCheckBox.Visible = True
            FirstDateIssuedDateTimePicker.Visible = True
            LastDateIssuedDateTimePicker.Visible = True
            FirstDateIssuedLabel.Visible = True
            LastDateIssuedLabel.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Hides the date controls, like the client handler.
    ''' </summary>
    Private Sub SupplierSearchRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SupplierSearchRadioButton.CheckedChanged
        If SupplierSearchRadioButton.Checked Then
            Mode = SearchMode.Supplier
            EntityLabel.Text = "Supplier Name (partial)"
            DateRangeCheckBox.Checked = False
            DateRangeCheckBox_CheckedChanged(Nothing, Nothing)
            DateRangeCheckBox.Visible = False
            FirstDateIssuedDateTimePicker.Visible = False
            LastDateIssuedDateTimePicker.Visible = False
            FirstDateIssuedLabel.Visible = False
            LastDateIssuedLabel.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Shows the date controls, like the client invoice handler.
    ''' </summary>
    Private Sub SupplierInvoicesSearchRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SupplierInvoicesSearchRadioButton.CheckedChanged
        If SupplierInvoicesSearchRadioButton.Checked Then
            Mode = SearchMode.SupplierInvoice
            EntityLabel.Text = "Supplier Invoice Details (partial)"
            DateRangeCheckBox.Checked = False
            DateRangeCheckBox_CheckedChanged(Nothing, Nothing)
            DateRangeCheckBox.Visible = True
            FirstDateIssuedDateTimePicker.Visible = True
            LastDateIssuedDateTimePicker.Visible = True
            FirstDateIssuedLabel.Visible = True
            LastDateIssuedLabel.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Also overwrites Form1.SearchDialogString and may swap the pickers, so cancelling afterwards
    ''' still leaves that value set.
    ''' </summary>
    Private Sub TestButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TestButton.Click
        Form1.SearchDialogString = CreateSearchString()
        TestSearchStringTextBox.Text = Form1.SearchDialogString
    End Sub

    ''' <summary>
    ''' With no As clause, this returns an Object holding a String. Modes 0 and 3 give "".
    ''' </summary>
    Private Function CreateSearchString()

        Dim LStrSearchString As String = ""

        Dim lstr_daterange As String = ""

        If DateRangeCheckBox.Checked Then
            ' Reversed dates are swapped and written back to the pickers, so the user sees the
            ' corrected order.
            If FirstDateIssuedDateTimePicker.Value > LastDateIssuedDateTimePicker.Value Then
                Dim temp As Date = LastDateIssuedDateTimePicker.Value
                LastDateIssuedDateTimePicker.Value = FirstDateIssuedDateTimePicker.Value
                FirstDateIssuedDateTimePicker.Value = temp
            End If
            ' Dates use yyyy-MM-dd, dropping the time of day. The fragment opens by closing a
            ' quote and leaves the last date unclosed: text acme with dates F and L gives
            ' %acme%","F","L. It forms three quoted, comma-separated values only once the whole
            ' string is wrapped in one more pair of quotes.
            lstr_daterange = """," & """" & FirstDateIssuedDateTimePicker.Value.ToString("yyyy-MM-dd") & """," & """" & LastDateIssuedDateTimePicker.Value.ToString("yyyy-MM-dd")
        End If

        Select Case Mode

            Case SearchMode.Client

                ' Client and supplier searches use only the text; an empty box gives %%.
                LStrSearchString = "%" & EntityTextBox.Text & "%"

            Case SearchMode.Supplier

                LStrSearchString = "%" & EntityTextBox.Text & "%"

            Case SearchMode.ClientInvoice

                ' The date fragment is appended only for the invoice and payment modes, and it is
                ' empty unless the range box was ticked.
                LStrSearchString = "%" & EntityTextBox.Text & "%" & lstr_daterange

            Case SearchMode.ClientPayment

                LStrSearchString = "%" & EntityTextBox.Text & "%" & lstr_daterange

            Case SearchMode.SupplierInvoice

                LStrSearchString = "%" & EntityTextBox.Text & "%" & lstr_daterange

            Case Else

                LStrSearchString = ""

        End Select

        Return LStrSearchString

    End Function


End Class
