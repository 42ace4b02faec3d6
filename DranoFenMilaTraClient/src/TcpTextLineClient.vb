' Wraps a TCP connection as a line-oriented text channel. A Windows Forms timer calls CheckInput
' every 100 ms, so lines are handled on the thread that owns the timer. CheckInput drains the
' bytes waiting and decodes them with one decoder kept per connection. It splits the text on CR
' and LF, raises ReceivedLine for each non-empty complete line, and carries an unterminated tail
' into the next read. With nothing waiting it raises Idle, and Closed when the socket reads as
' closed. Send writes one encoded line, raises SentLine and then checks input at once.
Imports System.Net.Sockets
Imports System.Text
Imports System.IO
Imports System.Windows.Forms
Imports System.Diagnostics.CodeAnalysis

Public Class TcpTextLineClient
    Implements IDisposable, ITextLineClient

    ''' <summary>
    ''' Disabling the timer also records that CheckInput has already raised Closed.
    ''' </summary>
    Private WithEvents myTimer As Timer

    Dim myTcpClient As TcpClient
    Dim myEncoding As Encoding
    Dim myDecoder As Decoder
    Dim myHostName As String
    ''' <summary>
    ''' This is a reentrancy guard for CheckInput. A nested call, such as Send's from inside a
    ''' ReceivedLine handler, returns at once instead of reading again.
    ''' </summary>
    Dim myIsReceiving As Boolean
    ''' <summary>
    ''' Holds the text after the last line break of a read; it is prefixed to the first line of the
    ''' next read.
    ''' </summary>
    Dim myFirstPartOfNextLine As String = String.Empty

    Public Event Idle As EventHandler Implements ITextLineClient.Idle
    Protected Sub OnIdle()
        RaiseEvent Idle(Me, EventArgs.Empty)
    End Sub

    Public Event ReceivedLine As EventHandler(Of TransferredLineEventArgs) Implements ITextLineClient.ReceivedLine
    Protected Sub OnReceivedLine(ByVal e As TransferredLineEventArgs)
        If e Is Nothing Then
            Throw New ArgumentNullException("e")
        End If
        RaiseEvent ReceivedLine(Me, e)
    End Sub

    Public Event SentLine As EventHandler(Of TransferredLineEventArgs) Implements ITextLineClient.SentLine
    Protected Sub OnSentLine(ByVal e As TransferredLineEventArgs)
        If e Is Nothing Then
            Throw New ArgumentNullException("e")
        End If
        RaiseEvent SentLine(Me, e)
    End Sub

    Public Event Closed As EventHandler Implements ITextLineClient.Closed
    Protected Sub OnClosed()
        RaiseEvent Closed(Me, EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' The timer is stopped first, so no further Tick polls the socket being closed. Setting
    ''' myTcpClient to Nothing also ends the CheckInput loop.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue AndAlso disposing Then
            If Me.myTimer IsNot Nothing Then
                Me.myTimer.Enabled = False
                Me.myTimer.Dispose()
            End If
            If Me.myTcpClient IsNot Nothing Then
                Me.myTcpClient.Close()
                Me.myTcpClient = Nothing
            End If
        End If
        Me.disposedValue = True
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Me.Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Raises Closed if the socket reports not connected; it is used after read or write errors.
    ''' </summary>
    Private Sub CheckClosed()
        If Not Me.myTcpClient.Connected Then
            OnClosed()
        End If
    End Sub

    Private Sub myTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles myTimer.Tick
        CheckInput()
    End Sub

    ''' <summary>
    ''' The TcpClient constructor connects synchronously, so this blocks until connected and throws
    ''' if the host cannot be reached.
    ''' </summary>
    <SuppressMessage("Microsoft.Mobility", "CA1601:DoNotUseTimersThatPreventPowerStateChanges")> _
    Public Sub New(ByVal hostName As String, ByVal port As Integer, ByVal encoding As Encoding)
        If String.IsNullOrEmpty(hostName) Then
            Throw New ArgumentNullException("hostName")
        End If
        If port < 1 Or port > 65535 Then
            Throw New ArgumentOutOfRangeException("port", "port must be between 1 and 65535")
        End If
        If encoding Is Nothing Then
            Throw New ArgumentNullException("encoding")
        End If
        Me.myTcpClient = New TcpClient(hostName, port)
        Me.myHostName = hostName
        Me.myEncoding = encoding
        Me.myDecoder = encoding.GetDecoder()
        Me.myTimer = New Timer
        Me.myTimer.Interval = 100
        Me.myTimer.Enabled = True
    End Sub

    Public ReadOnly Property HostName() As String Implements ITextLineClient.HostName
        Get
            Return Me.myHostName
        End Get
    End Property

    Public Sub CheckInput() Implements ITextLineClient.CheckInput
        If Not Me.myIsReceiving Then
            Me.myIsReceiving = True
            Do Until Me.myTcpClient Is Nothing
                Dim bytesAvailable As Integer = Me.myTcpClient.Available
                ' The guard is cleared before Closed and Idle are raised, so their handlers can
                ' start a new CheckInput.
                If bytesAvailable = 0 Then
                    Me.myIsReceiving = False
                    ' Readable with no bytes available means the server closed the connection.
                    ' The timer stops, so Closed is raised once.
                    If Me.myTimer.Enabled AndAlso Me.myTcpClient.Client.Poll(0, SelectMode.SelectRead) Then
                        Me.myTimer.Enabled = False
                        Me.OnClosed()
                    End If
                    Me.OnIdle()
                    Exit Do
                End If
                Dim buffer(0 To bytesAvailable - 1) As Byte
                Dim bytesRead As Integer = 0
                Try
                    ' On a read error bytesRead stays 0 and only CheckClosed runs; the loop then
                    ' asks Available again.
                    bytesRead = Me.myTcpClient.GetStream.Read(buffer, 0, bytesAvailable)
                Catch ex As IOException
                    Me.CheckClosed()
                Catch ex As ObjectDisposedException
                    Me.CheckClosed()
                End Try
                If bytesRead > 0 Then
                    ' The decoder keeps the bytes of a char that is split across two reads.
                    Dim chars(Me.myDecoder.GetCharCount(buffer, 0, bytesRead) - 1) As Char
                    Dim text As String = New String(chars, 0, Me.myDecoder.GetChars(buffer, 0, bytesRead, chars, 0))
                    ' Every LF becomes CR and each CR CR pair becomes one CR, so CRLF, LF and CR
                    ' all end a line. For example, 'PING :x' CR LF 'NOTI' splits into 'PING :x'
                    ' and 'NOTI'.
                    Dim textLines() As String = text.Replace(ControlChars.Lf, ControlChars.Cr).Replace(ControlChars.Cr & ControlChars.Cr, ControlChars.Cr).Split(ControlChars.Cr)
                    Dim lastIndex As Integer
                    ' If the text ends with a break, the last element is the empty string after
                    ' it. Otherwise that element is a partial line, as with 'NOTI' above, where
                    ' lastIndex is 0.
                    If text.EndsWith(ControlChars.Cr) Or text.EndsWith(ControlChars.Lf) Then
                        lastIndex = textLines.Length - 1
                    Else
                        lastIndex = textLines.Length - 2
                    End If
                    For currentIndex As Integer = 0 To lastIndex
                        ' Only the first line of a read receives the saved tail; clearing it at
                        ' once keeps it off later lines.
                        Dim currentLine As String = Me.myFirstPartOfNextLine & textLines(currentIndex)
                        Me.myFirstPartOfNextLine = String.Empty
                        If currentLine.Length > 0 Then
                            ' A handler's exception ends this read but not the receiving.
                            Try
                                Me.OnReceivedLine(New TransferredLineEventArgs(currentLine))
                            Catch
                                Me.myIsReceiving = False
                                Throw
                            End Try
                        End If
                    Next
                    ' When a read has no break, for example 'NO' and then 'TICE', lastIndex is -1
                    ' and the loop never runs. &= therefore collects 'NOTICE' across reads.
                    If lastIndex < textLines.Length - 1 Then
                        Me.myFirstPartOfNextLine &= textLines(textLines.Length - 1)
                    Else
                        Me.myFirstPartOfNextLine = String.Empty
                    End If
                End If
            Loop
        End If
    End Sub

    Public Sub Send(ByVal line As String) Implements ITextLineClient.Send
        If line Is Nothing Then Throw New ArgumentNullException("line")
        Dim sendBuffer As Byte() = Me.myEncoding.GetBytes(line & Environment.NewLine)
        Try
            Dim netStream As NetworkStream = Me.myTcpClient.GetStream
            netStream.Write(sendBuffer, 0, sendBuffer.Length)
            netStream.Flush()
            Me.OnSentLine(New TransferredLineEventArgs(line))
            ' Checks input straight away so a waiting reply is handled without waiting for the
            ' timer.
            Me.CheckInput()
        Catch ex As IOException
            Me.CheckClosed()
        Catch ex As ObjectDisposedException
            Me.CheckClosed()
        End Try
    End Sub

    ''' <summary>
    ''' Close only disposes. The timer stops and the socket closes, but Closed is not raised.
    ''' </summary>
    Public Sub Close() Implements ITextLineClient.Close
        Me.Dispose()
    End Sub


#Region " IDisposable Support "
    Private disposedValue As Boolean = False        ' Redundante Aufrufe ermitteln
#End Region

End Class
