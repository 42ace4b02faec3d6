' Maps each ChatEncoding value to a .NET Encoding and repairs umlauts that were decoded from UTF-8
' bytes with the single-byte encoding. For Utf8, bytes that are not valid UTF-8 go to IsoFallback,
' whose buffer decodes them with the single-byte encoding, so mixed input still yields text.
' ConvertText works on its own, on an already decoded string.
Imports System.Globalization
Imports System.Text

Public Module ChatEncodingHelper

    Public Function GetEncoding(ByVal encoding As ChatEncoding) As Encoding
        Select Case encoding
            Case ChatEncoding.Iso885915
                Return System.Text.Encoding.GetEncoding(28605)
            Case ChatEncoding.Utf8
                ' Encoding keeps the default replacement fallback, while decoding sends invalid
                ' bytes through IsoFallback.
                Return System.Text.Encoding.GetEncoding(65001, New EncoderReplacementFallback, New IsoFallback)
            Case Else
                Throw New ArgumentException("Illegal chatEncoding.", "encoding")
        End Select
    End Function

    Public Function ConvertText(ByVal text As String) As String
        If text Is Nothing Then Throw New ArgumentNullException("text")

        ' One char in the listed categories marks the whole text as mis-decoded. Text with none is
        ' returned unchanged, even if it holds "Ã€", whose two chars fall outside these
        ' categories.
        Dim isUtf8 As Boolean = True
        Dim i As Integer
        For i = 0 To text.Length - 1
            Select Case Char.GetUnicodeCategory(text(i))
                Case UnicodeCategory.ParagraphSeparator, _
                    UnicodeCategory.Control, UnicodeCategory.OtherNotAssigned, _
                    UnicodeCategory.PrivateUse, UnicodeCategory.Format, _
                    UnicodeCategory.OtherSymbol
                    isUtf8 = False
                    Exit For
            End Select
        Next i

        If isUtf8 Then Return text

        ' The UTF-8 bytes of each umlaut, read as ISO-8859-15, give two chars. Example: "ä" is
        ' read as "Ã€" and "Ä" as "Ã" and the control char U+0084.
        Dim utf8Bytes() As Byte = Encoding.UTF8.GetBytes("äöüÄÖÜß")
        ' Each of the seven chars takes two UTF-8 bytes and the single-byte encoding gives one
        ' char per byte, so utf8chars holds 14 chars, two per umlaut, in the order of isoChars.
        Dim utf8chars() As Char = GetEncoding(ChatEncoding.Iso885915).GetChars(utf8Bytes)
        Dim isoChars() As Char = "äöüÄÖÜß".ToCharArray
        ' Pairs each umlaut with its two chars by index.
        For i = 0 To isoChars.Length - 1
            ' For i = 3 this replaces utf8chars(6) and utf8chars(7) with "Ä".
            text = text.Replace(New String(utf8chars, 2 * i, 2), isoChars(i))
        Next i

        Return text
    End Function

    Private Class IsoFallbackBuffer
        Inherits DecoderFallbackBuffer

        Private myEncoding As Encoding = System.Text.Encoding.GetEncoding(28605)
        Private myText As String
        Private myNextIndex As Integer

        Public Overrides Function Fallback(ByVal bytesUnknown() As Byte, _
            ByVal index As Integer) As Boolean

            ' Only the first byte of bytesUnknown is decoded. False tells the decoder that no
            ' replacement chars exist.
            myText = myEncoding.GetString(bytesUnknown, 0, 1)
            If myText Is Nothing Then myText = String.Empty
            myNextIndex = 0
            Return myText.Length > 0
        End Function

        Public Overrides Function GetNextChar() As Char
            If myNextIndex < myText.Length Then
                GetNextChar = myText.Chars(myNextIndex)
                myNextIndex += 1
            Else
                ' Nothing converts to U+0000, which tells the decoder this buffer is empty.
                Return Nothing
            End If
        End Function

        Public Overrides Function MovePrevious() As Boolean
            If myNextIndex > 0 Then
                myNextIndex -= 1
                Return True
            Else
                Return False
            End If
        End Function

        Public Overrides ReadOnly Property Remaining() As Integer
            Get
                Return myText.Length - myNextIndex
            End Get
        End Property

        Public Overrides Sub Reset()
            MyBase.Reset()
            ' Drops unread chars so a later Fallback starts clean.
            myText = String.Empty
            myNextIndex = 0
        End Sub

    End Class 'IsoFallbackBuffer

    Private Class IsoFallback
        Inherits DecoderFallback

        Public Overrides Function CreateFallbackBuffer() As DecoderFallbackBuffer
            Return New IsoFallbackBuffer
        End Function

        Public Overrides ReadOnly Property MaxCharCount() As Integer
            Get
                ' Matches Fallback, which decodes one byte, and that byte gives one char.
                Return 1
            End Get
        End Property

    End Class 'IsoFallback

End Module
