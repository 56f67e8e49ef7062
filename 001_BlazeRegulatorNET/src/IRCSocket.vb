Partial Public Class IRCSocket
    Inherits Object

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

    Public Sub Connect()
        lThread = New System.Threading.Thread(AddressOf Listen)
        bConnected = True
        lThread.Start()
    End Sub

    Public Sub SendString(ByVal strString As String)
        If ns.CanWrite = True Then
            ns.Write(System.Text.Encoding.ASCII.GetBytes(strString), 0, System.Text.Encoding.ASCII.GetByteCount(strString))
        Else
            RaiseEvent DisconnectedByRemote()
            bConnected = False
        End If
    End Sub

    Public Sub Disconnect()
        Listener.Close()
        bConnected = False
    End Sub

End Class
