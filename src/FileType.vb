''' <summary>
''' Holds one file type's extension, names, content type, icon and commands.
''' </summary>
Structure FileType
	Dim Commands As CommandList
	Dim Extension As String
	Dim ProperName As String
	Dim FullName As String
	Dim ContentType As String
	Dim IconPath As String
	Dim IconIndex As Short
End Structure
