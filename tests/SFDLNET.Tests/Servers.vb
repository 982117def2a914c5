Imports System.IO
Imports System.Net
Imports System.Net.Sockets

''' <summary>
''' Starts Debian's pyftpdlib (anonymous, and with the login user/secret) on free loopback ports
''' over one temp folder, and writes files and containers for it. Web requests go through the
''' whois stand-in's port as their proxy, loopback addresses directly.
''' </summary>
Friend Module Servers

    Friend ReadOnly FtpRoot As String = Path.Combine(Path.GetTempPath(), "sfdl-tests-" & Guid.NewGuid().ToString("N"))
    Friend ReadOnly AnonymousPort As Integer = FreePort()
    Friend ReadOnly LoginPort As Integer = FreePort()
    Friend ReadOnly WhoisPort As Integer = FreePort()
    Private ReadOnly _random As New Random()

    Sub New()
        Directory.CreateDirectory(Path.Combine(FtpRoot, "pub"))
        Environment.SetEnvironmentVariable("http_proxy", "http://127.0.0.1:" & WhoisPort)
        Environment.SetEnvironmentVariable("no_proxy", "127.0.0.1,localhost")
        Start("/usr/bin/python3", "-m pyftpdlib -i 127.0.0.1 -p " & AnonymousPort & " -d " & FtpRoot, AnonymousPort)
        Start("/usr/bin/python3", "-m pyftpdlib -i 127.0.0.1 -p " & LoginPort & " -d " & FtpRoot & " -u user -P secret", LoginPort)
    End Sub

    ''' <summary>Starts a server process, waits until its port answers, and stops it when the tests end.</summary>
    Friend Function Start(ByVal program As String, ByVal arguments As String, ByVal port As Integer) As Process
        Dim _process As Process = Process.Start(New ProcessStartInfo(program, arguments) With {.UseShellExecute = False, .RedirectStandardError = True})
        ' The server logs every command; reading it keeps a full pipe from stalling the server.
        _process.BeginErrorReadLine()
        Dim _stop As EventHandler = Sub() If Not _process.HasExited Then _process.Kill()
        AddHandler AppDomain.CurrentDomain.DomainUnload, _stop
        AddHandler AppDomain.CurrentDomain.ProcessExit, _stop
        For attempt As Integer = 1 To 100
            Try
                Using _client As New TcpClient("127.0.0.1", port)
                    Return _process
                End Using
            Catch ex As SocketException
                Threading.Thread.Sleep(100)
            End Try
        Next
        Throw New Exception(program & " did not start on port " & port)
    End Function

    Friend Function FreePort() As Integer
        Dim _listener As New TcpListener(IPAddress.Loopback, 0)
        _listener.Start()
        FreePort = CType(_listener.LocalEndpoint, IPEndPoint).Port
        _listener.Stop()
    End Function

    ''' <summary>Puts random bytes on the server under /pub and returns the file's entry.</summary>
    Friend Function ServeFile(ByVal name As String, ByVal size As Integer) As FileInfo
        Dim _bytes(size - 1) As Byte
        _random.NextBytes(_bytes)
        File.WriteAllBytes(Path.Combine(FtpRoot, "pub", name), _bytes)
        Return New FileInfo With {.GetSetFileName = name, .GetSetDirectoryRoot = "/pub", .GetSetDirectoryPath = "/pub", .GetSetFileSize = size}
    End Function

    Friend Function ServerBytes(ByVal name As String) As Byte()
        Return File.ReadAllBytes(Path.Combine(FtpRoot, "pub", name))
    End Function

    ''' <summary>Writes a container for the files with the program's own serializer.</summary>
    Friend Function WriteContainer(ByVal files As IEnumerable(Of FileInfo), Optional ByVal login As Boolean = False, Optional ByVal host As String = "127.0.0.1") As String
        Dim _container As New SFDL_File With {.GetSetFileVersion = 4, .GetSetDescription = "Testdateien", .GetsetUploader = "tester"}
        With _container.GetSetConnectionInfo
            .GetSetHost = host
            .GetSetPort = If(login, LoginPort, AnonymousPort)
            .GetSetAuthRequired = login
            .GetSetUsername = "user"
            .GetSetPassword = "secret"
        End With
        _container.GetSetFileInfoList.AddRange(files)
        Dim _path As String = Path.Combine(FtpRoot, Guid.NewGuid().ToString("N") & ".sfdl")
        Call New Tools().XMLSerialize(_container, _path)
        Return _path
    End Function

    Friend Function NewDownloadDirectory() As String
        Return Directory.CreateDirectory(Path.Combine(FtpRoot, "dl-" & Guid.NewGuid().ToString("N"))).FullName
    End Function

End Module
