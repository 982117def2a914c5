''' <summary>
''' Plain get/set storage for an archive path, a password, a password-found flag and a list of
''' volume file names; no property validates or derives anything.
''' </summary>
Public Class UnRARInfo
    Dim _file As String
    Dim _password As String
    Dim _pw_found As Boolean
    ''' <summary>
    ''' Starts as Nothing rather than an empty list, so a list must be assigned before entries can
    ''' be added.
    ''' </summary>
    Dim _volume_files As List(Of String)


    Public Property GetSetFile() As String
        Get
            Return _file
        End Get
        Set(ByVal value As String)
            _file = value
        End Set
    End Property

    Public Property GetSetPassword() As String
        Get
            Return _password
        End Get
        Set(ByVal value As String)
            _password = value
        End Set
    End Property

    Public Property GetSetPasswordFound() As Boolean
        Get
            Return _pw_found
        End Get
        Set(ByVal value As Boolean)
            _pw_found = value
        End Set
    End Property

    Public Property GetSetVolumeFiles() As List(Of String)
        Get
            Return _volume_files
        End Get
        Set(ByVal value As List(Of String))
            _volume_files = value
        End Set
    End Property

End Class
