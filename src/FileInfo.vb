''' <summary>
''' Describes one file as a data holder with a name, a root directory, a directory path, a full
''' path, a size and an MD5 hash string. The properties pass values straight through, so the full
''' path is not built from the other parts and whoever sets them must keep them consistent. The
''' class name matches System.IO.FileInfo, so files that import System.IO must qualify it.
''' </summary>
Public Class FileInfo

    Private FileName, DirectoryRoot, DirectoryPath, FileFullPath, MD5FileHash As String
    Private FileSize As Long

    Property GetSetFileName As String

        Get

            Return FileName

        End Get

        Set(ByVal value As String)

            FileName = value

        End Set

    End Property

    Property GetSetDirectoryRoot As String

        Get

            Return DirectoryRoot

        End Get

        Set(ByVal value As String)

            DirectoryRoot = value

        End Set

    End Property

    Property GetSetDirectoryPath As String

        Get

            Return DirectoryPath

        End Get

        Set(ByVal value As String)

            DirectoryPath = value

        End Set

    End Property

    Property GetSetFileFullPath As String

        Get

            Return FileFullPath

        End Get

        Set(ByVal value As String)

            FileFullPath = value

        End Set

    End Property

    ''' <summary>
    ''' A Long can hold sizes above 2,147,483,647, which would overflow an Integer.
    ''' </summary>
    Property GetSetFileSize As Long

        Get

            Return FileSize

        End Get

        Set(ByVal value As Long)

            FileSize = value

        End Set

    End Property

    ''' <summary>
    ''' The hash is kept as text, so the caller decides how to compare it, for example whether case
    ''' matters.
    ''' </summary>
    Property GetSetMD5FileHash As String

        Get

            Return MD5FileHash

        End Get

        Set(ByVal value As String)

            MD5FileHash = value

        End Set

    End Property

End Class
