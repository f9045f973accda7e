Imports syreDex

''' <summary>
''' Covers actions that reach outside the program: internet checks and opening files or links with
''' commands found on PATH.
''' </summary>
Public Class HostTests
    <Fact>
    Public Sub InternetTestAnswersTrueOnlyForAURLThatAnswers()
        FreshStandIns()
        Assert.True(IsInternetConnectionAvailable(simPROServerURL & "/api/"))
        ' Nothing answers on port 9 of this machine, so the check returns False.
        Assert.False(IsInternetConnectionAvailable("http://127.0.0.1:9/"))

        ' The Debug tab's button is in its group and runs the test (here against this machine).
        Dim Form = StartProgram()
        ' The private URL field is set by reflection, so the button tests a server that answers.
        GetType(syreDex.Form1).GetField("InternetConnectivityTestURL", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(Form, simPROServerURL & "/api/")
        Assert.Same(Form.InternetConnectivityGroupBox, Form.InternetTestButton.Parent)
        Assert.Same(Form.InternetConnectivityGroupBox, Form.InternetConnectivityPictureBox.Parent)
        Dim Blank = Form.InternetConnectivityPictureBox.Image
        ' Control.OnClick is protected, so it is invoked by reflection to raise Click on the
        ' button.
        GetType(Windows.Forms.Control).GetMethod("OnClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Form.InternetTestButton, {EventArgs.Empty})
        Assert.NotSame(Blank, Form.InternetConnectivityPictureBox.Image)
    End Sub

    <Fact>
    Public Sub DoubleClickingTheDatabaseLabelOpensTheIniFileInNotepad()
        Dim Opened As String = OpenedLog()
        Handle(syreDex.My.MyProject.Forms.Form1, "DatabaseLabel_DoubleClick")
        ' The log file ends up holding the command name and the ini path on one line.
        Assert.Equal("notepad.exe " & IniFileName & vbLf, WaitForLines(Opened, 1))
    End Sub

    <Fact>
    Public Sub TheLoginTestAndRegistrationLinksOpenTheirAddresses()
        Dim Opened As String = OpenedLog()
        Dim Form As New syreDex.Form1()
        Form.simPROServerTextBox.Text = simPROServerURL
        ClickLink(Form.simPROLoginTestLinkLabel)
        Assert.Equal("xdg-open " & simPROServerURL & "/" & vbLf, WaitForLines(Opened, 1))
        Dim Dialog As New syreDex.RegistrationDialog()
        Dialog.Show()
        ClickLink(Dialog.LinkLabel1)
        ' The registration dialog stays open after its link is clicked.
        Assert.True(Dialog.Visible)
        Dialog.Close()
        ' EndsWith is used because the log already holds the line for the first link.
        Assert.EndsWith(vbLf & "xdg-open www.northwind-advisory.example" & vbLf, WaitForLines(Opened, 2))
    End Sub

    ''' <summary>
    ''' Returns a temp file for the commands to log into. Putting the hosts stub folder first on
    ''' PATH makes notepad.exe and xdg-open resolve there, and the ":" separator is the Unix form.
    ''' </summary>
    Private Function OpenedLog() As String
        Dim Opened As String = IO.Path.GetTempFileName()
        Environment.SetEnvironmentVariable("SYREDEX_OPENED", Opened)
        Environment.SetEnvironmentVariable("PATH", IO.Path.Combine(StubsFolder(), "hosts") & ":" & Environment.GetEnvironmentVariable("PATH"))
        Return Opened
    End Function

    Private Sub ClickLink(ByVal Link As Windows.Forms.LinkLabel)
        ' OnLinkClicked is protected, so it is invoked by reflection with the first link.
        GetType(Windows.Forms.LinkLabel).GetMethod("OnLinkClicked", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Link, {New Windows.Forms.LinkLabelLinkClickedEventArgs(Link.Links(0))})
    End Sub

    ''' <summary>
    ''' Polls up to 50 times, 100 ms apart, for about 5 seconds in all, while the opened command
    ''' writes. Once the wait runs out, whatever text is there is returned, even with fewer lines.
    ''' </summary>
    Private Function WaitForLines(ByVal Opened As String, ByVal Count As Integer) As String
        For i As Integer = 1 To 50
            If IO.File.ReadAllLines(Opened).Length >= Count Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Return IO.File.ReadAllText(Opened)
    End Function
End Class
