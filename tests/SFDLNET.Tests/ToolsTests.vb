Imports System.IO

''' <summary>
''' The rules in Tools that the downloads rest on: the per-download speed limit and the target
''' path.
''' </summary>
Public Class ToolsTests

    ''' <summary>
    ''' Each case passes the configured thread count, the number of running downloads and the limit
    ''' as text. The expected share is the limit divided by the smaller count, truncated: 1000/3
    ''' gives 333 with 5 running, and 1000/2 gives 500 with 2 running. No running downloads or an
    ''' empty limit both give 0.
    ''' </summary>
    <Theory>
    <InlineData(3, 5, "1000", 333)>
    <InlineData(3, 2, "1000", 500)>
    <InlineData(3, 0, "1000", 0)>
    <InlineData(3, 2, "", 0)>
    Public Sub The_speed_limit_is_shared_by_the_running_downloads(ByVal max_threads As Integer, ByVal active As Integer, ByVal limit As String, ByVal expected As Integer)
        Assert.Equal(expected, New Tools().CalculateMaxDownloadSpeed(max_threads, active, limit))
    End Sub

    ''' <summary>
    ''' The folder path below the directory root is kept, so /pub/a/b under root /pub becomes a/b.
    ''' The sub folder settings put the description or the container name in front of it. A
    ''' description of ../.. must raise IOException instead of leaving the download directory.
    ''' </summary>
    <Theory>
    <InlineData(False, False, "", "a/b/f.bin")>
    <InlineData(True, True, "", "Beschreibung/a/b/f.bin")>
    <InlineData(True, False, "", "container/a/b/f.bin")>
    <InlineData(True, True, "../..", "")>
    Public Sub The_download_path_follows_the_sub_folder_settings_and_stays_inside(ByVal sub_folder As Boolean, ByVal use_description As Boolean, ByVal escape As String, ByVal expected As String)
        Dim _dir As String = NewDownloadDirectory()
        Dim _settings As New Settings With {.GetSetDownloadDirectory = _dir, .GetSetCreateDownloadDir = sub_folder, .GetSetCreateDownloadDirUseDescription = use_description}
        Dim _file As New FileInfo With {.GetSetFileName = "f.bin", .GetSetDirectoryRoot = "/pub", .GetSetDirectoryPath = "/pub/a/b"}
        If expected = "" Then
            Assert.Throws(Of IOException)(Function() New Tools().GetDownloadFilePath(_settings, escape, "container", _file))
        Else
            ' Backslashes become slashes so the comparison holds whichever separator the method
            ' writes.
            Assert.Equal(Path.Combine(_dir, expected), New Tools().GetDownloadFilePath(_settings, "Beschreibung", "container", _file).Replace("\", "/"))
        End If
    End Sub

    <Fact>
    Public Sub A_new_settings_downloads_into_the_documents_folder()
        Dim _file As New FileInfo With {.GetSetFileName = "f.bin", .GetSetDirectoryRoot = "/pub", .GetSetDirectoryPath = "/pub"}
        ' A fresh Settings has no sub folder and points at the documents folder, and a directory
        ' path equal to the root adds no folders.
        Assert.Equal(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "f.bin"), New Tools().GetDownloadFilePath(New Settings, "", "container", _file))
    End Sub

End Class
