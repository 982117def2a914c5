' A WinForms user control that downloads one file from an FTP server and shows its status, speed
' and progress. Download runs SetUpAndConnect, ChangeDirectory, the local path lookup,
' UpdateFileSize and DownloadFile in that order. While the transfer runs, the client's progress
' and completion events update the control through Invoke-marshalling helpers and are raised again
' to the host. Download turns each exception into a status text and a failure flag. Its Finally
' block unhooks the client, retries failed attempts, checks the MD5 hash and raises
' DownloadFinished. StopDownload sets the stop flag that every stage reads.
Imports System.Text
Imports System.Security.Cryptography
Imports System.IO
Imports System.ComponentModel
Imports System.Threading
Imports SFDL.FTP.FTP
Imports SFDL.FTP.FTP.Exceptions

Public Class ctrFTPClient

#Region "Variables"
    Private _connection_info As ConnectionInfo
    Private _file_info As FileInfo
    ''' <summary>
    ''' Replaced by a fresh instance in every SetUpAndConnect, so each attempt, retries included,
    ''' starts with a new client and new handlers.
    ''' </summary>
    Private _ftp_client As FtpClient = New FtpClient()
    ''' <summary>
    ''' Shared between StopDownload and the thread running Download. Nothing in this class sets it
    ''' back to False, so a stop also suppresses retries and the MD5 check.
    ''' </summary>
    Private _download_stopped As Boolean = False
    ''' <summary>
    ''' Remote size in bytes. It stays 0 unless the transfer type is binary, and while it is 0
    ''' RefreshProgressBar shows no percentage.
    ''' </summary>
    Private _file_size As Long = 0
    Private _settings As Settings = New Settings()
    ''' <summary>
    ''' True from just before the connection opens until the last Finally of Download. StopDownload
    ''' reads it to choose between aborting the client and only marking the row cancelled.
    ''' </summary>
    Private _is_running As Boolean
    ''' <summary>
    ''' KB/s cap taken from the main form's MaxDownloadSpeedChanged event and copied onto each new
    ''' client in SetUpAndConnect.
    ''' </summary>
    Private _max_download_speed As Integer
    Private _sfdl_filename As String = String.Empty
    Private _sfdl_description As String = String.Empty
    Private _dowload_local_filename As String = String.Empty
    ''' <summary>
    ''' Running byte total behind the progress bar. It is reset per attempt and, when resuming,
    ''' already includes the bytes in the existing local file.
    ''' </summary>
    Private _total_bytes_transfered As Long = 0
    Private _stop_mark_set As Boolean = False
    Private _sfdl_version As Integer
    ''' <summary>
    ''' Not reset in SetUpAndConnect, so it counts across the whole chain of nested retries.
    ''' </summary>
    Private _retry_count As Integer = 0
    Private _download_failed As Boolean = False
    Private _resuming_dowload As Boolean = False
    Private _resuming_base_file_size As Long = 0
#End Region

#Region "Constants"
    ''' <summary>
    ''' Because Download checks the count with &lt;=, retries happen at counts 0, 1 and 2. That
    ''' allows three retries, which is four attempts in all.
    ''' </summary>
    Const MAX_RETRY As Integer = 2
#End Region

#Region "Events"
    ''' <summary>
    ''' Raised once per top-level Download call, after any retries. _failed carries the outcome of
    ''' the last attempt.
    ''' </summary>
    Public Event DownloadFinished(ByVal _control As ctrFTPClient, ByVal _failed As Boolean)
    ''' <summary>
    ''' _value is an amount added to a running total. _reset_counter is True when that amount is a
    ''' starting size, such as an existing file's length or the full size of a file that is already
    ''' complete.
    ''' </summary>
    Public Event UpdateStatusProgressBarValue(ByVal _value As Long, ByVal _filename As String, ByVal _reset_counter As Boolean)
    Public Event UpdateStatusSpeed(ByVal _value As Integer, ByVal _filename As String)
    Public Event StopMarkSet(ByVal _file_name As String)
    Public Event StopMarkRemoved(ByVal _file_name As String)
#End Region

#Region "Property Definitions"
    Public Property ConnectionInfo() As ConnectionInfo
        Get
            Return _connection_info
        End Get
        Set(ByVal _value As ConnectionInfo)
            _connection_info = _value
        End Set
    End Property
    Public Property FileInfo() As FileInfo
        Get
            Return _file_info
        End Get
        Set(ByVal _value As FileInfo)
            _file_info = _value
        End Set
    End Property
    Public Property DownloadStoppped() As Boolean
        Get
            Return _download_stopped
        End Get
        Set(ByVal _value As Boolean)
            _download_stopped = _value
        End Set
    End Property
    Public Property Settings() As Settings
        Get
            Return _settings
        End Get
        Set(ByVal _value As Settings)
            _settings = _value
        End Set
    End Property
    Public ReadOnly Property isRunning() As Boolean
        Get
            Return _is_running
        End Get
    End Property
    Public Property GetSetSFDLFilename() As String
        Get
            Return _sfdl_filename
        End Get
        Set(ByVal _value As String)
            _sfdl_filename = _value
        End Set
    End Property
    Public Property GetSetSFDLDesciption() As String
        Get
            Return _sfdl_description
        End Get
        Set(ByVal _value As String)
            _sfdl_description = _value
        End Set
    End Property
    Public ReadOnly Property GetLocalFilePath() As String
        Get
            Return _dowload_local_filename
        End Get
    End Property
    Public ReadOnly Property GetStopMarkSet() As Boolean
        Get
            Return _stop_mark_set
        End Get
    End Property
    Public Property GetSetSFDLContainerVersion() As Integer
        Get
            Return _sfdl_version
        End Get
        Set(ByVal _value As Integer)
            _sfdl_version = _value
        End Set
    End Property

#End Region

    Private Sub RefreshLabel(ByVal value As Integer)
        If Me.InvokeRequired Then
            Me.Invoke(Sub() RefreshLabel(value))
        Else
            ' The label is left alone only when it already shows the cancelled text and the stop
            ' flag is set. This keeps a late speed event from overwriting the cancellation.
            If lbl_dl_speed_status.Text <> "Abgebrochen" Or Not _download_stopped Then
                lbl_dl_speed_status.Text = String.Format("{0} KB/s", value)
            End If
        End If
    End Sub
    Private Sub RefreshLabelwithText(ByVal value As String)
        If Me.InvokeRequired Then
            Me.Invoke(Sub() RefreshLabelwithText(value))
        Else
            lbl_dl_speed_status.Text = value
        End If
    End Sub
    Private Sub SetProgressBarMaximum(ByVal value As Integer)
        If Me.InvokeRequired Then
            Me.Invoke(Sub() SetProgressBarMaximum(value))
        Else
            ProgBarStatus.Maximum = value
        End If
    End Sub
    Private Sub SetPBStatusImage_OK()
        If Me.InvokeRequired Then
            Me.Invoke(Sub() SetPBStatusImage_OK())
        Else
            pb_status.Image = My.Resources.DownloadOK
        End If
    End Sub
    Private Sub SetPBStatusImage_Fail()
        If Me.InvokeRequired Then
            Me.Invoke(Sub() SetPBStatusImage_Fail())
        Else
            pb_status.Image = My.Resources.DownloadFail
        End If
    End Sub
    Private Sub SetPBStatusImage_Warning()
        If Me.InvokeRequired Then
            Me.Invoke(Sub() SetPBStatusImage_Warning())
        Else
            pb_status.Image = My.Resources.DownloadAbort
        End If
    End Sub
    ''' <summary>
    ''' Each call adds value to the running total and sets the bar to total / size * 100. For
    ''' example, a 2,000,000-byte file with 500,000 bytes received gives 25. The sum is made inside
    ''' the Invoke branch, so the total is changed only on the UI thread.
    ''' </summary>
    Private Sub RefreshProgressBar(ByVal value As Long)
        If Me.InvokeRequired Then
            Me.Invoke(Sub() RefreshProgressBar(value))
        Else
            Dim res As Integer = 0
            _total_bytes_transfered = _total_bytes_transfered + value
            If Not _file_size = 0 Then
                res = _total_bytes_transfered / _file_size * 100
                ProgBarStatus.Value = res
            End If
        End If
    End Sub
    Private Sub CheckItemEnableDisable(ByVal value As Boolean)
        If Me.InvokeRequired Then
            Me.Invoke(Sub() CheckItemEnableDisable(value))
        Else
            chkActivate.Enabled = value
        End If
    End Sub
#Region "Methods"
    ''' <summary>
    ''' Stops the download
    ''' </summary>
    ''' <param name="_value"></param>
    ''' <remarks></remarks>
    Friend Sub StopDownload(ByVal _value As Object)
        ' If a transfer is running, the client is cancelled, aborted and closed, so the blocking
        ' call inside Download fails and its Catch reports the cancellation. If no transfer is
        ' running, the row is marked cancelled here directly. Any error during the stop is
        ' swallowed.
        Try
            DownloadStoppped = True
            If isRunning Then
                If DownloadStoppped Then
                    _ftp_client.CancelAsync()
                    _ftp_client.Abort()
                    _ftp_client.Close()
                End If
            Else
                RefreshLabelwithText("Abgebrochen")
                SetPBStatusImage_Warning()
                CheckItemEnableDisable(True)
            End If
        Catch ex As Exception


        End Try
    End Sub
    ''' <summary>
    ''' Will be called when the max download speed has been changed by the user
    ''' </summary>
    ''' <param name="_value"></param>
    ''' <remarks></remarks>
    Private Sub MaxDownloadSpeedChangedEvent(ByVal _value As Integer)
        ' Only stored here. The running client does not get the new value from this method; it
        ' takes effect when SetUpAndConnect creates the next client.
        _max_download_speed = _value
    End Sub
    ''' <summary>
    ''' This will be called when the FTP LIB has won more Bytes. UI update
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FileTransferProgress(ByVal sender As Object, ByVal e As SFDL.FTP.FTP.TransferProgressEventArgs)

        Try
            If Not DownloadStoppped Then
                ' The count from each event is added to the running total, so it is treated as the
                ' bytes received since the previous event.
                RefreshProgressBar(e.BytesTransferred)
                RefreshLabel(e.KilobytesPerSecond)
                RaiseEvent UpdateStatusProgressBarValue(e.BytesTransferred, _file_info.GetSetFileName, False)
                RaiseEvent UpdateStatusSpeed(e.KilobytesPerSecond, _file_info.GetSetFileName)
            End If
            Application.DoEvents()
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Will be called when the download is complete
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FileTransferComplete(ByVal sender As Object, ByVal e As SFDL.FTP.FTP.TransferCompleteEventArgs)
        ' Download also calls this method with Nothing for both arguments when the file is already
        ' complete. That works because the arguments are never read.
        Try
            If Not DownloadStoppped Then
                RefreshLabelwithText("Abgeschlossen")
                CheckItemEnableDisable(False)
                SetPBStatusImage_OK()

            End If
        Catch ex As Exception

        End Try
    End Sub

#Region "Download"
    ''' <summary>
    ''' Start the download
    ''' </summary>
    ''' <param name="_state"></param>
    ''' <remarks></remarks>
    Friend Sub Download(ByVal _state As Object)
        Dim _tools As New Tools()
        ' Set when a nested retry has already done the final work. This frame then skips the MD5
        ' check and DownloadFinished, so the host is notified once per chain.
        Dim _retried As Boolean = False
        Try
            ' The order matters: the connection must be open before the directory change, and the
            ' remote size must be known before DownloadFile compares it with the local file.
            SetUpAndConnect()
            ChangeDirectory()
            _dowload_local_filename = _tools.GetDownloadFilePath(_settings, GetSetSFDLDesciption, GetSetSFDLFilename, _file_info)
            Debug.WriteLine("Local Filename: " & _dowload_local_filename)
            UpdateFileSize()
            DownloadFile()
        Catch ex As FileAlreadyCompletedException
            ' Thrown by DownloadFile when a resumable local file already has the remote size.
            ' SetUpAndConnect reset the total to 0, so adding the full size fills the bar to 100.
            RefreshProgressBar(_file_size)
            RaiseEvent UpdateStatusProgressBarValue(_file_size, _file_info.GetSetFileName, True)
            FileTransferComplete(Nothing, Nothing)
        Catch ex As FtpException
            ' Aborting the client from StopDownload also ends up here, so the stop flag decides
            ' whether this is reported as a failure or as a cancellation.
            If Not _download_stopped Then
                Dim _reason As String
                ' Maps the server's last reply code to a status text. An unknown code is checked
                ' for the directory-change error message before falling back to a generic server
                ' error.
                Select Case ex.LastResponse.Code
                    Case 550
                        _reason = "Datei nicht gefunden"
                    Case 425
                        _reason = "Kann Verbindung nicht öffnen"
                    Case 450
                        _reason = "Datei nicht gefunden"
                    Case 120
                        _reason = "Server voll"
                    Case 10068
                        _reason = "Server voll"
                    Case Else
                        If ex.Message.Contains("Could not change working directory") Then
                            _reason = "Ordner nicht gefunden"
                        Else
                            _reason = "Server Fehler"
                        End If
                End Select
                RefreshLabelwithText(_reason)
                ' Failure and success disable the activation checkbox, while a cancellation
                ' enables it again.
                CheckItemEnableDisable(False)
                SetPBStatusImage_Fail()
                _download_failed = True
            Else
                RefreshLabelwithText("Abgebrochen")
                If chkActivate.Checked Then CheckItemEnableDisable(True)
                SetPBStatusImage_Warning()
                _download_failed = False

            End If
        Catch ex As DownloadCancledException
            ' Raised by SetUpAndConnect when the stop flag was already set before connecting.
            RefreshLabelwithText("Abgebrochen")
            SetPBStatusImage_Warning()
            CheckItemEnableDisable(True)
            _download_failed = False

        Catch ex As Exception
            If Not DownloadStoppped Then
                RefreshLabelwithText("Server Fehler")
                CheckItemEnableDisable(False)
                SetPBStatusImage_Fail()
                _download_failed = True
            Else
                RefreshLabelwithText("Abgebrochen")
                SetPBStatusImage_Warning()
                CheckItemEnableDisable(True)
                _download_failed = False
            End If
        Finally
            ' Removing the handlers keeps the old client from calling back into this control after
            ' the next attempt replaces it.
            RemoveHandler _ftp_client.TransferProgress, AddressOf FileTransferProgress
            RemoveHandler _ftp_client.TransferComplete, AddressOf FileTransferComplete
            ' The client is closed and disposed only if it is still connected. After a
            ' StopDownload abort, Close has already been called.
            If _ftp_client.IsConnected Then
                _ftp_client.Close()
                Thread.Sleep(500)
                _ftp_client.Dispose()
            End If
            ' Only failures that were not caused by a stop are retried. A cancellation goes
            ' straight to the final reporting.
            If Not DownloadStoppped And _download_failed Then
                If _retry_count <= MAX_RETRY Then
                    _retry_count = _retry_count + 1
                    RefreshLabelwithText("Retry (" & _retry_count.ToString & ") - Warte 3 sek.")
                    Thread.Sleep(3000)
                    ' The retry re-enters Download from inside this Finally block. The nested call
                    ' runs its full sequence, including its own Finally block, before control
                    ' returns here, so this call skips the rest below.
                    Download(New Object())
                    _retried = True
                Else
                    Debug.WriteLine("Maximale Anzahl an Retries erreicht!")
                End If
            End If
            If Not _retried Then
                ' The check runs only when the stored hash passes isValidMD5. It can also run
                ' after the last retry has failed, and then it reports on whatever file is on
                ' disk.
                If _tools.isValidMD5(_file_info.GetSetMD5FileHash) And Not _download_stopped Then
                    RefreshLabelwithText("Prüfe MD5-Hash...")
                    If File.Exists(_dowload_local_filename) Then
                        ' The computed hash is lower-cased and compared ordinally with the stored
                        ' hash as it stands, so only a lower-case stored hash can match.
                        If String.Equals(_tools.MD5FileHash(_dowload_local_filename).ToLower, _file_info.GetSetMD5FileHash) Then
                            RefreshLabelwithText("MD5-Hash OK")
                            SetPBStatusImage_OK()
                        Else
                            RefreshLabelwithText("MD5-Hash ungleich")
                            SetPBStatusImage_Warning()
                        End If
                    Else
                        RefreshLabelwithText("Datei konnte nicht gefunden werden")
                        SetPBStatusImage_Warning()
                    End If
                End If
                RaiseEvent UpdateStatusSpeed(0, _file_info.GetSetFileName)
                Thread.Sleep(100)
                ' Cleared before DownloadFinished is raised, so handlers see isRunning as False.
                _is_running = False
                RaiseEvent DownloadFinished(Me, _download_failed)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Tries to change the directory
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ChangeDirectory()
        ' A failure here raises an FtpException, and Download's Case Else recognises it by its
        ' message text.
        _ftp_client.ChangeDirectory(_file_info.GetSetDirectoryPath)
    End Sub
    ''' <summary>
    ''' Updates the file size
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub UpdateFileSize()
        ' In non-binary modes _file_size stays 0. An empty local file then equals that size and is
        ' treated as already complete, and any other existing file is resumed.
        If _ftp_client.FileTransferType = TransferType.Binary Then
            RefreshLabelwithText("Aktualisiere Dateigröße...")
            _file_size = _ftp_client.GetFileSize(_file_info.GetSetFileName)
        End If
    End Sub
    ''' <summary>
    ''' Is starting the download
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DownloadFile()
        Dim _tools As Tools = New Tools()
        Dim _fi As System.IO.FileInfo
        ' With the Resume setting, an existing file of any length other than the remote size is
        ' counted into the progress. For example, 4,000,000 of 10,000,000 bytes starts the bar at
        ' 40. With any other setting the local file is deleted before the transfer.
        If System.IO.File.Exists(_dowload_local_filename) Then
            _fi = New System.IO.FileInfo(_dowload_local_filename)
            If _settings.GetSetExistingFileHandling = FileAction.Resume Then
                If Not _fi.Length = _file_size Then
                    RefreshProgressBar(_fi.Length)
                    RaiseEvent UpdateStatusProgressBarValue(_fi.Length, _file_info.GetSetFileName, True)
                    _resuming_base_file_size = _fi.Length()
                    _resuming_dowload = True
                Else
                    Throw New FileAlreadyCompletedException()
                End If
            Else
                System.IO.File.Delete(_fi.FullName)
            End If
        End If
        RefreshLabelwithText("Lade Datei herunter...")
        ' The existing-file setting is passed on to the client, which does the actual resume or
        ' overwrite.
        _ftp_client.GetFile(_file_info.GetSetFileName, _dowload_local_filename, _settings.GetSetExistingFileHandling)
    End Sub
    ''' <summary>
    ''' Is basically for setting up all the FTP connection specific values and stuff 
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetUpAndConnect()
        ' Runs at the start of every attempt. It resets the per-attempt counters and flags but not
        ' the retry count.
        Dim _tools As New Tools()
        '' Reset FTP Client
        _ftp_client = New FtpClient()
        '' Reset vars
        _total_bytes_transfered = 0
        _file_size = 0
        _resuming_dowload = False
        _download_failed = False
        _resuming_base_file_size = 0

        ' Checked after the reset and before any network activity, so a stop made while waiting
        ' for a retry ends the attempt without connecting.
        If DownloadStoppped Then
            '' Check if the user has stopped the download
            Throw New DownloadCancledException()
        End If

        ' Settings are read again from the main form on each attempt, which replaces any value
        ' given through the Settings property.
        _settings = frm_main.GetSettings

        '' Set up ftp stuff
        _ftp_client.Host = _connection_info.GetSetHost
        _ftp_client.Port = _connection_info.GetSetPort
        _ftp_client.SecurityProtocol = _connection_info.GetSetSecurityProtocol
        _ftp_client.DataTransferMode = _connection_info.GetSetTransferMode
        _ftp_client.FileTransferType = _connection_info.GetSetTransferType
        _ftp_client.IsLoggingOn = False

        '' Check the SFDL Version
        If GetSetSFDLContainerVersion >= 4 Then
            _ftp_client.CharacterEncoding = _tools.ConvertEncodingEnumToEncoding(_connection_info.GetSetCharacterEncoding)
        Else
            _ftp_client.CharacterEncoding = Encoding.Default
        End If

        _ftp_client.MaxDownloadSpeed = _max_download_speed
        If _file_info.GetSetDirectoryRoot Is Nothing Then
            _file_info.GetSetDirectoryRoot = String.Empty
        End If
        ' Set before Open, so a stop issued while connecting takes the abort path in StopDownload.
        _is_running = True
        '' Check if authorization is required
        RefreshLabelwithText("Verbinde...")
        If _connection_info.GetSetAuthRequired Then
            _ftp_client.Open(_connection_info.GetSetUsername, _connection_info.GetSetPassword)
        Else
            '' Use anonymous access
            _ftp_client.Open("anonymous", "")
        End If
        '' Add handler for events
        AddHandler _ftp_client.TransferProgress, AddressOf FileTransferProgress
        ' Attached after Open on the fresh client, and removed again in Download's Finally.
        AddHandler _ftp_client.TransferComplete, AddressOf FileTransferComplete
    End Sub
#End Region
#End Region

    Private Sub ctrFTPClient_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Subscribes to the main form's speed event so that later changes reach
        ' _max_download_speed.
        AddHandler frm_main.MaxDownloadSpeedChanged, AddressOf MaxDownloadSpeedChangedEvent
        Me.Dock = DockStyle.Fill
    End Sub
End Class
