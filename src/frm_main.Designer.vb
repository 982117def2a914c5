<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frm_main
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
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.DateiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ÖffnenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.BeendenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DownloadToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DownloadStartenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.DownloadStoppenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AlleMakierenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ExtrasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.EinstellungenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.InfoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.lbl_max_speed = New System.Windows.Forms.ToolStripLabel
        Me.txt_max_speed = New System.Windows.Forms.TextBox
        Me.ToolLayoutPanel = New System.Windows.Forms.FlowLayoutPanel
        Me.ToolInfo = New System.Windows.Forms.ToolStripDropDownButton
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.ProgBarFullDownload = New System.Windows.Forms.ToolStripProgressBar
        Me.lbl_full_speed = New System.Windows.Forms.ToolStripStatusLabel
        Me.chk_Panel_Header = New System.Windows.Forms.CheckBox
        Me.MainLayoutPanel = New System.Windows.Forms.TableLayoutPanel
        Me.OFD_SFDL = New System.Windows.Forms.OpenFileDialog
        Me.bgw_whois = New System.ComponentModel.BackgroundWorker
        Me.MenuStrip1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DateiToolStripMenuItem, Me.DownloadToolStripMenuItem, Me.ExtrasToolStripMenuItem})
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'DateiToolStripMenuItem
        '
        Me.DateiToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ÖffnenToolStripMenuItem, Me.BeendenToolStripMenuItem})
        Me.DateiToolStripMenuItem.Name = "DateiToolStripMenuItem"
        Me.DateiToolStripMenuItem.Text = "Datei"
        '
        'ÖffnenToolStripMenuItem
        '
        Me.ÖffnenToolStripMenuItem.Name = "ÖffnenToolStripMenuItem"
        Me.ÖffnenToolStripMenuItem.Text = "Öffnen"
        '
        'BeendenToolStripMenuItem
        '
        Me.BeendenToolStripMenuItem.Name = "BeendenToolStripMenuItem"
        Me.BeendenToolStripMenuItem.Text = "Beenden"
        '
        'DownloadToolStripMenuItem
        '
        Me.DownloadToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DownloadStartenToolStripMenuItem, Me.DownloadStoppenToolStripMenuItem, Me.AlleMakierenToolStripMenuItem})
        Me.DownloadToolStripMenuItem.Name = "DownloadToolStripMenuItem"
        Me.DownloadToolStripMenuItem.Text = "Download"
        '
        'DownloadStartenToolStripMenuItem
        '
        Me.DownloadStartenToolStripMenuItem.Name = "DownloadStartenToolStripMenuItem"
        Me.DownloadStartenToolStripMenuItem.Text = "Download starten"
        '
        'DownloadStoppenToolStripMenuItem
        '
        Me.DownloadStoppenToolStripMenuItem.Name = "DownloadStoppenToolStripMenuItem"
        Me.DownloadStoppenToolStripMenuItem.Text = "Download stoppen"
        '
        'AlleMakierenToolStripMenuItem
        '
        Me.AlleMakierenToolStripMenuItem.Checked = True
        Me.AlleMakierenToolStripMenuItem.CheckOnClick = True
        Me.AlleMakierenToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.AlleMakierenToolStripMenuItem.Name = "AlleMakierenToolStripMenuItem"
        Me.AlleMakierenToolStripMenuItem.Text = "Alle markieren"
        '
        'ExtrasToolStripMenuItem
        '
        Me.ExtrasToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EinstellungenToolStripMenuItem, Me.InfoToolStripMenuItem})
        Me.ExtrasToolStripMenuItem.Name = "ExtrasToolStripMenuItem"
        Me.ExtrasToolStripMenuItem.Text = "Extras"
        '
        'EinstellungenToolStripMenuItem
        '
        Me.EinstellungenToolStripMenuItem.Name = "EinstellungenToolStripMenuItem"
        Me.EinstellungenToolStripMenuItem.Text = "Einstellungen"
        '
        'InfoToolStripMenuItem
        '
        Me.InfoToolStripMenuItem.Name = "InfoToolStripMenuItem"
        Me.InfoToolStripMenuItem.Text = "Info"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolInfo, Me.lbl_max_speed})
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'lbl_max_speed
        '
        Me.lbl_max_speed.Name = "lbl_max_speed"
        Me.lbl_max_speed.Text = "Max. Geschwindigkeit (KB/s):"
        '
        'txt_max_speed
        '
        Me.txt_max_speed.AutoSize = False
        Me.txt_max_speed.Name = "txt_max_speed"
        Me.txt_max_speed.Size = New System.Drawing.Size(60, 25)
        '
        'ToolLayoutPanel
        '
        Me.ToolLayoutPanel.AutoSize = True
        Me.ToolLayoutPanel.Controls.Add(Me.ToolStrip1)
        Me.ToolLayoutPanel.Controls.Add(Me.txt_max_speed)
        Me.ToolLayoutPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.ToolLayoutPanel.Name = "ToolLayoutPanel"
        '
        'ToolInfo
        '
        Me.ToolInfo.Name = "ToolInfo"
        Me.ToolInfo.Text = "Info"
        Me.ToolInfo.Visible = False
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ProgBarFullDownload, Me.lbl_full_speed})
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ProgBarFullDownload
        '
        Me.ProgBarFullDownload.Name = "ProgBarFullDownload"
        Me.ProgBarFullDownload.Size = New System.Drawing.Size(300, 16)
        '
        'lbl_full_speed
        '
        Me.lbl_full_speed.Name = "lbl_full_speed"
        Me.lbl_full_speed.Text = "0 KB/s"
        '
        'chk_Panel_Header
        '
        Me.chk_Panel_Header.Checked = True
        Me.chk_Panel_Header.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk_Panel_Header.Dock = System.Windows.Forms.DockStyle.Top
        Me.chk_Panel_Header.Name = "chk_Panel_Header"
        Me.chk_Panel_Header.Padding = New System.Windows.Forms.Padding(6, 0, 0, 0)
        Me.chk_Panel_Header.Text = "Dateiname"
        Me.chk_Panel_Header.UseVisualStyleBackColor = True
        '
        'MainLayoutPanel
        '
        Me.MainLayoutPanel.AutoScroll = True
        Me.MainLayoutPanel.ColumnCount = 1
        Me.MainLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.MainLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainLayoutPanel.Name = "MainLayoutPanel"
        '
        'OFD_SFDL
        '
        Me.OFD_SFDL.Filter = "SFDL Dateien (*.sfdl)|*.sfdl"
        '
        'frm_main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(884, 461)
        Me.Controls.Add(Me.MainLayoutPanel)
        Me.Controls.Add(Me.chk_Panel_Header)
        Me.Controls.Add(Me.ToolLayoutPanel)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frm_main"
        Me.Text = "SFDL.NET"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents DateiToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ÖffnenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BeendenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DownloadToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DownloadStartenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DownloadStoppenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AlleMakierenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExtrasToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EinstellungenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InfoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents lbl_max_speed As System.Windows.Forms.ToolStripLabel
    Friend WithEvents txt_max_speed As System.Windows.Forms.TextBox
    Friend WithEvents ToolLayoutPanel As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents ToolInfo As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ProgBarFullDownload As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents lbl_full_speed As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents chk_Panel_Header As System.Windows.Forms.CheckBox
    Friend WithEvents MainLayoutPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OFD_SFDL As System.Windows.Forms.OpenFileDialog
    Friend WithEvents bgw_whois As System.ComponentModel.BackgroundWorker

End Class
