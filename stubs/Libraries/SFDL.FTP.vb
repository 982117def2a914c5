' Stand-in for the library SFDL.FTP (which can't be had): only the members the program uses, handing the FTP work on to FluentFTP.
Imports System.IO
Imports System.Threading
Imports Fluent = FluentFTP

Namespace SFDL.FTP.FTP

    Public Enum TransferMode
        Passive
        Active
    End Enum

    Public Enum TransferType
        Binary
        ASCII
    End Enum

    Public Enum FtpSecurityProtocol
        None
        Tls1Explicit
        Tls1Implicit
    End Enum

    Public Enum FileAction
        [Resume]
        Overwrite
    End Enum

    Public Class TransferProgressEventArgs
        Inherits EventArgs
        Public ReadOnly BytesTransferred As Long
        Public ReadOnly KilobytesPerSecond As Integer
        Public Sub New(ByVal bytes As Long, ByVal speed As Integer)
            BytesTransferred = bytes
            KilobytesPerSecond = speed
        End Sub
    End Class

    Public Class TransferCompleteEventArgs
        Inherits EventArgs
    End Class

    Public Class FtpClient
        Implements IDisposable

        Private _client As Fluent.FtpClient
        Private _stream As Stream
        Private _cancel As Boolean

        Public Property Host As String
        Public Property Port As Integer
        Public Property SecurityProtocol As FtpSecurityProtocol
        Public Property DataTransferMode As TransferMode
        Public Property FileTransferType As TransferType
        Public Property IsLoggingOn As Boolean
        Public Property CharacterEncoding As System.Text.Encoding
        Public Property MaxDownloadSpeed As Integer

        Public Event TransferProgress(ByVal sender As Object, ByVal e As TransferProgressEventArgs)
        Public Event TransferComplete(ByVal sender As Object, ByVal e As TransferCompleteEventArgs)

        Public ReadOnly Property IsConnected As Boolean
            Get
                Return _client IsNot Nothing AndAlso _client.IsConnected
            End Get
        End Property

        Public Sub Open(ByVal user As String, ByVal password As String)
            _client = New Fluent.FtpClient(Host, user, password, Port)
            With _client.Config
                .DataConnectionType = If(DataTransferMode = TransferMode.Active, Fluent.FtpDataConnectionType.PORT, Fluent.FtpDataConnectionType.PASV)
                .EncryptionMode = If(SecurityProtocol = FtpSecurityProtocol.Tls1Explicit, Fluent.FtpEncryptionMode.Explicit,
                                  If(SecurityProtocol = FtpSecurityProtocol.Tls1Implicit, Fluent.FtpEncryptionMode.Implicit, Fluent.FtpEncryptionMode.None))
                .ValidateAnyCertificate = True
                .SelfConnectMode = Fluent.FtpSelfConnectMode.Never
                .RetryAttempts = 1
            End With
            If CharacterEncoding IsNot Nothing Then _client.Encoding = CharacterEncoding
            Run(AddressOf _client.Connect, "")
        End Sub

        Public Sub ChangeDirectory(ByVal path As String)
            Run(Sub() _client.SetWorkingDirectory(path), "Could not change working directory to " & path & ": ")
        End Sub

        Public Function GetFileSize(ByVal name As String) As Long
            Check(_client.Execute("TYPE I"), "")
            Return Long.Parse(Check(_client.Execute("SIZE " & name), "").Message.Trim())
        End Function

        Public Sub GetFile(ByVal remoteName As String, ByVal localPath As String, ByVal action As FileAction)
            Dim offset As Long = 0
            If action = FileAction.Resume AndAlso File.Exists(localPath) Then offset = New IO.FileInfo(localPath).Length
            Dim buffer(32767) As Byte, total As Long = 0, count As Integer
            Dim watch As Stopwatch = Stopwatch.StartNew()
            Try
                ThrowIfCancelled()
                _stream = _client.OpenRead(remoteName, If(FileTransferType = TransferType.ASCII, Fluent.FtpDataType.ASCII, Fluent.FtpDataType.Binary), offset, True)
                Using output As New FileStream(localPath, If(offset > 0, FileMode.Append, FileMode.Create), FileAccess.Write)
                    Do
                        ThrowIfCancelled()
                        count = _stream.Read(buffer, 0, buffer.Length)
                        If count <= 0 Then Exit Do
                        output.Write(buffer, 0, count)
                        total += count
                        RaiseEvent TransferProgress(Me, New TransferProgressEventArgs(count, CInt(total / 1024 / Math.Max(watch.Elapsed.TotalSeconds, 0.001))))
                        Do While MaxDownloadSpeed > 0 AndAlso total / 1024 / MaxDownloadSpeed > watch.Elapsed.TotalSeconds
                            ThrowIfCancelled()
                            Thread.Sleep(20)
                        Loop
                    Loop
                End Using
                ThrowIfCancelled()
                If FileTransferType = TransferType.Binary AndAlso _stream.Length > offset + total Then Throw New IOException("The connection was lost after " & (offset + total) & " of " & _stream.Length & " bytes.")
                _stream.Close() ' reads the server's closing reply, throws if it is an error
            Catch ex As Exception When Volatile.Read(_cancel)
                Throw New OperationCanceledException("The transfer was cancelled.", ex)
            Catch ex As Fluent.Exceptions.FtpCommandException
                Throw New Exceptions.FtpException(ex.Message, ex.CompletionCode)
            Finally
                Dim s As Stream = Interlocked.Exchange(_stream, Nothing)
                If s IsNot Nothing Then Quietly(AddressOf s.Dispose)
            End Try
            RaiseEvent TransferComplete(Me, New TransferCompleteEventArgs())
        End Sub

        Public Sub CancelAsync()
            Abort()
        End Sub

        Public Sub Abort()
            Volatile.Write(_cancel, True)
            Dim s As Stream = Interlocked.Exchange(_stream, Nothing)
            If s IsNot Nothing Then Quietly(AddressOf s.Dispose)
        End Sub

        Public Sub Close()
            ' After a cancel or during a transfer, drop the connection without waiting for a QUIT reply.
            Dim quit As Boolean = Not Volatile.Read(_cancel) AndAlso _stream Is Nothing
            Abort()
            If _client Is Nothing Then Return
            _client.Config.DisconnectWithQuit = quit
            Quietly(AddressOf _client.Disconnect)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
            If _client IsNot Nothing Then Quietly(AddressOf _client.Dispose)
        End Sub

        Private Sub ThrowIfCancelled()
            If Volatile.Read(_cancel) Then Throw New OperationCanceledException("The transfer was cancelled.")
        End Sub

        Private Shared Function Check(ByVal reply As Fluent.FtpReply, ByVal text As String) As Fluent.FtpReply
            If Not reply.Success Then Throw New Exceptions.FtpException(text & reply.Code & " " & reply.Message, reply.Code)
            Return reply
        End Function

        Private Shared Sub Run(ByVal work As Action, ByVal text As String)
            Try
                work()
            Catch ex As Fluent.Exceptions.FtpCommandException
                Throw New Exceptions.FtpException(text & ex.Message, ex.CompletionCode)
            End Try
        End Sub

        Private Shared Sub Quietly(ByVal work As Action)
            Try
                work()
            Catch
            End Try
        End Sub
    End Class
End Namespace

Namespace SFDL.FTP.FTP.Exceptions

    Public Class FtpResponse
        Public ReadOnly Code As Integer
        Public Sub New(ByVal code As Integer)
            Me.Code = code
        End Sub
    End Class

    Public Class FtpException
        Inherits Exception
        Public ReadOnly LastResponse As FtpResponse
        Public Sub New(ByVal message As String, ByVal code As String)
            MyBase.New(message)
            Dim value As Integer = 0
            Integer.TryParse(code, value)
            LastResponse = New FtpResponse(value)
        End Sub
    End Class
End Namespace
