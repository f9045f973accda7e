''' <summary>
''' Shows text in a dialog that returns OK when closed and can copy the displayed text to the
''' clipboard.
''' </summary>
Public Class ViewXMLDialog

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub ButtonCopyToClipBoard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCopyToClipBoard.Click
        ' Clipboard.SetText throws an exception for an empty string, so this fails when the text
        ' box is empty.
        Clipboard.SetText(DataSourceTextBox.Text)
    End Sub
End Class
