Imports System.IO
Imports System.Security.Cryptography
Imports SFDL.FTP.FTP

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The main window's jobs against a real FTP server: opening, downloading, stopping, limits and
''' existing files.
''' </summary>
Public Class DownloadTests

    ''' <summary>
    ''' Produces 32 lower-case hex digits without dashes, the form this class writes into a
    ''' container's MD5 field.
    ''' </summary>
    Private Shared Function Md5Of(ByVal bytes As Byte()) As String
        Return BitConverter.ToString(MD5.Create().ComputeHash(bytes)).Replace("-", "").ToLower()
    End Function

    <Fact>
    Public Sub Opening_shows_a_row_per_file_unchecks_complete_files_and_checks_all_from_the_header()
        Dim _dir As String = NewDownloadDirectory()
        ' Three files are served, and the download folder starts empty apart from the copy written
        ' next.
        Dim _container As String = WriteContainer({ServeFile("open1.bin", 1000), ServeFile("open2.bin", 2000), ServeFile("open3.bin", 3000)})
        ' open2.bin already exists locally with all 2000 bytes, which is why its row is expected
        ' to open unchecked while the other two stay checked.
        File.WriteAllBytes(Path.Combine(_dir, "open2.bin"), New Byte(1999) {})
        Ui.Run(Sub()
                   Dim _main As frm_main = ShowMain(New Settings With {.GetSetDownloadDirectory = _dir})
                   _main.OpenContainer(_container)
                   Dim _rows As ctrFTPClient() = Rows(_main)
                   Assert.Equal({"open1.bin", "open2.bin", "open3.bin"}, _rows.Select(Function(r) r.lbl_file_name.Text))
                   Assert.Equal({"1000", "2000", "3000"}, _rows.Select(Function(r) r.lbl_file_size.Text))
                   Assert.Equal({True, False, True}, _rows.Select(Function(r) r.chkActivate.Checked))
                   ' ToolInfo is only made visible in bgw_whois_RunWorkerCompleted when a country
                   ' code comes back, so this assertion depends on that lookup answering.
                   Assert.True(_main.ToolInfo.Visible)

                   ' Unchecking the header also unchecks the menu item and every row; the menu
                   ' click is then expected to check the item again, which pushes the state
                   ' through the header to all rows.
                   _main.chk_Panel_Header.Checked = False
                   Assert.False(_main.AlleMakierenToolStripMenuItem.Checked)
                   Assert.All(_rows, Sub(r) Assert.False(r.chkActivate.Checked))
                   _main.AlleMakierenToolStripMenuItem.PerformClick()
                   Assert.True(_main.chk_Panel_Header.Checked)
                   Assert.All(_rows, Sub(r) Assert.True(r.chkActivate.Checked))
               End Sub)
    End Sub

    ''' <summary>
    ''' The first content is well-formed XML with a file version the program rejects; the second is
    ''' XML cut off mid-element.
    ''' </summary>
    <Theory>
    <InlineData("<SFDL_File><GetSetFileVersion>5</GetSetFileVersion></SFDL_File>")>
    <InlineData("<SFDL_File><GetSetFileVersion>")>
    Public Sub A_newer_or_broken_container_shows_the_error_and_an_empty_list(ByVal content As String)
        ' A good container is opened first, so the empty list shows that a failed open also clears
        ' the rows left by the earlier one.
        Dim _good As String = WriteContainer({ServeFile("good.bin", 10)})
        Dim _bad As String = Path.Combine(FtpRoot, Guid.NewGuid().ToString("N") & ".sfdl")
        File.WriteAllText(_bad, content)
        Ui.Run(Sub()
                   Dim _main As frm_main = ShowMain(New Settings With {.GetSetDownloadDirectory = NewDownloadDirectory()})
                   _main.OpenContainer(_good)
                   _main.OpenContainer(_bad)
                   ' Exactly one dialog, titled Fehler, is expected for the bad container, and
                   ' none for the good one.
                   Assert.Equal({"Fehler"}, Dialogs)
                   Assert.Empty(Rows(_main))
               End Sub)
    End Sub

    <Fact>
    Public Sub Download_fetches_the_checked_rows_and_checks_their_md5()
        Dim _dir As String = NewDownloadDirectory()
        ' The four rows cover a right hash, no hash, a wrong hash, and one row that is unchecked
        ' before the start.
        Dim _files As FileInfo() = {ServeFile("md5ok.bin", 1500000), ServeFile("plain.bin", 700000), ServeFile("md5bad.bin", 300000), ServeFile("skipped.bin", 1000)}
        _files(0).GetSetMD5FileHash = Md5Of(ServerBytes("md5ok.bin"))
        ' 32 zeros, which this test expects not to match the served bytes, so the row must report
        ' a mismatch.
        _files(2).GetSetMD5FileHash = New String("0"c, 32)
        Dim _container As String = WriteContainer(_files)
        Ui.Run(Sub()
                   ' With two threads, two of the three checked rows run at once and the third
                   ' starts when one of them ends.
                   Dim _main As frm_main = ShowMain(New Settings With {.GetSetDownloadDirectory = _dir, .GetSetMaxDownloadThreads = 2})
                   _main.OpenContainer(_container)
                   Dim _rows As ctrFTPClient() = Rows(_main)
                   _rows(3).chkActivate.Checked = False
                   _main.DownloadStartenToolStripMenuItem.PerformClick()
                   ' The overall bar reaching 100 shows that the three rows' byte counts add up to
                   ' their summed sizes; the mismatched file is still downloaded in full, as the
                   ' byte comparison below checks.
                   Assert.True(WaitFor(Function() _rows(0).lbl_dl_speed_status.Text = "MD5-Hash OK" And _rows(1).lbl_dl_speed_status.Text = "Abgeschlossen" And
                                                  _rows(2).lbl_dl_speed_status.Text = "MD5-Hash ungleich" And _main.ProgBarFullDownload.Value = 100), _rows(0).lbl_dl_speed_status.Text)
                   Assert.All(_rows.Take(3), Sub(r) Assert.NotNull(r.pb_status.Image))
                   ' The unchecked row never started, so it is expected to have no status image.
                   Assert.Null(_rows(3).pb_status.Image)
               End Sub)
        For Each _name As String In {"md5ok.bin", "plain.bin", "md5bad.bin"}
            Assert.Equal(ServerBytes(_name), File.ReadAllBytes(Path.Combine(_dir, _name)))
        Next
        Assert.False(File.Exists(Path.Combine(_dir, "skipped.bin")))
    End Sub

    <Fact>
    Public Sub Download_with_a_login_and_a_typed_speed_limit_takes_its_time()
        Dim _dir As String = NewDownloadDirectory()
        Dim _container As String = WriteContainer({ServeFile("limited.bin", 600000)}, login:=True)
        Dim _watch As New Stopwatch
        Ui.Run(Sub()
                   Dim _main As frm_main = ShowMain(New Settings With {.GetSetDownloadDirectory = _dir})
                   _main.OpenContainer(_container)
                   ' Clicked and typed as a user does: under Mono a ToolStripTextBox would not get the keys.
                   Dim _field As Drawing.Point = _main.txt_max_speed.PointToScreen(New Drawing.Point(5, 5))
                   ' xdotool moves to a point 5,5 inside the field on screen, clicks, waits 0.5 s
                   ' for the focus, then types 200.
                   Process.Start("xdotool", String.Format("mousemove {0} {1} click 1 sleep 0.5 type 200", _field.X, _field.Y))
                   Assert.True(WaitFor(Function() _main.txt_max_speed.Text = "200", 5), _main.txt_max_speed.Text)
                   _watch.Start()
                   _main.DownloadStartenToolStripMenuItem.PerformClick()
                   Assert.True(WaitFor(Function() Rows(_main)(0).lbl_dl_speed_status.Text = "Abgeschlossen"), Rows(_main)(0).lbl_dl_speed_status.Text)
                   _watch.Stop()
               End Sub)
        Assert.Equal(ServerBytes("limited.bin"), File.ReadAllBytes(Path.Combine(_dir, "limited.bin")))
        ' 600000 bytes are 585.9 KB, which take about 2.9 s at 200 KB/s if the whole limit goes to
        ' this one download, hence the lower bound of 2.5 s; 30 s leaves room for a slow machine.
        Assert.InRange(_watch.Elapsed.TotalSeconds, 2.5, 30)
    End Sub

    <Fact>
    Public Sub Stopping_cancels_running_and_waiting_rows_and_a_second_start_or_stop_is_refused()
        Dim _dir As String = NewDownloadDirectory()
        Dim _container As String = WriteContainer({ServeFile("stopped.bin", 2000000), ServeFile("waiting.bin", 1000)})
        Ui.Run(Sub()
                   Dim _main As frm_main = ShowMain(New Settings With {.GetSetDownloadDirectory = _dir})
                   _main.OpenContainer(_container)
                   Dim _rows As ctrFTPClient() = Rows(_main)
                   ' At 100 KB/s the 2000000-byte file needs about 19.5 s, long enough to stop it
                   ' midway; with the default of one thread, waiting.bin stays queued.
                   _main.txt_max_speed.Text = "100"
                   _main.DownloadStartenToolStripMenuItem.PerformClick()
                   Assert.True(WaitFor(Function() _rows(0).ProgBarStatus.Value > 0))
                   ' A second start while the first row is running must be refused with the dialog
                   ' titled Download.
                   _main.DownloadStartenToolStripMenuItem.PerformClick()
                   Assert.True(WaitFor(Function() Dialogs.Contains("Download"), 5))
                   Dialogs.Clear()

                   _main.DownloadStoppenToolStripMenuItem.PerformClick()
                   ' Both rows must show Abgebrochen: the running one stopped through a pool
                   ' thread, the waiting one stopped directly.
                   Assert.True(WaitFor(Function() _rows(0).lbl_dl_speed_status.Text = "Abgebrochen" And _rows(1).lbl_dl_speed_status.Text = "Abgebrochen", 5))
                   ' Stop is clicked repeatedly until it is refused, because the stopped row only
                   ' leaves _running once its DownloadFinished has been handled on the UI thread.
                   Assert.True(WaitFor(Function()
                                           _main.DownloadStoppenToolStripMenuItem.PerformClick()
                                           Return Dialogs.Contains("Download")
                                       End Function, 10))
               End Sub)
        ' A length of at least 1 and below 2000000 shows the transfer had begun and was cut off.
        Assert.InRange(New IO.FileInfo(Path.Combine(_dir, "stopped.bin")).Length, 1, 1999999)
        Assert.False(File.Exists(Path.Combine(_dir, "waiting.bin")))
    End Sub

    <Fact>
    Public Sub A_missing_file_fails_after_the_retries_and_the_next_row_still_runs()
        Dim _dir As String = NewDownloadDirectory()
        ' The server does not have this file; its size of 10 only adds to the overall total.
        Dim _missing As New FileInfo With {.GetSetFileName = "missing.bin", .GetSetDirectoryRoot = "/pub", .GetSetDirectoryPath = "/pub", .GetSetFileSize = 10}
        Dim _container As String = WriteContainer({_missing, ServeFile("after.bin", 1000)})
        Dim _finished As Integer = 0
        Ui.Run(Sub()
                   Dim _main As frm_main = ShowMain(New Settings With {.GetSetDownloadDirectory = _dir})
                   _main.OpenContainer(_container)
                   Dim _rows As ctrFTPClient() = Rows(_main)
                   ' Interlocked is used because the row raises DownloadFinished on its pool
                   ' thread, not on the UI thread.
                   AddHandler _rows(0).DownloadFinished, Sub(_control, _failed) Threading.Interlocked.Increment(_finished)
                   _main.DownloadStartenToolStripMenuItem.PerformClick()
                   Assert.True(WaitFor(Function() _rows(1).lbl_dl_speed_status.Text = "Abgeschlossen"), _rows(1).lbl_dl_speed_status.Text)
                   Assert.Equal("Datei nicht gefunden", _rows(0).lbl_dl_speed_status.Text)
                   ' The row reports its end once, after the last retry.
                   WaitFor(Function() False, 2)
                   Assert.Equal(1, _finished)
               End Sub)
    End Sub

    <Fact>
    Public Sub A_local_file_past_2_GB_is_resumed()
        Dim _dir As String = NewDownloadDirectory()
        ' Integer.MaxValue + 1001 is 2147484648 bytes, past the 32-bit range, so the resume offset
        ' must be handled as a Long.
        Dim _size As Long = Integer.MaxValue + 1001L
        Dim _tail(999) As Byte
        Call New Random().NextBytes(_tail)
        Using _server As FileStream = File.Create(Path.Combine(FtpRoot, "pub", "big.bin"))
            ' SetLength fills the server file with zeros up to the last 1000 bytes, which are then
            ' written as random data.
            _server.SetLength(_size - 1000)
            _server.Seek(0, SeekOrigin.End)
            _server.Write(_tail, 0, 1000)
        End Using
        Using _local As FileStream = File.Create(Path.Combine(_dir, "big.bin"))
            ' The local length is 2147484148, 500 short of the server's, so a resume should fetch
            ' exactly the last 500 bytes.
            _local.SetLength(_size - 500)
        End Using
        Dim _container As String = WriteContainer({New FileInfo With {.GetSetFileName = "big.bin", .GetSetDirectoryRoot = "/pub", .GetSetDirectoryPath = "/pub", .GetSetFileSize = _size}})
        Ui.Run(Sub()
                   Dim _main As frm_main = ShowMain(New Settings With {.GetSetDownloadDirectory = _dir, .GetSetExistingFileHandling = FileAction.Resume})
                   _main.OpenContainer(_container)
                   _main.DownloadStartenToolStripMenuItem.PerformClick()
                   Assert.True(WaitFor(Function() Rows(_main)(0).lbl_dl_speed_status.Text = "Abgeschlossen", 20), Rows(_main)(0).lbl_dl_speed_status.Text)
               End Sub)
        Dim _got(499) As Byte
        Using _local As FileStream = File.OpenRead(Path.Combine(_dir, "big.bin"))
            Assert.Equal(_size, _local.Length)
            _local.Seek(-500, SeekOrigin.End)
            _local.Read(_got, 0, 500)
        End Using
        ' The fetched bytes equal the second half of the random tail only if the transfer began at
        ' the local length.
        Assert.Equal(_tail.Skip(500), _got)
    End Sub

    ''' <summary>
    ''' The local file starts with zeros, so a resumed file keeps them and a new download does not.
    ''' </summary>
    <Theory>
    <InlineData(FileAction.Resume, 200000)>
    <InlineData(FileAction.Overwrite, 200000)>
    <InlineData(FileAction.Resume, 500000)>
    Public Sub An_existing_file_is_resumed_or_downloaded_again_as_set(ByVal action As FileAction, ByVal local_size As Integer)
        Dim _dir As String = NewDownloadDirectory()
        Dim _container As String = WriteContainer({ServeFile("existing.bin", 500000)})
        ' Of the 500000 served bytes, a local_size of 200000 makes a partial local file and 500000
        ' a complete one, all zeros.
        File.WriteAllBytes(Path.Combine(_dir, "existing.bin"), New Byte(local_size - 1) {})
        Dim _bar As Integer
        Ui.Run(Sub()
                   Dim _main As frm_main = ShowMain(New Settings With {.GetSetDownloadDirectory = _dir, .GetSetExistingFileHandling = action})
                   _main.OpenContainer(_container)
                   Dim _row As ctrFTPClient = Rows(_main)(0)
                   ' The row is checked by hand, because a complete local file leaves its row
                   ' unchecked on open, as the first test shows.
                   _row.chkActivate.Checked = True
                   _main.DownloadStartenToolStripMenuItem.PerformClick()
                   Assert.True(WaitFor(Function() _row.lbl_dl_speed_status.Text = "Abgeschlossen"), _row.lbl_dl_speed_status.Text)
                   _bar = _row.ProgBarStatus.Value
               End Sub)
        Dim _expected As Byte() = ServerBytes("existing.bin")
        ' Example: Resume with 200000 local bytes expects zeros at offsets 0 to 199999 and served
        ' bytes after that; with 500000 local bytes the whole expected file is zeros.
        If action = FileAction.Resume Then Array.Clear(_expected, 0, local_size)
        Assert.Equal(_expected, File.ReadAllBytes(Path.Combine(_dir, "existing.bin")))
        ' The row's bar must reach 100 even when a resume fetched only part of the file or nothing
        ' at all.
        Assert.Equal(100, _bar)
    End Sub

End Class
