''' <summary>
''' The IRC reporter bot on ngircd, with the FDS stand-in running.
''' </summary>
Public Class IrcTests
    ''' <summary>
    ''' Gives each test its own channel: "#br" followed by the first 8 hex digits of a new GUID,
    ''' e.g. "#br3f9a1c2e". This keeps channel state such as modes and ops from carrying over
    ''' between tests. Bot reads characters 3 to 6 of this name, so it depends on this exact shape.
    ''' </summary>
    Private Shared Function Room() As String
        Return "#br" & Guid.NewGuid.ToString("N").Substring(0, 8)
    End Function

    ' A fresh nick: ngircd may still hold the last test's for a moment.
    Private Shared Function Nick(ByVal name As String) As String
        ' Appends 6 hex digits of a new GUID, so "op" becomes something like "op5d20ab".
        Return name & Guid.NewGuid.ToString("N").Substring(0, 6)
    End Function

    ''' <summary>The bot's nick, the room's own.</summary>
    Private Shared Function Bot(ByVal op As IrcUser) As String
        ' Takes the four characters after "#br", so channel "#br3f9a1c2e" gives "BRBot3f9a". A
        ' channel shorter than seven characters would make Substring throw.
        Return "BRBot" & op.Channel.Substring(3, 4)
    End Function

    ''' <summary>BR config lines that send the bot to ngircd and the op's room.</summary>
    Private Shared Function BotSettings(ByVal op As IrcUser) As String
        ' These lines are what tie the bot to the test server and channel. The nick written here
        ' must match Bot(op), because Connect and the tests look for lines that start with that
        ' nick.
        Return "EnableIRCStream=True" & vbCrLf & "IRCStreamServer=127.0.0.1" & vbCrLf & "IRCStreamPort=6667" & vbCrLf &
               "IRCStreamRoom=" & op.Channel & vbCrLf & "IRCStreamNick=" & Bot(op)
    End Function

    ''' <summary>Connects the form with its bot in the op's channel, and brings Bob (GDI) and Carol (Nod) into the game.</summary>
    Private Shared Function Connect(ByVal fds As FdsStandIn, ByVal op As IrcUser, Optional ByVal settings As String = "") As frmStartup
        ' The caller's extra settings go after a line break, so a section header such as
        ' "[CustomMessages]" starts its own line below the IRC lines.
        Dim form As frmStartup = fds.Connect(BotSettings(op) & vbCrLf & settings)
        ' Looks for a line whose source prefix is ":nick!", which is any line the bot sent. Seeing
        ' the join is enough to pass.
        Assert.True(op.WaitFor(":" & Bot(op) & "!"), "the bot did not join")
        ' One at a time: the form announces only the last player who joined before a player list.
        For Each player As String In {"Bob GDI", "Carol Nod"}
            fds.Send("join " & player)
            ' Capture waits for the form to print the join line.
            fds.Capture(form, "joined the game")
            ' The "kilobits/second" line ends a player list (GetCommandType classes it as
            ' PlayerInfoEnd). After it, the form has announced this player.
            fds.Capture(form, "kilobits/second")
        Next
        Return form
    End Function

    <Fact>
    Public Sub GameEventsAndChatReachTheChannel()
        Using fds As New FdsStandIn, op As New IrcUser(Nick("op"), Room)
            Dim form As frmStartup = Connect(fds, op, "[CustomMessages]" & vbCrLf & "IRCGameChat=<$user$> $message$")
            ' ChrW(2) is the IRC bold control code at the start of the announcement. Connect never
            ' waited on op for this line, so it is still ahead of op's consumed position.
            Assert.True(op.WaitFor("PRIVMSG " & op.Channel & " :" & ChrW(2) & "Bob has joined fighting for team GDI"))
            fds.Send("say Bob hello channel")
            fds.Capture(form, "Bob: hello channel")
            Assert.True(op.WaitFor("PRIVMSG " & op.Channel & " :<Bob> hello channel"))
        End Using
    End Sub

    <Fact>
    Public Sub AChannelKickReachesTheServer()
        Using fds As New FdsStandIn, op As New IrcUser(Nick("op"), Room)
            Dim form As frmStartup = Connect(fds, op)
            ' The kick is a public channel command. It is proven only on the FDS side, where Bob
            ' is seen leaving the game.
            op.Say("!kick Bob spamming")
            Assert.True(fds.WaitFor("Player Bob left the game"))
        End Using
    End Sub

    <Fact>
    Public Sub RestartFdsWantsTheRemoteAdminPassword()
        Using fds As New FdsStandIn, op As New IrcUser(Nick("op"), Room)
            Dim form As frmStartup = Connect(fds, op)
            ' The nick is read back from the form's text box, so the private messages go to the
            ' nick the form actually used.
            Dim bot As String = form.txtIRCNick.Text
            op.Send("PRIVMSG " & bot & " :!restartfds guess")
            ' The wrong password is tried first. Because op.WaitFor only searches after the last
            ' match, the success line at 67 must come after this refusal.
            Assert.True(op.WaitFor("You have supplied an incorrect password"))
            op.Send("PRIVMSG " & bot & " :!restartfds brpass")
            Assert.True(op.WaitFor("Restarting FDS by " & op.Nick & "'s command."))
            ' The restart is confirmed on the FDS side in two steps: the game ends, then a level
            ' loads. The second wait only searches after the first match.
            Assert.True(fds.WaitFor("Terminating game on demand..."))
            Assert.True(fds.WaitFor("Loading level C&C_Field.mix"))
        End Using
    End Sub

    <Fact>
    Public Sub CtcpRequestsArePagedOrAnsweredAndAKickedBotRejoins()
        Using fds As New FdsStandIn, op As New IrcUser(Nick("op"), Room)
            Dim form As frmStartup = Connect(fds, op)
            ' ChrW(1) marks both ends of a CTCP message. This sends a PAGE request privately to
            ' the bot.
            op.Send("PRIVMSG " & form.txtIRCNick.Text & " :" & ChrW(1) & "PAGE need a hand here" & ChrW(1))
            Eventually(Function() form.txtPAGELog.Text.Contains("need a hand"))
            ' The page log must begin with "IRC: ", a bracketed field, then the sender's nick and
            ' the full text.
            Assert.Matches("^IRC: \[.+\] " & op.Nick & ": need a hand here", form.txtPAGELog.Text)
            op.Send("PRIVMSG " & form.txtIRCNick.Text & " :" & ChrW(1) & "VERSION" & ChrW(1))
            ' The bot answers the CTCP VERSION request with its version string, also wrapped in
            ' ChrW(1).
            Assert.True(op.WaitFor(ChrW(1) & "Version BR .NET Irc Client 1.3.0" & ChrW(1)))
            ' Kicked, the bot joins again.
            op.Send("KICK " & op.Channel & " " & form.txtIRCNick.Text & " :out")
            ' This matches the bot's full JOIN prefix as the server reports it. It allows 20
            ' seconds instead of the default 10 for the rejoin.
            Assert.True(op.WaitFor(":" & form.txtIRCNick.Text & "!~" & form.txtIRCNick.Text & "@127.0.0.1 JOIN", 20))
        End Using
    End Sub

    <Fact>
    Public Sub LocateAndWolStatsAskTheChatServers()
        Dim chat As Process = Process.Start(New ProcessStartInfo("mono", """" & Stubs("wolchat/bin/Debug/net48/wolchat.exe") & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Try
            Assert.Contains("Chat server stand-in", chat.StandardOutput.ReadLine)
            Using fds As New FdsStandIn, op As New IrcUser(Nick("op"), Room)
                Dim form As frmStartup = Connect(fds, op)
                op.Say("!locate Bob")
                Assert.True(op.WaitFor("Bob is playing on server BRServer"))
                op.Say("!locateeuro Carol")
                Assert.True(op.WaitFor("Carol is logged onto WOL, but seems to have turned off there locator"))
                op.Say("!locatepac Zed")
                Assert.True(op.WaitFor("Zed is not currently logged onto WOL"))
                op.Say("!wolstats Bob")
                Assert.True(op.WaitFor("Bob is ranked 1/3 has 1520 points"))
            End Using
        Finally
            If Not chat.HasExited Then chat.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub JoinersAreWelcomedAndOnlyOpsCommandWhenCommandsAreOpOnly()
        Using fds As New FdsStandIn, op As New IrcUser(Nick("op"), Room)
            Dim form As frmStartup = Connect(fds, op, "IRCPublicRoomCommands=True")
            ' The guest joins second, so it is not op, because the first user in a channel gets
            ' op.
            Using guest As New IrcUser(Nick("guest"), op.Channel)
                ' The bot greets the new user by nick.
                Assert.True(guest.WaitFor("Welcome to the BR.Net moderated Server channel " & guest.Nick))
                guest.Say("!kick Bob")
                ' The op's !time command and its NOTICE reply work as a marker. Waiting for them
                ' gives the bot time to act on the guest's earlier !kick before the FDS lines are
                ' checked.
                op.Say("!time")
                Assert.True(op.WaitFor("NOTICE " & op.Nick))
                ' All FDS lines so far are joined and searched. No "Bob left" line means the
                ' guest's kick was ignored.
                Assert.DoesNotContain("Bob left", String.Join(vbLf, fds.Lines))
                op.Say("!kick Bob")
                ' The same command from the op does remove Bob.
                Assert.True(fds.WaitFor("Player Bob left the game"))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub AModeratedChannelHearsTheBotOnlyWhenItIsOp()
        Using fds As New FdsStandIn, op As New IrcUser(Nick("op"), Room)
            Dim form As frmStartup = Connect(fds, op)
            Dim bot As String = form.txtIRCNick.Text
            ' ngircd handles the bot's lines after its flood delay, so each step waits for it.
            op.Send("MODE " & op.Channel & " +m")
            Assert.True(op.WaitFor("MODE " & op.Channel & " +m"))
            Threading.Thread.Sleep(4000)
            fds.Send("say Bob first")
            fds.Capture(form, "Bob: first")
            Threading.Thread.Sleep(6000)
            op.Send("MODE " & op.Channel & " +o " & bot)
            Assert.True(op.WaitFor("MODE " & op.Channel & " +o " & bot))
            Threading.Thread.Sleep(4000)
            fds.Send("say Bob second")
            fds.Capture(form, "Bob: second")
            ' ChrW(3) is the IRC colour code. The bot's chat line has it right after the player
            ' name.
            Assert.True(op.WaitFor("Bob" & ChrW(3) & ": second", 20))
            ' Checks every line op heard, not just those after the last wait, so no copy of
            ' "first" can slip through.
            Assert.DoesNotContain(op.Lines, Function(l) l.Contains(": first"))
        End Using
    End Sub

    <Fact>
    Public Sub TempModLevelsAndTheFifthWarningFromIrc()
        Using fds As New FdsStandIn, op As New IrcUser(Nick("op"), Room)
            Dim form As frmStartup = Connect(fds, op)
            op.Say("!atm Bob")
            Assert.True(op.WaitFor("Bob has been set as a temp mod."))
            op.Say("!amod Bob")
            Assert.True(op.WaitFor("Bob's access level changed to mod."))
            op.Say("!smod")
            Assert.True(op.WaitFor("Current temporary moderators with mod access are: Bob"))
            op.Say("!dtm Bob")
            Assert.True(op.WaitFor("Bob's mod privilages have been revoked."))
            op.Say("!atm Zed")
            ' A name that is not in the game is refused instead of being made a temp mod.
            Assert.True(op.WaitFor("Zed is not in the game."))

            ' The first four warnings are counted on the FDS side as 1/5 to 4/5, in order.
            For i As Integer = 1 To 4
                op.Say("!warn Carol")
                Assert.True(fds.WaitFor("Player Carol has recieved warning " & i & "/5"))
            Next
            ' !vwarn reports the count (4/5) and does not add a warning.
            op.Say("!vwarn Carol")
            Assert.True(op.WaitFor("Player Carol currently has 4/5 warnings"))
            op.Say("!warn Carol")
            ' The fifth warning removes Carol. Because fds.WaitFor searches only after its last
            ' match, the "exceeded" line has to come after the "left" line.
            Assert.True(fds.WaitFor("Player Carol left the game"))
            Assert.True(fds.WaitFor("Carol has exceeded the maximum number of warnings(5)"))
        End Using
    End Sub

    <Fact>
    Public Sub TheClientTriesTheAlternateNickJoinsSplitLinesAndLogsInToX()
        ' The server is played here, to choose how its lines arrive.
        Dim server As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        server.Start()
        Dim bot As New IRC With {.Server = "127.0.0.1", .Port = CType(server.LocalEndpoint, Net.IPEndPoint).Port,
                                 .NickName = "BRBot", .AltNickName = "BRBot2", .Email = "bot@mail.example"}
        ' The handlers turn each event into a text line in a LineLog. The test can then wait on
        ' events in order, as it does for server output.
        Dim heard As New LineLog
        AddHandler bot.IRC_Chat, Sub(user, message) heard.Add("chat " & user & ": " & message)
        AddHandler bot.IRC_Quit, Sub(user, reason) heard.Add("quit " & user & ": " & reason)
        AddHandler bot.IRC_Raw_Recieved, Sub(raw) heard.Add("raw " & raw)
        ' AcceptTcpClient below blocks until this connection arrives.
        bot.ConnectToServer()
        Using client As Net.Sockets.TcpClient = server.AcceptTcpClient, reader As New StreamReader(client.GetStream)
            ' With a timeout, a missing line makes ReadLine throw instead of hanging the test.
            client.ReceiveTimeout = 10000
            ' Writes exactly what it is given, with no CRLF added. That is what lets one IRC line
            ' be sent in two parts.
            Dim send = Sub(line As String)
                           Dim data() As Byte = Text.Encoding.ASCII.GetBytes(line)
                           client.GetStream.Write(data, 0, data.Length)
                       End Sub
            Assert.Equal("NICK BRBot", reader.ReadLine)
            ' The second line the client sends is read and not checked.
            reader.ReadLine()
            ' Numeric 433 means the nick is taken. The client must then send NICK with
            ' AltNickName.
            send(":irc 433 * BRBot :Nickname is already in use" & vbCrLf)
            Assert.Equal("NICK BRBot2", reader.ReadLine)
            ' One line in two reads.
            send(":bob!b@h PRIVMSG #br :hello the")
            ' The pause makes the two halves of the PRIVMSG arrive in separate reads. The client
            ' has to join them into "hello there all".
            Threading.Thread.Sleep(300)
            send("re all" & vbCrLf & ":irc 251 BRBot2 :2 users" & vbCrLf & ":bob!b@h QUIT :gone home" & vbCrLf)
            Assert.True(heard.WaitFor("chat bob: hello there all"))
            Assert.True(heard.WaitFor("quit bob: gone home"))
            ' The 251 numeric fires the raw event exactly once, and the line reaches the handler
            ' without its leading colon.
            Assert.Single(heard.Lines, Function(l) l.StartsWith("raw irc 251"))

            ' NSIdentify sends a login message to the service named "X". Lines the client sends
            ' before it are skipped by the loop below.
            bot.NSIdentify("secret", "X")
            Dim sent As String
            Do
                sent = reader.ReadLine
            Loop Until sent.StartsWith("PRIVMSG X")
            ' The login uses NickName ("BRBot"), not the alternate nick the client ended up with.
            Assert.Equal("PRIVMSG X :login BRBot secret", sent)
        End Using
        bot.DisconnectFromServer()
        server.Stop()
    End Sub

    <Fact>
    Public Sub RestartBrComesBackAndConnectsAgain()
        Using fds As New FdsStandIn, op As New IrcUser(Nick("op"), Room)
            ' The program as its own process, since !restartbr ends it and starts it again.
            Dim bot As String = IrcTests.Bot(op)
            ' Only the bot settings are written for the separate process, which is started with
            ' /autoconnect so it connects with no clicks.
            fds.WriteConfig(BotSettings(op))
            Dim exe As String = Path.Combine(Application.StartupPath, "BlazeRegulatorNET.exe")
            Dim program As Process = Process.Start(New ProcessStartInfo("mono", Chr(34) & exe & Chr(34) & " /autoconnect") With {.UseShellExecute = False})
            Try
                ' 30 seconds, because a fresh process under mono has to start before it reaches
                ' the FDS.
                Assert.True(fds.WaitFor("Host: BR.NET online...", 30))
                Assert.True(op.WaitFor(":" & bot & "!~" & bot & "@127.0.0.1 JOIN", 30))
                op.Send("PRIVMSG " & bot & " :!restartbr brpass")
                Assert.True(op.WaitFor("BR .Net Restarting..."))
                ' The first process must end by itself within 20 seconds, which shows !restartbr
                ' really closed it.
                Assert.True(program.WaitForExit(20000))
                ' A second JOIN with the same nick can only come from the new copy, since the
                ' first has exited. The wait allows 40 seconds for the restart.
                Assert.True(op.WaitFor(":" & bot & "!~" & bot & "@127.0.0.1 JOIN", 40))
                Assert.True(fds.WaitFor("Host: BR.NET online...", 10))
            Finally
                ' Kills the first process only if an assertion failed before it exited.
                If Not program.HasExited Then program.Kill()
                ' The copy that !restartbr started.
                EndProcessesHolding(exe)
            End Try
        End Using
    End Sub
End Class
