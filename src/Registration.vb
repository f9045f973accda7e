''' <summary>
''' A registration code is the vendor's RSA signature (SHA-256) over this computer's name. Only the
''' public half of the vendor's key is here, so codes can be checked but not made.
''' </summary>
Module Registration
    Private Const VendorPublicKey As String = "<RSAKeyValue><Modulus>2jw+SUNSGlXQ7POqBmhKMZ0xqYnFhQSbi77Szah6RO13uW77n3JbePy48/S9f3fHRkI1Nxi5J5GN4N3lUz2kc37GH8D/bTYJq5w/oERgdFGQvQkrcjgcU3N1rBTMRSqirEu6A5N6+wkPTdOvM3Qu2zar+kZ6SZrHr+66+PTGsdXa5DP7cF6tlJ5IVqMeutithxxbvk7w5h+sCrrchz53IQ7ihHgH2PYEPxoMyxJsqp9YKBKzSTFBq7PCBTFUuYn8DzKpUIuOv2NuuJ543cs3wOJ4Rm+bQuDtrVZyXlo3lmdz7dwmhmKD8LhY7eNNXRsxsU0ai/fe9jBnojhEIf4j3w==</Modulus><Exponent>AQAB</Exponent></RSAKeyValue>"

    Private Function RegistrationIniFile() As IniFile
        Return New IniFile(Application.ExecutablePath.Substring(0, Application.ExecutablePath.Length - 4) & ".ini")
    End Function

    ''' <summary>
    ''' True only when the code stored in the ini file verifies against this computer's name.
    ''' </summary>
    Private Function IsRegistered() As Boolean
        Try
            Dim Code() As Byte = Convert.FromBase64String(RegistrationIniFile().GetString("Registration", "Code", ""))
            Using RSA As New System.Security.Cryptography.RSACryptoServiceProvider()
                RSA.FromXmlString(VendorPublicKey)
                Return RSA.VerifyData(Text.Encoding.UTF8.GetBytes(Environment.MachineName), "SHA256", Code)
            End Using
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function GetRegistrationString() As String
        If IsRegistered() Then Return " - Registered to " & Environment.MachineName
        Return " - Unregistered"
    End Function

    ''' <summary>
    ''' Asks for a code while syreDex is not registered and saves one given with OK. If it is still
    ''' not registered the program ends.
    ''' </summary>
    Public Sub TestRegistration()
        If IsRegistered() Then Exit Sub

        If RegistrationDialog.ShowDialog() = DialogResult.OK Then
            RegistrationIniFile().WriteString("Registration", "Code", RegistrationDialog.RegistrationCodeTextBox.Text.Trim())
        End If

        If Not IsRegistered() Then
            MessageBox.Show("syreDex is not registered on " & Environment.MachineName & ".", "syreDex Registration")
            End
        End If
    End Sub

End Module
