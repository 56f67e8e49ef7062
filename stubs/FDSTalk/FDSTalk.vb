' Stand-in for FDSTalk.dll, the Windows DLL that carried the remote admin datagrams between the
' program and the game's dedicated server (FDS). It keeps the DLL's five entry points: one UDP
' socket, bound on the local reply port, sends each message as one datagram and takes the replies.
Imports System.Net
Imports System.Net.Sockets

Public Module FDSTalkDll
    Private udp As UdpClient
    Private response As String = ""

    ' Binds the reply port; False when it cannot be bound.
    Public Function Init(ByVal port As Integer, ByRef password As String) As Boolean
        Try
            udp = New UdpClient(AddressFamily.InterNetwork)
            udp.ExclusiveAddressUse = True
            udp.Client.Bind(New IPEndPoint(IPAddress.Any, port))
            Return True
        Catch ex As SocketException
            Return False
        End Try
    End Function

    ' ip is the address's four bytes in network order, read as one Int32.
    Public Sub Send_Message(ByRef strMessage As String, ByVal IP As Integer, ByVal port As Integer)
        Dim data() As Byte = System.Text.Encoding.Default.GetBytes(strMessage)
        udp.Send(data, data.Length, New IPEndPoint(New IPAddress(BitConverter.GetBytes(IP)), port))
    End Sub

    ' Takes one waiting datagram, if any, for Get_Response.
    Public Sub Service()
        If udp Is Nothing OrElse udp.Available = 0 Then Exit Sub
        Dim from As New IPEndPoint(IPAddress.Any, 0)
        response = System.Text.Encoding.Default.GetString(udp.Receive(from))
    End Sub

    Public Sub Get_Response(ByRef text As String)
        text = response
        response = ""
    End Sub

    Public Sub Shutdown()
        If udp Is Nothing Then Exit Sub
        udp.Close()
        udp = Nothing
    End Sub
End Module
