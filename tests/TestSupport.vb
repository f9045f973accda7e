Imports System.Reflection
Imports System.Windows.Forms

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What the tests share: the stand-ins' settings (those stubs/start.sh starts them with), the ini
''' file the program reads, fresh stand-in state, and calls into the program's own handlers.
''' </summary>
Module TestSupport
    Public Const simPROServerURL As String = "http://127.0.0.1:18080"
    Public Const simPROKey As String = "syredex-key"
    Public Const simPROSecret As String = "syredex-secret"
    Public Const EXOServer As String = "127.0.0.1,13306"
    Public Const EXOConnectionString As String = "Server=127.0.0.1;Port=13306;Database=EXO;User ID=exo;Password=exo;SslMode=None"

    ''' <summary>
    ''' The file the program reads its settings from: beside the running executable.
    ''' </summary>
    Public ReadOnly IniFileName As String = Application.ExecutablePath.Substring(0, Application.ExecutablePath.Length - 4) & ".ini"

    Public Function StubsFolder() As String
        Dim Folder As String = AppDomain.CurrentDomain.BaseDirectory
        While Not IO.Directory.Exists(IO.Path.Combine(Folder, "stubs"))
            Folder = IO.Path.GetDirectoryName(Folder.TrimEnd("/"c))
        End While
        Return IO.Path.Combine(Folder, "stubs")
    End Function

    ''' <summary>
    ''' Restarts both stand-ins from their data files, then installs the Database Additions as
    ''' Update Interface DB Version does, unless asked not to.
    ''' </summary>
    Public Sub FreshStandIns(Optional ByVal WithAdditions As Boolean = True)
        Dim Start As New ProcessStartInfo("bash", """" & IO.Path.Combine(StubsFolder(), "start.sh") & """") With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using Script As System.Diagnostics.Process = System.Diagnostics.Process.Start(Start)
            Script.StandardOutput.ReadToEnd()
            Script.WaitForExit()
            Assert.Equal(0, Script.ExitCode)
        End Using
        If WithAdditions Then
            Execute_EmbeddedSQLScriptFile("SQL Scripts.1.0.txt", ProgramConnection())
        End If
    End Sub

    ''' <summary>
    ''' A connection of the program's own OLE DB type (the stand-in in syreDex.exe) to the EXO stand-in.
    ''' </summary>
    Public Function ProgramConnection(Optional ByVal Password As String = "exo") As Object
        Return Activator.CreateInstance(GetType(syreDex.Form1).Assembly.GetType("System.Data.OleDb.OleDbConnection"), syreDex.SQLConnectionString(EXOServer, "EXO", "exo", Password))
    End Function

    ''' <summary>
    ''' The settings Save Setup writes, for the stand-ins, both companies on the one EXO database.
    ''' </summary>
    Public Sub WriteIni(Optional ByVal ExtraLines As String = "", Optional ByVal simPROServer As String = simPROServerURL)
        IO.File.WriteAllText(IniFileName,
            "[simPROConnection]" & vbLf & "Server=" & simPROServer & vbLf & "OAuthKey=" & simPROKey & vbLf &
            "OAuthSecret=" & Convert.ToBase64String(Text.Encoding.UTF8.GetBytes(simPROSecret)) & vbLf &
            "[ExportSettings]" & vbLf & "ExportClients=True" & vbLf & "ExportSuppliers=True" & vbLf & "ExportClientInvoices=True" & vbLf &
            "ExportClientPayments=True" & vbLf & "ExportSupplierInvoices=True" & vbLf & "UseSimPROGLBranch=True" & vbLf &
            "[EXOConnection-1]" & vbLf & "EXOSQLServer=" & EXOServer & vbLf & "EXOSQLDatabaseName=EXO" & vbLf & "EXOSQLUserName=exo" & vbLf &
            "EXOSQLPassword=ZXhv" & vbLf & "EXOBranchNo=0" & vbLf &
            "[EXOConnection-2]" & vbLf & "EXOSQLServer=" & EXOServer & vbLf & "EXOSQLDatabaseName=EXO" & vbLf & "EXOSQLUserName=exo" & vbLf &
            "EXOSQLPassword=ZXhv" & vbLf & "EXOBranchNo=1" & vbLf & ExtraLines)
    End Sub

    ''' <summary>
    ''' The program's main window as the program starts it: a new default Form1, its Load handler
    ''' run, never shown (so the registration check of Form1_Shown is not reached).
    ''' </summary>
    Public Function StartProgram(Optional ByVal ExtraIniLines As String = "", Optional ByVal simPROServer As String = simPROServerURL) As syreDex.Form1
        WriteIni(ExtraIniLines, simPROServer)
        syreDex.My.MyProject.Forms.Form1 = Nothing
        Dim Form As syreDex.Form1 = syreDex.My.MyProject.Forms.Form1
        Handle(Form, "Form1_Load")
        Return Form
    End Function

    ''' <summary>
    ''' Runs one of a form's event handlers, as a click or a change would.
    ''' </summary>
    Public Sub Handle(ByVal Target As Object, ByVal HandlerName As String)
        Dim Handler As MethodInfo = Target.GetType().GetMethod(HandlerName, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic)
        Try
            Handler.Invoke(Target, {Target, EventArgs.Empty})
        Catch ex As TargetInvocationException
            Throw ex.InnerException
        End Try
    End Sub

    ''' <summary>
    ''' Runs Action, answering each message box the program shows as a user would, with the button
    ''' of that text (or a box's only button), and gives back the boxes' texts.
    ''' </summary>
    Public Function AnsweringMessageBoxes(ByVal Answer As String, ByVal Action As Action) As List(Of String)
        Dim Texts As New List(Of String)
        Dim Answered As New HashSet(Of Form)
        Dim Clicker As New Timer With {.Interval = 50}
        AddHandler Clicker.Tick,
            Sub()
                For Each Box As Form In Application.OpenForms.Cast(Of Form)().Where(Function(F) F.GetType().Name = "MessageBoxForm" AndAlso Answered.Add(F)).ToList()
                    Texts.Add(CStr(Box.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(Box)))
                    Dim Buttons = Box.Controls.OfType(Of Button)()
                    Dim Button As Button = If(Buttons.FirstOrDefault(Function(B) B.Text = Answer), Buttons.First())
                    Button.PerformClick()
                Next
            End Sub
        Clicker.Start()
        Try
            Action()
        Finally
            Clicker.Dispose()
        End Try
        Return Texts
    End Function

    Public Function NewSearchDialog() As syreDex.SearchDialog
        syreDex.My.MyProject.Forms.SearchDialog = Nothing
        Return syreDex.My.MyProject.Forms.SearchDialog
    End Function

    ''' <summary>
    ''' Types the search text, and the date range when one is given, into the Search dialog.
    ''' </summary>
    Public Sub FillSearchDialog(ByVal Dialog As syreDex.SearchDialog, ByVal Text As String, ByVal FirstDate As Date, ByVal LastDate As Date)
        Dialog.EntityTextBox.Text = Text
        Dialog.DateRangeCheckBox.Checked = FirstDate <> Nothing
        If FirstDate <> Nothing Then
            Dialog.FirstDateIssuedDateTimePicker.Value = FirstDate
            Dialog.LastDateIssuedDateTimePicker.Value = LastDate
        End If
    End Sub

    ''' <summary>
    ''' A value read straight from the EXO stand-in.
    ''' </summary>
    Public Function EXOValue(ByVal Sql As String) As Object
        Using Connection As New MySqlConnector.MySqlConnection(EXOConnectionString)
            Connection.Open()
            Return New MySqlConnector.MySqlCommand(Sql, Connection).ExecuteScalar()
        End Using
    End Function

    ''' <summary>
    ''' The text of the grid's rows as the View Data tab lists them, one "type|id" each.
    ''' </summary>
    Public Function ReviewRows() As List(Of String)
        Return syreDex.simPRODataView.Cast(Of Data.DataRowView)().Select(Function(R) CStr(R("RecordType")) & "|" & CStr(R("simPRO_ID"))).ToList()
    End Function

End Module
