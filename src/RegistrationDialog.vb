''' <summary>
''' A modal dialog that returns OK or Cancel to its caller via DialogResult, adds a registration
''' string to its title on load, and opens its link label's text with the shell.
''' </summary>
Public Class RegistrationDialog

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub RegistrationDialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The string is appended with no separator, so any spacing comes from
        ' GetRegistrationString.
        Me.Text = "syreDex Registration" + Registration.GetRegistrationString()
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked

        ' The label's visible text itself is handed to Process.Start.
        Process.Start(LinkLabel1.Text)

    End Sub

End Class
