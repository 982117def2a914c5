''' <summary>
''' Exception type with no members of its own; each of its three constructors passes its arguments
''' unchanged to ApplicationException.
''' </summary>
Public Class DownloadAlreadyRunningException
    Inherits ApplicationException

    Sub New()
        MyBase.New()
    End Sub

    Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub

    Sub New(ByVal message As String, ByVal inner As Exception)
        MyBase.New(message, inner)
    End Sub

End Class
