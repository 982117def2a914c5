''' <summary>
''' Groups two untyped ArrayLists, captions and commands, which start as Nothing.
''' </summary>
Structure CommandList
	Dim Captions As ArrayList
	Dim Commands As ArrayList
End Structure
