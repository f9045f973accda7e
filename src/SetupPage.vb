' Loads and saves the program's settings file through the IniFile class, moving values between the
' file, Form1's fields and controls, and this module's shared variables. LoadSetupPage fills the
' shared connection settings and export flags and puts them into the controls.
' Load_EXO_Company_Connection fills the EXO connection fields from a section named after a company
' ID. SaveSetupPage copies the controls back into the fields and the file, writing to the section
' chosen by CompanyIDSetup. Passwords and secrets are stored as Base64 of their UTF-8 text and
' decoded on load.
Imports System.Data.SqlClient
Imports System.Security.Cryptography
Imports System.Text
Imports System.Data.OleDb

Module SetupPage
    ''' <summary>
    ''' Used only by SaveSetupPage to build its section name; if it was never set it stays 0, so the
    ''' section is "EXOConnection-0".
    ''' </summary>
    Public CompanyIDSetup As Integer

    ''' <summary>
    ''' Returns True when the Server setting is non-empty; no connection is attempted here.
    ''' </summary>
    Public Function LoadSetupPage() As Boolean

        Dim IniFile As IniFile
        Dim Connection_OK As Boolean = False

        ' The settings file sits beside the executable: the last four characters (".exe") are cut
        ' off and ".ini" is added, so C:\Tools\syreDex.exe uses C:\Tools\syreDex.ini.
        IniFile = New IniFile(Application.ExecutablePath.Substring(0, Application.ExecutablePath.Length - 4) & ".ini")

        Form1.DebugMode = IniFile.GetBoolean("simPROConnection", "DebugMode", False)

        simPROServer = IniFile.GetString("simPROConnection", "Server", "")
        ' A missing key falls back to the placeholder text, so the key box is never empty after a
        ' fresh install.
        simPROOAuthKey = IniFile.GetString("simPROConnection", "OAuthKey", "YOUR_OAUTH_KEY")
        simPROOAuthSecretBase64 = IniFile.GetString("simPROConnection", "OAuthSecret", "")
        Try
            ' A missing secret reads as "", which decodes to an empty string without error;
            ' malformed Base64 throws a FormatException, which leaves the secret empty and shows
            ' the message.
            simPROOAuthSecret = Encoding.UTF8.GetString(Convert.FromBase64String(simPROOAuthSecretBase64))
        Catch ex As Exception
            simPROOAuthSecret = ""
            ' Decoding Error
            Dim MessageTitle As String
            Dim MessageText As String

            MessageTitle = Form1.ApplicationTitle & "- Error"
            MessageText = "The simPRO OAuth Key is invalid." & vbNewLine & vbNewLine & "Please enter the OAuth Key again., " & vbNewLine
            MessageBox.Show(MessageText, MessageTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        ' These fields are not read from the file here; they hold whatever
        ' Load_EXO_Company_Connection last loaded, so call that first for the boxes to show a
        ' company's values.
        Form1.SQLServerTextBox.Text = Form1.EXOSQLServer
        Form1.SQLDatabaseTextBox.Text = Form1.EXOSQLDatabaseName
        Form1.SQLUsernameTextBox.Text = Form1.EXOSQLUserName
        ' Password boxes are always cleared on load; SaveSetupPage writes a password only when its
        ' box has text, so a blank box keeps the stored one.
        Form1.SQLPasswordTextBox.Text = ""
        Form1.EXOBranchNoTextBox.Text = Form1.EXOBranchNo.ToString

        Form1.simPROServerTextBox.Text = simPROServer
        ' The handler is called directly because setting Text raises TextChanged only when the
        ' value actually changes.
        Form1.simPROServerTextBox_TextChanged(Nothing, Nothing)
        Form1.simPROOAuthKeyTextBox.Text = simPROOAuthKey
        Form1.simPROOAuthSecretTextBox.Text = ""

        ' Set default Filter Settings
        Form1.SQLConnectionPictureBox.Image = Form1.ImageList1.Images(Form1.acsImageBlank)
        ' All three status images start blank; nothing in this module sets them to any other
        ' image.
        Form1.simPROConnectivityPictureBox.Image = Form1.ImageList1.Images(Form1.acsImageBlank)
        Form1.InternetConnectivityPictureBox.Image = Form1.ImageList1.Images(Form1.acsImageBlank)

        ' Each flag follows the same pattern: the file value goes into the Form1 field, then into
        ' the checkbox, and the handler is called because CheckedChanged does not fire when the
        ' value is unchanged.
        Form1.ExportClients = IniFile.GetBoolean("ExportSettings", "ExportClients", False)
        Form1.ClientsCheckBox.Checked = Form1.ExportClients
        Form1.ClientsCheckBox_CheckedChanged(Nothing, Nothing)

        Form1.ExportSuppliers = IniFile.GetBoolean("ExportSettings", "ExportSuppliers", False)
        Form1.SuppliersCheckBox.Checked = Form1.ExportSuppliers
        Form1.SuppliersCheckBox_CheckedChanged(Nothing, Nothing)

        Form1.ExportClientInvoices = IniFile.GetBoolean("ExportSettings", "ExportClientInvoices", False)
        Form1.DrInvoicesCheckBox.Checked = Form1.ExportClientInvoices
        Form1.DrInvoicesCheckBox_CheckedChanged(Nothing, Nothing)

        Form1.ExportClientPayments = IniFile.GetBoolean("ExportSettings", "ExportClientPayments", False)
        Form1.DrPaymentsCheckBox.Checked = Form1.ExportClientPayments
        Form1.DrPaymentsCheckBox_CheckedChanged(Nothing, Nothing)

        Form1.ExportSupplierInvoices = IniFile.GetBoolean("ExportSettings", "ExportSupplierInvoices", False)
        Form1.CrInvoicesCheckBox.Checked = Form1.ExportSupplierInvoices
        Form1.CrInvoicesCheckBox_CheckedChanged(Nothing, Nothing)

        Form1.CurrentPeriodOnly = IniFile.GetBoolean("ExportSettings", "CurrentPeriodOnly", False)
        Form1.CurrentPeriodOnlyCheckBox.Checked = Form1.CurrentPeriodOnly

        Form1.IgnoreHyphens = IniFile.GetBoolean("ExportSettings", "IgnoreHyphens", False)
        Form1.IgnoreHyphensCheckBox.Checked = Form1.IgnoreHyphens

        ' This is the only export flag whose default is True when the key is absent.
        Form1.UseSimPROGLBranch = IniFile.GetBoolean("ExportSettings", "UseSimPROGLBranch", True)
        Form1.GetBranchFromsimPROCheckBox.Checked = Form1.UseSimPROGLBranch

        Form1.UseSimproDeptCodes = IniFile.GetBoolean("ExportSettings", "UseSimproDeptCodes", False)
        Form1.UseSimproDeptCodesCheckBox.Checked = Form1.UseSimproDeptCodes

        Form1.AddCompanyIDtoDept = IniFile.GetBoolean("ExportSettings", "AddCompanyIDtoDept", False)
        Form1.AddCompanyIDtoDeptCheckBox.Checked = Form1.AddCompanyIDtoDept


        ' Len returns 0 for both "" and Nothing, so a missing Server key gives False.
        If Len(simPROServer) > 0 Then

            Connection_OK = True

        End If

        Return Connection_OK

    End Function

    ''' <summary>
    ''' When Save_EXO_Connection is False, only the simPROConnection and ExportSettings sections are
    ''' written and the company section is left as it is.
    ''' </summary>
    Public Sub SaveSetupPage(ByVal Save_EXO_Connection As Boolean)

        Dim IniFile As New IniFile(Application.ExecutablePath.Substring(0, Application.ExecutablePath.Length - 4) & ".ini")

        ' With CompanyIDSetup = 12 the section is "EXOConnection-12", the same one
        ' Load_EXO_Company_Connection(12) reads.
        Dim IniSection As String = "EXOConnection-" & CompanyIDSetup.ToString

        If Save_EXO_Connection = True Then

            ' A branch number that is not a whole number saves nothing and says so.
            Dim BranchNo As Integer
            ' Integer.TryParse accepts " 7 " and "-2" but rejects "7.5" and "". The Return comes
            ' before any write, so the simPRO settings and the filters are not saved either.
            If Not Integer.TryParse(Form1.EXOBranchNoTextBox.Text, BranchNo) Then
                MessageBox.Show("The EXO Branch No must be a whole number.", Form1.ApplicationTitle & "- Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            End If

            ' Save EXO Connection
            IniFile.WriteString(IniSection, "EXOSQLServer", Form1.SQLServerTextBox.Text)
            ' Each value is written to the file and then to the Form1 field, so the fields match
            ' the file without reloading it.
            Form1.EXOSQLServer = Form1.SQLServerTextBox.Text

            IniFile.WriteString(IniSection, "EXOSQLDatabaseName", Form1.SQLDatabaseTextBox.Text)
            Form1.EXOSQLDatabaseName = Form1.SQLDatabaseTextBox.Text

            IniFile.WriteString(IniSection, "EXOSQLUserName", Form1.SQLUsernameTextBox.Text)
            Form1.EXOSQLUserName = Form1.SQLUsernameTextBox.Text

            ' A blank box leaves both the stored password and Form1.EXOSQLPassword unchanged.
            If Form1.SQLPasswordTextBox.TextLength > 0 Then

                ' For example, "abc" is stored as "YWJj"; Load_EXO_Company_Connection reverses
                ' this.
                Form1.EXOSQLPasswordBase64 = Convert.ToBase64String(Encoding.UTF8.GetBytes(Form1.SQLPasswordTextBox.Text))
                IniFile.WriteString(IniSection, "EXOSQLPassword", Form1.EXOSQLPasswordBase64)

                Form1.EXOSQLPassword = Form1.SQLPasswordTextBox.Text
            End If

            IniFile.WriteInteger(IniSection, "EXOBranchNo", BranchNo)
            Form1.EXOBranchNo = BranchNo

        End If

        ' Save simPRO Connection
        IniFile.WriteString("simPROConnection", "Server", Form1.simPROServerTextBox.Text)
        ' simPROServer and the other simPRO variables are module-level and shared with
        ' LoadSetupPage, so they are updated along with the file.
        simPROServer = Form1.simPROServerTextBox.Text

        IniFile.WriteString("simPROConnection", "OAuthKey", Form1.simPROOAuthKeyTextBox.Text)
        simPROOAuthKey = Form1.simPROOAuthKeyTextBox.Text

        ' Same rule as the EXO password: an empty box keeps the stored secret.
        If Form1.simPROOAuthSecretTextBox.TextLength > 0 Then
            simPROOAuthSecretBase64 = Convert.ToBase64String(Encoding.UTF8.GetBytes(Form1.simPROOAuthSecretTextBox.Text))
            IniFile.WriteString("simPROConnection", "OAuthSecret", simPROOAuthSecretBase64)
            simPROOAuthSecret = Form1.simPROOAuthSecretTextBox.Text
        End If

        ' Save Filters
        Form1.ExportClients = Form1.ClientsCheckBox.Checked
        ' The filters are saved whatever the value of Save_EXO_Connection.
        IniFile.WriteBoolean("ExportSettings", "ExportClients", Form1.ExportClients)

        Form1.ExportSuppliers = Form1.SuppliersCheckBox.Checked
        IniFile.WriteBoolean("ExportSettings", "ExportSuppliers", Form1.ExportSuppliers)

        Form1.ExportClientInvoices = Form1.DrInvoicesCheckBox.Checked
        IniFile.WriteBoolean("ExportSettings", "ExportClientInvoices", Form1.ExportClientInvoices)

        Form1.ExportClientPayments = Form1.DrPaymentsCheckBox.Checked
        IniFile.WriteBoolean("ExportSettings", "ExportClientPayments", Form1.ExportClientPayments)

        Form1.ExportSupplierInvoices = Form1.CrInvoicesCheckBox.Checked
        IniFile.WriteBoolean("ExportSettings", "ExportSupplierInvoices", Form1.ExportSupplierInvoices)

        Form1.CurrentPeriodOnly = Form1.CurrentPeriodOnlyCheckBox.Checked
        IniFile.WriteBoolean("ExportSettings", "CurrentPeriodOnly", Form1.CurrentPeriodOnly)

        Form1.IgnoreHyphens = Form1.IgnoreHyphensCheckBox.Checked
        IniFile.WriteBoolean("ExportSettings", "IgnoreHyphens", Form1.IgnoreHyphens)

        Form1.UseSimPROGLBranch = Form1.GetBranchFromsimPROCheckBox.Checked
        IniFile.WriteBoolean("ExportSettings", "UseSimPROGLBranch", Form1.UseSimPROGLBranch)

        Form1.UseSimproDeptCodes = Form1.UseSimproDeptCodesCheckBox.Checked
        IniFile.WriteBoolean("ExportSettings", "UseSimproDeptCodes", Form1.UseSimproDeptCodes)

        Form1.AddCompanyIDtoDept = Form1.AddCompanyIDtoDeptCheckBox.Checked
        IniFile.WriteBoolean("ExportSettings", "AddCompanyIDtoDept", Form1.AddCompanyIDtoDept)

    End Sub

    ''' <summary>
    ''' Fills only Form1's fields, not the controls. Returns True when the database name is
    ''' non-empty, even if the password fails to decode.
    ''' </summary>
    Public Function Load_EXO_Company_Connection(ByVal ID As Integer) As Boolean

        Dim IniFile As IniFile
        Dim EXOConnection_OK As Boolean = False

        IniFile = New IniFile(Application.ExecutablePath.Substring(0, Application.ExecutablePath.Length - 4) & ".ini")

        Dim IniSection As String = "EXOConnection-" & ID.ToString

        Form1.EXOSQLServer = IniFile.GetString(IniSection, "EXOSQLServer", "")
        Form1.EXOSQLDatabaseName = IniFile.GetString(IniSection, "EXOSQLDatabaseName", "")
        Form1.EXOSQLUserName = IniFile.GetString(IniSection, "EXOSQLUserName", "")
        Form1.EXOSQLPasswordBase64 = IniFile.GetString(IniSection, "EXOSQLPassword", "")

        ' Only the database name decides the result; an empty server or user name still counts as
        ' OK.
        If Len(Form1.EXOSQLDatabaseName) > 0 Then

            EXOConnection_OK = True

        End If

        Try
            ' A missing password key reads as "" and decodes to an empty password with no message.
            Form1.EXOSQLPassword = Encoding.UTF8.GetString(Convert.FromBase64String(Form1.EXOSQLPasswordBase64))
        Catch ex As Exception
            Form1.EXOSQLPassword = ""
            ' Decoding Error
            Dim MessageTitle As String
            Dim MessageText As String

            MessageTitle = Form1.ApplicationTitle & "- Error"
            MessageText = "The EXO SQL Server Password is invalid." & vbNewLine & vbNewLine & "Please enter the password again., " & vbNewLine
            MessageBox.Show(MessageText, MessageTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        ' 0 is passed as the fallback value for the branch number.
        Form1.EXOBranchNo = IniFile.GetInteger(IniSection, "EXOBranchNo", 0)

        Return EXOConnection_OK

    End Function

End Module
