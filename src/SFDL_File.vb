''' <summary>
''' Holds one SFDL container as read from XML by XmlSerializer in Tools.OpenSFDLFile. Each private
''' field is exposed through a public read/write property. With no serializer attributes, those
''' property names are the XML element names, so renaming a property stops existing files from
''' loading into it. When the encrypted flag is set, the description, uploader, connection info
''' strings and file info strings are decrypted in place after loading.
''' </summary>
Public Class SFDL_File
    Dim Description As String = String.Empty
    Dim Uploader As String = String.Empty
    ''' <summary>
    ''' OpenSFDLFile refuses any container whose version is above 4.
    ''' </summary>
    Dim FileVersion As Integer = 0
    Dim Encryptet As Boolean = False
    Dim ConnectionInfo As New ConnectionInfo
    ''' <summary>
    ''' Starts as an empty list, so code that iterates it only meets Nothing if a caller assigns
    ''' Nothing through the setter.
    ''' </summary>
    Dim FileInfoList As New List(Of FileInfo)
    Dim MaxDownloadThreads As Integer = 0

    Public Property GetSetDescription() As String
        Get
            Return Description
        End Get
        Set(ByVal value As String)
            Description = value
        End Set
    End Property

    Public Property GetsetUploader() As String
        Get
            Return Uploader
        End Get
        Set(ByVal value As String)
            Uploader = value
        End Set
    End Property

    Public Property GetSetFileVersion() As Integer
        Get
            Return FileVersion
        End Get
        Set(ByVal value As Integer)
            FileVersion = value
        End Set
    End Property

    Public Property GetSetEncryptet() As Boolean
        Get
            Return Encryptet
        End Get
        Set(ByVal value As Boolean)
            Encryptet = value
        End Set
    End Property


    Public Property GetSetConnectionInfo() As ConnectionInfo
        Get
            Return ConnectionInfo
        End Get
        Set(ByVal value As ConnectionInfo)
            ConnectionInfo = value
        End Set
    End Property

    ''' <summary>
    ''' List with items of the class FileInfo
    ''' </summary>
    ''' <value>Item of Type FileInfo</value>
    ''' <returns>List of Items of type FileInfo</returns>
    Public Property GetSetFileInfoList() As List(Of FileInfo)
        Get
            Return FileInfoList
        End Get
        Set(ByVal value As List(Of FileInfo))
            FileInfoList = value
        End Set
    End Property

    Public Property GetSetMaxDownloadThread() As Integer
        Get
            Return MaxDownloadThreads
        End Get
        Set(ByVal value As Integer)
            MaxDownloadThreads = value
        End Set
    End Property

End Class
