' Lets the user edit the application's persisted settings in a Windows Forms dialog. On load the
' form gets the settings file path from Tools, deserializes a Settings object and copies each
' value into its controls. On save it builds a fresh Settings from the controls, serializes it
' back to the same path, raises SettingsUpdated with that object and closes. The path is shared
' between the two steps through a field, so saving relies on Load having run first. Smaller
' handlers manage the UnRAR password list, enable the sub-folder options and insert placeholder
' tokens into the speed-report template.
Imports System.IO

Public Class frm_settings

    ''' <summary>
    ''' Assigned by the Load handler before the existence check, so even when no settings file
    ''' exists yet, a later save still targets that path; it stays empty until Load runs.
    ''' </summary>
    Private _settings_file_path As String = String.Empty
    ''' <summary>
    ''' Raised only after the settings were serialized without an exception, and listeners receive
    ''' the same object that was written.
    ''' </summary>
    Public Event SettingsUpdated(ByVal _new_settings As Settings)

    Private Sub cmd_choose_download_dir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_choose_download_dir.Click
        Dim _res As DialogResult = FBD_Download_Dir.ShowDialog
        If _res <> DialogResult.Cancel Then
            txt_download_dir.Text = FBD_Download_Dir.SelectedPath
        End If
    End Sub

    ''' <summary>
    ''' Builds a new Settings from scratch instead of editing the loaded one, so any property not
    ''' assigned from a control here keeps its Settings default.
    ''' </summary>
    Private Sub cmd_save_settings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_save_settings.Click
        Dim _tools As New Tools
        Dim _settings As New Settings
        Dim _unrar_list As New List(Of String)

        Try
            _settings.GetSetDownloadDirectory = txt_download_dir.Text

            ' Index 0 maps to Resume and 1 to Overwrite, mirroring the Load handler; with no
            ' selection (-1) neither branch assigns a value.
            If ComB_Existing_File_Handling.SelectedIndex = 0 Then
                _settings.GetSetExistingFileHandling = FTP.FTP.FileAction.Resume
            End If

            If ComB_Existing_File_Handling.SelectedIndex = 1 Then
                _settings.GetSetExistingFileHandling = FTP.FTP.FileAction.Overwrite
            End If

            _settings.GetSetSend2Tray = chk_send2tray.Checked
            _settings.GetSetUpdateCheck = chk_update_check.Checked
            _settings.GetSetPreventStandby = chk_prevent_standby.Checked

            _settings.GetSetCreateDownloadDir = chk_create_sub_folder.Checked
            _settings.GetSetCreateDownloadDirUseDescription = rd_sub_folder_description.Checked
            _settings.GetSetCreateDownloadDirUseFilename = rd_sub_folder_filename.Checked

            ' NumericUpDown.Value is a Decimal, so it is converted to Integer for the setting.
            _settings.GetSetMaxDownloadThreads = CInt(num_max_threads.Value)

            _settings.GetSetDeleteAfterUnRAR = chk_unrar_del_files.Checked
            _settings.GetSetUnRARAfterDownload = chk_unrar_auto.Checked
            _settings.GetSetUseUnRARPasswordList = chk_unrar_pwd_list.Checked
            ' ListBox items are held as Object; ToString turns each back into the string added by
            ' the Add button or the Load handler.
            For Each _pwd As Object In ListUnRARPwd.Items
                _unrar_list.Add(_pwd.ToString)
            Next
            _settings.GetSetUnRARPasswordList = _unrar_list


            ' speed report
            _settings.GetSetShowSpeedreportAfterDownload = chk_show_speedreport.Checked
            _settings.GetSetSpeedreportUsername = txt_speed_var_username.Text
            _settings.GetSetSpeedreportConnection = txt_speed_var_connection.Text
            _settings.GetSetSpeedreportComment = txt_speed_var_comment.Text
            _settings.GetSetSpeedreportTemplate = rtb_speedreport.Text

            _settings.GetSetClicknLoad = chk_clicknload.Checked

            ' If serialization throws, the Catch shows the error, no event is raised and the form
            ' stays open so the user can retry.
            _tools.XMLSerialize(_settings, _settings_file_path)
            RaiseEvent SettingsUpdated(_settings)

            MessageBox.Show("Einstellungen erfolgreich gespeichert!", "Einstellungen gespeichert", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.Close()

        Catch ex As Exception
            MessageBox.Show("Fehler beim speichern der Einstellungen!" & vbNewLine & "Fehler: " & ex.Message, "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub frm_settings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim _settings As New Settings
        Dim _tools As New Tools

        Try
            _settings_file_path = _tools.GetSettingsFilePath

            ' check if settings exists
            If Not System.IO.File.Exists(_settings_file_path) Then
                ' Thrown only to reach the Catch below, which shows the message as a warning; the
                ' controls then keep the values they already had.
                Throw New Exception("Keine Einstellungen gefunden!")
            End If

            ' read settings 
            _settings = DirectCast(_tools.XMLDeSerialize(_settings, _settings_file_path), Settings)
            txt_download_dir.Text = _settings.GetSetDownloadDirectory

            If _settings.GetSetExistingFileHandling = FTP.FTP.FileAction.Resume Then
                ComB_Existing_File_Handling.SelectedIndex = 0
            End If
            If _settings.GetSetExistingFileHandling = FTP.FTP.FileAction.Overwrite Then
                ComB_Existing_File_Handling.SelectedIndex = 1
            End If

            chk_send2tray.Checked = _settings.GetSetSend2Tray
            chk_update_check.Checked = _settings.GetSetUpdateCheck
            chk_prevent_standby.Checked = _settings.GetSetPreventStandby

            chk_create_sub_folder.Checked = _settings.GetSetCreateDownloadDir
            rd_sub_folder_description.Checked = _settings.GetSetCreateDownloadDirUseDescription
            rd_sub_folder_filename.Checked = _settings.GetSetCreateDownloadDirUseFilename

            ' When neither sub-folder option is stored as true, the filename option is selected so
            ' that one of the two radios is checked.
            If _settings.GetSetCreateDownloadDirUseDescription = False And _settings.GetSetCreateDownloadDirUseFilename = False Then
                rd_sub_folder_filename.Checked = True
            End If

            ' A stored 0 is shown as 1 so the control starts at one or more threads; for example 0
            ' becomes 1, while 4 stays 4.
            If _settings.GetSetMaxDownloadThreads = 0 Then
                num_max_threads.Value = 1
            Else
                num_max_threads.Value = _settings.GetSetMaxDownloadThreads
            End If

            chk_unrar_pwd_list.Checked = _settings.GetSetUseUnRARPasswordList
            chk_unrar_auto.Checked = _settings.GetSetUnRARAfterDownload
            chk_unrar_del_files.Checked = _settings.GetSetDeleteAfterUnRAR

            ' Cleared first so that the list holds only the stored passwords, with no leftover
            ' entries.
            ListUnRARPwd.Items.Clear()
            For Each _line As String In _settings.GetSetUnRARPasswordList
                ListUnRARPwd.Items.Add(_line)
            Next

            chk_show_speedreport.Checked = _settings.GetSetShowSpeedreportAfterDownload
            txt_speed_var_username.Text = _settings.GetSetSpeedreportUsername
            txt_speed_var_connection.Text = _settings.GetSetSpeedreportConnection
            txt_speed_var_comment.Text = _settings.GetSetSpeedreportComment
            rtb_speedreport.Text = _settings.GetSetSpeedreportTemplate

            chk_clicknload.Checked = _settings.GetSetClicknLoad

        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

    End Sub

    Private Sub cmd_add_password_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_add_password.Click
        Dim _pwd As String = String.Empty

        ' InputBox returns an empty string when the user cancels, so the check below also ignores
        ' a cancelled dialog; duplicates are not filtered.
        _pwd = InputBox("Kennwort:", "Kennwort hinzufügen")

        If Not String.IsNullOrEmpty(_pwd) Then
            ListUnRARPwd.Items.Add(_pwd)
        End If

    End Sub

    Private Sub cmd_del_password_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_del_password.Click

        ' Walks from the last index to the first because RemoveAt shifts later items down; with
        ' items 1 and 3 selected, removing 3 first leaves index 1 still pointing at the right
        ' item.
        For i As Integer = ListUnRARPwd.Items.Count - 1 To 0 Step -1
            If ListUnRARPwd.GetSelected(i) Then
                ListUnRARPwd.Items.RemoveAt(i)
            End If
        Next

    End Sub

    Private Sub cmd_choose_download_dir_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim _res As DialogResult = FBD_Download_Dir.ShowDialog
        If _res <> DialogResult.Cancel Then
            txt_download_dir.Text = FBD_Download_Dir.SelectedPath
        End If
    End Sub

    ''' <summary>
    ''' The radios are enabled only while sub-folder creation is on, but their Checked values are
    ''' saved either way.
    ''' </summary>
    Private Sub chk_create_sub_folder_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_create_sub_folder.CheckedChanged
        If chk_create_sub_folder.Checked = True Then
            rd_sub_folder_description.Enabled = True
            rd_sub_folder_filename.Enabled = True
        Else
            rd_sub_folder_description.Enabled = False
            rd_sub_folder_filename.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Each of these handlers inserts one placeholder token into the template, and the template is
    ''' saved with the tokens as typed.
    ''' </summary>
    Private Sub cmd_insert_var_username_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_insert_var_username.Click
        InsertTextAtCursor("%%USER%%")
    End Sub

    Private Sub cmd_insert_var_connection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_insert_var_connection.Click
        InsertTextAtCursor("%%CONNECTION%%")
    End Sub

    Private Sub cmd_insert_var_comment_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_insert_var_comment.Click
        InsertTextAtCursor("%%COMMENT%%")
    End Sub

    Private Sub DownloadGeschwindigkeitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DownloadGeschwindigkeitToolStripMenuItem.Click
        InsertTextAtCursor("%%SPEED%%")
    End Sub

    Private Sub BeschreibungToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BeschreibungToolStripMenuItem.Click
        InsertTextAtCursor("%%SFDL_DESC%%")
    End Sub

    Private Sub UpperToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpperToolStripMenuItem.Click
        InsertTextAtCursor("%%SFDL_UPPER%%")
    End Sub

    ''' <summary>
    ''' Inserts at the caret position and then moves the caret to the end of the whole text, not
    ''' just past the token. For example, text "ab" with the caret at 1 and "%%USER%%" gives
    ''' "a%%USER%%b" with the caret at 10. Selected text is not replaced, because the token goes in
    ''' before the selection.
    ''' </summary>
    Private Sub InsertTextAtCursor(ByVal _text As String)
        rtb_speedreport.Text = rtb_speedreport.Text.Insert(rtb_speedreport.SelectionStart, _text)
        rtb_speedreport.SelectionStart = rtb_speedreport.Text.Length
        rtb_speedreport.ScrollToCaret()
    End Sub

    Private Sub BenötigteDownloadzeitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BenötigteDownloadzeitToolStripMenuItem.Click
        InsertTextAtCursor("%%TIME%%")
    End Sub
End Class
