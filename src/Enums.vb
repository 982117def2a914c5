''' <summary>
''' Integer-backed encoding choices, turned into Encoding objects by
''' Tools.ConvertEncodingEnumToEncoding.
''' </summary>
Public Class Enums
    Public Enum CharacterEncoding As Integer
        Standard = 0
        UTF8 = 1
        UTF7 = 2
        ASCII = 3
    End Enum
End Class
