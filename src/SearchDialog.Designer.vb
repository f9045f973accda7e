<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SearchDialog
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.ClientSearchRadioButton = New System.Windows.Forms.RadioButton()
        Me.SearchTypeGroupBox = New System.Windows.Forms.GroupBox()
        Me.SupplierInvoicesSearchRadioButton = New System.Windows.Forms.RadioButton()
        Me.ClientPaymentsSearchRadioButton = New System.Windows.Forms.RadioButton()
        Me.ClientInvoicesSearchRadioButton = New System.Windows.Forms.RadioButton()
        Me.SupplierSearchRadioButton = New System.Windows.Forms.RadioButton()
        Me.EntityLabel = New System.Windows.Forms.Label()
        Me.EntityTextBox = New System.Windows.Forms.TextBox()
        Me.FirstDateIssuedLabel = New System.Windows.Forms.Label()
        Me.LastDateIssuedLabel = New System.Windows.Forms.Label()
        Me.FirstDateIssuedDateTimePicker = New System.Windows.Forms.DateTimePicker()
        Me.LastDateIssuedDateTimePicker = New System.Windows.Forms.DateTimePicker()
        Me.DateRangeCheckBox = New System.Windows.Forms.CheckBox()
        Me.TestButton = New System.Windows.Forms.Button()
        Me.TestSearchStringTextBox = New System.Windows.Forms.TextBox()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SearchTypeGroupBox.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(369, 350)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(4)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(195, 41)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(4, 4)
        Me.OK_Button.Margin = New System.Windows.Forms.Padding(4)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(89, 33)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "Search"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(101, 6)
        Me.Cancel_Button.Margin = New System.Windows.Forms.Padding(4)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(89, 28)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Cancel"
        '
        'ClientSearchRadioButton
        '
        Me.ClientSearchRadioButton.AutoSize = True
        Me.ClientSearchRadioButton.Location = New System.Drawing.Point(28, 23)
        Me.ClientSearchRadioButton.Margin = New System.Windows.Forms.Padding(4)
        Me.ClientSearchRadioButton.Name = "ClientSearchRadioButton"
        Me.ClientSearchRadioButton.Size = New System.Drawing.Size(64, 21)
        Me.ClientSearchRadioButton.TabIndex = 3
        Me.ClientSearchRadioButton.TabStop = True
        Me.ClientSearchRadioButton.Text = "Client"
        Me.ClientSearchRadioButton.UseVisualStyleBackColor = True
        '
        'SearchTypeGroupBox
        '
        Me.SearchTypeGroupBox.Controls.Add(Me.SupplierInvoicesSearchRadioButton)
        Me.SearchTypeGroupBox.Controls.Add(Me.ClientPaymentsSearchRadioButton)
        Me.SearchTypeGroupBox.Controls.Add(Me.ClientInvoicesSearchRadioButton)
        Me.SearchTypeGroupBox.Controls.Add(Me.SupplierSearchRadioButton)
        Me.SearchTypeGroupBox.Controls.Add(Me.ClientSearchRadioButton)
        Me.SearchTypeGroupBox.Location = New System.Drawing.Point(16, 15)
        Me.SearchTypeGroupBox.Margin = New System.Windows.Forms.Padding(4)
        Me.SearchTypeGroupBox.Name = "SearchTypeGroupBox"
        Me.SearchTypeGroupBox.Padding = New System.Windows.Forms.Padding(4)
        Me.SearchTypeGroupBox.Size = New System.Drawing.Size(548, 112)
        Me.SearchTypeGroupBox.TabIndex = 4
        Me.SearchTypeGroupBox.TabStop = False
        Me.SearchTypeGroupBox.Text = "Search Type"
        '
        'SupplierInvoicesSearchRadioButton
        '
        Me.SupplierInvoicesSearchRadioButton.AutoSize = True
        Me.SupplierInvoicesSearchRadioButton.Location = New System.Drawing.Point(187, 52)
        Me.SupplierInvoicesSearchRadioButton.Margin = New System.Windows.Forms.Padding(4)
        Me.SupplierInvoicesSearchRadioButton.Name = "SupplierInvoicesSearchRadioButton"
        Me.SupplierInvoicesSearchRadioButton.Size = New System.Drawing.Size(136, 21)
        Me.SupplierInvoicesSearchRadioButton.TabIndex = 8
        Me.SupplierInvoicesSearchRadioButton.TabStop = True
        Me.SupplierInvoicesSearchRadioButton.Text = "Supplier Invoices"
        Me.SupplierInvoicesSearchRadioButton.UseVisualStyleBackColor = True
        '
        'ClientPaymentsSearchRadioButton
        '
        Me.ClientPaymentsSearchRadioButton.AutoSize = True
        Me.ClientPaymentsSearchRadioButton.Location = New System.Drawing.Point(28, 80)
        Me.ClientPaymentsSearchRadioButton.Margin = New System.Windows.Forms.Padding(4)
        Me.ClientPaymentsSearchRadioButton.Name = "ClientPaymentsSearchRadioButton"
        Me.ClientPaymentsSearchRadioButton.Size = New System.Drawing.Size(130, 21)
        Me.ClientPaymentsSearchRadioButton.TabIndex = 7
        Me.ClientPaymentsSearchRadioButton.TabStop = True
        Me.ClientPaymentsSearchRadioButton.Text = "Client Payments"
        Me.ClientPaymentsSearchRadioButton.UseVisualStyleBackColor = True
        '
        'ClientInvoicesSearchRadioButton
        '
        Me.ClientInvoicesSearchRadioButton.AutoSize = True
        Me.ClientInvoicesSearchRadioButton.Location = New System.Drawing.Point(28, 52)
        Me.ClientInvoicesSearchRadioButton.Margin = New System.Windows.Forms.Padding(4)
        Me.ClientInvoicesSearchRadioButton.Name = "ClientInvoicesSearchRadioButton"
        Me.ClientInvoicesSearchRadioButton.Size = New System.Drawing.Size(119, 21)
        Me.ClientInvoicesSearchRadioButton.TabIndex = 6
        Me.ClientInvoicesSearchRadioButton.TabStop = True
        Me.ClientInvoicesSearchRadioButton.Text = "Client Invoices"
        Me.ClientInvoicesSearchRadioButton.UseVisualStyleBackColor = True
        '
        'SupplierSearchRadioButton
        '
        Me.SupplierSearchRadioButton.AutoSize = True
        Me.SupplierSearchRadioButton.Location = New System.Drawing.Point(187, 23)
        Me.SupplierSearchRadioButton.Margin = New System.Windows.Forms.Padding(4)
        Me.SupplierSearchRadioButton.Name = "SupplierSearchRadioButton"
        Me.SupplierSearchRadioButton.Size = New System.Drawing.Size(81, 21)
        Me.SupplierSearchRadioButton.TabIndex = 4
        Me.SupplierSearchRadioButton.TabStop = True
        Me.SupplierSearchRadioButton.Text = "Supplier"
        Me.SupplierSearchRadioButton.UseVisualStyleBackColor = True
        '
        'EntityLabel
        '
        Me.EntityLabel.AutoSize = True
        Me.EntityLabel.Location = New System.Drawing.Point(16, 143)
        Me.EntityLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.EntityLabel.Name = "EntityLabel"
        Me.EntityLabel.Size = New System.Drawing.Size(78, 17)
        Me.EntityLabel.TabIndex = 5
        Me.EntityLabel.Text = "EntityLabel"
        '
        'EntityTextBox
        '
        Me.EntityTextBox.Location = New System.Drawing.Point(261, 139)
        Me.EntityTextBox.Margin = New System.Windows.Forms.Padding(4)
        Me.EntityTextBox.Name = "EntityTextBox"
        Me.EntityTextBox.Size = New System.Drawing.Size(301, 22)
        Me.EntityTextBox.TabIndex = 6
        '
        'FirstDateIssuedLabel
        '
        Me.FirstDateIssuedLabel.AutoSize = True
        Me.FirstDateIssuedLabel.Location = New System.Drawing.Point(139, 225)
        Me.FirstDateIssuedLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.FirstDateIssuedLabel.Name = "FirstDateIssuedLabel"
        Me.FirstDateIssuedLabel.Size = New System.Drawing.Size(114, 17)
        Me.FirstDateIssuedLabel.TabIndex = 9
        Me.FirstDateIssuedLabel.Text = "First Date Issued"
        '
        'LastDateIssuedLabel
        '
        Me.LastDateIssuedLabel.AutoSize = True
        Me.LastDateIssuedLabel.Location = New System.Drawing.Point(139, 252)
        Me.LastDateIssuedLabel.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LastDateIssuedLabel.Name = "LastDateIssuedLabel"
        Me.LastDateIssuedLabel.Size = New System.Drawing.Size(114, 17)
        Me.LastDateIssuedLabel.TabIndex = 10
        Me.LastDateIssuedLabel.Text = "Last Date Issued"
        '
        'FirstDateIssuedDateTimePicker
        '
        Me.FirstDateIssuedDateTimePicker.Location = New System.Drawing.Point(261, 218)
        Me.FirstDateIssuedDateTimePicker.Margin = New System.Windows.Forms.Padding(4)
        Me.FirstDateIssuedDateTimePicker.MaxDate = New Date(2999, 12, 31, 0, 0, 0, 0)
        Me.FirstDateIssuedDateTimePicker.MinDate = New Date(2000, 1, 1, 0, 0, 0, 0)
        Me.FirstDateIssuedDateTimePicker.Name = "FirstDateIssuedDateTimePicker"
        Me.FirstDateIssuedDateTimePicker.Size = New System.Drawing.Size(297, 22)
        Me.FirstDateIssuedDateTimePicker.TabIndex = 11
        '
        'LastDateIssuedDateTimePicker
        '
        Me.LastDateIssuedDateTimePicker.Location = New System.Drawing.Point(261, 250)
        Me.LastDateIssuedDateTimePicker.Margin = New System.Windows.Forms.Padding(4)
        Me.LastDateIssuedDateTimePicker.MaxDate = New Date(2999, 12, 31, 0, 0, 0, 0)
        Me.LastDateIssuedDateTimePicker.MinDate = New Date(2000, 1, 1, 0, 0, 0, 0)
        Me.LastDateIssuedDateTimePicker.Name = "LastDateIssuedDateTimePicker"
        Me.LastDateIssuedDateTimePicker.Size = New System.Drawing.Size(297, 22)
        Me.LastDateIssuedDateTimePicker.TabIndex = 12
        '
        'DateRangeCheckBox
        '
        Me.DateRangeCheckBox.AutoSize = True
        Me.DateRangeCheckBox.Location = New System.Drawing.Point(20, 201)
        Me.DateRangeCheckBox.Margin = New System.Windows.Forms.Padding(4)
        Me.DateRangeCheckBox.Name = "DateRangeCheckBox"
        Me.DateRangeCheckBox.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.DateRangeCheckBox.Size = New System.Drawing.Size(135, 21)
        Me.DateRangeCheckBox.TabIndex = 13
        Me.DateRangeCheckBox.Text = "Use Date Range"
        Me.DateRangeCheckBox.UseVisualStyleBackColor = True
        '
        'TestButton
        '
        Me.TestButton.Location = New System.Drawing.Point(16, 252)
        Me.TestButton.Margin = New System.Windows.Forms.Padding(4)
        Me.TestButton.Name = "TestButton"
        Me.TestButton.Size = New System.Drawing.Size(100, 28)
        Me.TestButton.TabIndex = 14
        Me.TestButton.Text = "Test"
        Me.TestButton.UseVisualStyleBackColor = True
        '
        'TestSearchStringTextBox
        '
        Me.TestSearchStringTextBox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TestSearchStringTextBox.Location = New System.Drawing.Point(16, 288)
        Me.TestSearchStringTextBox.Margin = New System.Windows.Forms.Padding(4)
        Me.TestSearchStringTextBox.Multiline = True
        Me.TestSearchStringTextBox.Name = "TestSearchStringTextBox"
        Me.TestSearchStringTextBox.ReadOnly = True
        Me.TestSearchStringTextBox.Size = New System.Drawing.Size(327, 101)
        Me.TestSearchStringTextBox.TabIndex = 15
        '
        'SearchDialog
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(580, 396)
        Me.Controls.Add(Me.TestSearchStringTextBox)
        Me.Controls.Add(Me.TestButton)
        Me.Controls.Add(Me.DateRangeCheckBox)
        Me.Controls.Add(Me.LastDateIssuedDateTimePicker)
        Me.Controls.Add(Me.FirstDateIssuedDateTimePicker)
        Me.Controls.Add(Me.LastDateIssuedLabel)
        Me.Controls.Add(Me.FirstDateIssuedLabel)
        Me.Controls.Add(Me.EntityTextBox)
        Me.Controls.Add(Me.EntityLabel)
        Me.Controls.Add(Me.SearchTypeGroupBox)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SearchDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Search simPRO Data"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.SearchTypeGroupBox.ResumeLayout(False)
        Me.SearchTypeGroupBox.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents ClientSearchRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents SearchTypeGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents SupplierSearchRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents EntityLabel As System.Windows.Forms.Label
    Friend WithEvents EntityTextBox As System.Windows.Forms.TextBox
    Friend WithEvents FirstDateIssuedLabel As System.Windows.Forms.Label
    Friend WithEvents LastDateIssuedLabel As System.Windows.Forms.Label
    Friend WithEvents FirstDateIssuedDateTimePicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents LastDateIssuedDateTimePicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateRangeCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents SupplierInvoicesSearchRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents ClientPaymentsSearchRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents ClientInvoicesSearchRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents TestButton As System.Windows.Forms.Button
    Friend WithEvents TestSearchStringTextBox As System.Windows.Forms.TextBox
End Class
