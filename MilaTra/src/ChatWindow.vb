Imports DranoFen.WinForms.Controls
Imports DranoFen.MilaTra.Client
Imports DranoFen.Utilities
Imports System.Drawing
Imports System.Windows.Forms

''' <summary>
''' Ein Chatfenster
''' </summary>
Public Class ChatWindow

#Region "Konstanten"
    ''' <summary>
    ''' Platzhalter für den letzten Nicknamen
    ''' </summary>
    Public Const LastNickPlaceholder As String = "{LastNick}"

    ''' <summary>
    ''' Platzhalter für den letzten Joins Nicknamen
    ''' </summary>
    Public Const LastJoinPlaceholder As String = "{LastJoin}"
#End Region

#Region "Felder"
    ''' <summary>
    ''' Der Irc-Client
    ''' </summary>
    Private myIrcClient As IIrcClient

    ''' <summary>
    ''' Kontaktname des Senders (kann der eigene Name sein, oder emtpy bei Serverdaten)
    ''' </summary>
    Private mySenderName As String = String.Empty

    ''' <summary>
    ''' Kontaktname des Empfängers
    ''' </summary>
    Private myRecipientName As String = String.Empty

    ''' <summary>
    ''' Merkt sich den letzten Sendernamen der Absendung (nötig wg Wiederholung verkürzen)
    ''' </summary>
    Private myLastMessageFrom As String = String.Empty

    ''' <summary>
    ''' Schriftart fürs Protokoll
    ''' </summary>
    Private myFontNormal As Font

    ''' <summary>
    ''' Kursiv-Zeichensatz fürs Protokoll
    ''' </summary>
    Private myFontItalic As Font

    ''' <summary>
    ''' Fetter Zeichensatz fürs Protokoll
    ''' </summary>
    Private myFontBold As Font

    ''' <summary>
    ''' Fett-Kursiv Zeichensatz fürs Protokoll
    ''' </summary>
    Private myFontBoldItalic As Font

    ''' <summary>
    ''' Zeichensatz für Abstandsbereich
    ''' </summary>
    Private myFontDistance As Font

    ''' <summary>
    ''' Schriftart für Zeitstempel
    ''' </summary>
    Private myFontTimeStamp As Font

    ''' <summary>
    ''' Farbe für Zeitstempel
    ''' </summary>
    Private myTimestampColor As Color

    ''' <summary>
    ''' Farbe für wiederholten Benutzer
    ''' </summary>
    Private myRepeatedNicknameColor As Color

    ''' <summary>
    ''' Ob der Kanal privat ist (statt öffentlich)
    ''' </summary>
    Private myIsPrivateChat As Boolean

    ''' <summary>
    ''' Gibt an, ob automatisch gescrollt werden soll
    ''' </summary>
    Private myAutoScroll As Boolean = True

    ''' <summary>
    ''' Die Einrückung zum linken Rand in Pixel
    ''' </summary>
    Private myLeftIndent As Integer

    ''' <summary>
    ''' Der letzte Zeitstempel
    ''' </summary>
    Private myLastTimeStamp As Date = Date.MinValue

    ''' <summary>
    ''' Gibt es Text zu kopieren?
    ''' </summary>
    Private myCanCopy As Boolean
#End Region

#Region "Events"
    ''' <summary>
    ''' Bezieht sich auf die <see cref="CanCopy"/> Eigenschaft.
    ''' </summary>
    Public Event CanCopyChanged As EventHandler
#End Region

#Region "Enumerationen"
    ''' <summary>
    ''' Textstile
    ''' </summary>
    Private Enum TextStyle

        ''' <summary>
        ''' Server-Text
        ''' </summary>
        ServerText = 0

        ''' <summary>
        ''' Nachrichten-Text
        ''' </summary>
        MessageText = 1

        ''' <summary>
        ''' Eigener Nickname
        ''' </summary>
        OwnNick = 2

        ''' <summary>
        ''' Fremder Nickname
        ''' </summary>
        ForeignNick = 3

        ''' <summary>
        ''' Fremde Acton
        ''' </summary>
        ActionForeignRecipient = 4

        ''' <summary>
        ''' Eigene Aktion
        ''' </summary>
        ActionOwnRecipient = 5

        ''' <summary>
        ''' Aktionstext
        ''' </summary>
        ActionMessage = 6

        ''' <summary>
        ''' Zeitstempel
        ''' </summary>
        TimeStamp = 7

    End Enum
#End Region

#Region "Statische Hilfsmethoden"
    ''' <summary>
    ''' Berechnet den gewichteten Mittelwert zweier Werte.
    ''' </summary>
    ''' <param name="value1">Wert 1.</param>
    ''' <param name="weight1">Gewicht von Wert 1.</param>
    ''' <param name="value2">Wert 2.</param>
    ''' <param name="weight2">Gewicht von Wert 2.</param>
    ''' <returns>Gewichteter Mittelwert.</returns>
    Private Shared Function AverageByte(ByVal value1 As Byte, ByVal weight1 As Integer, ByVal value2 As Byte, ByVal weight2 As Integer) As Integer
        ' Integer division truncates. Example: 200 weighted 1 and 100 weighted 3 gives (200 + 300)
        ' \ 4 = 125. The weights must not add up to zero.
        Return (value1 * weight1 + value2 * weight2) \ (weight1 + weight2)
    End Function

    ''' <summary>
    ''' Berechnet den gewichteten Mittelwert zweier Farben.
    ''' </summary>
    ''' <param name="color1">Farbe 1.</param>
    ''' <param name="weight1">Gewicht von Farbe 1.</param>
    ''' <param name="color2">Farbe 2.</param>
    ''' <param name="weight2">Gewicht von Farbe 2.</param>
    ''' <returns>Gewichteter Mittelwert.</returns>
    Private Shared Function AverageColor(ByVal color1 As Color, ByVal weight1 As Integer, ByVal color2 As Color, ByVal weight2 As Integer) As Color
        ' FromArgb with three components gives an opaque colour, so the alpha of both inputs is
        ' dropped.
        Return Color.FromArgb(AverageByte(color1.R, weight1, color2.R, weight2), _
                              AverageByte(color1.G, weight1, color2.G, weight2), _
                              AverageByte(color1.B, weight1, color2.B, weight2))
    End Function
#End Region

#Region "Hilfsmethoden"
    ''' <summary>
    ''' Stellt sicher, dass alle Fonts und die Einrückung initialisiert sind.
    ''' </summary>
    Private Sub EnsureFonts()
        With CLog
            Me.myFontNormal = .Font
            Using gr As Graphics = Me.CLog.CreateGraphics()
                ' The left and right margin is the width of one space in the log font, measured
                ' again on every append.
                Me.myLeftIndent = CInt(gr.MeasureString(" ", Me.myFontNormal).Width)
            End Using
            ' Derived fonts are only created when missing. The LogFont setter clears them so the
            ' next append builds them from the new font.
            If Me.myFontBold Is Nothing Then
                Me.myFontBold = New Font(.Font, FontStyle.Bold)
            End If
            If Me.myFontItalic Is Nothing Then
                Me.myFontItalic = New Font(.Font, FontStyle.Italic)
            End If
            If Me.myFontBoldItalic Is Nothing Then
                Me.myFontBoldItalic = New Font(.Font, FontStyle.Bold Or FontStyle.Italic)
            End If
            If Me.myFontDistance Is Nothing Then
                ' An eighth of the log size (7.8 pt gives 0.975 pt), used only for the inserted
                ' line breaks.
                Me.myFontDistance = New Font(.Font.FontFamily, .Font.Size / 8)
            End If
            If Me.myFontTimeStamp Is Nothing Then
                ' Timestamp font is two thirds of the log size, so 7.8 pt gives 5.2 pt. The two
                ' colours are only computed together with this font, so changes to ForeColor or
                ' BackColor reach them only after the next LogFont change.
                Me.myFontTimeStamp = New Font(.Font.FontFamily, (.Font.Size * 2) / 3, FontStyle.Italic)
                ' Halfway between text and background. Black on white gives (127, 127, 127).
                Me.myTimestampColor = ChatWindow.AverageColor(Me.CLog.ForeColor, 1, Me.CLog.BackColor, 1)
                ' Weighted 1:3 towards the background, so black on white gives (191, 191, 191),
                ' paler than the timestamp.
                Me.myRepeatedNicknameColor = ChatWindow.AverageColor(Me.CLog.ForeColor, 1, Me.CLog.BackColor, 3)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Scrollt an das Ende des Protokolls.
    ''' </summary>
    Private Sub ScrollToEnd()
        With Me.CLog
            .SuspendLayout()
            ' A zero-length selection at the end moves the caret there, and ScrollToCaret brings
            ' it into view.
            .Select(.TextLength, 0)
            .ScrollToCaret()
            .ResumeLayout()
        End With
    End Sub

    ''' <summary>
    ''' Fügt dem Protokoll ein Text an.
    ''' </summary>
    ''' <param name="newLineBefore">Gibt an, ob davor eine neue Zeile eingefügt werden soll.</param>
    ''' <param name="text">Anzuhängender Text.</param>
    ''' <param name="separator">Trennzeichen nach dem Text.</param>
    ''' <param name="style">Textstil.</param>
    ''' <param name="setIndent">Gibt an, nach dem Anhängen die Einrückung auf das neue Zeilenende eingestellt werden soll.</param>
    ''' <param name="newLineAfter">Gibt an, ob danach eine neue Ziele eingefügt werden soll.</param>
    Private Sub AppendText(ByVal newLineBefore As Boolean, ByVal text As String, ByVal separator As String, ByVal style As TextStyle, ByVal setIndent As Boolean, ByVal newLineAfter As Boolean)
        Dim offsetX As Integer
        ' A COMException from the rich text control abandons the rest of this append without any
        ' message.
        Try
            Me.EnsureFonts()
            With Me.CLog
                .SuspendLayout()
                ' If a previous paragraph was not completed with crlf, insert a crlf first
                If newLineBefore AndAlso (.TextLength > 0) Then
                    .Select(.TextLength, 0)
                    .SelectionFont = Me.myFontDistance
                    .SelectedText = Environment.NewLine
                End If

                ' Append text with desired style
                .Select(.TextLength, 0)
                ' Text inserted at the end takes the formatting of the text before it, such as the
                ' grey colour and right alignment of a timestamp. Colour and alignment are
                ' therefore reset before every segment, alignment first: Mono's RichTextBox throws when
                ' the colour is set on an empty right-aligned line.
                .SelectionAlignment = HorizontalAlignment.Left
                .SelectionColor = Me.CLog.ForeColor
                Select Case style
                    Case TextStyle.OwnNick
                        .SelectionFont = Me.myFontNormal
                        ' A nickname equal to the last one shown is drawn in the paler repeat
                        ' colour. Own, foreign and action nicknames all share myLastMessageFrom,
                        ' so only the text is compared. Server text clears it, and timestamps and
                        ' message text leave it unchanged.
                        If text = Me.myLastMessageFrom Then
                            .SelectionColor = Me.myRepeatedNicknameColor
                        Else
                            Me.myLastMessageFrom = text
                        End If

                    Case TextStyle.MessageText
                        .SelectionFont = Me.myFontNormal

                    Case TextStyle.ForeignNick
                        .SelectionFont = Me.myFontBold
                        If text = Me.myLastMessageFrom Then
                            .SelectionColor = Me.myRepeatedNicknameColor
                        Else
                            Me.myLastMessageFrom = text
                        End If

                    Case TextStyle.ServerText
                        .SelectionFont = Me.myFontItalic
                        Me.myLastMessageFrom = String.Empty

                    Case TextStyle.ActionOwnRecipient
                        .SelectionFont = Me.myFontItalic
                        If text = Me.myLastMessageFrom Then
                            .SelectionColor = Me.myRepeatedNicknameColor
                        Else
                            Me.myLastMessageFrom = text
                        End If

                    Case TextStyle.ActionMessage
                        .SelectionFont = Me.myFontItalic

                    Case TextStyle.ActionForeignRecipient
                        .SelectionFont = Me.myFontBoldItalic
                        If text = Me.myLastMessageFrom Then
                            .SelectionColor = Me.myRepeatedNicknameColor
                        Else
                            Me.myLastMessageFrom = text
                        End If

                    Case TextStyle.TimeStamp
                        .SelectionFont = Me.myFontTimeStamp
                        .SelectionColor = Me.myTimestampColor
                        .SelectionAlignment = HorizontalAlignment.Right
                End Select
                .SelectionIndent = Me.myLeftIndent
                .SelectionRightIndent = Me.myLeftIndent
                ' With empty text and separator nothing is inserted, but the selection formatting
                ' is still set.
                If (text.Length > 0) Or (separator.Length > 0) Then
                    .SelectedText = text & separator
                End If
                ' The hanging indent makes wrapped lines of the message line up under the start of
                ' the message text, after the nickname and its separator. The X position of the
                ' end of the text is measured, reduced by 1 pixel when positive, and given
                ' relative to SelectionIndent. Example: end at X=60 with an indent of 3 gives 59 -
                ' 3 = 56.
                If setIndent Then
                    offsetX = .GetPositionFromCharIndex(.TextLength).X
                    If offsetX > 0 Then
                        offsetX -= 1
                    End If
                    .SelectionHangingIndent = offsetX - Me.myLeftIndent
                End If
                If newLineAfter Then
                    .Select(.TextLength, 0)
                    .SelectionFont = Me.myFontDistance
                    .SelectedText = Environment.NewLine
                End If
                ' The caret is left at the end so the next append starts there.
                .Select(.TextLength, 0)

                ' Control the scrolling.
                If Me.myAutoScroll Then
                    ScrollToEnd()
                End If

                .ResumeLayout()
            End With
        Catch ex As System.Runtime.InteropServices.COMException
            ' Do nothing
        End Try
    End Sub

    ''' <summary>
    ''' Ensures that there is a time stamp.
    ''' </summary>
    Private Sub EnsureTimeStamp()
        Dim newStamp As Date = Now
        Dim formatString As String
        ' A full date and time ("f") is written when the date or hour changed, a short time ("t")
        ' when only the minute changed, and nothing within the same minute. The first entry always
        ' gets "f" because myLastTimeStamp starts at Date.MinValue. Example: 14:05, then 14:05
        ' (nothing), 14:07 ("t"), 15:00 ("f").
        If Not (newStamp.Date = Me.myLastTimeStamp.Date) Or Not (newStamp.Hour = Me.myLastTimeStamp.Hour) Then
            formatString = "f"
        ElseIf newStamp.Minute <> Me.myLastTimeStamp.Minute Then
            formatString = "t"
        Else
            formatString = Nothing
        End If
        If Not formatString Is Nothing Then
            AppendText(True, newStamp.ToString(formatString), String.Empty, TextStyle.TimeStamp, False, True)
            ' The stored stamp only moves when one was written, so later entries compare against
            ' the last printed stamp.
            Me.myLastTimeStamp = newStamp
        End If
    End Sub

    ''' <summary>
    ''' Passt den Titel an die <see cref="SenderName"/> und <see cref="RecipientName"/> Eigenschaften an.
    ''' </summary>
    Private Sub SetTitle()
        If Me.IrcClient Is Nothing Then
            Exit Sub
        End If
        ' Before IrcClient is set the title is left unchanged, and setting IrcClient applies it.
        Me.Text = Me.GetPartnerName()
    End Sub

    ''' <summary>
    ''' Der Name, den der Titel zeigt und an den gesendet wird.
    ''' </summary>
    Private Function GetPartnerName() As String
        ' The recipient when there is no sender or the sender is the own nickname, otherwise the
        ' sender.
        If Me.SenderName.Length = 0 Or Me.SenderName = Me.IrcClient.Nickname Then
            Return Me.RecipientName
        Else
            Return Me.SenderName
        End If
    End Function

    ''' <summary>
    ''' Vervollständigt den Text in <see cref="CMessage"/>.
    ''' </summary>
    Private Sub CompleteNickname()
        Dim sOldText As String = Me.CMessage.Text
        ' A beep signals that completion left the text unchanged. The caret is then placed at the
        ' end of the input.
        Dim sNewText As String = Me.myIrcClient.CompleteNickname(sOldText)
        If sNewText = sOldText Then
            Call Beep()
        Else
            Me.CMessage.Text = sNewText
        End If
        Call Me.CMessage.Focus()
        Me.CMessage.SelectionStart = Me.CMessage.Text.Length
    End Sub

    ''' <summary>
    ''' Sendet den Inhalt von <see cref="CMessage"/>. Die Eingabe wird zuvor noch einmal überprüft.
    ''' </summary>
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1031:DoNotCatchGeneralExceptionTypes")> _
    Private Sub SendMessage()
        Dim msgLines As New List(Of String)
        Dim line As String
        Dim targetName As String
        Dim msg As String
        ' CRLF and LF are both turned into CR before splitting, so "a\r\nb\nc" gives three lines.
        ' Lines are trimmed, and blank ones are dropped.
        Dim textLines() As String = CMessage.Text.Replace(vbCrLf, vbCr).Replace(vbLf, vbCr).Split(ControlChars.Cr)
        For Each line In textLines
            If line.Trim().Length > 0 Then
                msgLines.Add(line.Trim())
            End If
        Next
        Try
            If msgLines.Count > 0 Then
                ' Up to three lines are sent at once. More than three need OK, and Cancel sends
                ' none and keeps the input.
                If msgLines.Count <= 3 OrElse MessageBox.Show(Me, String.Format("Sollen diese {0:N0} Zeilen tatsächlich gesendet werden?", msgLines.Count), Me.ParentForm.Text, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = DialogResult.OK Then
                    ' Sent to the name the title shows.
                    targetName = Me.GetPartnerName()
                    ' Each line is sent separately and in order. An exception stops the remaining
                    ' lines, shows the error and skips clearing the input, while earlier lines are
                    ' already sent.
                    For Each msg In msgLines
                        Me.IrcClient.SendMessage(targetName, msg, True)
                    Next
                Else
                    Exit Sub
                End If
            End If
            Me.CMessage.Text = String.Empty
            Me.CMessage.Focus()
        Catch ex As Exception
            Call MessageBox.Show(Me, "Fehler beim Senden: " & ex.Message, Me.ParentForm.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

#Region "CLog"
    ''' <summary>
    ''' Schaltet das automatische Scrollen ab, solange das Protokoll den Fokus hat.
    ''' </summary>
    Private Sub CLog_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles CLog.Enter
        Me.myAutoScroll = False
    End Sub

    ''' <summary>
    ''' Schaltet das automatische Scrollen wieder ein, wenn das Protokoll den Fokus verliert.
    ''' </summary>
    Private Sub CLog_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CLog.Leave
        Me.myAutoScroll = True
    End Sub

    ''' <summary>
    ''' Bietet die Möglichkeit, HTML-Links im RTF-Log zu öffnen
    ''' </summary>
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1031:DoNotCatchGeneralExceptionTypes")> _
    Private Sub CLog_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkClickedEventArgs) Handles CLog.LinkClicked
        Try
            Dim linkUri As Uri = Nothing
            ' Only absolute URIs with http, https, ftp or mailto are handed to the shell, and any
            ' other scheme is ignored.
            If Uri.TryCreate(e.LinkText, UriKind.Absolute, linkUri) AndAlso ChatWindow.IsWebLink(linkUri) Then
                System.Diagnostics.Process.Start(linkUri.AbsoluteUri)
            End If
        Catch
            ' Exeptions ignorieren, wenn der Link nicht geöffnet werden kann.
        End Try
        ' Focus goes back to the input box whether or not the link was opened.
        Me.CMessage.Focus()
    End Sub

    ''' <summary>
    ''' Prüft, ob ein Link auf eine Web-, FTP- oder Mail-Adresse verweist.
    ''' </summary>
    ''' <param name="linkUri">Zu prüfender Link.</param>
    ''' <returns>True, wenn der Link geöffnet werden darf.</returns>
    Private Shared Function IsWebLink(ByVal linkUri As Uri) As Boolean
        Dim scheme As String = linkUri.Scheme
        Return String.Equals(scheme, Uri.UriSchemeHttp, StringComparison.OrdinalIgnoreCase) _
            OrElse String.Equals(scheme, Uri.UriSchemeHttps, StringComparison.OrdinalIgnoreCase) _
            OrElse String.Equals(scheme, Uri.UriSchemeFtp, StringComparison.OrdinalIgnoreCase) _
            OrElse String.Equals(scheme, Uri.UriSchemeMailto, StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' Checks if there is something to be copied.
    ''' </summary>
    Private Sub CLog_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CLog.SelectionChanged
        Me.CanCopy = Me.CLog.SelectionLength > 0
    End Sub

    ''' <summary>
    ''' Scrollt nach, wenn Scrolling erlaubt ist...
    ''' </summary>
    Private Sub CLog_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CLog.SizeChanged
        If Me.myAutoScroll AndAlso Not (Me.Focused) Then
            Me.ScrollToEnd()
        End If
    End Sub
#End Region

#Region "CMessage"
    ''' <summary>
    ''' Steuert den Aktivierungszustand der Schaltflächen <see cref="CSend"/> und <see cref="CCompleteNickname"/> in Abhängigkeit vom Textinhalt.
    ''' </summary>
    ''' <param name="sender">Quelle des Ereignisses.</param>
    ''' <param name="e">Ereignisparameter.</param>
    Private Sub CMessage_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMessage.TextChanged
        ' This requires IrcClient to be set before the input text changes. Send is enabled only
        ' when there is non-whitespace text.
        Me.CSend.Enabled = Me.CMessage.Text.Trim.Length > 0
        ' Steuert den Aktivierungszustand von CCompleteNickname in Abhängigkeit vom Inhalt von CMessage
        Me.CCompleteNickname.Enabled = Me.myIrcClient.CanCompleteNickname(Me.CMessage.Text)
    End Sub
#End Region

#Region "CSend"
    ''' <summary>
    ''' Senden
    ''' </summary>
    Private Sub CSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CSend.Click
        Me.SendMessage()
    End Sub
#End Region

#Region "CCompleteNickname"
    Private Sub CCompleteNickname_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CCompleteNickname.Click
        Me.CompleteNickname()
    End Sub
#End Region

#Region "Properties"
    ''' <summary>
    ''' Der verwendete Client.
    ''' </summary>
    ''' <value>Client.</value>
    Public Property IrcClient() As IIrcClient
        Get
            Return Me.myIrcClient
        End Get
        Set(ByVal value As IIrcClient)
            If value Is Nothing Then
                Throw New PropertyNullException("IrcClient")
            End If
            Me.myIrcClient = value
            Me.SetTitle()
        End Set
    End Property

    ''' <summary>
    ''' Sendername.
    ''' </summary>
    ''' <value>Kontaktname.</value>
    Public Property SenderName() As String
        Get
            Return Me.mySenderName
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then
                Throw New PropertyNullException("SenderName")
            End If
            Me.mySenderName = value
            Me.SetTitle()
        End Set
    End Property

    ''' <summary>
    ''' Name des Chatpartners.
    ''' </summary>
    ''' <value>Sichtbarer Kontaktname.</value>
    Public Property RecipientName() As String
        Get
            Return Me.myRecipientName
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then
                Throw New PropertyNullException("RecipientName")
            End If
            Me.myRecipientName = value
            Me.SetTitle()
        End Set
    End Property

    ''' <summary>
    ''' Ob der Kanal privat ist (statt öffentlich)
    ''' </summary>
    Public Property IsPrivateChat() As Boolean
        Get
            Return Me.myIsPrivateChat
        End Get
        Set(ByVal value As Boolean)
            ' The icon only changes on a transition. Since the field starts False, setting False
            ' first keeps the designer icon.
            If Me.myIsPrivateChat <> value Then
                Me.myIsPrivateChat = value
                Select Case Me.myIsPrivateChat
                    Case False
                        Me.Icon = My.Resources.PublicChat
                    Case True
                        Me.Icon = My.Resources.PrivateChat
                End Select
            End If
        End Set
    End Property

    ''' <summary>
    ''' Schriftart im Protokoll.
    ''' </summary>
    ''' <value>Zeichensatz.</value>
    Public Property LogFont() As Font
        Get
            Return CLog.Font
        End Get
        Set(ByVal value As Font)
            If value Is Nothing Then
                Throw New PropertyNullException("LogFont")
            End If
            With Me.CLog
                ' The input box gets the same font. Text already in the log keeps its old
                ' formatting.
                .Font = value
                Me.CMessage.Font = value
                Me.myFontNormal = Nothing
                Me.myFontItalic = Nothing
                Me.myFontBold = Nothing
                Me.myFontBoldItalic = Nothing
                Me.myFontDistance = Nothing
                Me.myFontTimeStamp = Nothing
            End With
        End Set
    End Property

    ''' <summary>
    ''' Schriftfarbe.
    ''' </summary>
    ''' <value>Farbe.</value>
    Public Property LogFontColor() As Color
        Get
            Return Me.CLog.ForeColor
        End Get
        Set(ByVal value As Color)
            Me.CLog.ForeColor = value
        End Set
    End Property

    ''' <summary>
    ''' Bestimmt, ob Text kopiert werden kann.
    ''' </summary>
    ''' <value>Flag.</value>
    Public Property CanCopy() As Boolean
        Get
            Return Me.myCanCopy
        End Get
        Private Set(ByVal value As Boolean)
            ' The event is raised only when the value actually changes.
            If value <> Me.myCanCopy Then
                Me.myCanCopy = value
                Me.OnCanCopyChanged()
            End If
        End Set
    End Property
#End Region

#Region "Methoden"
    ''' <summary>
    ''' Fügt dem Protokoll eine Mitteilung des Servers ein.
    ''' </summary>
    ''' <param name="message">Einzufügender Text.</param>
    Public Sub AppendMessage(ByVal message As String)
        ' Layout stays suspended across the timestamp and the entry.
        Me.CLog.SuspendLayout()
        Me.EnsureTimeStamp()
        AppendText(True, message, String.Empty, TextStyle.ServerText, False, True)
        Me.CLog.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Fügt dem Protokoll einen Eintrag mit dem Stil <see cref="IrcMessageStyle"/> ein.
    ''' </summary>
    ''' <param name="senderName">Absender der Nachricht.</param>
    ''' <param name="message">Nachricht.</param>
    ''' <param name="style">Stil.</param>
    Public Sub AppendTargetedMessage(ByVal senderName As String, ByVal message As String, ByVal style As IrcMessageStyle)
        ' An empty sender is written as a plain server line without a nickname.
        If senderName Is Nothing Then
            Throw New ArgumentNullException("senderName")
        ElseIf message Is Nothing Then
            Throw New ArgumentNullException("message")
        ElseIf senderName.Length = 0 Then
            Me.AppendMessage(message)
        Else
            Dim nicknameStyle, messageTextStyle As TextStyle
            Dim doubleDot As Boolean
            Me.CLog.SuspendLayout()
            ' Any other style leaves both styles at ServerText, the enum's zero value, and
            ' doubleDot at False.
            Select Case style
                Case IrcMessageStyle.MessageFromServer
                    doubleDot = True
                    nicknameStyle = TextStyle.ServerText
                    messageTextStyle = TextStyle.ServerText

                Case IrcMessageStyle.MessageFromForeignPartner
                    doubleDot = True
                    nicknameStyle = TextStyle.ForeignNick
                    messageTextStyle = TextStyle.MessageText

                Case IrcMessageStyle.MessageFromSelf
                    doubleDot = True
                    nicknameStyle = TextStyle.OwnNick
                    messageTextStyle = TextStyle.MessageText

                Case IrcMessageStyle.ActionFromForeignPartner
                    doubleDot = False
                    nicknameStyle = TextStyle.ActionForeignRecipient
                    messageTextStyle = TextStyle.ActionMessage

                Case IrcMessageStyle.ActionFromSelf
                    doubleDot = False
                    nicknameStyle = TextStyle.ActionOwnRecipient
                    messageTextStyle = TextStyle.ActionMessage
            End Select
            Me.EnsureTimeStamp()
            If doubleDot Then
                ' A message gets "nick: text", an action "nick text". The nickname sets the
                ' hanging indent, and the message continues on the same line and ends it.
                AppendText(True, senderName, ": ", nicknameStyle, True, False)
            Else
                AppendText(True, senderName, " ", nicknameStyle, True, False)
            End If
            AppendText(False, message, String.Empty, messageTextStyle, False, True)
            Me.CLog.ResumeLayout()
        End If
    End Sub

    ''' <summary>
    ''' Fügt dem Text einen weiteren Text an.
    ''' </summary>
    ''' <param name="text">Einzufügender Text.</param>
    Public Sub AppendText(ByVal text As String)
        If Not String.IsNullOrEmpty(text) Then
            ' Placeholders are replaced by the client's last used and last joined nicknames. The
            ' text is appended to the existing input, not replacing it, and null or empty text is
            ' ignored.
            Me.CMessage.Text &= text.Replace(ChatWindow.LastNickPlaceholder, Me.myIrcClient.LastUsedNickname).Replace(ChatWindow.LastJoinPlaceholder, Me.myIrcClient.LastJoinedNickname)
            Me.CMessage.Select(Me.CMessage.Text.Length, 0)
        End If
    End Sub

    ''' <summary>
    ''' Fügt dem Text einen weiteren Text an und sendet diesen.
    ''' </summary>
    ''' <param name="text">Einzufügender Text.</param>
    Public Sub AppendAndSendText(ByVal text As String)
        Me.AppendText(text)
        ' This sends the whole input box, including text typed before, with the same three-line
        ' confirmation.
        Me.SendMessage()
    End Sub

    ''' <summary>
    ''' Kopiert den Text.
    ''' </summary>
    Public Sub Copy()
        CLog.Copy()
    End Sub

    ''' <summary>
    ''' Wählt den gesamten Text aus.
    ''' </summary>
    Public Sub SelectAll()
        ' Mono's SelectAll selects nothing while the caret stands at the end of the log.
        CLog.SelectionStart = 0
        CLog.SelectAll()
    End Sub

    ''' <summary>
    ''' Sucht nach einem Text.
    ''' </summary>
    ''' <param name="text">Text, nach dem gesucht werden soll.</param>
    ''' <param name="upwards">Gibt an, ob rückwärts vom Cursor aus gesucht wird.</param>
    Public Sub FindText(ByVal text As String, ByVal upwards As Boolean)
        If text Is Nothing Then
            Throw New ArgumentNullException("text")
        End If
        Dim options As RichTextBoxFinds
        Dim searchStart, searchEnd As Integer
        ' Backwards searches run from the log start up to the selection start, forwards from the
        ' selection end to the log end. There is no wrap-around, so a miss at either end beeps.
        If upwards Then
            options = RichTextBoxFinds.Reverse
            searchStart = 0
            searchEnd = CLog.SelectionStart
        Else
            options = RichTextBoxFinds.None
            searchStart = CLog.SelectionStart + CLog.SelectionLength
            searchEnd = CLog.TextLength
        End If
        Dim pos As Integer = CLog.Find(text, searchStart, searchEnd, options)
        If pos < 0 Then
            Call Beep()
        Else
            ' Selecting the match makes the next search continue past it. HideSelection is False
            ' so the match stays visible while focus is elsewhere.
            CLog.Select(pos, text.Length)
        End If
    End Sub

    ''' <summary>
    ''' Löst das <see cref="CanCopyChanged"/> Ereignis aus.
    ''' </summary>
    Protected Sub OnCanCopyChanged()
        RaiseEvent CanCopyChanged(Me, EventArgs.Empty)
    End Sub
#End Region

End Class
