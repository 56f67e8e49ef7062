Partial Public Class IRCSocket

    Public Event DataArrival(ByVal sData As String)
    Public Event Disconnected()
    Public Event Connected()
    Public Event DisconnectedByRemote()

    Dim Listener As System.Net.Sockets.TcpClient
    Dim lThread As System.Threading.Thread
    Dim bConnected As Boolean = False
    Dim ns As System.Net.Sockets.NetworkStream
    Public RemoteHost As String = ""
    Public RemotePort As Integer = 0

    ''' <summary>
    ''' Connect returns at once; the connection is opened on the new thread, so callers learn it
    ''' succeeded only through the Connected event, and a failed connect raises no event at all.
    ''' </summary>
    Public Sub Connect()
        lThread = New System.Threading.Thread(AddressOf Listen)
        ' The flag is set before the thread starts so Listen sees it as true; Listen clears it
        ' itself if the connect fails.
        bConnected = True
        lThread.Start()
    End Sub

    Public Sub SendString(ByVal strString As String)
        ' ns is assigned only in Listen, so SendString is meant to be called after Connected has
        ' been raised.
        If ns.CanWrite = True Then
            ' ASCII encoding gives one byte per character, so the byte count equals the string
            ' length; non-ASCII characters are sent as '?'.
            ns.Write(System.Text.Encoding.ASCII.GetBytes(strString), 0, System.Text.Encoding.ASCII.GetByteCount(strString))
        Else
            RaiseEvent DisconnectedByRemote()
            bConnected = False
        End If
    End Sub

    Public Sub Disconnect()
        ' Clearing the flag before Close means the Read blocked on the listener thread ends in its
        ' Catch, and Listen then raises Disconnected instead of DisconnectedByRemote.
        bConnected = False
        Listener.Close()
    End Sub

    ' Runs on its own thread: connects, then raises DataArrival with each block read until the
    ' connection ends. A failed connect ends the thread quietly.
    Private Sub Listen()
        Try
            Listener = New System.Net.Sockets.TcpClient(RemoteHost, RemotePort)
            ns = Listener.GetStream
        Catch
            bConnected = False
            Exit Sub
        End Try
        RaiseEvent Connected()
        ' Each DataArrival carries whatever one Read returned, up to 8192 bytes, so one server
        ' line can be split across two events or several lines can arrive together.
        Dim buffer(8191) As Byte
        Dim count As Integer
        Try
            Do
                count = ns.Read(buffer, 0, buffer.Length)
                ' A zero count means the remote side closed the stream.
                If count <= 0 Then Exit Do
                RaiseEvent DataArrival(System.Text.Encoding.ASCII.GetString(buffer, 0, count))
            Loop
        Catch
        End Try
        If bConnected Then
            bConnected = False
            Listener.Close()
            RaiseEvent DisconnectedByRemote()
        Else
            RaiseEvent Disconnected()
        End If
    End Sub

End Class
