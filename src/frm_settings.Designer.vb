<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_settings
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frm_settings))
        Me.FBD_Download_Dir = New System.Windows.Forms.FolderBrowserDialog
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.chk_update_check = New System.Windows.Forms.CheckBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.num_max_threads = New System.Windows.Forms.NumericUpDown
        Me.Label6 = New System.Windows.Forms.Label
        Me.rd_sub_folder_description = New System.Windows.Forms.RadioButton
        Me.rd_sub_folder_filename = New System.Windows.Forms.RadioButton
        Me.chk_create_sub_folder = New System.Windows.Forms.CheckBox
        Me.cmd_choose_download_dir = New System.Windows.Forms.Button
        Me.txt_download_dir = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.ComB_Existing_File_Handling = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.chk_clicknload = New System.Windows.Forms.CheckBox
        Me.chk_send2tray = New System.Windows.Forms.CheckBox
        Me.chk_prevent_standby = New System.Windows.Forms.CheckBox
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.cmd_del_password = New System.Windows.Forms.Button
        Me.cmd_add_password = New System.Windows.Forms.Button
        Me.ListUnRARPwd = New System.Windows.Forms.ListBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.chk_unrar_pwd_list = New System.Windows.Forms.CheckBox
        Me.chk_unrar_del_files = New System.Windows.Forms.CheckBox
        Me.chk_unrar_auto = New System.Windows.Forms.CheckBox
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.chk_show_speedreport = New System.Windows.Forms.CheckBox
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.rtb_speedreport = New System.Windows.Forms.RichTextBox
        Me.ToolStrip_Speedreport = New System.Windows.Forms.ToolStrip
        Me.ToolStripDropDownButton1 = New System.Windows.Forms.ToolStripDropDownButton
        Me.cmd_insert_var_username = New System.Windows.Forms.ToolStripMenuItem
        Me.cmd_insert_var_connection = New System.Windows.Forms.ToolStripMenuItem
        Me.cmd_insert_var_comment = New System.Windows.Forms.ToolStripMenuItem
        Me.DownloadGeschwindigkeitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SFDLInformationenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.BeschreibungToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.UpperToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.BenötigteDownloadzeitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.txt_speed_var_comment = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.txt_speed_var_connection = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txt_speed_var_username = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.cmd_save_settings = New System.Windows.Forms.Button
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.num_max_threads, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.ToolStrip_Speedreport.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Location = New System.Drawing.Point(1, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(454, 382)
        Me.TabControl1.TabIndex = 2
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.GroupBox3)
        Me.TabPage1.Controls.Add(Me.GroupBox2)
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(446, 356)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Einstellungen"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.chk_update_check)
        Me.GroupBox3.Location = New System.Drawing.Point(6, 294)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(432, 46)
        Me.GroupBox3.TabIndex = 6
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Update Einstellungen"
        '
        'chk_update_check
        '
        Me.chk_update_check.AutoSize = True
        Me.chk_update_check.Location = New System.Drawing.Point(9, 19)
        Me.chk_update_check.Name = "chk_update_check"
        Me.chk_update_check.Size = New System.Drawing.Size(178, 17)
        Me.chk_update_check.TabIndex = 4
        Me.chk_update_check.Text = "Automatisch auf Updates prüfen"
        Me.chk_update_check.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.num_max_threads)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.rd_sub_folder_description)
        Me.GroupBox2.Controls.Add(Me.rd_sub_folder_filename)
        Me.GroupBox2.Controls.Add(Me.chk_create_sub_folder)
        Me.GroupBox2.Controls.Add(Me.cmd_choose_download_dir)
        Me.GroupBox2.Controls.Add(Me.txt_download_dir)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.ComB_Existing_File_Handling)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Location = New System.Drawing.Point(3, 98)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(432, 190)
        Me.GroupBox2.TabIndex = 5
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Download Einstellungen"
        '
        'num_max_threads
        '
        Me.num_max_threads.Location = New System.Drawing.Point(127, 159)
        Me.num_max_threads.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.num_max_threads.Name = "num_max_threads"
        Me.num_max_threads.Size = New System.Drawing.Size(66, 20)
        Me.num_max_threads.TabIndex = 14
        Me.num_max_threads.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 161)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(107, 13)
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "Max Anzahl Threads:"
        '
        'rd_sub_folder_description
        '
        Me.rd_sub_folder_description.AutoSize = True
        Me.rd_sub_folder_description.Enabled = False
        Me.rd_sub_folder_description.Location = New System.Drawing.Point(31, 101)
        Me.rd_sub_folder_description.Name = "rd_sub_folder_description"
        Me.rd_sub_folder_description.Size = New System.Drawing.Size(176, 17)
        Me.rd_sub_folder_description.TabIndex = 12
        Me.rd_sub_folder_description.TabStop = True
        Me.rd_sub_folder_description.Text = "SFDL Beschreibung verwenden"
        Me.rd_sub_folder_description.UseVisualStyleBackColor = True
        '
        'rd_sub_folder_filename
        '
        Me.rd_sub_folder_filename.AutoSize = True
        Me.rd_sub_folder_filename.Enabled = False
        Me.rd_sub_folder_filename.Location = New System.Drawing.Point(31, 78)
        Me.rd_sub_folder_filename.Name = "rd_sub_folder_filename"
        Me.rd_sub_folder_filename.Size = New System.Drawing.Size(162, 17)
        Me.rd_sub_folder_filename.TabIndex = 11
        Me.rd_sub_folder_filename.TabStop = True
        Me.rd_sub_folder_filename.Text = "SFDL Dateiname verwenden"
        Me.rd_sub_folder_filename.UseVisualStyleBackColor = True
        '
        'chk_create_sub_folder
        '
        Me.chk_create_sub_folder.AutoSize = True
        Me.chk_create_sub_folder.Location = New System.Drawing.Point(9, 55)
        Me.chk_create_sub_folder.Name = "chk_create_sub_folder"
        Me.chk_create_sub_folder.Size = New System.Drawing.Size(193, 17)
        Me.chk_create_sub_folder.TabIndex = 10
        Me.chk_create_sub_folder.Text = "Unterordner pro Download erstellen"
        Me.chk_create_sub_folder.UseVisualStyleBackColor = True
        '
        'cmd_choose_download_dir
        '
        Me.cmd_choose_download_dir.Location = New System.Drawing.Point(332, 17)
        Me.cmd_choose_download_dir.Name = "cmd_choose_download_dir"
        Me.cmd_choose_download_dir.Size = New System.Drawing.Size(92, 23)
        Me.cmd_choose_download_dir.TabIndex = 9
        Me.cmd_choose_download_dir.Text = "Durchsuchen"
        Me.cmd_choose_download_dir.UseVisualStyleBackColor = True
        '
        'txt_download_dir
        '
        Me.txt_download_dir.Location = New System.Drawing.Point(127, 19)
        Me.txt_download_dir.Name = "txt_download_dir"
        Me.txt_download_dir.ReadOnly = True
        Me.txt_download_dir.Size = New System.Drawing.Size(199, 20)
        Me.txt_download_dir.TabIndex = 8
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(115, 13)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Download Verzeichnis:"
        '
        'ComB_Existing_File_Handling
        '
        Me.ComB_Existing_File_Handling.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComB_Existing_File_Handling.FormattingEnabled = True
        Me.ComB_Existing_File_Handling.Items.AddRange(New Object() {"Fortsetzen", "Überschreiben"})
        Me.ComB_Existing_File_Handling.Location = New System.Drawing.Point(127, 132)
        Me.ComB_Existing_File_Handling.Name = "ComB_Existing_File_Handling"
        Me.ComB_Existing_File_Handling.Size = New System.Drawing.Size(199, 21)
        Me.ComB_Existing_File_Handling.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 135)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(95, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Existierende Datei:"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chk_clicknload)
        Me.GroupBox1.Controls.Add(Me.chk_send2tray)
        Me.GroupBox1.Controls.Add(Me.chk_prevent_standby)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(432, 86)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Allgemeine Einstellungen"
        '
        'chk_clicknload
        '
        Me.chk_clicknload.AutoSize = True
        Me.chk_clicknload.Location = New System.Drawing.Point(6, 63)
        Me.chk_clicknload.Name = "chk_clicknload"
        Me.chk_clicknload.Size = New System.Drawing.Size(128, 17)
        Me.chk_clicknload.TabIndex = 9
        Me.chk_clicknload.Text = "ClicknLoad aktivieren"
        Me.chk_clicknload.UseVisualStyleBackColor = True
        '
        'chk_send2tray
        '
        Me.chk_send2tray.AutoSize = True
        Me.chk_send2tray.Location = New System.Drawing.Point(6, 42)
        Me.chk_send2tray.Name = "chk_send2tray"
        Me.chk_send2tray.Size = New System.Drawing.Size(116, 17)
        Me.chk_send2tray.TabIndex = 8
        Me.chk_send2tray.Text = "Ins Tray minimieren"
        Me.chk_send2tray.UseVisualStyleBackColor = True
        '
        'chk_prevent_standby
        '
        Me.chk_prevent_standby.AutoSize = True
        Me.chk_prevent_standby.Location = New System.Drawing.Point(6, 19)
        Me.chk_prevent_standby.Name = "chk_prevent_standby"
        Me.chk_prevent_standby.Size = New System.Drawing.Size(218, 17)
        Me.chk_prevent_standby.TabIndex = 7
        Me.chk_prevent_standby.Text = "PC während des Downloads aktiv halten"
        Me.chk_prevent_standby.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.GroupBox5)
        Me.TabPage2.Controls.Add(Me.GroupBox4)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(446, 356)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "UnRAR Einstellungen"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.cmd_del_password)
        Me.GroupBox5.Controls.Add(Me.cmd_add_password)
        Me.GroupBox5.Controls.Add(Me.ListUnRARPwd)
        Me.GroupBox5.Location = New System.Drawing.Point(7, 106)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(432, 142)
        Me.GroupBox5.TabIndex = 1
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "UnRAR Passworliste verwalten"
        '
        'cmd_del_password
        '
        Me.cmd_del_password.Image = CType(resources.GetObject("cmd_del_password.Image"), System.Drawing.Image)
        Me.cmd_del_password.Location = New System.Drawing.Point(385, 48)
        Me.cmd_del_password.Name = "cmd_del_password"
        Me.cmd_del_password.Size = New System.Drawing.Size(24, 23)
        Me.cmd_del_password.TabIndex = 2
        Me.cmd_del_password.UseVisualStyleBackColor = True
        '
        'cmd_add_password
        '
        Me.cmd_add_password.Image = CType(resources.GetObject("cmd_add_password.Image"), System.Drawing.Image)
        Me.cmd_add_password.Location = New System.Drawing.Point(385, 19)
        Me.cmd_add_password.Name = "cmd_add_password"
        Me.cmd_add_password.Size = New System.Drawing.Size(24, 23)
        Me.cmd_add_password.TabIndex = 1
        Me.cmd_add_password.UseVisualStyleBackColor = True
        '
        'ListUnRARPwd
        '
        Me.ListUnRARPwd.FormattingEnabled = True
        Me.ListUnRARPwd.Location = New System.Drawing.Point(6, 19)
        Me.ListUnRARPwd.Name = "ListUnRARPwd"
        Me.ListUnRARPwd.Size = New System.Drawing.Size(373, 108)
        Me.ListUnRARPwd.TabIndex = 0
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.chk_unrar_pwd_list)
        Me.GroupBox4.Controls.Add(Me.chk_unrar_del_files)
        Me.GroupBox4.Controls.Add(Me.chk_unrar_auto)
        Me.GroupBox4.Location = New System.Drawing.Point(7, 6)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(432, 94)
        Me.GroupBox4.TabIndex = 0
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Allgemeine UnRAR Einstellungen"
        '
        'chk_unrar_pwd_list
        '
        Me.chk_unrar_pwd_list.AutoSize = True
        Me.chk_unrar_pwd_list.Location = New System.Drawing.Point(6, 65)
        Me.chk_unrar_pwd_list.Name = "chk_unrar_pwd_list"
        Me.chk_unrar_pwd_list.Size = New System.Drawing.Size(220, 17)
        Me.chk_unrar_pwd_list.TabIndex = 2
        Me.chk_unrar_pwd_list.Text = "Passwortliste zum Entpacken verwenden"
        Me.chk_unrar_pwd_list.UseVisualStyleBackColor = True
        '
        'chk_unrar_del_files
        '
        Me.chk_unrar_del_files.AutoSize = True
        Me.chk_unrar_del_files.Location = New System.Drawing.Point(6, 42)
        Me.chk_unrar_del_files.Name = "chk_unrar_del_files"
        Me.chk_unrar_del_files.Size = New System.Drawing.Size(250, 17)
        Me.chk_unrar_del_files.TabIndex = 1
        Me.chk_unrar_del_files.Text = "Archive nach erfolgreichem Entpacken löschen"
        Me.chk_unrar_del_files.UseVisualStyleBackColor = True
        '
        'chk_unrar_auto
        '
        Me.chk_unrar_auto.AutoSize = True
        Me.chk_unrar_auto.Location = New System.Drawing.Point(6, 19)
        Me.chk_unrar_auto.Name = "chk_unrar_auto"
        Me.chk_unrar_auto.Size = New System.Drawing.Size(278, 17)
        Me.chk_unrar_auto.TabIndex = 0
        Me.chk_unrar_auto.Text = "Archive nach dem Download Automatisch entpacken"
        Me.chk_unrar_auto.UseVisualStyleBackColor = True
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.chk_show_speedreport)
        Me.TabPage3.Controls.Add(Me.GroupBox7)
        Me.TabPage3.Controls.Add(Me.GroupBox6)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(446, 356)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Speedreport Einstellungen"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'chk_show_speedreport
        '
        Me.chk_show_speedreport.AutoSize = True
        Me.chk_show_speedreport.Location = New System.Drawing.Point(15, 17)
        Me.chk_show_speedreport.Name = "chk_show_speedreport"
        Me.chk_show_speedreport.Size = New System.Drawing.Size(231, 17)
        Me.chk_show_speedreport.TabIndex = 2
        Me.chk_show_speedreport.Text = "Speedreport nach dem Download anzeigen"
        Me.chk_show_speedreport.UseVisualStyleBackColor = True
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.rtb_speedreport)
        Me.GroupBox7.Controls.Add(Me.ToolStrip_Speedreport)
        Me.GroupBox7.Location = New System.Drawing.Point(6, 189)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(434, 133)
        Me.GroupBox7.TabIndex = 1
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Speedreport"
        '
        'rtb_speedreport
        '
        Me.rtb_speedreport.Location = New System.Drawing.Point(6, 42)
        Me.rtb_speedreport.Name = "rtb_speedreport"
        Me.rtb_speedreport.Size = New System.Drawing.Size(422, 85)
        Me.rtb_speedreport.TabIndex = 1
        Me.rtb_speedreport.Text = ""
        '
        'ToolStrip_Speedreport
        '
        Me.ToolStrip_Speedreport.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip_Speedreport.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripDropDownButton1})
        Me.ToolStrip_Speedreport.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.ToolStrip_Speedreport.Location = New System.Drawing.Point(3, 16)
        Me.ToolStrip_Speedreport.Name = "ToolStrip_Speedreport"
        Me.ToolStrip_Speedreport.Size = New System.Drawing.Size(428, 23)
        Me.ToolStrip_Speedreport.TabIndex = 0
        '
        'ToolStripDropDownButton1
        '
        Me.ToolStripDropDownButton1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmd_insert_var_username, Me.cmd_insert_var_connection, Me.cmd_insert_var_comment, Me.DownloadGeschwindigkeitToolStripMenuItem, Me.SFDLInformationenToolStripMenuItem, Me.BenötigteDownloadzeitToolStripMenuItem})
        Me.ToolStripDropDownButton1.Image = CType(resources.GetObject("ToolStripDropDownButton1.Image"), System.Drawing.Image)
        Me.ToolStripDropDownButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripDropDownButton1.Name = "ToolStripDropDownButton1"
        Me.ToolStripDropDownButton1.Size = New System.Drawing.Size(86, 20)
        Me.ToolStripDropDownButton1.Text = "Variablen"
        '
        'cmd_insert_var_username
        '
        Me.cmd_insert_var_username.Image = CType(resources.GetObject("cmd_insert_var_username.Image"), System.Drawing.Image)
        Me.cmd_insert_var_username.Name = "cmd_insert_var_username"
        Me.cmd_insert_var_username.Size = New System.Drawing.Size(219, 22)
        Me.cmd_insert_var_username.Text = "Benutzername"
        '
        'cmd_insert_var_connection
        '
        Me.cmd_insert_var_connection.Image = CType(resources.GetObject("cmd_insert_var_connection.Image"), System.Drawing.Image)
        Me.cmd_insert_var_connection.Name = "cmd_insert_var_connection"
        Me.cmd_insert_var_connection.Size = New System.Drawing.Size(219, 22)
        Me.cmd_insert_var_connection.Text = "Verbindung"
        '
        'cmd_insert_var_comment
        '
        Me.cmd_insert_var_comment.Image = CType(resources.GetObject("cmd_insert_var_comment.Image"), System.Drawing.Image)
        Me.cmd_insert_var_comment.Name = "cmd_insert_var_comment"
        Me.cmd_insert_var_comment.Size = New System.Drawing.Size(219, 22)
        Me.cmd_insert_var_comment.Text = "Kommentar"
        '
        'DownloadGeschwindigkeitToolStripMenuItem
        '
        Me.DownloadGeschwindigkeitToolStripMenuItem.Image = CType(resources.GetObject("DownloadGeschwindigkeitToolStripMenuItem.Image"), System.Drawing.Image)
        Me.DownloadGeschwindigkeitToolStripMenuItem.Name = "DownloadGeschwindigkeitToolStripMenuItem"
        Me.DownloadGeschwindigkeitToolStripMenuItem.Size = New System.Drawing.Size(219, 22)
        Me.DownloadGeschwindigkeitToolStripMenuItem.Text = "Download Geschwindigkeit"
        '
        'SFDLInformationenToolStripMenuItem
        '
        Me.SFDLInformationenToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BeschreibungToolStripMenuItem, Me.UpperToolStripMenuItem})
        Me.SFDLInformationenToolStripMenuItem.Image = CType(resources.GetObject("SFDLInformationenToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SFDLInformationenToolStripMenuItem.Name = "SFDLInformationenToolStripMenuItem"
        Me.SFDLInformationenToolStripMenuItem.Size = New System.Drawing.Size(219, 22)
        Me.SFDLInformationenToolStripMenuItem.Text = "SFDL Informationen"
        '
        'BeschreibungToolStripMenuItem
        '
        Me.BeschreibungToolStripMenuItem.Image = CType(resources.GetObject("BeschreibungToolStripMenuItem.Image"), System.Drawing.Image)
        Me.BeschreibungToolStripMenuItem.Name = "BeschreibungToolStripMenuItem"
        Me.BeschreibungToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.BeschreibungToolStripMenuItem.Text = "Beschreibung"
        '
        'UpperToolStripMenuItem
        '
        Me.UpperToolStripMenuItem.Image = CType(resources.GetObject("UpperToolStripMenuItem.Image"), System.Drawing.Image)
        Me.UpperToolStripMenuItem.Name = "UpperToolStripMenuItem"
        Me.UpperToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.UpperToolStripMenuItem.Text = "Upper"
        '
        'BenötigteDownloadzeitToolStripMenuItem
        '
        Me.BenötigteDownloadzeitToolStripMenuItem.Image = CType(resources.GetObject("BenötigteDownloadzeitToolStripMenuItem.Image"), System.Drawing.Image)
        Me.BenötigteDownloadzeitToolStripMenuItem.Name = "BenötigteDownloadzeitToolStripMenuItem"
        Me.BenötigteDownloadzeitToolStripMenuItem.Size = New System.Drawing.Size(219, 22)
        Me.BenötigteDownloadzeitToolStripMenuItem.Text = "Benötigte Downloadzeit"
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.txt_speed_var_comment)
        Me.GroupBox6.Controls.Add(Me.Label5)
        Me.GroupBox6.Controls.Add(Me.txt_speed_var_connection)
        Me.GroupBox6.Controls.Add(Me.Label4)
        Me.GroupBox6.Controls.Add(Me.txt_speed_var_username)
        Me.GroupBox6.Controls.Add(Me.Label3)
        Me.GroupBox6.Location = New System.Drawing.Point(6, 46)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(433, 137)
        Me.GroupBox6.TabIndex = 0
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Variablen"
        '
        'txt_speed_var_comment
        '
        Me.txt_speed_var_comment.Location = New System.Drawing.Point(90, 75)
        Me.txt_speed_var_comment.Multiline = True
        Me.txt_speed_var_comment.Name = "txt_speed_var_comment"
        Me.txt_speed_var_comment.Size = New System.Drawing.Size(308, 48)
        Me.txt_speed_var_comment.TabIndex = 5
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 78)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(63, 13)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "Kommentar:"
        '
        'txt_speed_var_connection
        '
        Me.txt_speed_var_connection.Location = New System.Drawing.Point(90, 49)
        Me.txt_speed_var_connection.Name = "txt_speed_var_connection"
        Me.txt_speed_var_connection.Size = New System.Drawing.Size(308, 20)
        Me.txt_speed_var_connection.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 52)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(64, 13)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "Verbindung:"
        '
        'txt_speed_var_username
        '
        Me.txt_speed_var_username.Location = New System.Drawing.Point(90, 23)
        Me.txt_speed_var_username.Name = "txt_speed_var_username"
        Me.txt_speed_var_username.Size = New System.Drawing.Size(308, 20)
        Me.txt_speed_var_username.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 26)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(78, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Benutzername:"
        '
        'cmd_save_settings
        '
        Me.cmd_save_settings.Image = CType(resources.GetObject("cmd_save_settings.Image"), System.Drawing.Image)
        Me.cmd_save_settings.Location = New System.Drawing.Point(380, 388)
        Me.cmd_save_settings.Name = "cmd_save_settings"
        Me.cmd_save_settings.Size = New System.Drawing.Size(75, 23)
        Me.cmd_save_settings.TabIndex = 1
        Me.cmd_save_settings.Text = "OK"
        Me.cmd_save_settings.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmd_save_settings.UseVisualStyleBackColor = True
        '
        'frm_settings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(462, 415)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.cmd_save_settings)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frm_settings"
        Me.Text = "Einstellungen"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.num_max_threads, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.ToolStrip_Speedreport.ResumeLayout(False)
        Me.ToolStrip_Speedreport.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmd_save_settings As System.Windows.Forms.Button
    Friend WithEvents FBD_Download_Dir As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents chk_update_check As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents ComB_Existing_File_Handling As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents cmd_del_password As System.Windows.Forms.Button
    Friend WithEvents cmd_add_password As System.Windows.Forms.Button
    Friend WithEvents ListUnRARPwd As System.Windows.Forms.ListBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents chk_unrar_pwd_list As System.Windows.Forms.CheckBox
    Friend WithEvents chk_unrar_del_files As System.Windows.Forms.CheckBox
    Friend WithEvents chk_unrar_auto As System.Windows.Forms.CheckBox
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents rtb_speedreport As System.Windows.Forms.RichTextBox
    Friend WithEvents ToolStrip_Speedreport As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripDropDownButton1 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents cmd_insert_var_username As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmd_insert_var_connection As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmd_insert_var_comment As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents txt_speed_var_comment As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txt_speed_var_connection As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txt_speed_var_username As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents chk_show_speedreport As System.Windows.Forms.CheckBox
    Friend WithEvents DownloadGeschwindigkeitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SFDLInformationenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BeschreibungToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UpperToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents chk_prevent_standby As System.Windows.Forms.CheckBox
    Friend WithEvents rd_sub_folder_description As System.Windows.Forms.RadioButton
    Friend WithEvents rd_sub_folder_filename As System.Windows.Forms.RadioButton
    Friend WithEvents chk_create_sub_folder As System.Windows.Forms.CheckBox
    Friend WithEvents cmd_choose_download_dir As System.Windows.Forms.Button
    Friend WithEvents txt_download_dir As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chk_send2tray As System.Windows.Forms.CheckBox
    Friend WithEvents chk_clicknload As System.Windows.Forms.CheckBox
    Friend WithEvents num_max_threads As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents BenötigteDownloadzeitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
