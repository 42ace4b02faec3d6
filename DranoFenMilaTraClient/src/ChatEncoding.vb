''' <summary>
''' Names two character encodings, ISO 8859-15 and UTF-8, as integer-valued choices.
''' </summary>
Public Enum ChatEncoding As Integer
    Iso885915 = 0
    Utf8 = 1
End Enum
