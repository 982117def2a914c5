''' <summary>
''' Asks for the password of an encrypted container and tries it on one encrypted field before it
''' closes with OK.
''' </summary>
Public Class frm_opensfdl_encrypted

    Private _test_decrypt_string As String = String.Empty

    Public WriteOnly Property SetTestDecryptString() As String
        Set(ByVal value As String)
            _test_decrypt_string = value
        End Set
    End Property

    Public ReadOnly Property GetPassword() As String
        Get
            Return txt_password.Text
        End Get
    End Property

    Private Sub cmd_ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_ok.Click
        Try
            Dim _aes As New SFDL.Crypto.AES
            _aes.DecryptString(_test_decrypt_string, txt_password.Text)
            Me.DialogResult = DialogResult.OK
        Catch ex As Exception
            MessageBox.Show("Das Passwort ist falsch!", "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Class
