Imports System.ComponentModel
Imports System.Threading

''' <summary>
''' The main window: one ctrFTPClient row per file of the open container. The rows download on
''' pool threads and report through events, which are handed back to this window's thread.
''' </summary>
Public Class frm_main

    ''' <summary>
    ''' Shared, because the rows read GetSettings on their worker threads, where the default
    ''' instance of this form would be a new one.
    ''' </summary>
    Private Shared _settings As New Settings
    Private _tools As New Tools
    Private _sfdl_file As SFDL_File
    Private _sfdl_file_path As String = String.Empty
    ''' <summary>
    ''' This is the sum of the checked rows' file sizes at the last start. The overall bar divides
    ''' by it and is left alone while it is 0.
    ''' </summary>
    Private _full_download_size As Long = 0
    ''' <summary>
    ''' Holds the bytes reported per file name, summed for the overall bar. Because it is keyed by
    ''' name, two rows with the same file name share one count.
    ''' </summary>
    Private _bytes_done As New Dictionary(Of String, Long)
    ''' <summary>
    ''' Holds the last speed in KB/s reported per file name. It is only cleared at the next start,
    ''' so the label sums whatever each row reported last.
    ''' </summary>
    Private _speeds As New Dictionary(Of String, Integer)
    ''' <summary>
    ''' Holds the checked rows that have not started yet, in panel order.
    ''' </summary>
    Private _waiting As New Queue(Of ctrFTPClient)
    ''' <summary>
    ''' Holds the rows handed to the thread pool that have not yet been reported finished. It is
    ''' only changed on the UI thread, because DownloadFinished goes through BeginInvoke.
    ''' </summary>
    Private _running As New List(Of ctrFTPClient)

    ''' <summary>
    ''' Raised at each start and on every edit of txt_max_speed, carrying the value from
    ''' Tools.CalculateMaxDownloadSpeed.
    ''' </summary>
    Public Event MaxDownloadSpeedChanged(ByVal _value As Integer)

    <STAThread()> _
    Shared Sub Main()
        Application.EnableVisualStyles()
        ' The default instance is run, so My.Forms.frm_main refers to this same window on the UI
        ' thread.
        Application.Run(My.Forms.frm_main)
    End Sub

    Public Shared ReadOnly Property GetSettings() As Settings
        Get
            Return _settings
        End Get
    End Property

    Public Property GetSetCurrentSFDLFile() As SFDL_File
        Get
            Return _sfdl_file
        End Get
        Set(ByVal value As SFDL_File)
            _sfdl_file = value
        End Set
    End Property

    Public Property GetSetCurrentSFDLFilePath() As String
        Get
            Return _sfdl_file_path
        End Get
        Set(ByVal value As String)
            _sfdl_file_path = value
        End Set
    End Property

    Public WriteOnly Property SetFullDownloadSize() As Long
        Set(ByVal value As Long)
            _full_download_size = value
        End Set
    End Property

    ''' <summary>
    ''' Reads the settings, registers the sfdl: links when ClicknLoad is on, and opens a container
    ''' or sfdl: link given as the first argument.
    ''' </summary>
    Private Sub frm_main_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Element 0 is the executable path, so a file or link passed by the shell arrives as
        ' element 1.
        Dim _args() As String = Environment.GetCommandLineArgs
        Dim _settings_file_path As String = _tools.GetSettingsFilePath
        If IO.File.Exists(_settings_file_path) Then
            ' The shared object is replaced as a whole, so rows reading GetSettings from now on
            ' get the loaded values.
            _settings = DirectCast(_tools.XMLDeSerialize(_settings, _settings_file_path), Settings)
        End If
        If _settings.GetSetClicknLoad Then
            _tools.RegisterSFDLURIHandler(Application.ExecutablePath)
        End If
        If _args.Length > 1 Then
            OpenContainer(_args(1))
        End If
    End Sub

    ''' <summary>
    ''' Opens a container file, or an sfdl: link, which is fetched as the same http link first.
    ''' </summary>
    Friend Sub OpenContainer(ByVal _file As String)
        ' The text from the colon onward is kept and prefixed with http, so only the scheme
        ' changes from sfdl to http and the rest of the link stays as it was.
        If _file.StartsWith("sfdl:", StringComparison.OrdinalIgnoreCase) Then
            _file = _tools.DownloadFile("http" & _file.Substring(4))
        End If
        ' An empty or Nothing path, whether fetched or passed in directly, opens nothing.
        If Not String.IsNullOrEmpty(_file) Then
            _tools.OpenSFDLFile(_file)
        End If
    End Sub

    Private Sub ÖffnenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ÖffnenToolStripMenuItem.Click
        If OFD_SFDL.ShowDialog = DialogResult.OK Then
            _tools.OpenSFDLFile(OFD_SFDL.FileName)
        End If
    End Sub

    Private Sub chk_Panel_Header_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_Panel_Header.CheckedChanged
        ' The menu item is set first; its CheckedChanged writes the same value back to the header,
        ' and since that value has not changed no further event fires, so the two handlers do not
        ' loop.
        AlleMakierenToolStripMenuItem.Checked = chk_Panel_Header.Checked
        ' OfType skips any panel control that is not a row.
        For Each _row As ctrFTPClient In MainLayoutPanel.Controls.OfType(Of ctrFTPClient)()
            _row.chkActivate.Checked = chk_Panel_Header.Checked
        Next
    End Sub

    Private Sub AlleMakierenToolStripMenuItem_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AlleMakierenToolStripMenuItem.CheckedChanged
        chk_Panel_Header.Checked = AlleMakierenToolStripMenuItem.Checked
    End Sub

    ''' <summary>
    ''' Keeps an empty row at the end of the list, which takes the space the rows leave.
    ''' </summary>
    Private Sub MainLayoutPanel_ControlAdded(ByVal sender As Object, ByVal e As ControlEventArgs) Handles MainLayoutPanel.ControlAdded
        Dim _row As ctrFTPClient = TryCast(e.Control, ctrFTPClient)
        ' For example, three rows give the panel four rows, and the last one stays empty.
        MainLayoutPanel.RowCount = MainLayoutPanel.Controls.Count + 1
        If _row IsNot Nothing Then
            ' Every row added to the panel reports to this form, whoever adds it.
            AddHandler _row.DownloadFinished, AddressOf DownloadFinished
            AddHandler _row.UpdateStatusProgressBarValue, AddressOf UpdateStatusProgressBarValue
            AddHandler _row.UpdateStatusSpeed, AddressOf UpdateStatusSpeed
        End If
    End Sub

    Private Sub DownloadStartenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DownloadStartenToolStripMenuItem.Click
        Dim _full_size As Long = 0
        Try
            ' A start while any row is still running is refused with a message box titled
            ' Download, which the stop test waits for.
            If _running.Count > 0 Then
                Throw New DownloadAlreadyRunningException("Es läuft bereits ein Download!")
            End If
            ' The counters are cleared here rather than at the end, so the last run's totals stay
            ' visible until the next start.
            _waiting.Clear()
            _bytes_done.Clear()
            _speeds.Clear()
            For Each _row As ctrFTPClient In MainLayoutPanel.Controls.OfType(Of ctrFTPClient)()
                If _row.chkActivate.Checked Then
                    ' Resetting the flag lets a row stopped in an earlier run download again.
                    _row.DownloadStoppped = False
                    ' Example: checked rows of 1000 and 3000 bytes give 4000, so 2000 bytes
                    ' reported later show 50 percent on the overall bar.
                    _full_size += _row.FileInfo.GetSetFileSize
                    _waiting.Enqueue(_row)
                End If
            Next
            SetFullDownloadSize = _full_size
            ProgBarFullDownload.Value = 0
            If _settings.GetSetPreventStandby Then
                _tools.No_Sleep()
            End If
            ' With 2 threads allowed but only one checked row, the limit is calculated for one
            ' active download, not two.
            RaiseMaxDownloadSpeedChanged(Math.Min(_settings.GetSetMaxDownloadThreads, _waiting.Count))
            StartNextDownloads()
        Catch ex As DownloadAlreadyRunningException
            MessageBox.Show(ex.Message, "Download", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    Private Sub StartNextDownloads()
        ' Fills the free slots from the head of the queue, at start and after each finished row,
        ' always on the UI thread. With a limit of 2 and three rows, rows 1 and 2 start at once
        ' and row 3 starts when either of them ends.
        While _running.Count < _settings.GetSetMaxDownloadThreads And _waiting.Count > 0
            Dim _row As ctrFTPClient = _waiting.Dequeue
            _running.Add(_row)
            ' Download runs on a pool thread. Its reports come back through the events wired in
            ' MainLayoutPanel_ControlAdded, which this form hands back to its own thread.
            ThreadPool.QueueUserWorkItem(AddressOf _row.Download)
        End While
    End Sub

    Private Sub DownloadStoppenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DownloadStoppenToolStripMenuItem.Click
        Try
            If _running.Count = 0 Then
                Throw New DownloadNotRunningException("Es läuft kein Download!")
            End If
            ' Waiting rows never started, so they are stopped directly here; the stop test expects
            ' them to show Abgebrochen and to leave no file.
            For Each _row As ctrFTPClient In _waiting
                _row.StopDownload(Nothing)
            Next
            _waiting.Clear()
            ' Running rows are stopped on pool threads so StopDownload does not run on the UI
            ' thread. _running is not changed inside this loop; each row leaves it through
            ' DownloadFinished, whose BeginInvoke body runs only after this handler returns.
            For Each _row As ctrFTPClient In _running
                ThreadPool.QueueUserWorkItem(AddressOf _row.StopDownload)
            Next
        Catch ex As DownloadNotRunningException
            MessageBox.Show(ex.Message, "Download", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Takes the finished row out of the running ones and starts the next waiting rows.
    ''' </summary>
    Private Sub DownloadFinished(ByVal _control As ctrFTPClient, ByVal _failed As Boolean)
        ' The work is marshalled so _running and the queue change only on the UI thread. Remove
        ' returns False for a row that is not running, and then nothing new starts. _failed is
        ' ignored, so a failed row frees its slot just as a finished one does.
        Me.BeginInvoke(Sub()
                           If _running.Remove(_control) Then StartNextDownloads()
                       End Sub)
    End Sub

    ''' <summary>
    ''' Counts the bytes per file; a reset sets the file's count to the value instead of adding it.
    ''' </summary>
    Private Sub UpdateStatusProgressBarValue(ByVal _value As Long, ByVal _filename As String, ByVal _reset_counter As Boolean)
        Me.BeginInvoke(Sub()
                           ' Example: a row reports 32768 twice, then 0 with a reset, then 1000;
                           ' its count goes 32768, 65536, 0, 1000.
                           If _reset_counter Or Not _bytes_done.ContainsKey(_filename) Then _bytes_done(_filename) = 0
                           _bytes_done(_filename) += _value
                           If _full_download_size > 0 Then
                               ' In VB the / operator divides as Double, so 3000 of 4000 bytes
                               ' gives 75. Math.Min keeps the bar at 100 when the reported bytes
                               ' exceed the summed sizes.
                               ProgBarFullDownload.Value = CInt(Math.Min(100, _bytes_done.Values.Sum() * 100 / _full_download_size))
                           End If
                       End Sub)
    End Sub

    Private Sub UpdateStatusSpeed(ByVal _value As Integer, ByVal _filename As String)
        Me.BeginInvoke(Sub()
                           ' Each report overwrites rather than adds, so the label sums each
                           ' file's latest value: 120 and 80 show 200 KB/s.
                           _speeds(_filename) = _value
                           lbl_full_speed.Text = String.Format("{0} KB/s", _speeds.Values.Sum())
                       End Sub)
    End Sub

    Private Sub RaiseMaxDownloadSpeedChanged(ByVal _active_downloads As Integer)
        ' The limit field's raw text is passed on unparsed.
        RaiseEvent MaxDownloadSpeedChanged(_tools.CalculateMaxDownloadSpeed(_settings.GetSetMaxDownloadThreads, _active_downloads, txt_max_speed.Text))
    End Sub

    Private Sub txt_max_speed_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txt_max_speed.TextChanged
        ' This uses the running count, so a limit typed before any start is calculated for 0
        ' active downloads.
        RaiseMaxDownloadSpeedChanged(_running.Count)
    End Sub

    Private Sub bgw_whois_DoWork(ByVal sender As System.Object, ByVal e As DoWorkEventArgs) Handles bgw_whois.DoWork
        ' This runs on the worker's thread; the country code reaches the window through
        ' RunWorkerCompleted.
        e.Result = New WhoisResolver().Resolve(CStr(e.Argument))
    End Sub

    Private Sub bgw_whois_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As RunWorkerCompletedEventArgs) Handles bgw_whois.RunWorkerCompleted
        Dim _country_code As String = CStr(e.Result)
        ' A result of "False" or an empty one means no country, and the menu stays as it is; each
        ' success adds one more entry.
        If _country_code <> "False" And Not String.IsNullOrEmpty(_country_code) Then
            ToolInfo.DropDownItems.Add(_country_code)
            ToolInfo.Visible = True
        End If
    End Sub

    Private Sub EinstellungenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EinstellungenToolStripMenuItem.Click
        Dim _frm_settings As New frm_settings
        ' The shared object is replaced only if the dialog raises SettingsUpdated; closing without
        ' it keeps the old settings.
        AddHandler _frm_settings.SettingsUpdated, Sub(_new_settings As Settings) _settings = _new_settings
        _frm_settings.ShowDialog()
    End Sub

    Private Sub InfoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InfoToolStripMenuItem.Click
        AboutBox.ShowDialog()
    End Sub

    Private Sub BeendenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BeendenToolStripMenuItem.Click
        Me.Close()
    End Sub

End Class
