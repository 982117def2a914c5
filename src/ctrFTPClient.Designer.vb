<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ctrFTPClient
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.chkActivate = New System.Windows.Forms.CheckBox()
        Me.SplitContainerMain = New System.Windows.Forms.SplitContainer()
        Me.lbl_file_name = New System.Windows.Forms.Label()
        Me.ProgBarStatus = New ProgressBar.ProgressbarWithPercentage()
        Me.pb_status = New System.Windows.Forms.PictureBox()
        Me.lbl_file_size = New System.Windows.Forms.Label()
        Me.lbl_dl_speed_status = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SplitContainerMain.Panel1.SuspendLayout()
        Me.SplitContainerMain.Panel2.SuspendLayout()
        Me.SplitContainerMain.SuspendLayout()
        CType(Me.pb_status, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.TableLayoutPanel1.Controls.Add(Me.chkActivate, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.SplitContainerMain, 1, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 35.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(842, 22)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'chkActivate
        '
        Me.chkActivate.Checked = True
        Me.chkActivate.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkActivate.Location = New System.Drawing.Point(3, 3)
        Me.chkActivate.Name = "chkActivate"
        Me.chkActivate.Size = New System.Drawing.Size(14, 16)
        Me.chkActivate.TabIndex = 0
        Me.chkActivate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkActivate.UseVisualStyleBackColor = True
        '
        'SplitContainerMain
        '
        Me.SplitContainerMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerMain.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainerMain.IsSplitterFixed = True
        Me.SplitContainerMain.Location = New System.Drawing.Point(23, 3)
        Me.SplitContainerMain.Name = "SplitContainerMain"
        '
        'SplitContainerMain.Panel1
        '
        Me.SplitContainerMain.Panel1.Controls.Add(Me.lbl_file_name)
        '
        'SplitContainerMain.Panel2
        '
        Me.SplitContainerMain.Panel2.Controls.Add(Me.ProgBarStatus)
        Me.SplitContainerMain.Panel2.Controls.Add(Me.pb_status)
        Me.SplitContainerMain.Panel2.Controls.Add(Me.lbl_file_size)
        Me.SplitContainerMain.Panel2.Controls.Add(Me.lbl_dl_speed_status)
        Me.SplitContainerMain.Size = New System.Drawing.Size(853, 16)
        Me.SplitContainerMain.SplitterDistance = 286
        Me.SplitContainerMain.SplitterWidth = 5
        Me.SplitContainerMain.TabIndex = 1
        '
        'lbl_file_name
        '
        Me.lbl_file_name.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbl_file_name.Location = New System.Drawing.Point(0, 0)
        Me.lbl_file_name.Name = "lbl_file_name"
        Me.lbl_file_name.Size = New System.Drawing.Size(286, 16)
        Me.lbl_file_name.TabIndex = 0
        Me.lbl_file_name.Text = "Dateiname"
        Me.lbl_file_name.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ProgBarStatus
        '
        Me.ProgBarStatus.Location = New System.Drawing.Point(18, 1)
        Me.ProgBarStatus.Name = "ProgBarStatus"
        Me.ProgBarStatus.OverlayTextColor = System.Drawing.Color.Black
        Me.ProgBarStatus.Percentage = 0.0R
        Me.ProgBarStatus.PercentageAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ProgBarStatus.Size = New System.Drawing.Size(190, 13)
        Me.ProgBarStatus.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.ProgBarStatus.TabIndex = 3
        Me.ProgBarStatus.TextColor = System.Drawing.Color.DimGray
        '
        'pb_status
        '
        Me.pb_status.Location = New System.Drawing.Point(370, 0)
        Me.pb_status.Name = "pb_status"
        Me.pb_status.Size = New System.Drawing.Size(16, 16)
        Me.pb_status.TabIndex = 2
        Me.pb_status.TabStop = False
        '
        'lbl_file_size
        '
        Me.lbl_file_size.AutoSize = True
        Me.lbl_file_size.Location = New System.Drawing.Point(270, 1)
        Me.lbl_file_size.Name = "lbl_file_size"
        Me.lbl_file_size.Size = New System.Drawing.Size(39, 13)
        Me.lbl_file_size.TabIndex = 1
        Me.lbl_file_size.Text = "Label1"
        '
        'lbl_dl_speed_status
        '
        Me.lbl_dl_speed_status.AutoSize = True
        Me.lbl_dl_speed_status.Location = New System.Drawing.Point(427, 1)
        Me.lbl_dl_speed_status.Name = "lbl_dl_speed_status"
        Me.lbl_dl_speed_status.Size = New System.Drawing.Size(39, 13)
        Me.lbl_dl_speed_status.TabIndex = 0
        Me.lbl_dl_speed_status.Text = "Label1"
        '
        'ctrFTPClient
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.BackColor = System.Drawing.Color.LightGray
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.MinimumSize = New System.Drawing.Size(842, 22)
        Me.Name = "ctrFTPClient"
        Me.Size = New System.Drawing.Size(842, 22)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.SplitContainerMain.Panel1.ResumeLayout(False)
        Me.SplitContainerMain.Panel2.ResumeLayout(False)
        Me.SplitContainerMain.Panel2.PerformLayout()
        Me.SplitContainerMain.ResumeLayout(False)
        CType(Me.pb_status, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents chkActivate As System.Windows.Forms.CheckBox
    Friend WithEvents SplitContainerMain As System.Windows.Forms.SplitContainer
    Friend WithEvents lbl_file_name As System.Windows.Forms.Label
    Friend WithEvents lbl_file_size As System.Windows.Forms.Label
    Friend WithEvents lbl_dl_speed_status As System.Windows.Forms.Label
    Friend WithEvents ProgBarStatus As ProgressBar.ProgressbarWithPercentage
    Friend WithEvents pb_status As System.Windows.Forms.PictureBox

End Class
