' Stand-in for the game's dedicated server (FDS, renegadeserver.exe), which cannot be had here. It runs in
' its own folder, laid out like an FDS folder (Server.ini, data\<config>.ini, data\*.mix), takes remote
' admin commands as UDP datagrams on RemoteAdminPort (each counts only right after the password from the
' same sender), keeps its own players, map rotation and scores, and writes what happens to
' RenLog_<M>-<D>-<YYYY>.txt and results*.txt in that folder, in the formats the regulator reads.
' Its console takes lines that stand for what players do: join NAME TEAM, leave NAME, say NAME text,
' team NAME text, page NAME text, buy NAME, kill KILLER VICTIM, endmap, quit.
Imports System.Collections.Generic
Imports System.IO
Imports System.Net
Imports System.Net.Sockets

Module Program
    Private Class Player
        Public ID As Integer
        Public Name As String
        Public Team As String
        Public Score As Integer
        Public Kills As Integer
        Public Deaths As Integer
        Public Port As Integer
        Public Joined As Date
    End Class

    Private ReadOnly Folder As String = AppDomain.CurrentDomain.BaseDirectory
    Private ReadOnly Gate As New Object
    Private ReadOnly Players As New List(Of Player)
    Private ReadOnly Banned As New List(Of String)
    Private Maps As New List(Of String)
    Private MapIndex As Integer = -1
    Private NextID As Integer = 1
    Private GameStart As Date = Now
    Private TimeLimit As Integer

    Sub Main()
        ' Windows paths ignore case, and the regulator names this folder both data\ and Data\.
        Dim upper As String = Path.Combine(Folder, "Data")
        If Not Directory.Exists(upper) Then Diagnostics.Process.Start("ln", "-s data " & Chr(34) & upper & Chr(34)).WaitForExit()
        Dim config As String = ReadIni("Server.ini", "Server", "Config")
        Dim i As Integer = 0
        Do
            Dim map As String = ReadIni(Path.Combine("data", config), "Settings", "MapName" & i.ToString("00"))
            If map = "" Then Exit Do
            Maps.Add(map)
            i += 1
        Loop
        If Maps.Count = 0 Then Maps.Add("C&C_Field.mix")
        Integer.TryParse(ReadIni(Path.Combine("data", config), "Settings", "TimeLimitMinutes"), TimeLimit)

        Dim udp As New UdpClient(New IPEndPoint(IPAddress.Loopback, CInt(ReadIni("Server.ini", "Server", "RemoteAdminPort"))))
        Dim listener As New Threading.Thread(Sub() Listen(udp, ReadIni("Server.ini", "Server", "RemoteAdminPassword")))
        listener.IsBackground = True
        listener.Start()

        Log("*** Auto starting game. Type 'quit' to abort ***")
        SyncLock Gate
            LoadMap()
        End SyncLock
        Console.WriteLine("FDS stand-in listening on UDP " & udp.Client.LocalEndPoint.ToString)

        Dim line As String = Console.ReadLine
        Do While line Is Nothing OrElse line.Trim.ToLower <> "quit"
            ' Started with no console (Run FDS Normal), it keeps serving the remote admin port.
            If line Is Nothing Then Threading.Thread.Sleep(Threading.Timeout.Infinite)
            SyncLock Gate
                PlayerAction(line.Trim)
            End SyncLock
            line = Console.ReadLine
        Loop
        Log("Host: Quitting the game")
    End Sub

    ' Reads one value from an INI file in the server's folder; section and key match whatever their case.
    Private Function ReadIni(ByVal file As String, ByVal section As String, ByVal key As String) As String
        Dim inSection As Boolean = False
        Dim fullName As String = Path.Combine(Folder, file)
        If Not IO.File.Exists(fullName) Then Return ""
        For Each raw As String In IO.File.ReadAllLines(fullName)
            Dim t As String = raw.Trim
            If t.StartsWith("[") Then
                inSection = String.Compare(t.Trim("["c, "]"c), section, True) = 0
            ElseIf inSection AndAlso t.Contains("=") AndAlso String.Compare(t.Split("="c)(0).Trim, key, True) = 0 Then
                Return t.Substring(t.IndexOf("="c) + 1).Trim
            End If
        Next
        Return ""
    End Function

    ' Appends lines to today's RenLog in one write, each behind the [hh:mm:ss] stamp.
    Private Sub Log(ByVal ParamArray lines() As String)
        Dim text As New Text.StringBuilder
        For Each l As String In lines
            text.Append(If(l.StartsWith("Id  Name") OrElse l.StartsWith("***"), l, Now.ToString("[HH:mm:ss] ") & l) & vbCrLf)
        Next
        Dim name As String = "RenLog_" & Now.Month & "-" & Now.Day & "-" & Now.Year & ".txt"
        SyncLock Gate
            IO.File.AppendAllText(Path.Combine(Folder, name), text.ToString)
            Console.Write(text.ToString)
        End SyncLock
    End Sub

    Private Sub Listen(ByVal udp As UdpClient, ByVal password As String)
        Dim lastFrom As New Dictionary(Of String, String)
        Do
            Dim from As New IPEndPoint(IPAddress.Any, 0)
            Dim text As String = System.Text.Encoding.Default.GetString(udp.Receive(from))
            Dim previous As String = Nothing
            lastFrom.TryGetValue(from.ToString, previous)
            lastFrom(from.ToString) = text
            If previous = password AndAlso text <> password Then
                SyncLock Gate
                    Command(text)
                End SyncLock
            End If
        Loop
    End Sub

    Private Function Find(ByVal nameOrID As String) As Player
        For Each p As Player In Players
            If String.Compare(p.Name, nameOrID, True) = 0 OrElse p.ID.ToString = nameOrID Then Return p
        Next
        Return Nothing
    End Function

    ' Carries out one remote admin command.
    Private Sub Command(ByVal text As String)
        Dim parts() As String = text.Split(New Char() {" "c}, 2)
        Dim arg As String = If(parts.Length > 1, parts(1).Trim, "")
        Dim target As Player = Find(arg)
        Select Case parts(0).ToLower
            Case "msg", "amsg"
                Log("Host: " & arg)
            Case "page"
                Dim p() As String = arg.Split(New Char() {" "c}, 2)
                If Find(p(0)) Is Nothing Then
                    Log("Player " & p(0) & " not found")
                Else
                    Console.WriteLine("Page to " & p(0) & ": " & If(p.Length > 1, p(1), ""))
                End If
            Case "kick", "ban"
                If target Is Nothing Then
                    Log("Player " & arg & " not found")
                Else
                    If parts(0).ToLower = "ban" Then Banned.Add(target.Name.ToLower)
                    Players.Remove(target)
                    Log("Player " & target.Name & " left the game")
                End If
            Case "allow"
                Banned.Remove(arg.ToLower)
                Console.WriteLine(arg & " is allowed again")
            Case "gameover"
                Log("Terminating game on demand...")
                EndMap()
            Case "restart"
                Log("Terminating game on demand...")
                MapIndex -= 1
                LoadMap()
            Case "game_info"
                GameInfo()
            Case "player_info"
                PlayerInfo()
            Case Else
                Log("Command " & parts(0) & " not found")
        End Select
    End Sub

    Private Function TeamScore(ByVal team As String) As Integer()
        Dim total() As Integer = {0, 0, 0, 0}
        For Each p As Player In Players
            If p.Team = team Then
                total(0) += 1 : total(1) += p.Kills : total(2) += p.Deaths : total(3) += p.Score
            End If
        Next
        Return total
    End Function

    Private Sub GameInfo()
        Dim left As TimeSpan = GameStart.AddMinutes(TimeLimit) - Now
        If left < TimeSpan.Zero Then left = TimeSpan.Zero
        Dim lines As New List(Of String)
        lines.Add("C&C mode active since " & GameStart.ToString("HH:mm:ss"))
        lines.Add("Gameplay in progress, " & Players.Count & " players")
        lines.Add("Level " & (MapIndex + 1) & " of " & Maps.Count & " in the rotation: " & Maps(MapIndex))
        lines.Add("Time: " & left.ToString("hh\:mm\:ss") & " remaining")
        ' The frame rate is always reported as 60 in this stub, whereas the real server reports
        ' the rate it is actually running at.
        lines.Add("Fps: 60")
        For Each team As String In New String() {"GDI", "Nod"}
            Dim t() As Integer = TeamScore(team)
            lines.Add(team & " : " & t(0) & " players, " & t(1) & " kills, " & t(2) & " deaths, total score so far is now " & t(3))
        Next
        Log(lines.ToArray)
    End Sub

    Private Sub PlayerInfo()
        If Players.Count = 0 Then
            Log("No players")
            Exit Sub
        End If
        Dim lines As New List(Of String)
        lines.Add("Id  Name  Score  Side  Ping  Address  Kbits/s  Time")
        For Each p As Player In Players
            lines.Add(p.ID.ToString.PadLeft(3) & " " & p.Name & " " & p.Score & " " & p.Team & vbTab & "20" & vbTab &
                      "127.0.0.1;" & p.Port & " 30 " & (Now - p.Joined).ToString("hh\:mm\:ss"))
        Next
        ' The total is always 30 times the player count here, not a measured figure as a real
        ' server would give.
        lines.Add("Total current bandwidth usage for players is " & 30 * Players.Count & " kilobits/second")
        Log(lines.ToArray)
    End Sub

    ' Writes the results of the map that ends, then loads the next one.
    Private Sub EndMap()
        Dim rows As New List(Of String)
        rows.Add("Results for " & Maps(MapIndex))
        rows.Add("Played " & GameStart.ToString("yyyy-MM-dd HH:mm:ss") & " to " & Now.ToString("yyyy-MM-dd HH:mm:ss"))
        rows.Add("Players " & Players.Count)
        rows.Add("")
        rows.Add("Rank Name Kills Deaths Ratio Time Score Ladder Ping Side")
        Dim ranked As New List(Of Player)(Players)
        ranked.Sort(Function(a, b) b.Score.CompareTo(a.Score))
        For i As Integer = 0 To ranked.Count - 1
            Dim p As Player = ranked(i)
            Dim ratio As String = If(p.Deaths = 0, "-", (p.Kills / p.Deaths).ToString("0.00", Globalization.CultureInfo.InvariantCulture))
            rows.Add((i + 1) & " " & p.Name & " " & p.Kills & " " & p.Deaths & " " & ratio & " " &
                     (Now - p.Joined).ToString("hh\:mm\:ss") & " " & p.Score & " " & (ranked.Count - i) & " 20 " & p.Team)
        Next
        rows.Add("End of results")
        IO.File.WriteAllLines(Path.Combine(Folder, "results" & Now.ToString("yyyyMMddHHmmssfff") & ".txt"), rows.ToArray)
        LoadMap()
    End Sub

    Private Sub LoadMap()
        MapIndex = (MapIndex + 1) Mod Maps.Count
        GameStart = Now
        For Each p As Player In Players
            p.Score = 0 : p.Kills = 0 : p.Deaths = 0
        Next
        Log("Loading level " & Maps(MapIndex))
    End Sub

    ' Carries out one console line that stands for what a player does.
    Private Sub PlayerAction(ByVal line As String)
        Dim parts() As String = line.Split(New Char() {" "c}, 3)
        Dim who As Player = If(parts.Length > 1, Find(parts(1)), Nothing)
        Dim rest As String = If(parts.Length > 2, parts(2), "")
        Select Case parts(0).ToLower
            Case "join"
                If parts.Length < 2 OrElse who IsNot Nothing Then Exit Sub
                If Banned.Contains(parts(1).ToLower) Then
                    Console.WriteLine(parts(1) & " is banned and cannot join")
                    Exit Sub
                End If
                Dim p As New Player
                p.ID = NextID : p.Name = parts(1) : p.Port = 4000 + NextID : p.Joined = Now
                p.Team = If(rest.ToLower = "nod", "Nod", "GDI")
                NextID += 1
                Players.Add(p)
                Log("Player " & p.Name & " joined the game")
            Case "leave"
                If who Is Nothing Then Exit Sub
                Players.Remove(who)
                Log("Player " & who.Name & " left the game")
            Case "say"
                If who IsNot Nothing Then Log(who.Name & ": " & rest)
            Case "team"
                If who IsNot Nothing Then Log("[Team] " & who.Name & ": " & rest)
            Case "page"
                If who IsNot Nothing Then Log("[Page] " & who.Name & ": " & rest)
            Case "buy"
                If who IsNot Nothing Then Log(who.Name & " purchased a vehicle")
            Case "kill"
                Dim victim As Player = Find(rest)
                If who Is Nothing OrElse victim Is Nothing Then Exit Sub
                who.Kills += 1 : who.Score += 100 : victim.Deaths += 1
                Console.WriteLine(who.Name & " killed " & victim.Name)
            Case "endmap"
                EndMap()
            Case Else
                Console.WriteLine("Unknown: " & line)
        End Select
    End Sub
End Module
