Imports syreDex

Public Class HostTests
    <Fact>
    Public Sub InternetTestAnswersTrueOnlyForAURLThatAnswers()
        FreshStandIns()
        Assert.True(IsInternetConnectionAvailable(simPROServerURL & "/api/"))
        Assert.False(IsInternetConnectionAvailable("http://127.0.0.1:9/"))

        ' The Debug tab's button is in its group and runs the test (here against this machine).
        Dim Form = StartProgram()
        GetType(syreDex.Form1).GetField("InternetConnectivityTestURL", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(Form, simPROServerURL & "/api/")
        Assert.Same(Form.InternetConnectivityGroupBox, Form.InternetTestButton.Parent)
        Assert.Same(Form.InternetConnectivityGroupBox, Form.InternetConnectivityPictureBox.Parent)
        Dim Blank = Form.InternetConnectivityPictureBox.Image
        GetType(Windows.Forms.Control).GetMethod("OnClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Form.InternetTestButton, {EventArgs.Empty})
        Assert.NotSame(Blank, Form.InternetConnectivityPictureBox.Image)
    End Sub

    <Fact>
    Public Sub DoubleClickingTheDatabaseLabelOpensTheIniFileInNotepad()
        Dim Opened As String = IO.Path.GetTempFileName()
        Environment.SetEnvironmentVariable("SYREDEX_OPENED", Opened)
        Environment.SetEnvironmentVariable("PATH", IO.Path.Combine(StubsFolder(), "hosts") & ":" & Environment.GetEnvironmentVariable("PATH"))
        Handle(syreDex.My.MyProject.Forms.Form1, "DatabaseLabel_Click")
        For i As Integer = 1 To 50
            If IO.File.ReadAllText(Opened).Length > 0 Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Assert.Equal("notepad.exe " & IniFileName & vbLf, IO.File.ReadAllText(Opened))
    End Sub
End Class
