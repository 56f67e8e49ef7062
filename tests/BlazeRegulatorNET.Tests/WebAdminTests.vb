Imports System.Net.Sockets

Public Class WebAdminTests

    ''' <summary>Sends one GET, with any other header lines given, to the web admin on this machine and gives back the whole answer.</summary>
    Private Shared Function Request(ByVal url As String, Optional ByVal user As String = Nothing, Optional ByVal headers As String = "") As String
        ' The web admin is expected on fixed port 2311.
        Using client As New TcpClient("127.0.0.1", 2311)
            client.ReceiveTimeout = 10000
            ' Any extra header text must end in CRLF itself. The blank line added at 603 ends the
            ' head.
            Dim head As String = "GET " & url & " HTTP/1.0" & vbCrLf & headers
            ' Basic authentication sends "user:password" encoded as base64.
            If user IsNot Nothing Then head &= "Authorization: Basic " & Convert.ToBase64String(Text.Encoding.ASCII.GetBytes(user)) & vbCrLf
            Dim data() As Byte = Text.Encoding.ASCII.GetBytes(head & vbCrLf)
            client.GetStream.Write(data, 0, data.Length)
            Using reader As New StreamReader(client.GetStream)
                ' ReadToEnd returns only when the server closes the connection, as an HTTP/1.0
                ' response does.
                Return reader.ReadToEnd
            End Using
        End Using
    End Function

    <Fact>
    Public Sub ServesTheLogFolderToTheAdministratorOnly()
        Using fds As New FdsStandIn
            Dim form As frmStartup = fds.Connect("[WebAdmin]" & vbCrLf & "Password=letmein")
            ' Month, Day and Year give numbers without zero padding, so the name has the same form
            ' as the chat log the form writes.
            Dim log As String = "chat_" & Month(Now) & "-" & DateAndTime.Day(Now) & "-" & Year(Now) & ".txt"
            Const Admin As String = "Administrator:letmein"

            ' A request with no credentials and a request with a wrong password are both refused.
            Assert.StartsWith("HTTP/1.0 401 Unauthorized", Request("/hd/logs/"))
            Assert.StartsWith("HTTP/1.0 401 Unauthorized", Request("/hd/logs/", "Administrator:wrong"))
            Assert.StartsWith("HTTP/1.0 401 Unauthorized", Request("/hd/logs/", "Administrator:123456"))
            Assert.StartsWith("HTTP/1.0 200 OK", Request("/", Admin))

            ' Headers longer than one read.
            Dim listing As String = Request("/hd/logs/", Admin, "Cookie: " & New String("c"c, 2000) & vbCrLf)
            Assert.StartsWith("HTTP/1.0 200 OK", listing)
            Assert.Contains("<a href=""/hd/logs/" & log & """>", listing)

            Dim file As String
            ' A log that is open for writing is still served.
            Using writer As New FileStream(form.txtLogPath.Text & log, FileMode.Append, FileAccess.Write, FileShare.Read)
                ' The log is open for append with FileShare.Read, so the server has to open it
                ' while another handle can still write.
                file = Request("/hd/logs/" & log, Admin)
            End Using
            Assert.StartsWith("HTTP/1.0 200 OK", file)
            Assert.Contains("Content-Type: text/plain", file)
            ' The body must end with the log's full text, read after the writer is closed.
            Assert.EndsWith(IO.File.ReadAllText(form.txtLogPath.Text & log), file)

            ' A path that climbs out of the log folder with ".." gives 404.
            Assert.StartsWith("HTTP/1.0 404 Not Found", Request("/hd/logs/../BlazeRegulatorNET.exe.config", Admin))
            Assert.StartsWith("HTTP/1.0 404 Not Found", Request("/hd/other/", Admin))
            Assert.StartsWith("HTTP/1.0 404 Not Found", Request("/hd/", Admin))
            ' An unknown procedure under "/function/" gives 400, not 404.
            Assert.StartsWith("HTTP/1.0 400 Bad Request", Request("/function/NoSuchProcedure", Admin))
        End Using
    End Sub
End Class
