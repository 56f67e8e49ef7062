' Stand-in for the game's chat servers, which are gone: the locator (RenChat4, FINDUSEREX on ports 7000,
' 7001 and 7002) and the ladder search (RenChat2, LISTSEARCH on port 3845). It answers from the players
' file given as its argument (players.txt beside it by default), in the lines the regulator parses:
' 398 replies with 0 (playing on a server), 1 (not logged on), 2 (locator off) or 3 (browsing), and
' TOTAL with a stats line, or NOTFOUND.
Imports System.Collections.Generic
Imports System.IO
Imports System.Net
Imports System.Net.Sockets

Module Program
    Private ReadOnly Players As New Dictionary(Of String, String())(StringComparer.OrdinalIgnoreCase)

    Sub Main(ByVal args() As String)
        Dim file As String = If(args.Length > 0, args(0), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "players.txt"))
        For Each line As String In IO.File.ReadAllLines(file)
            Dim fields() As String = line.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
            If fields.Length >= 9 AndAlso Not line.StartsWith("#") Then Players(fields(0)) = fields
        Next
        For Each port As Integer In {7000, 7001, 7002, 3845}
            Dim listener As New TcpListener(IPAddress.Loopback, port)
            listener.Start()
            Dim accept As New Threading.Thread(Sub() Serve(listener))
            accept.Start()
        Next
        Console.WriteLine("Chat server stand-in on 127.0.0.1 ports 7000-7002 and 3845, " & Players.Count & " players")
    End Sub

    Private Sub Serve(ByVal listener As TcpListener)
        Do
            Dim client As TcpClient = listener.AcceptTcpClient
            Dim talk As New Threading.Thread(Sub() Answer(client))
            talk.IsBackground = True
            talk.Start()
        Loop
    End Sub

    Private Sub Answer(ByVal client As TcpClient)
        Using client
            Dim reader As New StreamReader(client.GetStream, Text.Encoding.ASCII)
            Dim line As String = reader.ReadLine
            Do While line IsNot Nothing
                Dim reply As String = Nothing
                Dim words() As String = line.Trim.Split(" "c)
                If words(0).ToUpper = "FINDUSEREX" AndAlso words.Length > 1 Then reply = Locate(words(1))
                If words(0).ToUpper = "LISTSEARCH" Then reply = Search(line.Split(":"c)(1))
                If reply IsNot Nothing Then
                    Console.WriteLine(line.Trim & " -> " & reply.Trim.Replace(vbLf, " | "))
                    Dim data() As Byte = Text.Encoding.ASCII.GetBytes(reply)
                    client.GetStream.Write(data, 0, data.Length)
                End If
                line = reader.ReadLine
            Loop
        End Using
    End Sub

    Private Function Locate(ByVal nick As String) As String
        Dim found() As String = Nothing
        If Not Players.TryGetValue(nick, found) Then Return ":wolchat 398 Locator 1 :" & vbLf
        Select Case found(1).ToLower
            Case "off" : Return ":wolchat 398 Locator 2 :" & vbLf
            Case "browsing" : Return ":wolchat 398 Locator 3 :" & vbLf
            Case Else : Return ":wolchat 398 Locator 0 :#" & found(1) & ",0" & vbLf
        End Select
    End Function

    ' The stats line: RANK : NICK : POINTS : WINS : LOSSES : DISCONNECTS : KILLS : DEATHS : 0
    Private Function Search(ByVal nick As String) As String
        Dim found() As String = Nothing
        If Not Players.TryGetValue(nick, found) Then Return "NOTFOUND" & vbLf
        Return "TOTAL " & Players.Count & vbLf & String.Join(" : ", found(2), found(0), found(3), found(4), found(5), found(6), found(7), found(8), "0") & vbLf
    End Function
End Module
