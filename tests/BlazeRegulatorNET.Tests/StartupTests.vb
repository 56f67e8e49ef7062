Imports System.Net
Imports System.Net.Sockets

''' <summary>
''' Each test builds the form or helper class directly and calls into it, without a running FDS.
''' </summary>
Public Class StartupTests

    <Fact>
    Public Sub BRConfigAndShortCutKeysSurviveSaveAndLoad()
        Dim ini As String = NewTempFolder() & "BRConfig.ini"
        ' The file exists but is empty. Loading it first matters because SaveBRConfig takes no
        ' path and saves to the file that was loaded.
        File.WriteAllText(ini, "")
        Dim saved As New frmStartup
        CallPrivate(saved, "LoadBRConfig", ini)
        saved.txtBRFDSDir.Text = "/srv/fds/"
        saved.txtBRTalkPort.Text = "7010"
        saved.ckIRCEnableStream.Checked = True
        saved.ckLogChat.Checked = False
        saved.txtAdminCustomKeywordKick.Text = "watch your words"
        saved.txtShortCutF1.Text = "Welcome to the server"
        CallPrivate(saved, "SaveBRConfig")
        CallPrivate(saved, "SaveShortCutKeys")

        ' A second form reads the values back, so they must come from the saved file and not from
        ' the first form's state.
        Dim loaded As New frmStartup
        CallPrivate(loaded, "LoadBRConfig", ini)
        CallPrivate(loaded, "LoadShortCutKeys")
        Assert.Equal("/srv/fds/", loaded.txtBRFDSDir.Text)
        Assert.Equal("7010", loaded.txtBRTalkPort.Text)
        Assert.True(loaded.ckIRCEnableStream.Checked)
        Assert.False(loaded.ckLogChat.Checked)
        Assert.Equal("watch your words", loaded.txtAdminCustomKeywordKick.Text)
        Assert.Equal("Welcome to the server", loaded.txtShortCutF1.Text)
    End Sub

    <Fact>
    Public Sub GetCommandTypeClassifiesEachKindOfLine()
        Dim form As New frmStartup
        ' Each sample line maps to the kind GetCommandType must give it. Most start with the
        ' "[10:00:00] " time stamp, and the last one is only that stamp.
        Dim lines As New Dictionary(Of String, frmStartup.TypeInput) From {
            {"[10:00:00] Player Bob joined the game", frmStartup.TypeInput.UserJoined},
            {"[10:00:00] Player Bob left the game", frmStartup.TypeInput.UserExit},
            {"[10:00:00] Bob: hello all", frmStartup.TypeInput.MsgChat},
            {"[10:00:00] [Team] Bob: go left", frmStartup.TypeInput.MsgTeam},
            {"[10:00:00] [Page] Bob: help me", frmStartup.TypeInput.MsgPage},
            {"[10:00:00] Bob purchased a vehicle", frmStartup.TypeInput.MsgVehicle},
            {"Id  Name  Score  Side  Ping  Address  Kbits/s  Time", frmStartup.TypeInput.PlayerInfoStart},
            {"[10:00:00] Total current bandwidth usage for players is 12 kilobits/second", frmStartup.TypeInput.PlayerInfoEnd},
            {"[10:00:00] C&C mode active since 12/15/2026 10:00:00", frmStartup.TypeInput.GameInfo},
            {"[10:00:00] Bob Connection broken to client. ", frmStartup.TypeInput.PlayerDropped},
            {"[10:00:00] Host: Quitting the game", frmStartup.TypeInput.GameDropped},
            {"[10:00:00] No players", frmStartup.TypeInput.NoPlayers},
            {"[10:00:00] Terminating slaves on demand...", frmStartup.TypeInput.GameShutdown},
            {"[10:00:00] Loading level C&C_Field.mix", frmStartup.TypeInput.NewMap},
            {"[10:00:00] Terminating game on demand...", frmStartup.TypeInput.GameOver},
            {"*** Auto starting game. Type 'quit' to abort ***", frmStartup.TypeInput.ServerStartup},
            {"[10:00:00] Player Zed not found", frmStartup.TypeInput.PlayerNotFound},
            {"[10:00:00] 45% complete", frmStartup.TypeInput.LoadingPercent},
            {"[10:00:00] ", frmStartup.TypeInput.Normal}}
        For Each line In lines
            Assert.Equal(line.Value, form.GetCommandType(line.Key))
        Next
        ' A player row only counts while a player_info answer is being read.
        Dim row As String = "[10:00:00]   1 Bob 100 GDI" & vbTab & "20" & vbTab & "127.0.0.1;4000 30 00:10:00"
        ' The row has tabs around the ping, as in an FDS player list. It is not a PlayerInfo line
        ' until form.Players.StartList has begun a list.
        Assert.NotEqual(frmStartup.TypeInput.PlayerInfo, form.GetCommandType(row))
        form.Players.StartList()
        Assert.Equal(frmStartup.TypeInput.PlayerInfo, form.GetCommandType(row))
    End Sub

    <Fact>
    Public Sub PlayerInfoReadsANameWithSpaces()
        Dim players As New PlayerInfo
        ' Before a list is read, nobody is found.
        Assert.Null(players.GetPlayerID("Bob"))
        ' With no list read, the ID and team lookups give Nothing and the IP lookup gives "".
        Assert.Equal("", players.GetPlayerIp("Bob"))
        Assert.Null(players.GetPlayerTeam("Bob"))
        players.StartList()
        players.AddPlayer("[10:00:00] 1 Bob 100 GDI" & vbTab & "20" & vbTab & "10.0.0.5;4000 30 00:10:00")
        ' A name can contain spaces. The fields are the ID, name, score and side, then a tab, the
        ' ping, a tab, and "ip;port", kbits and time.
        players.AddPlayer("[10:00:00] 2 Big Bad Wolf 250 Nod" & vbTab & "45" & vbTab & "10.0.0.6;4001 12 00:20:00")
        Dim wolf As PlayerInfo.PlayerInfoStruct = players(1)
        Assert.Equal("2", wolf.ID)
        Assert.Equal("Big Bad Wolf", wolf.Name)
        Assert.Equal(250L, wolf.CurScore)
        Assert.Equal("Nod", wolf.CurTeam)
        Assert.Equal("45", wolf.Ping)
        Assert.Equal("10.0.0.6;4001", wolf.IPPort)
        Assert.Equal("12", wolf.KBits)
        Assert.Equal("00:20:00", wolf.ToS)
        Assert.Equal("Bob", players(0).Name)
        ' The IP is the part of IPPort before ";".
        Assert.Equal("10.0.0.6", players.GetPlayerIp("Big Bad Wolf"))
    End Sub

    <Fact>
    Public Sub TheGameFolderIsTheInstallPathWithoutItsExe()
        ' The install path names the exe. The expected folder is that path without the file name,
        ' keeping its trailing backslash.
        Microsoft.Win32.Registry.LocalMachine.CreateSubKey("SOFTWARE\Westwood\Renegade").SetValue("InstallPath", "C:\Westwood\Renegade\Renegade.exe")
        Try
            Assert.Equal("C:\Westwood\Renegade\", New frmStartup().GetRenegadeDirectory)
        Finally
            ' The key is removed even when the assertion fails, so it does not reach other tests.
            Microsoft.Win32.Registry.LocalMachine.DeleteSubKeyTree("SOFTWARE\Westwood\Renegade")
        End Try
    End Sub

    <Fact>
    Public Sub FDSTalkSendsThePasswordThenTheCommand()
        ' A UDP listener on a free port plays the FDS. The 5-second timeout makes Receive throw
        ' instead of blocking.
        Using server As New UdpClient(New IPEndPoint(IPAddress.Any, 0))
            server.Client.ReceiveTimeout = 5000
            Dim talk As New FDSTalk
            Dim link As New FDSTalk.FDSConnection
            link.strIP = "127.0.0.1"
            link.strPass = "secret"
            link.intPort1 = CType(server.Client.LocalEndPoint, IPEndPoint).Port
            ' The second port is 0 here, which the InitializeFDS call below accepts.
            link.intPort2 = 0
            Assert.True(talk.InitializeFDS(link))
            Try
                Dim from As New IPEndPoint(IPAddress.Any, 0)
                ' InitializeFDS sends the password as its own datagram.
                Assert.Equal("secret", Text.Encoding.ASCII.GetString(server.Receive(from)))
                talk.FDSKickPlayer("Bob")
                ' Every command is sent as two datagrams: the password, then the command text.
                Assert.Equal("secret", Text.Encoding.ASCII.GetString(server.Receive(from)))
                Assert.Equal("kick Bob", Text.Encoding.ASCII.GetString(server.Receive(from)))
            Finally
                talk.FDSShutdown()
            End Try

            ' The reply port is already taken by the listener.
            link.intPort2 = link.intPort1
            ' With the second port already in use, InitializeFDS returns False instead of
            ' throwing.
            Assert.False(talk.InitializeFDS(link))
        End Using
    End Sub
End Class
