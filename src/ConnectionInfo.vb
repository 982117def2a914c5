' Holds the settings for one FTP connection as a plain data object: name, host, port, path,
' credentials, transfer mode and type, character encoding, security protocol and two flags. Each
' property reads or writes its private field directly without checking anything. A port of zero,
' an empty host or a Nothing password is stored exactly as given, so callers that build or use a
' connection must validate the values themselves.
Imports SFDL.FTP.FTP

Public Class ConnectionInfo

    ''' <summary>
    ''' Until they are set, the strings hold Nothing and Port holds 0. Code that reads them before a
    ''' value is assigned must handle those defaults.
    ''' </summary>
    Private Name, Host, Path, Username, Password As String
    Private Port As Integer

    ''' <summary>
    ''' Both flags start as False. AuthRequired is separate from Username and Password, so filling
    ''' in credentials does not turn it on.
    ''' </summary>
    Private AuthRequired, UseSpecialCharacterFix As Boolean

    ''' <summary>
    ''' Enum fields default to the member whose value is 0 until they are assigned.
    ''' </summary>
    Private TransferMode As TransferMode
    Private TransferType As TransferType

    Private CharacterEncoding As Enums.CharacterEncoding
    Private SecurityProtocol As FtpSecurityProtocol

    Property GetSetName As String

        Get

            Return Name

        End Get

        Set(ByVal value As String)

            Name = value

        End Set

    End Property

    Property GetSetHost As String

        Get

            Return Host

        End Get

        Set(ByVal value As String)

            Host = value

        End Set

    End Property

    Property GetSetPort As Integer

        Get

            Return Port

        End Get

        Set(ByVal value As Integer)

            Port = value

        End Set

    End Property

    Property GetSetPath As String

        Get

            Return Path

        End Get

        Set(ByVal value As String)

            Path = value

        End Set

    End Property

    Property GetSetUsername As String

        Get

            Return Username

        End Get

        Set(ByVal value As String)

            Username = value

        End Set

    End Property

    Property GetSetPassword As String

        Get

            Return Password

        End Get

        Set(ByVal value As String)

            Password = value

        End Set

    End Property

    Property GetSetAuthRequired As Boolean

        Get

            Return AuthRequired

        End Get

        Set(ByVal value As Boolean)

            AuthRequired = value

        End Set

    End Property

    Property GetSetTransferMode As TransferMode

        Get

            Return TransferMode

        End Get

        Set(ByVal value As TransferMode)

            TransferMode = value

        End Set

    End Property

    Property GetSetTransferType As TransferType

        Get

            Return TransferType

        End Get

        Set(ByVal value As TransferType)

            TransferType = value

        End Set

    End Property

    Property GetSetCharacterEncoding As Enums.CharacterEncoding

        Get

            Return CharacterEncoding

        End Get

        Set(ByVal value As Enums.CharacterEncoding)

            CharacterEncoding = value

        End Set

    End Property

    Property GetSetSecurityProtocol As FtpSecurityProtocol

        Get

            Return SecurityProtocol

        End Get

        Set(ByVal value As FtpSecurityProtocol)

            SecurityProtocol = value

        End Set

    End Property

    ''' <summary>
    ''' This class just stores the flag, and what it changes is decided by the code that reads it.
    ''' </summary>
    Property GetSetUseSpecialCharacterFix As Boolean

        Get

            Return UseSpecialCharacterFix

        End Get

        Set(ByVal value As Boolean)

            UseSpecialCharacterFix = value

        End Set

    End Property

End Class
