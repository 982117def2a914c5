Imports System.IO
Imports System.Security.Cryptography
Imports System.Text
Imports Microsoft.Win32
Imports SFDL.FTP.FTP

''' <summary>
''' The settings window, the about box, the password dialog, the country lookup and ClicknLoad.
''' </summary>
Public Class WindowTests

    ''' <summary>
    ''' The first settings dialog is filled in and saved, and the second one is only read. The
    ''' download must then land where the saved settings say: under the container's description,
    ''' Testdateien.
    ''' </summary>
    <Fact>
    Public Sub Saved_settings_are_shown_again_and_used_by_the_next_download()
        Dim _dir As String = NewDownloadDirectory()
        Dim _container As String = WriteContainer({ServeFile("settings.bin", 1000)})
        Dim _shown As String() = Nothing
        Ui.Run(Sub()
                   Dim _main As frm_main = ShowMain(New Settings)
                   OnDialog = Sub(_form)
                                  Dim _settings As frm_settings = TryCast(_form, frm_settings)
                                  ' Saving opens a confirmation dialog of its own; it reaches this
                                  ' handler too and is left for Ui to close.
                                  If _settings Is Nothing Then Exit Sub
                                  _settings.txt_download_dir.Text = _dir
                                  _settings.ComB_Existing_File_Handling.SelectedIndex = 1
                                  _settings.chk_create_sub_folder.Checked = True
                                  _settings.rd_sub_folder_description.Checked = True
                                  _settings.TabControl1.SelectedTab = _settings.TabPage2
                                  ' Two passwords are added and the first one is deleted, so only
                                  ' zwei should survive the save.
                                  _settings.ListUnRARPwd.Items.AddRange({"eins", "zwei"})
                                  _settings.ListUnRARPwd.SelectedIndex = 0
                                  _settings.cmd_del_password.PerformClick()
                                  _settings.cmd_save_settings.PerformClick()
                              End Sub
                   _main.EinstellungenToolStripMenuItem.PerformClick()
                   ' Dialogs records captions in opening order, so the confirmation must follow
                   ' the settings window.
                   Assert.Equal({"Einstellungen", "Einstellungen gespeichert"}, Dialogs)

                   ' No type check here: this handler expects the settings window to be the only
                   ' dialog, since nothing is saved this time.
                   OnDialog = Sub(_form)
                                  Dim _settings As frm_settings = TryCast(_form, frm_settings)
                                  ' The values are copied out before Ui closes the form, because
                                  ' the assertion runs after Run returns.
                                  _shown = {_settings.txt_download_dir.Text, _settings.ComB_Existing_File_Handling.Text, _settings.rd_sub_folder_description.Checked.ToString(),
                                            String.Join(",", _settings.ListUnRARPwd.Items.Cast(Of String)())}
                              End Sub
                   _main.EinstellungenToolStripMenuItem.PerformClick()

                   _main.OpenContainer(_container)
                   _main.DownloadStartenToolStripMenuItem.PerformClick()
                   ' WaitFor allows up to 60 seconds; if it fails, the current status text is
                   ' reported as the message.
                   Assert.True(WaitFor(Function() Rows(_main)(0).lbl_dl_speed_status.Text = "Abgeschlossen"), Rows(_main)(0).lbl_dl_speed_status.Text)
               End Sub)
        ' Index 1 of the existing file handling list is expected to read Überschreiben when shown
        ' again.
        Assert.Equal({_dir, "Überschreiben", "True", "zwei"}, _shown)
        Assert.Equal(ServerBytes("settings.bin"), File.ReadAllBytes(Path.Combine(_dir, "Testdateien", "settings.bin")))
    End Sub

    <Fact>
    Public Sub The_about_box_shows_the_assembly_information()
        Dim _labels As String() = Nothing
        Ui.Run(Sub()
                   Dim _main As frm_main = ShowMain(New Settings)
                   OnDialog = Sub(_form)
                                  ' CType instead of TryCast: any dialog other than the about box
                                  ' fails the test.
                                  Dim _about As AboutBox = CType(_form, AboutBox)
                                  _labels = {_about.Text, _about.LabelVersion.Text, _about.LabelCopyright.Text, _about.LabelCompanyName.Text}
                              End Sub
                   _main.InfoToolStripMenuItem.PerformClick()
               End Sub)
        Assert.Equal({"Info SFDL.NET", "Version 2.0.0.0", "Copyright © SFDL.NET", "SFDL.NET"}, _labels)
    End Sub

    ''' <summary>Encrypts a field by the scheme that stubs/Libraries/SFDL.Crypto.vb states.</summary>
    Private Shared Function Encrypt(ByVal text As String) As String
        If text Is Nothing Then Return Nothing
        ' The key is the SHA-256 hash of the UTF-8 password, so it is 32 bytes long. Aes.Create
        ' uses CBC with PKCS7 padding and a fresh random IV.
        Using _aes As Aes = Aes.Create(), _sha As SHA256 = SHA256.Create()
            _aes.Key = _sha.ComputeHash(Encoding.UTF8.GetBytes("geheim"))
            Dim _plain As Byte() = Encoding.UTF8.GetBytes(text)
            ' The 16-byte IV is written before the ciphertext. For example, tester is 6 bytes and
            ' pads to one 16-byte block, so 32 bytes in all, which is 44 Base64 characters.
            Return Convert.ToBase64String(_aes.IV.Concat(_aes.CreateEncryptor().TransformFinalBlock(_plain, 0, _plain.Length)).ToArray())
        End Using
    End Function

    <Fact>
    Public Sub An_encrypted_container_opens_with_the_right_password_only()
        Dim _dir As String = NewDownloadDirectory()
        Dim _plain As String = WriteContainer({ServeFile("secret.bin", 5000)})
        ' The plain container is read back and re-saved with its text fields encrypted and the
        ' encrypted flag set. Port and the auth flag stay readable.
        Dim _container As SFDL_File = CType(New Tools().XMLDeSerialize(New SFDL_File, _plain), SFDL_File)
        _container.GetSetEncryptet = True
        _container.GetSetDescription = Encrypt(_container.GetSetDescription)
        _container.GetsetUploader = Encrypt(_container.GetsetUploader)
        For Each _file As FileInfo In _container.GetSetFileInfoList
            _file.GetSetFileName = Encrypt(_file.GetSetFileName)
            _file.GetSetDirectoryPath = Encrypt(_file.GetSetDirectoryPath)
            _file.GetSetDirectoryRoot = Encrypt(_file.GetSetDirectoryRoot)
        Next
        With _container.GetSetConnectionInfo
            .GetSetHost = Encrypt(.GetSetHost)
            .GetSetUsername = Encrypt(.GetSetUsername)
            .GetSetPassword = Encrypt(.GetSetPassword)
        End With
        Dim _encrypted As String = _plain & ".encrypted.sfdl"
        Call New Tools().XMLSerialize(_container, _encrypted)
        Dim _stayed_open As Boolean
        Ui.Run(Sub()
                   Dim _main As frm_main = ShowMain(New Settings With {.GetSetDownloadDirectory = _dir})
                   OnDialog = Sub(_form)
                                  Dim _dialog As frm_opensfdl_encrypted = TryCast(_form, frm_opensfdl_encrypted)
                                  If _dialog Is Nothing Then Exit Sub
                                  ' The wrong password opens an error dialog, which Ui answers
                                  ' from the message queue. The password dialog itself must stay
                                  ' visible for a second try.
                                  _dialog.txt_password.Text = "falsch"
                                  _dialog.cmd_ok.PerformClick()
                                  ' Captured here, because the form is closed after this handler
                                  ' returns.
                                  _stayed_open = _dialog.Visible
                                  _dialog.txt_password.Text = "geheim"
                                  _dialog.cmd_ok.PerformClick()
                              End Sub
                   _main.OpenContainer(_plain)
                   _main.OpenContainer(_encrypted)
                   ' Only the password dialog and the error for the wrong password are expected.
                   ' Opening the plain container shows no dialog.
                   Assert.Equal({"Verschlüsselte SFDL Datei", "Fehler"}, Dialogs)
                   ' A single row with the decrypted file name is expected after both opens.
                   Assert.Equal({"secret.bin"}, Rows(_main).Select(Function(r) r.lbl_file_name.Text))
                   ' The uploader and description must appear decrypted in the info drop-down.
                   Assert.Equal({"Uploader: tester", "Beschreibung: Testdateien"}, _main.ToolInfo.DropDownItems.Cast(Of ToolStripItem)().Select(Function(i) i.Text))
                   _main.DownloadStartenToolStripMenuItem.PerformClick()
                   Assert.True(WaitFor(Function() Rows(_main)(0).lbl_dl_speed_status.Text = "Abgeschlossen"), Rows(_main)(0).lbl_dl_speed_status.Text)

                   ' Cancelling the password dialog is expected to leave no rows at all, not even
                   ' those of the finished download.
                   OnDialog = Sub(_form) CType(_form, frm_opensfdl_encrypted).cmd_cancel.PerformClick()
                   _main.OpenContainer(_encrypted)
                   Assert.Empty(Rows(_main))
               End Sub)
        Assert.True(_stayed_open)
        ' No sub folder is set, so the file lies directly in the download directory.
        Assert.Equal(ServerBytes("secret.bin"), File.ReadAllBytes(Path.Combine(_dir, "secret.bin")))
    End Sub

    <Fact>
    Public Sub The_hosts_country_comes_from_the_whois_stand_in()
        Dim _container As String = WriteContainer({ServeFile("whois.bin", 10)}, host:="81.169.145.1")
        Dim _stand_in As Process = Start("mono", Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "WhoisServer.exe") & " " & WhoisPort, WhoisPort)
        Try
            Assert.Equal("DE", New WhoisResolver().Resolve("81.169.145.1"))
            ' A private address is expected to resolve to an empty string.
            Assert.Equal("", New WhoisResolver().Resolve("10.0.0.1"))
            Ui.Run(Sub()
                       Dim _main As frm_main = ShowMain(New Settings With {.GetSetDownloadDirectory = NewDownloadDirectory()})
                       _main.OpenContainer(_container)
                       ' The country must show up in the info drop-down within 10 seconds of
                       ' opening the container.
                       Assert.True(WaitFor(Function() _main.ToolInfo.DropDownItems.Cast(Of ToolStripItem)().Any(Function(i) i.Text = "DE"), 10))
                   End Sub)
        Finally
            _stand_in.Kill()
            ' Waiting for the exit makes sure the port is closed before the final lookup.
            _stand_in.WaitForExit()
        End Try
        Assert.Equal("False", New WhoisResolver().Resolve("81.169.145.1"))
    End Sub

    <Fact>
    Public Sub ClicknLoad_registers_the_sfdl_links_and_opens_them()
        ' Only the file name is kept, because the web server below serves FtpRoot, where
        ' WriteContainer writes its containers.
        Dim _container As String = Path.GetFileName(WriteContainer({ServeFile("link.bin", 10)}))
        Dim _port As Integer = FreePort()
        Dim _web As Process = Start("/usr/bin/python3", "-m http.server " & _port & " --bind 127.0.0.1 --directory " & FtpRoot, _port)
        Try
            Ui.Run(Sub()
                       Dim _main As frm_main = ShowMain(New Settings With {.GetSetClicknLoad = True, .GetSetDownloadDirectory = NewDownloadDirectory()})
                       ' Turning ClicknLoad on is expected to register the sfdl scheme with the
                       ' quoted program path and %1 as its open command.
                       Assert.Equal("""" & Application.ExecutablePath & """ ""%1""", Registry.ClassesRoot.OpenSubKey("sfdl\shell\open\command").GetValue(""))

                       ' A link to a file the web server lacks must raise the ClicknLoad dialog
                       ' and add no rows.
                       _main.OpenContainer("sfdl://127.0.0.1:" & _port & "/missing.sfdl")
                       Assert.Equal({"ClicknLoad"}, Dialogs)
                       Assert.Empty(Rows(_main))
                       _main.OpenContainer("sfdl://127.0.0.1:" & _port & "/" & _container)
                       Assert.Equal({"link.bin"}, Rows(_main).Select(Function(r) r.lbl_file_name.Text))
                   End Sub)
        Finally
            ' Kill sits in Finally so the web server stops even when an assertion fails.
            _web.Kill()
        End Try
    End Sub

End Class
