Imports System.Net.Sockets

''' <summary>
''' A person on the test IRC server (ngircd on 127.0.0.1:6667) in one channel; the first to join gets op.
''' </summary>
Public Class IrcUser
    Implements IDisposable

    Public ReadOnly Nick As String
    Public ReadOnly Channel As String
    Private ReadOnly Client As New TcpClient("127.0.0.1", 6667)
    Private ReadOnly Heard As New LineLog

    Public Sub New(ByVal nick As String, ByVal channel As String)
        Me.Nick = nick
        Me.Channel = channel
        ' The reader thread starts before NICK is sent, so no reply is missed. As a background
        ' thread, it does not keep the test process alive.
        Dim reader As New Threading.Thread(AddressOf Listen)
        reader.IsBackground = True
        reader.Start()
        Send("NICK " & nick)
        Send("USER " & nick & " 0 * :test user")
        ' 376 ends the MOTD and 422 means there is none. If 376 does not come in 10 seconds,
        ' OrElse waits up to another 10 for 422.
        Assert.True(Heard.WaitFor(" 376 " & nick) OrElse Heard.WaitFor(" 422 " & nick), "no IRC server on 127.0.0.1:6667")
        Send("JOIN " & channel)
        ' 366 ends the names list the server sends after JOIN, so the user is in the channel when
        ' the constructor returns.
        Assert.True(Heard.WaitFor(" 366 " & nick))
    End Sub

    Private Sub Listen()
        Try
            Using reader As New StreamReader(Client.GetStream, Text.Encoding.ASCII)
                Dim line As String = reader.ReadLine
                Do While line IsNot Nothing
                    ' Each PING gets a PONG with the same text after the command, so the server
                    ' does not drop the user.
                    If line.StartsWith("PING") Then Send("PONG" & line.Substring(4))
                    Heard.Add(line)
                    line = reader.ReadLine
                Loop
            End Using
        Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is ObjectDisposedException
            ' The connection was closed.
        End Try
    End Sub

    Public Sub Send(ByVal line As String)
        Dim data() As Byte = Text.Encoding.ASCII.GetBytes(line & vbCrLf)
        ' The lock is needed because the listener thread (PONG) and the test thread both write to
        ' the same stream.
        SyncLock Client
            Client.GetStream.Write(data, 0, data.Length)
        End SyncLock
    End Sub

    Public Sub Say(ByVal text As String)
        Send("PRIVMSG " & Channel & " :" & text)
    End Sub

    ''' <summary>Waits until this user hears a line holding the text, after the last one waited for.</summary>
    Public Function WaitFor(ByVal text As String, Optional ByVal seconds As Integer = 10) As Boolean
        Return Heard.WaitFor(text, seconds)
    End Function

    Public Function Lines() As String()
        Return Heard.Lines
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Try
            ' QUIT can fail if the connection is already gone. The socket is closed anyway.
            Send("QUIT :done")
        Catch ex As IOException
        End Try
        Client.Close()
    End Sub
End Class
