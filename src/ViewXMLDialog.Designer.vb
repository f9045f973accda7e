<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ViewXMLDialog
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
        Me.OK_Button = New System.Windows.Forms.Button
        Me.DataSourceTextBox = New System.Windows.Forms.TextBox
        Me.ButtonCopyToClipBoard = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.OK_Button.Location = New System.Drawing.Point(408, 277)
        Me.OK_Button.Margin = New System.Windows.Forms.Padding(4)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(87, 28)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'DataSourceTextBox
        '
        Me.DataSourceTextBox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DataSourceTextBox.Location = New System.Drawing.Point(16, 15)
        Me.DataSourceTextBox.Margin = New System.Windows.Forms.Padding(4)
        Me.DataSourceTextBox.Multiline = True
        Me.DataSourceTextBox.Name = "DataSourceTextBox"
        Me.DataSourceTextBox.ReadOnly = True
        Me.DataSourceTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.DataSourceTextBox.Size = New System.Drawing.Size(477, 254)
        Me.DataSourceTextBox.TabIndex = 1
        '
        'ButtonCopyToClipBoard
        '
        Me.ButtonCopyToClipBoard.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ButtonCopyToClipBoard.Location = New System.Drawing.Point(238, 277)
        Me.ButtonCopyToClipBoard.Name = "ButtonCopyToClipBoard"
        Me.ButtonCopyToClipBoard.Size = New System.Drawing.Size(136, 28)
        Me.ButtonCopyToClipBoard.TabIndex = 2
        Me.ButtonCopyToClipBoard.Text = "Copy to Clipboard"
        Me.ButtonCopyToClipBoard.UseVisualStyleBackColor = True
        '
        'ViewXMLDialog
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(515, 320)
        Me.Controls.Add(Me.ButtonCopyToClipBoard)
        Me.Controls.Add(Me.OK_Button)
        Me.Controls.Add(Me.DataSourceTextBox)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ViewXMLDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "View Data Source"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents DataSourceTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ButtonCopyToClipBoard As System.Windows.Forms.Button

End Class
