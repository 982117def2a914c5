''' <summary>
''' The program's settings, as frm_settings writes them to settings.xml with Tools.XMLSerialize. A new
''' instance resumes existing files and downloads one file at a time into the documents folder.
''' </summary>
Public Class Settings
    ''' <summary>
    ''' This initialiser, like the others, only takes effect when there is no settings.xml at start,
    ''' because frm_main_Load deserialises a replacement object only when that file exists.
    ''' </summary>
    Dim DownloadDirectory As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
    ''' <summary>
    ''' The download tests expect Resume to keep the bytes already on disk and fetch only the rest,
    ''' and Overwrite to fetch the whole file again.
    ''' </summary>
    Dim ExistingFileHandling As SFDL.FTP.FTP.FileAction = SFDL.FTP.FTP.FileAction.Resume
    Dim Send2Tray As Boolean = False
    Dim UpdateCheck As Boolean = False
    ''' <summary>
    ''' This is read each time a download is started; when it is true, frm_main calls Tools.No_Sleep
    ''' before the first row starts.
    ''' </summary>
    Dim PreventStandby As Boolean = False
    Dim CreateDownloadDir As Boolean = False
    Dim CreateDownloadDirUseDescription As Boolean = False
    Dim CreateDownloadDirUseFilename As Boolean = False
    ''' <summary>
    ''' frm_main starts waiting rows while fewer than this many are running, so 1 runs the checked
    ''' rows one after another and 0 or less would start none. The value also goes into the
    ''' per-download speed calculation.
    ''' </summary>
    Dim MaxDownloadThreads As Integer = 1
    Dim DeleteAfterUnRAR As Boolean = False
    Dim UnRARAfterDownload As Boolean = False
    Dim UseUnRARPasswordList As Boolean = False
    ''' <summary>
    ''' A fresh instance therefore returns an empty list rather than Nothing from
    ''' GetSetUnRARPasswordList.
    ''' </summary>
    Dim UnRARPasswordList As New List(Of String)
    Dim ShowSpeedreportAfterDownload As Boolean = False
    Dim SpeedreportUsername As String = String.Empty
    Dim SpeedreportConnection As String = String.Empty
    Dim SpeedreportComment As String = String.Empty
    Dim SpeedreportTemplate As String = String.Empty
    ''' <summary>
    ''' frm_main_Load reads this at start and, when it is true, registers the sfdl: link handler for
    ''' the running executable; false only skips the registration.
    ''' </summary>
    Dim ClicknLoad As Boolean = False

    ''' <summary>
    ''' frm_main hands the whole object out through its shared GetSettings, so a row that reads this
    ''' after a change sees the new value.
    ''' </summary>
    Public Property GetSetDownloadDirectory() As String
        Get
            Return DownloadDirectory
        End Get
        Set(ByVal value As String)
            DownloadDirectory = value
        End Set
    End Property

    Public Property GetSetExistingFileHandling() As SFDL.FTP.FTP.FileAction
        Get
            Return ExistingFileHandling
        End Get
        Set(ByVal value As SFDL.FTP.FTP.FileAction)
            ExistingFileHandling = value
        End Set
    End Property

    Public Property GetSetSend2Tray() As Boolean
        Get
            Return Send2Tray
        End Get
        Set(ByVal value As Boolean)
            Send2Tray = value
        End Set
    End Property

    Public Property GetSetUpdateCheck() As Boolean
        Get
            Return UpdateCheck
        End Get
        Set(ByVal value As Boolean)
            UpdateCheck = value
        End Set
    End Property

    Public Property GetSetPreventStandby() As Boolean
        Get
            Return PreventStandby
        End Get
        Set(ByVal value As Boolean)
            PreventStandby = value
        End Set
    End Property

    Public Property GetSetCreateDownloadDir() As Boolean
        Get
            Return CreateDownloadDir
        End Get
        Set(ByVal value As Boolean)
            CreateDownloadDir = value
        End Set
    End Property

    Public Property GetSetCreateDownloadDirUseDescription() As Boolean
        Get
            Return CreateDownloadDirUseDescription
        End Get
        Set(ByVal value As Boolean)
            CreateDownloadDirUseDescription = value
        End Set
    End Property

    Public Property GetSetCreateDownloadDirUseFilename() As Boolean
        Get
            Return CreateDownloadDirUseFilename
        End Get
        Set(ByVal value As Boolean)
            CreateDownloadDirUseFilename = value
        End Set
    End Property

    ''' <summary>
    ''' Read by frm_main on every pass of StartNextDownloads, so a new Settings object that comes in
    ''' from frm_settings between starts changes the limit for the next row to start.
    ''' </summary>
    Public Property GetSetMaxDownloadThreads() As Integer
        Get
            Return MaxDownloadThreads
        End Get
        Set(ByVal value As Integer)
            MaxDownloadThreads = value
        End Set
    End Property

    Public Property GetSetDeleteAfterUnRAR() As Boolean
        Get
            Return DeleteAfterUnRAR
        End Get
        Set(ByVal value As Boolean)
            DeleteAfterUnRAR = value
        End Set
    End Property

    Public Property GetSetUnRARAfterDownload() As Boolean
        Get
            Return UnRARAfterDownload
        End Get
        Set(ByVal value As Boolean)
            UnRARAfterDownload = value
        End Set
    End Property

    Public Property GetSetUseUnRARPasswordList() As Boolean
        Get
            Return UseUnRARPasswordList
        End Get
        Set(ByVal value As Boolean)
            UseUnRARPasswordList = value
        End Set
    End Property

    ''' <summary>
    ''' The getter returns the stored list itself, not a copy, so adding to it changes these
    ''' settings. The setter keeps the reference it is given, including Nothing.
    ''' </summary>
    Public Property GetSetUnRARPasswordList() As List(Of String)
        Get
            Return UnRARPasswordList
        End Get
        Set(ByVal value As List(Of String))
            UnRARPasswordList = value
        End Set
    End Property

    Public Property GetSetShowSpeedreportAfterDownload() As Boolean
        Get
            Return ShowSpeedreportAfterDownload
        End Get
        Set(ByVal value As Boolean)
            ShowSpeedreportAfterDownload = value
        End Set
    End Property

    Public Property GetSetSpeedreportUsername() As String
        Get
            Return SpeedreportUsername
        End Get
        Set(ByVal value As String)
            SpeedreportUsername = value
        End Set
    End Property

    Public Property GetSetSpeedreportConnection() As String
        Get
            Return SpeedreportConnection
        End Get
        Set(ByVal value As String)
            SpeedreportConnection = value
        End Set
    End Property

    Public Property GetSetSpeedreportComment() As String
        Get
            Return SpeedreportComment
        End Get
        Set(ByVal value As String)
            SpeedreportComment = value
        End Set
    End Property

    Public Property GetSetSpeedreportTemplate() As String
        Get
            Return SpeedreportTemplate
        End Get
        Set(ByVal value As String)
            SpeedreportTemplate = value
        End Set
    End Property

    Public Property GetSetClicknLoad() As Boolean
        Get
            Return ClicknLoad
        End Get
        Set(ByVal value As Boolean)
            ClicknLoad = value
        End Set
    End Property
End Class
