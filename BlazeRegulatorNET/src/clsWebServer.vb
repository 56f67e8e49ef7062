Imports System
Imports System.Threading
Imports System.Net
Imports System.Net.Sockets

''' <summary>
''' Accepts TCP connections on a background thread and wraps each socket in a clsWebClient. Clients
''' are kept in mcolWebClients under a string index and removed when their socket disconnects.
''' </summary>
Public Class clsWebServer

    Const iPortNumber As Integer = 2311

    Private mobjServer As Object
    Private mobjWebServerThread As Thread
    Private mobjWebListener As TcpListener
    ''' <summary>
    ''' Keys are decimal strings such as "1" and "2", and the lowest free number is reused.
    ''' </summary>
    Public mcolWebClients As New Hashtable
    ''' <summary>
    ''' The web admin's account, from the [WebAdmin] section of the BR config (LoadBRConfig).
    ''' </summary>
    Public ValidUsername As String
    Public ValidPassword As String

    Public Sub New(ByVal Server As Object)
        mobjServer = Server
    End Sub

    Public Sub Listen()
        Try
            mobjWebServerThread = New Thread(New ThreadStart(AddressOf Me.WebServer_Listen))
            mobjWebServerThread.Name = "WorkWatch WebServerThread"
            mobjWebServerThread.Start()
            Console.WriteLine("""" & mobjWebServerThread.Name & """ Started")
        Catch
            'DoNothing
        End Try
    End Sub

    Public Sub EndListen()
        Try
            ' Stopping the listener first makes the blocked AcceptSocket throw, which leaves the
            ' accept loop before the thread is aborted.
            mobjWebListener.Stop()
            mobjWebServerThread.Abort()
            Console.WriteLine(mobjWebServerThread.Name & " Aborted")
        Catch
            'DoNothing
        End Try
    End Sub

    Private Sub WebServer_Listen()
        Try
            ' Listens on port 2311 on every local address.
            mobjWebListener = New TcpListener(iPortNumber)
            mobjWebListener.Start()

            Dim objWebClient As clsWebClient
            Dim objTempWebClient As clsWebClient
            Dim lngTempIndex As Integer

            Do
                Console.WriteLine("New Client has Connected")

                objWebClient = New clsWebClient(mobjWebListener.AcceptSocket, mobjServer, Me)

                Dim lngIndex As Integer
                lngIndex = 0

                ' Probes "1", "2" and so on. Hashtable returns Nothing for a missing key, so
                ' reading Index throws, and that number becomes the client's index. With keys "1"
                ' and "3" held, the new client gets "2".
                Do
                    lngIndex = lngIndex + 1
                    Try
                        objTempWebClient = mcolWebClients.Item(CStr(lngIndex))
                        lngTempIndex = CInt(objTempWebClient.Index)
                    Catch
                        objWebClient.Index = CStr(lngIndex)
                        Exit Do
                    End Try
                Loop

                'Handle if connection from WebClient got lost
                AddHandler objWebClient.SocketDisconnected, AddressOf WebClient_Disconnect

                mcolWebClients.Add(objWebClient.Index, objWebClient)

            Loop
        Catch ex As System.Exception
            If Err.Number <> 5 Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Sub
    Private Sub WebClient_Disconnect(ByVal Sender As Object)
        Try
            ' Sender is late-bound. Any failure here is swallowed, so a failure to close the
            ' socket also skips the removal from the table.
            Sender.mobjSocket.Close()
            Sender.mobjSocket = Nothing
            mcolWebClients.Remove(Sender.Index)
        Catch
            'Donothing.
        End Try
    End Sub
End Class
