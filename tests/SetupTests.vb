Imports syreDex

''' <summary>
''' Each test restarts the simPRO and EXO services with FreshStandIns and writes the ini before
''' Form1_Load runs, because the form reads its settings while loading.
''' </summary>
Public Class StartupTests
    ''' <summary>
    ''' An EXO section for company 0 in the same key layout WriteIni uses for companies 1 and 2, so
    ''' the auto-run and the no-simPRO tests still have EXO settings to read.
    ''' </summary>
    Private Const CompanyZeroEXO As String = "[EXOConnection-0]" & vbLf & "EXOSQLServer=" & EXOServer & vbLf & "EXOSQLDatabaseName=EXO" & vbLf &
                                             "EXOSQLUserName=exo" & vbLf & "EXOSQLPassword=ZXhv" & vbLf

    <Fact>
    Public Sub StartsWithTheCompanyListAndEXOVersions()
        FreshStandIns()
        Dim Form = StartProgram()
        ' The items are compared as an array, so both the "ID n - name" text and the order of the
        ' companies must match.
        Assert.Equal({"ID 1 - Stand-in Plumbing", "ID 2 - Stand-in Electrical"}, Form.CompanyComboBox.Items.Cast(Of String)().ToArray())
        Assert.True(Form.CompanyComboBox.Enabled)
        Assert.Equal("Stand-in Plumbing Pty Ltd", Form.MYOBEXOCompanyNameLabel.Text)
        ' Load fills both version labels. The expected values are those of the data FreshStandIns
        ' installs, including the Database Additions script it runs.
        Assert.Equal("8100", Form.EXODBVerLabel.Text)
        Assert.Equal("2023", Form.simPROIfDBVerLabel.Text)
        Assert.True(Form.LoadButton.Enabled And Form.PostToEXOButton.Enabled)
        ' Without DebugMode in the ini, the debug and data-initialisation tabs are removed from
        ' TabPages rather than hidden, so Contains is the check.
        Assert.False(Form.TabControl1.TabPages.Contains(Form.TabPageDebug))
        Assert.False(Form.TabControl1.TabPages.Contains(Form.TabPageDataInitialisation))
        Assert.False(Form.NoFlagLabel.Visible)
    End Sub

    <Fact>
    Public Sub WithNosimPROAnsweringTheCompanyListIsEmptyAndLoadIsOff()
        FreshStandIns()
        ' The extra lines add a second [simPROConnection] section after the one WriteIni writes,
        ' carrying DebugMode=True. The simPRO address given is one where nothing answers.
        Dim Form = StartProgram(CompanyZeroEXO & "[simPROConnection]" & vbLf & "DebugMode=True" & vbLf, "http://127.0.0.1:9")
        Assert.Equal(0, Form.CompanyComboBox.Items.Count)
        ' Or joins the three flags, so any one enabled button fails the check.
        Assert.False(Form.LoadButton.Enabled Or Form.SearchButton.Enabled Or Form.PostToEXOButton.Enabled)
        ' The debug tab is shown from the ini setting even though the simPRO connection failed.
        Assert.True(Form.TabControl1.TabPages.Contains(Form.TabPageDebug))
    End Sub

    <Fact>
    Public Sub AnAutoRunWithPostToEXOOffLoadsAndCloses()
        ' syreDex.exe 0 auto, with no company to post for: a post would stop at the registration check.
        FreshStandIns()
        ' Only company 0's EXO settings are added, and simPRO cannot be reached, so the auto run
        ' has nothing it could post.
        WriteIni(CompanyZeroEXO, "http://127.0.0.1:9")
        Dim Exe As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "syreDex.exe")
        ' The program looks for its ini beside its own executable (path minus ".exe" plus ".ini").
        ' That is not the test runner's file, hence the copy.
        IO.File.Copy(IniFileName, IO.Path.ChangeExtension(Exe, ".ini"), True)
        ' Runs the program as a separate process under mono with the arguments "0 auto". The path
        ' is quoted so spaces in it survive.
        Using Program = System.Diagnostics.Process.Start(New ProcessStartInfo("mono", """" & Exe & """ 0 auto") With {.UseShellExecute = False})
            Dim Closed As Boolean = Program.WaitForExit(30000)
            ' Kills a run that hangs past 30 s so it does not outlive the test, then fails on
            ' Closed. An exit code of 0 means the program closed itself.
            If Not Closed Then Program.Kill()
            Assert.True(Closed)
            Assert.Equal(0, Program.ExitCode)
        End Using
    End Sub
End Class

Public Class SettingsTests
    <Fact>
    Public Sub IniFileKeepsOtherSectionsAndKeysWhenWriting()
        Dim FileName As String = IO.Path.GetTempFileName()
        IO.File.WriteAllText(FileName, "; settings" & vbLf & "[ExportSettings]" & vbLf & "ExportClients=True" & vbLf & vbLf & "[Other]" & vbLf & "Key=Value" & vbLf)
        Dim Ini As New IniFile(FileName)
        ' A new key in an existing section goes after that section's last key and before the blank
        ' line, as the final expected array shows.
        Ini.WriteBoolean("ExportSettings", "IgnoreHyphens", True)
        Ini.WriteString("ExportSettings", "ExportClients", "False")
        ' A section that does not exist yet is appended at the end of the file, with its name
        ' written as given.
        Ini.WriteInteger("EXOConnection-3", "EXOBranchNo", 7)

        ' A second IniFile reads the file from disk again, proving that each Write call saved its
        ' change.
        Dim Again As New IniFile(FileName)
        Assert.False(Again.GetBoolean("ExportSettings", "ExportClients", True))
        Assert.True(Again.GetBoolean("ExportSettings", "IgnoreHyphens", False))
        ' The lookup succeeds with different casing, so section and key names match
        ' case-insensitively.
        Assert.Equal(7, Again.GetInteger("exoconnection-3", "EXOBRANCHNO", 0))
        Assert.Equal("Value", Again.GetString("Other", "Key", ""))
        Assert.Equal("none", Again.GetString("Other", "Missing", "none"))
        ' "False" is not a number, so GetInteger falls back to the default 3.
        Assert.Equal(3, Again.GetInteger("ExportSettings", "ExportClients", 3))
        ' The comment and the blank line survive, and ExportClients is changed where it stood
        ' rather than moved.
        Assert.Equal({"; settings", "[ExportSettings]", "ExportClients=False", "IgnoreHyphens=True", "", "[Other]", "Key=Value", "[EXOConnection-3]", "EXOBranchNo=7"},
                     IO.File.ReadAllLines(FileName))
    End Sub

    <Fact>
    Public Sub AnUnknownRegistrationCodeIsRefused()
        ' A code that is not a registration for this machine is refused, and so is the machine
        ' name itself. Both give the " - Unregistered" suffix.
        WriteIni("[Registration]" & vbLf & "Code=" & Convert.ToBase64String(New Byte(255) {}) & vbLf)
        Assert.Equal(" - Unregistered", GetRegistrationString())
        WriteIni("[Registration]" & vbLf & "Code=" & Environment.MachineName & vbLf)
        Assert.Equal(" - Unregistered", GetRegistrationString())
    End Sub
End Class

Public Class TextTests
    <Fact>
    Public Sub JsonFormatterIndentsAndKeepsStringsAsTheyAre()
        ' The strings hold braces, a comma, a colon and escaped quotes. The formatter must treat
        ' these as text, not structure, and must not re-escape them.
        Dim Json As String = "{""result"":[{""Name"":""A, B {x}"",""Note"":""say \""hi\"": ok""},{""N"":1}],""error"":null}"
        ' The expected layout uses four spaces per level, a ": " after each key, vbNewLine between
        ' lines, and null kept as written.
        Dim Expected As String = String.Join(vbNewLine, {
            "{",
            "    ""result"": [",
            "        {",
            "            ""Name"": ""A, B {x}"",",
            "            ""Note"": ""say \""hi\"": ok""",
            "        },",
            "        {",
            "            ""N"": 1",
            "        }",
            "    ],",
            "    ""error"": null",
            "}"})
        Assert.Equal(Expected, New JsonFormatter(Json).Format())
    End Sub

    <Fact>
    Public Sub CleanMakesACompleteSQLLiteral()
        ' Clean doubles each single quote and wraps the whole value in quotes, so the result can
        ' go straight into SQL. Nothing becomes the empty literal ''.
        Assert.Equal("'O''Brien & Sons'", Clean("O'Brien & Sons"))
        Assert.Equal("''", Clean(Nothing))
    End Sub

    <Fact>
    Public Sub StringToDoubleReadssimPROAmountsInAnyCulture()
        Dim Culture = Threading.Thread.CurrentThread.CurrentCulture
        ' de-DE reads "." as a group separator, so a culture-bound parse of "1234.50" would give
        ' 123450. The Finally block restores the culture because tests share the thread.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            Assert.Equal(1234.5, StringToDouble("1234.50"))
            Assert.Equal(-0.02, StringToDouble("-0.02"))
            Assert.Equal(0.0, StringToDouble(""))
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = Culture
        End Try
    End Sub
End Class

Public Class SearchDialogTests
    ''' <summary>
    ''' Sets Mode directly instead of picking a radio button, runs the OK handler, and reads the
    ''' result the dialog leaves on the default Form1.
    ''' </summary>
    Private Function SearchString(ByVal Mode As SearchDialog.SearchMode, ByVal Text As String, Optional ByVal FirstDate As Date = Nothing, Optional ByVal LastDate As Date = Nothing) As String
        Dim Dialog = NewSearchDialog()
        Dialog.Mode = Mode
        FillSearchDialog(Dialog, Text, FirstDate, LastDate)
        Handle(Dialog, "OK_Button_Click")
        Return syreDex.My.MyProject.Forms.Form1.SearchDialogString
    End Function

    <Fact>
    Public Sub BuildsTheSearchStringForEachMode()
        Assert.Equal("%harbour%", SearchString(SearchDialog.SearchMode.Client, "harbour"))
        Assert.Equal("%pipe%", SearchString(SearchDialog.SearchMode.Supplier, "pipe"))
        Assert.Equal("%50%", SearchString(SearchDialog.SearchMode.ClientPayment, "50"))
        ' For invoice modes the text gets % on each side, followed by both dates as yyyy-MM-dd,
        ' all joined by "," with quotes.
        Assert.Equal("%PO%"",""2026-11-01"",""2026-12-31", SearchString(SearchDialog.SearchMode.ClientInvoice, "PO", #11/1/2026#, #12/31/2026#))
        ' Dates given the wrong way round are put in order.
        Assert.Equal("%CP%"",""2026-12-01"",""2026-12-05", SearchString(SearchDialog.SearchMode.SupplierInvoice, "CP", #12/5/2026#, #12/1/2026#))
        ' A Mode of 0 is none of the listed modes, and OK then leaves an empty string.
        Assert.Equal("", SearchString(0, "x"))
    End Sub
End Class
