' Collects helper routines for the downloader: XML (de)serialization, MD5 hashing and checks,
' archive name tests, time and size formatting, platform detection, HTTP downloads, registration
' of the sfdl URI scheme, and loading a container into the main form. The central path is
' OpenSFDLFile, which reads a container through XMLDeSerialize, decrypts it when flagged,
' publishes it to frm_main, and builds one ctrFTPClient per listed file. While building those
' controls it calls GetDownloadFilePath, which is guarded by IsInsideDirectory, to untick files
' already present locally. Tools keeps no fields; the shared state it changes lives on frm_main,
' which OpenSFDLFile clears and refills.
Imports System.IO
Imports System.Xml.Serialization
Imports System.Security
Imports System.Security.Cryptography
Imports System.Windows.Forms
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Threading
Public Class Tools

#Region "Variables"
    ''' <summary>
    ''' Win32 call behind No_Sleep; it returns the previous execution state, or zero when it fails.
    ''' </summary>
    Private Declare Function SetThreadExecutionState Lib "kernel32" (ByVal esflags As EXECUTION_STATE) As EXECUTION_STATE
#End Region

#Region "Subs"
    ''' <summary>
    ''' The serializer is built from the runtime type of Obj, and FileMode.Create truncates any
    ''' existing file before writing.
    ''' </summary>
    Public Sub XMLSerialize(ByVal Obj As Object, ByVal FileName As String)

        Dim XS As New XmlSerializer(Obj.GetType())
        Using FS As New FileStream(FileName, FileMode.Create)
            XS.Serialize(FS, Obj)
        End Using

    End Sub

    ''' <summary>
    ''' Obj only supplies the target type and is not filled in; a new object is returned, so callers
    ''' must assign the result, as OpenSFDLFile does with Container. XmlSerializer reports malformed
    ''' XML as InvalidOperationException.
    ''' </summary>
    Public Function XMLDeSerialize(ByVal Obj As Object, ByVal FileName As String) As Object

        Dim XS As New XmlSerializer(Obj.GetType())
        Using SR As New StreamReader(FileName)
            Return XS.Deserialize(SR)
        End Using

    End Function

    ''' <summary>
    ''' Null or empty input gives False before matching. The pattern has no anchors, so any run of
    ''' 32 lowercase hex characters anywhere in s counts, and uppercase letters don't match.
    ''' </summary>
    Public Function isValidMD5(ByVal s As String) As Boolean
        Dim regex As Regex = New Regex("[0-9a-f]{32}")
        If String.IsNullOrEmpty(s) Then
            Return False
        End If
        Dim m As Match = regex.Match(s)
        If (m.Success) Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Hashes the whole file with MD5 and returns the 16-byte digest as 32 uppercase hex
    ''' characters, since VB's Hex emits uppercase.
    ''' </summary>
    Public Function MD5FileHash(ByVal sFile As String) As String
        Dim Hash, HexFormat As String
        Dim crypto As New MD5CryptoServiceProvider
        Dim stream As FileStream

        Hash = ""
        HexFormat = ""

        stream = New FileStream(sFile, FileMode.Open, FileAccess.Read, FileShare.Read, 8192)
        crypto.ComputeHash(stream)
        stream.Close()

        Dim hashModelByte As Byte() = crypto.Hash

        For i As Integer = 0 To hashModelByte.Length - 1
            HexFormat = Hex(hashModelByte(i))
            ' Hex drops leading zeros: byte 10 gives "A", which is padded to "0A" so every byte
            ' takes exactly two characters.
            If Len(HexFormat) = 1 Then HexFormat = "0" & HexFormat
            Hash = Hash & HexFormat
        Next
        Return Hash
    End Function

    ''' <summary>
    ''' For multi-part names only the first volume counts: "a.part01.rar" and "a.part1.rar" give
    ''' True, "a.part02.rar" gives False. Without ".part", names ending in .rar, .zip or .7z give
    ''' True, and any other name reaches End Function and returns the default False. All tests are
    ''' case-sensitive, so "A.RAR" gives False.
    ''' </summary>
    Public Function isFileArchive(ByVal _file As String) As Boolean
        If _file.Contains(".part") Then
            If _file.EndsWith(".part01.rar") = True Or _file.EndsWith(".part1.rar") = True Then
                Return True
            Else
                Return False
            End If
        Else
            If _file.EndsWith(".rar") = True Then Return True
            If _file.EndsWith(".zip") = True Then Return True
            If _file.EndsWith(".7z") = True Then Return True
        End If
    End Function

    ''' <summary>
    ''' Reports the bitness of the running process, not the OS: a 32-bit process on 64-bit Windows
    ''' gets False.
    ''' </summary>
    Public Function isx64() As Boolean
        If (IntPtr.Size = 8) Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Flags combined with Or for SetThreadExecutionState; ES_CONTINUOUS occupies the top bit, so
    ''' its Integer value is negative.
    ''' </summary>
    Public Enum EXECUTION_STATE As Integer
        ES_SYSTEM_REQUIRED = &H1
        ES_DISPLAY_REQUIRED = &H2
        ES_CONTINUOUS = &H80000000
    End Enum

    ''' <summary>
    ''' Hours come from TotalHours, so they keep counting past a day, while minutes and seconds are
    ''' the TimeSpan components, each padded to two digits. For example, 90061000 ms gives
    ''' "25:01:01". Fractional seconds are dropped.
    ''' </summary>
    Public Function mSecToHMS(ByVal millSec As Double) As String
        Dim totTime As TimeSpan
        Dim H As Integer
        Dim M As String
        Dim s As String
        Dim Hs As String
        Dim CompleteTime As String
        totTime = TimeSpan.FromMilliseconds(millSec)
        H = Math.Truncate(totTime.TotalHours)
        Hs = Format(H, "0#") & ":"
        M = Format(totTime.Minutes, "0#") & ":"
        s = Format(totTime.Seconds, "0#")
        CompleteTime = Hs & M & s
        Return CompleteTime
    End Function

    ''' <summary>
    ''' Returns True for Unix, MacOSX and the raw platform value 128, so macOS also takes the
    ''' non-Windows branches, such as keeping settings beside the executable in GetSettingsFilePath.
    ''' </summary>
    Public Function isLinux() As Boolean
        Select Case Environment.OSVersion.Platform
            Case PlatformID.Unix, PlatformID.MacOSX, CType(128, PlatformID)
                'This is linux
                Return True
            Case Else
                'This is win
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Starts Windows Explorer with /e,/select,&lt;path&gt;, which opens the containing folder with
    ''' the item selected.
    ''' </summary>
    Public Sub OpenExplorer(path As String)
        Dim psi As New ProcessStartInfo()
        psi.Arguments = "/e,/select," + path + ""
        psi.FileName = "explorer.exe"
        Process.Start(psi)
    End Sub

    ''' <summary>
    ''' Splits a total speed limit across threads and returns 0 when there is no limit or when any
    ''' step throws.
    ''' </summary>
    Public Function CalculateMaxDownloadSpeed(ByVal _sfdl_max_thread As Integer, ByVal _active_thread_count As Integer, ByVal _max_speed As String) As Integer
        Dim max_speed As Integer = 0
        Try
            ' Integer.Parse runs before the emptiness test, so an empty or non-numeric limit
            ' throws and the Catch leaves 0. A limit of "0" still enters this branch because the
            ' string is non-empty, and 0 divided by the thread count is 0.
            If Integer.Parse(_max_speed) > 0 Or Not String.IsNullOrEmpty(_max_speed) Then
                ' The divisor is the smaller of the two counts. With a limit of 1000, sfdl max 3
                ' and 5 active, 1000/3 = 333.33 and CInt gives 333. With sfdl max 4 and 2 active,
                ' the result is 500. A zero divisor gives Infinity, CInt overflows, and the Catch
                ' returns 0.
                If _sfdl_max_thread < _active_thread_count Then
                    max_speed = CInt(Integer.Parse(_max_speed) / _sfdl_max_thread)
                Else
                    max_speed = CInt(Integer.Parse(_max_speed) / _active_thread_count)
                End If
            Else
                max_speed = 0
            End If
        Catch ex As Exception
        End Try
        Return max_speed
    End Function

    ''' <summary>
    ''' Get the full path of a file for downloading.
    ''' </summary>
    ''' <param name="_settings">Main settings for getting the download directory.</param>
    ''' <param name="_sfdl_description">Desciption of a sfdl container for creating a folder with the sfd description.</param>
    ''' <param name="_sfdl_filename">Filename of the sfdl container for creating a folder with the sfdl container filename.</param>
    ''' <param name="_file_info">Get the informations of a file which should be downloaded.</param>
    ''' <returns>Path for downloading the file.</returns>
    Public Function GetDownloadFilePath(ByVal _settings As Settings, _sfdl_description As String, ByVal _sfdl_filename As String, ByVal _file_info As FileInfo) As String
        Dim Final_File_Path As String = String.Empty
        Dim Final_Download_Path As String = String.Empty
        Dim Final_Relative_path As String = String.Empty
        'Check if we need an extra created folder
        If _settings.GetSetCreateDownloadDir = True Then
            'Before generating the path we need want to use the sfdl description?
            If _settings.GetSetCreateDownloadDirUseDescription = True And Not String.IsNullOrEmpty(_sfdl_description) Then
                Final_Download_Path = System.IO.Path.Combine(_settings.GetSetDownloadDirectory, _sfdl_description)
            Else
                Final_Download_Path = System.IO.Path.Combine(_settings.GetSetDownloadDirectory, _sfdl_filename)
            End If
        Else
            Final_Download_Path = _settings.GetSetDownloadDirectory
        End If

        'Create the relative path for the file
        If Not String.IsNullOrEmpty(_file_info.GetSetDirectoryRoot) Then
            ' Example: root "/pub", directory "/pub/Show/S01" gives "/Show/S01", then "\Show\S01",
            ' then "Show\S01". With download folder "D:\DL" and description folder "Show", the
            ' path becomes "D:\DL\Show\Show\S01". Replace removes the root text wherever it
            ' occurs, not only as a prefix. An empty root or an empty remainder puts the file
            ' straight into Final_Download_Path.
            Final_Relative_path = _file_info.GetSetDirectoryPath.Replace(_file_info.GetSetDirectoryRoot, "")
            If Not String.IsNullOrEmpty(Final_Relative_path) Then
                Final_Relative_path = Final_Relative_path.Replace("/", "\")
                If Final_Relative_path.StartsWith("\") Then
                    Final_Relative_path = Final_Relative_path.Remove(0, 1) 'Remove '\' at the start of the path description
                End If
                Final_Download_Path = System.IO.Path.Combine(Final_Download_Path, Final_Relative_path)
            End If
        End If
        Final_File_Path = System.IO.Path.Combine(Final_Download_Path, _file_info.GetSetFileName)

        ' Both the folder and the full file path are compared with the configured download
        ' directory after normalization. A relative part with ".." segments, or a rooted part that
        ' Path.Combine lets replace the base, resolves outside that directory and raises
        ' IOException here, before any folder is created.
        If Not IsInsideDirectory(_settings.GetSetDownloadDirectory, Final_Download_Path) Or Not IsInsideDirectory(_settings.GetSetDownloadDirectory, Final_File_Path) Then
            Throw New System.IO.IOException("Ungültiger Dateipfad: " + Final_File_Path)
        End If

        ' Creating the folder is a side effect of computing the path; OpenSFDLFile calls this for
        ' each listed file, so opening a container creates the folders for every path that passes
        ' the check.
        If Not System.IO.Directory.Exists(Final_Download_Path) Then
            System.IO.Directory.CreateDirectory(Final_Download_Path)
        End If

        Return Final_File_Path
    End Function

    ''' <summary>
    ''' The settings file: under appdata on Windows (the folder is created), beside the executable on
    ''' Linux.
    ''' </summary>
    Public Function GetSettingsFilePath() As String
        Dim _settings_file_path As String
        ' isLinux is also True on macOS, so that platform uses the executable's folder too. On
        ' Windows the subfolder is created first so the settings file can later be written into
        ' it.
        If Not isLinux() = True Then
            _settings_file_path = System.IO.Path.Combine(Environment.GetEnvironmentVariable("appdata"), "SFDL.NET")

            If Not IO.Directory.Exists(_settings_file_path) Then
                IO.Directory.CreateDirectory(_settings_file_path)
            End If
            _settings_file_path = System.IO.Path.Combine(Environment.GetEnvironmentVariable("appdata"), "SFDL.NET\settings.xml")
        Else
            _settings_file_path = System.IO.Path.Combine(System.Windows.Forms.Application.StartupPath, "settings.xml")
        End If
        Return _settings_file_path
    End Function

    ''' <summary>
    ''' Resolves both paths with GetFullPath, so "." and ".." collapse; empty input means the
    ''' current directory. It then trims trailing separators, appends exactly one, and does a
    ''' case-insensitive prefix test. Malformed paths make GetFullPath throw, and that exception
    ''' reaches the caller.
    ''' </summary>
    Private Shared Function IsInsideDirectory(ByVal _base As String, ByVal _path As String) As Boolean
        Dim sep As String = System.IO.Path.DirectorySeparatorChar.ToString()
        ' The appended separator stops "C:\DL2\x" from counting as inside "C:\DL": "C:\DL2\x\"
        ' does not start with "C:\DL\". A path equal to the base still counts as inside.
        Dim base_full As String = System.IO.Path.GetFullPath(If(String.IsNullOrEmpty(_base), ".", _base)).TrimEnd(System.IO.Path.DirectorySeparatorChar, System.IO.Path.AltDirectorySeparatorChar) & sep
        Dim path_full As String = System.IO.Path.GetFullPath(If(String.IsNullOrEmpty(_path), ".", _path)).TrimEnd(System.IO.Path.DirectorySeparatorChar, System.IO.Path.AltDirectorySeparatorChar) & sep
        Return path_full.StartsWith(base_full, StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' The panel, info menu and header checkboxes are reset before anything is read, so a failure
    ''' or a cancelled password prompt leaves an empty list. Every string the download controls use
    ''' (paths, names, host, credentials) is decrypted before frm_main receives the container and
    ''' before any ctrFTPClient or download path is built from it.
    ''' </summary>
    Public Sub OpenSFDLFile(ByVal _file As String)
        Dim Container As New SFDL_File
        Dim ControlList As New List(Of Control)
        Try

            'Clean up list
            frm_main.MainLayoutPanel.Controls.Clear()
            frm_main.ToolInfo.DropDownItems.Clear()

            frm_main.chk_Panel_Header.Checked = True
            frm_main.AlleMakierenToolStripMenuItem.Checked = True
            frm_main.SetFullDownloadSize = 0

            Container = XMLDeSerialize(Container, _file)
            ' The Throw is caught by the outer handler, which shows the message and resets the
            ' form, so a too-new container is never published.
            If Container.GetSetFileVersion > 4 Then
                Throw New Exception("Die SFDL Loader ist nicht kompatibel zu dieser SFDL Datei. Bitte lade dir die aktuellste Version herunter!")
            End If
            'Handle Encryptet SFDL Files
            If Container.GetSetEncryptet = True Then
                Dim password As String = String.Empty
                Dim _aes As New SFDL.Crypto.AES
                ' The dialog receives the uploader string while it is still encrypted; the
                ' password it returns is then used for every DecryptString call below.
                frm_opensfdl_encrypted.SetTestDecryptString = Container.GetsetUploader
                If frm_opensfdl_encrypted.ShowDialog() = DialogResult.OK Then
                    password = frm_opensfdl_encrypted.GetPassword
                    frm_opensfdl_encrypted.Dispose()
                    ''Decrypt the encryptet items
                    Container.GetSetDescription = _aes.DecryptString(Container.GetSetDescription, password)
                    Container.GetsetUploader = _aes.DecryptString(Container.GetsetUploader, password)
                    For Each item In Container.GetSetFileInfoList
                        item.GetSetDirectoryPath = _aes.DecryptString(item.GetSetDirectoryPath, password)
                        item.GetSetDirectoryRoot = _aes.DecryptString(item.GetSetDirectoryRoot, password)
                        item.GetSetFileFullPath = _aes.DecryptString(item.GetSetFileFullPath, password)
                        item.GetSetFileName = _aes.DecryptString(item.GetSetFileName, password)
                        item.GetSetMD5FileHash = _aes.DecryptString(item.GetSetMD5FileHash, password)
                    Next
                    Container.GetSetConnectionInfo.GetSetHost = _aes.DecryptString(Container.GetSetConnectionInfo.GetSetHost, password)
                    Container.GetSetConnectionInfo.GetSetName = _aes.DecryptString(Container.GetSetConnectionInfo.GetSetName, password)
                    Container.GetSetConnectionInfo.GetSetPassword = _aes.DecryptString(Container.GetSetConnectionInfo.GetSetPassword, password)
                    Container.GetSetConnectionInfo.GetSetPath = _aes.DecryptString(Container.GetSetConnectionInfo.GetSetPath, password)
                    Container.GetSetConnectionInfo.GetSetUsername = _aes.DecryptString(Container.GetSetConnectionInfo.GetSetUsername, password)

                Else
                    ' Cancelling leaves the panel as cleared at the top and adds no controls.
                    frm_opensfdl_encrypted.Dispose()
                    Exit Sub
                End If
            End If
            'Save the sfdl conatiner to the main form
            frm_main.GetSetCurrentSFDLFile = Container

            'Save the path of the container file
            frm_main.GetSetCurrentSFDLFilePath = _file

            If Not String.IsNullOrEmpty(Container.GetsetUploader) Then
                frm_main.ToolInfo.DropDownItems.Add("Uploader: " + Container.GetsetUploader, My.Resources.upper)
                frm_main.ToolInfo.Visible = True
            End If

            If Not String.IsNullOrEmpty(Container.GetSetDescription) Then
                frm_main.ToolInfo.DropDownItems.Add("Beschreibung: " + Container.GetSetDescription, My.Resources.desciption)
                frm_main.ToolInfo.Visible = True
            End If

            ' BackgroundWorker.RunWorkerAsync throws while the worker is busy, so a lookup already
            ' running is left alone and this host is not queried.
            If frm_main.bgw_whois.IsBusy <> True Then
                ' Start the asynchronous operation.
                frm_main.bgw_whois.RunWorkerAsync(Container.GetSetConnectionInfo.GetSetHost)
            End If


            For Each item In Container.GetSetFileInfoList
                Dim FTPClientControl As New ctrFTPClient
                Dim download_file As String = String.Empty
                FTPClientControl.lbl_file_name.Text = item.GetSetFileName
                FTPClientControl.lbl_file_size.Text = item.GetSetFileSize
                FTPClientControl.lbl_dl_speed_status.Text = "0 KB/s"
                FTPClientControl.ProgBarStatus.Value = 0

                FTPClientControl.FileInfo = item
                FTPClientControl.ConnectionInfo = Container.GetSetConnectionInfo
                FTPClientControl.GetSetSFDLFilename = System.IO.Path.GetFileNameWithoutExtension(_file)
                FTPClientControl.GetSetSFDLDesciption = Container.GetSetDescription

                FTPClientControl.GetSetSFDLContainerVersion = Container.GetSetFileVersion

                'Disable file if it alredy exists and check if the size is 100% equal
                Try
                    ' A file already on disk at the computed path whose length equals the listed
                    ' size starts unticked. Any error here, including the outside-directory
                    ' IOException, is ignored and the control keeps its default state.
                    download_file = GetDownloadFilePath(frm_main.GetSettings, Container.GetSetDescription, System.IO.Path.GetFileNameWithoutExtension(_file), item)
                    If System.IO.File.Exists(download_file) Then
                        Dim downloaded_file As New System.IO.FileInfo(download_file)
                        If downloaded_file.Length = item.GetSetFileSize Then
                            FTPClientControl.chkActivate.Checked = False
                        End If
                    End If

                Catch ex As Exception
                    'don't handle any error here
                End Try


                ControlList.Add(FTPClientControl)
            Next

            frm_main.MainLayoutPanel.Controls.AddRange(ControlList.ToArray)

            ' Clean Up
            MemoryManagement.FlushMemory()
        Catch ex As Exception
            ' Every failure in the load ends here, including the version check and decryption. The
            ' panel is cleared and the header state is reset as at the start; unlike the start,
            ' the info menu is also hidden.
            MessageBox.Show("SFDL Datei konnte nicht geöffnet werden!" & ControlChars.NewLine & ex.Message, "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)

            'Clean up list
            frm_main.MainLayoutPanel.Controls.Clear()

            frm_main.chk_Panel_Header.Checked = True
            frm_main.AlleMakierenToolStripMenuItem.Checked = True
            frm_main.SetFullDownloadSize = 0
            frm_main.ToolInfo.Visible = False
        End Try
    End Sub

    ''' <summary>
    ''' Treats value as minutes and returns mm:ss when the Hours component is 0, otherwise hh:mm:ss.
    ''' For example, 12.25 gives "12:15" and 75.5 gives "01:15:30". If FromMinutes rejects the value
    ''' (NaN or out of range), the result is "0".
    ''' </summary>
    Public Function ConvertDecimal2Time(ByVal value As Double) As String
        Dim retTime As String = String.Empty
        Try
            Dim Timex As TimeSpan = TimeSpan.FromMinutes(value)
            If Timex.Hours.Equals(0) Then
                retTime = String.Format("{0:D2}:{1:D2}", Timex.Minutes, Timex.Seconds)
            Else
                retTime = String.Format("{0:D2}:{1:D2}:{2:D2}", Timex.Hours, Timex.Minutes, Timex.Seconds)
            End If
        Catch
            retTime = "0"
        End Try
        Return retTime
    End Function

    ''' <summary>
    ''' Fetches the URL with a 20-second timeout and decodes the response body as an image. On any
    ''' failure the exception text goes to the console and Nothing is returned, so callers must
    ''' handle Nothing.
    ''' </summary>
    Public Function DownloadImage(ByVal _URL As String) As Image

        Dim img As Image = Nothing

        Try
            Dim _HttpWebRequest As System.Net.HttpWebRequest = CType(System.Net.WebRequest.Create(_URL), System.Net.HttpWebRequest)

            _HttpWebRequest.AllowWriteStreamBuffering = True
            _HttpWebRequest.UserAgent = "Mozilla/4.0 (compatible; MSIE 7.0; Windows NT 5.1)"
            _HttpWebRequest.Referer = "http://www.google.com/"
            _HttpWebRequest.Timeout = 20000

            Using _WebResponse As System.Net.WebResponse = _HttpWebRequest.GetResponse()
                Dim _Stream As System.IO.Stream = _WebResponse.GetResponseStream()

                img = Image.FromStream(_Stream)
            End Using

        Catch _Exception As Exception
            Console.WriteLine("Exception caught in process: {0}", _Exception.ToString())
            Return Nothing
        End Try

        Return img

    End Function

    ''' <summary>
    ''' ES_CONTINUOUS keeps the system- and display-required flags in force for this thread until
    ''' SetThreadExecutionState is called again. The return value is the previous state; if the call
    ''' throws, for example where kernel32 is unavailable, the default 0 is returned.
    ''' </summary>
    Public Function No_Sleep() As EXECUTION_STATE

        Dim result As EXECUTION_STATE

        'Set state in OS and retrieve result.
        Try
            ' ES_DISPLAY_REQUIRED
            result = SetThreadExecutionState(EXECUTION_STATE.ES_CONTINUOUS Or EXECUTION_STATE.ES_SYSTEM_REQUIRED Or EXECUTION_STATE.ES_DISPLAY_REQUIRED)
        Catch ex As Exception
        End Try

        Return result

    End Function

    ''' <summary>
    ''' Divides by 1024 three times and rounds to three decimals: 1610612736 bytes gives 1.5, so
    ''' "1.5 GB", and 1000000 bytes gives 0.000931, shown as "0.001 GB". The number uses the current
    ''' culture's decimal separator.
    ''' </summary>
    Public Function ConvertBytesToGB(ByVal _bytes_value As Long) As String
        Dim converted_size As String = String.Empty
        Dim converted_value As Double = 0
        Const KB As Int64 = 1024
        If Not _bytes_value = 0 Then
            converted_value = _bytes_value / KB / KB / KB
            converted_value = Math.Round(converted_value, 3)
            converted_size = converted_value & " " & "GB"
        Else
            converted_size = "0 GB"
        End If
        Return converted_size
    End Function
    ''' <summary>
    ''' Registers the sfdl URI scheme under HKEY_CLASSES_ROOT so the shell launches _path with the
    ''' URI as its argument. Writing there usually needs elevated rights. Any exception, including
    ''' access denied, returns False, possibly after part of the tree was already written.
    ''' </summary>
    Public Function RegisterSFDLURIHandler(ByVal _path As String) As Boolean
        Dim registry_key As Microsoft.Win32.RegistryKey
        Dim is_installed As Boolean = False
        Dim classes_root_subkeys() As String
        Try
            classes_root_subkeys = My.Computer.Registry.ClassesRoot.GetSubKeyNames
            For count As Integer = 0 To classes_root_subkeys.Length - 1
                Dim _key As String = classes_root_subkeys(count)
                If _key.Equals("sfdl") Then
                    is_installed = True
                End If
            Next
            If is_installed = True Then
                ' The old tree is deleted first so no stale subkeys survive the rewrite.
                My.Computer.Registry.ClassesRoot.DeleteSubKeyTree("sfdl")
            End If
            registry_key = My.Computer.Registry.ClassesRoot.CreateSubKey("sfdl")
            registry_key.SetValue("", "URL:SFDL.NET Protocol Handler")
            ' An empty "URL Protocol" value is what marks the key as a URL scheme for the shell.
            registry_key.SetValue("URL Protocol", "", Microsoft.Win32.RegistryValueKind.String)
            registry_key.Close()

            'Add DefaultIcon content key
            registry_key = My.Computer.Registry.ClassesRoot.CreateSubKey("sfdl\DefaultIcon")
            registry_key.SetValue("", """" + _path + """")
            registry_key.Close()

            'Add DefaultIcon shell key
            My.Computer.Registry.ClassesRoot.CreateSubKey("sfdl\shell").Close()
            My.Computer.Registry.ClassesRoot.CreateSubKey("sfdl\shell\open").Close()

            'Add DefaultIcon command key
            registry_key = My.Computer.Registry.ClassesRoot.CreateSubKey("sfdl\shell\open\command")
            ' The shell replaces "%1" with the full URI; both it and the executable path are
            ' quoted so spaces survive.
            registry_key.SetValue("", """" + _path + """ ""%1""", Microsoft.Win32.RegistryValueKind.String)
            registry_key.Close()
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Saves the response body to a new randomly named file in the temp folder and returns its
    ''' path. On any failure it shows a message box and returns String.Empty, so callers must test
    ''' for an empty result.
    ''' </summary>
    Public Function DownloadFile(ByVal _url As String) As String
        Try
            Dim _HttpWebRequest As System.Net.HttpWebRequest = CType(System.Net.WebRequest.Create(_url), System.Net.HttpWebRequest)

            _HttpWebRequest.AllowWriteStreamBuffering = True
            _HttpWebRequest.UserAgent = "Mozilla/4.0 (compatible; MSIE 7.0; Windows NT 5.1)"
            _HttpWebRequest.Timeout = 20000

            Using _WebResponse As System.Net.WebResponse = _HttpWebRequest.GetResponse()
                Dim _Stream As System.IO.Stream = _WebResponse.GetResponseStream()

                Dim local_file As String = System.IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.Temp, System.IO.Path.GetRandomFileName)
                Using file As System.IO.FileStream = System.IO.File.OpenWrite(local_file)
                    CopyStream(_Stream, file)
                End Using
                Return local_file
            End Using
        Catch _Exception As Exception
            MessageBox.Show("SFDL File konnte nicht heruntergeladen werden!" + ControlChars.NewLine + "Orginal URL: " + _url, "ClicknLoad", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' Copies in 256-byte chunks until Read returns 0, then closes both streams, so callers must
    ''' not use either stream afterwards.
    ''' </summary>
    Private Shared Sub CopyStream(ByVal readStream As System.IO.Stream, ByVal writeStream As System.IO.Stream)
        Dim bufferSize As Integer = 256
        Dim buffer(bufferSize - 1) As Byte
        Dim bytesRead As Integer = readStream.Read(buffer, 0, bufferSize)
        Do While bytesRead > 0
            writeStream.Write(buffer, 0, bytesRead)
            bytesRead = readStream.Read(buffer, 0, bufferSize)
        Loop
        readStream.Close()
        writeStream.Close()
    End Sub

    ''' <summary>
    ''' Standard and any value outside the enum both map to Encoding.Default.
    ''' </summary>
    Public Function ConvertEncodingEnumToEncoding(ByVal _encoding As Enums.CharacterEncoding) As Encoding
        Select Case _encoding
            Case Enums.CharacterEncoding.ASCII
                Return Encoding.ASCII
            Case Enums.CharacterEncoding.Standard
                Return Encoding.Default
            Case Enums.CharacterEncoding.UTF7
                Return Encoding.UTF7
            Case Enums.CharacterEncoding.UTF8
                Return Encoding.UTF8
            Case Else
                Return Encoding.Default
        End Select
    End Function

    ''' <summary>
    ''' Builds a green label with one dash per pixel of the panel's width plus one (a 300-pixel
    ''' panel gives 301 dashes) and appends it to the main panel. The text is not recomputed when
    ''' the panel resizes.
    ''' </summary>
    Public Sub AddSeparator()
        Dim sep As New Label
        Dim count As Integer
        sep.Dock = DockStyle.Fill
        For count = 0 To frm_main.MainLayoutPanel.Size.Width Step 1
            sep.Text += "-"
        Next
        sep.ForeColor = Color.Green
        frm_main.MainLayoutPanel.Controls.Add(sep)
    End Sub

#End Region


End Class
