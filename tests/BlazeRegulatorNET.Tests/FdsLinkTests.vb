''' <summary>
''' The jobs that run on the FDS link, through the form as the program joins it, with the FDS stand-in running.
''' </summary>
Public Class FdsLinkTests

    ''' <summary>
    ''' The form comes from Connect, which has already clicked connect and run one capture tick
    ''' after "No players". So the menu text, the online notice and the current map are all set
    ''' before any player joins.
    ''' </summary>
    <Fact>
    Public Sub ConnectShowsJoinsChatTeamsScoresMapAndLogs()
        Using fds As New FdsStandIn
            Dim form As frmStartup = fds.Connect
            Assert.Equal("FDS Disconnect", form.mnuFileFDSConnect.Text)
            Assert.Contains("Host: BR.NET online...", form.rtfServerEvents.Text)
            Assert.Equal("Current Map is C&C_Field.mix", form.lblCurrentMap.Text)

            ' After each join the test waits for the join line and then for the "kilobits/second"
            ' line that follows it, with a capture tick for each. Only then has the form read both
            ' lines, and the team lists can be checked.
            fds.Send("join Bob GDI")
            fds.Capture(form, "Player Bob joined")
            fds.Capture(form, "kilobits/second")
            fds.Send("join Alice Nod")
            fds.Capture(form, "Player Alice joined")
            fds.Capture(form, "kilobits/second")
            Assert.Equal({"Bob"}, form.lstGDI.Items.Cast(Of String).ToArray)
            Assert.Equal({"Alice"}, form.lstNod.Items.Cast(Of String).ToArray)
            Assert.Contains("Bob has joined fighting for team GDI", form.rtfServerEvents.Text)
            Assert.Contains("Alice has joined fighting for team Nod", form.rtfServerEvents.Text)

            ' These three lines share one capture tick. That tick runs only after the last line
            ' sent has printed, so the form reads the say, the team chat and the kill together as
            ' one batch.
            fds.Send("say Bob hello all")
            fds.Send("team Alice go left")
            fds.Send("kill Bob Alice")
            fds.Capture(form, "[Team] Alice")
            Assert.Contains("Bob: hello all", form.rtfServerEvents.Text)
            Assert.Contains("[Team] Alice: go left", form.rtfServerEvents.Text)
            ' Read as a game_info answer that ends too soon, a line leaves the rest of its batch.
            fds.Send("say Bob sniper mode active since noon")
            ' Bob's text holds "mode active since", which a game_info answer also holds. The test
            ' waits only for Alice's line, so both lines reach the form in one tick. Alice's line
            ' must still be shown after Bob's line.
            fds.Send("say Alice hi all")
            fds.Capture(form, "Alice: hi all")
            Assert.Contains("Alice: hi all", form.rtfServerEvents.Text)

            ' The Game Info click asks the server. The tick after the answer's "Nod : " line is
            ' the one that sets both score labels.
            Click(form.btGameInfo)
            fds.Capture(form, "Nod : ")
            Assert.Equal("Score : 100", form.lblGDIScore.Text)
            Assert.Equal("Score : 0", form.lblNodScore.Text)

            ' Month, Day and Year give plain integers, so the name has no leading zeros. The log
            ' path ends in "/logs/" as WriteConfig wrote it, so the file names can be joined
            ' straight on.
            Dim stamp As String = Month(Now) & "-" & DateAndTime.Day(Now) & "-" & Year(Now) & ".txt"
            Assert.Contains("Bob: hello all", File.ReadAllText(form.txtLogPath.Text & "chat_" & stamp))
            Assert.Contains("[Team] Alice: go left", File.ReadAllText(form.txtLogPath.Text & "teamchat_" & stamp))
            Assert.Contains("Alice", File.ReadAllText(form.txtLogPath.Text & "playerip_" & stamp))

            ' The handler is called directly, so it toggles the link off. The menu goes back to
            ' "FDS Connect", and the server prints the offline notice the form sends it.
            form.mnuFileFDSConnect_Click(Nothing, Nothing)
            Assert.Equal("FDS Connect", form.mnuFileFDSConnect.Text)
            Assert.True(fds.WaitFor("Host: BR.NET offline..."))
        End Using
    End Sub

    ''' <summary>
    ''' Each button sends its line to the server. WaitFor only counts lines printed after the last
    ''' match, so each "Host: " check must be met by a fresh line.
    ''' </summary>
    <Fact>
    Public Sub ServerEventsButtonsReachTheServer()
        Using fds As New FdsStandIn
            Dim form As frmStartup = fds.Connect
            form.txtSendToChat.Text = "hello from the host"
            Click(form.btFDSSendToChat)
            Assert.True(fds.WaitFor("Host: hello from the host"))
            form.txtSendToChat.Text = "admin notice"
            Click(form.btAdminMessage)
            Assert.True(fds.WaitFor("Host: admin notice"))
            form.txtSendToChat.Text = "sent with enter"
            ' The KeyDown handler is private, so it is reached by reflection with Enter key
            ' arguments. Enter sends the text just as the button does.
            CallPrivate(form, "txtSendToChat_KeyDown", form.txtSendToChat, New KeyEventArgs(Keys.Enter))
            Assert.True(fds.WaitFor("Host: sent with enter"))
            Click(form.btPlayerInfo)
            Assert.True(fds.WaitFor("No players"))
            Click(form.btRestart)
            Assert.True(fds.WaitFor("Loading level C&C_Field.mix"))
            ' The server prints the next map with "&". The form's event box shows it with "+". The
            ' constructor skips copying results files, so the single results file found here was
            ' written by this game over.
            Click(form.btGameOver)
            fds.Capture(form, "Loading level C&C_Hourglass.mix")
            Assert.Contains("Current Game Over...", form.rtfServerEvents.Text)
            Assert.Contains("Loading level C+C_Hourglass.mix", form.rtfServerEvents.Text)
            Assert.Single(Directory.GetFiles(fds.Folder, "results*.txt"))

            form.txtShortCutF1.Text = "Quick link one"
            Click(form.mnuShortCutF1)
            Assert.True(fds.WaitFor("Host: Quick link one"))
        End Using
    End Sub

    <Fact>
    Public Sub KickAndBanFromTheTeamListsAndTheBanListKicksOnJoin()
        Using fds As New FdsStandIn
            Dim form As frmStartup = fds.Connect
            fds.Send("join Bob GDI")
            fds.Send("join Alice Nod")
            fds.Capture(form, "Player Alice joined")
            fds.Capture(form, "kilobits/second")

            ' No list item is selected first. Bob is the only GDI player, so the kick must reach
            ' him.
            Click(form.mnuGDIKick)
            Assert.True(fds.WaitFor("Player Bob left the game"))

            Click(form.mnuNODBan)
            Assert.True(fds.WaitFor("Player Alice left the game"))
            ' WriteConfig deleted Bans.txt at the start, so Alice in the file can only come from
            ' this ban.
            Assert.Contains("Alice", form.lstBanList.Items.Cast(Of String))
            Assert.Contains("Alice", File.ReadAllText(Path.Combine(Application.StartupPath, "Bans.txt")))

            fds.Send("join Alice Nod")
            fds.Capture(form, "Player Alice joined")
            Assert.True(fds.WaitFor("Player Alice left the game"))
            ' A nick not on the list stays.
            fds.Send("join Carol GDI")
            fds.Capture(form, "Player Carol joined")
            ' WaitFor gives False only after its ten second timeout. This check therefore takes
            ' ten seconds.
            Assert.False(fds.WaitFor("Player Carol left"))
        End Using
    End Sub

    <Fact>
    Public Sub FifthWarningKicksAndKeywordsMatchInsideWords()
        Using fds As New FdsStandIn
            Dim form As frmStartup = fds.Connect
            ' The keyword is stored as "noob" and the chat says "NOOBS". The kick shows that the
            ' match ignores case and is found inside a longer word. The custom message turns
            ' "$playername" into "Alice".
            form.ckAdminWarnVehcilePurchase.Checked = True
            form.lstAdminKeywordList.Items.Add("noob")
            form.ckAdminKickKeyword.Checked = True
            form.ckAdminCustomKeywordKick.Checked = True
            form.txtAdminCustomKeywordKick.Text = "$playername is out"
            fds.Send("join Bob GDI")
            fds.Send("join Alice Nod")
            fds.Capture(form, "Player Alice joined")
            fds.Capture(form, "kilobits/second")

            ' Each of the first four purchases draws a warning and no kick. The fifth purchase,
            ' further down, is the one that kicks Bob.
            For i As Integer = 1 To 4
                fds.Send("buy Bob")
                fds.Capture(form, "Bob purchased a vehicle")
                Assert.True(fds.WaitFor("Bob has recieved a warning for purchasing a vehicle"))
            Next
            fds.Send("say Alice all NOOBS here")
            fds.Capture(form, "Alice: all NOOBS")
            Assert.True(fds.WaitFor("Host: Alice is out"))
            Assert.True(fds.WaitFor("Player Alice left the game"))

            Assert.False(fds.WaitFor("Player Bob left"))
            fds.Send("buy Bob")
            fds.Capture(form, "Bob purchased a vehicle")
            Assert.True(fds.WaitFor("Player Bob left the game"))
            Assert.True(fds.WaitFor("Bob has exceeded the maximum warnings"))
        End Using
    End Sub

    ''' <summary>
    ''' The map list starts as Field, Hourglass, Islands. Moving Islands up twice gives Islands,
    ''' Field, Hourglass, and removing index 2 drops Hourglass. Adding Walls gives Islands, Field,
    ''' Walls, and moving index 0 down gives Field, Islands, Walls. That is the MapName00 to
    ''' MapName02 order checked below.
    ''' </summary>
    <Fact>
    Public Sub FdsConfigTabsLoadAndSaveTheServerFolder()
        Using fds As New FdsStandIn
            Dim form As frmStartup = fds.Connect
            Assert.Equal("svrcfg_cnc.ini", form.cmbFDSConfigFiles.Text)
            Assert.Equal("brpass", form.txtFDSRemoteAdminPass.Text)
            Assert.Equal({"C&C_Field.mix", "C&C_Hourglass.mix", "C&C_Islands.mix"}, form.lstGameMaps.Items.Cast(Of String).ToArray)
            Assert.Equal("30", form.txtGameTimeLimit.Text)

            form.lstGameMaps.SelectedIndex = 2
            Click(form.btGameMapMoveUp)
            Click(form.btGameMapMoveUp)
            form.lstGameMaps.SelectedIndex = 2
            Click(form.btGameMapRemove)
            Dim browser As New frmAddMix
            browser.ShowMapBrowser(form.txtBRFDSDir.Text, form)
            browser.lstMaps.SelectedItem = "C&C_Walls.mix"
            Click(browser.btOK)
            form.lstGameMaps.SelectedIndex = 0
            Click(form.btGameMapMoveDown)
            form.txtGameTimeLimit.Text = "45"
            ' The map list and time limit are saved into svrcfg_cnc.ini by one button. The
            ' nickname is saved into Server.ini by another.
            Click(form.btGameSaveFile)
            form.txtFDSNickName.Text = "NewHost"
            Click(form.cmdFDSSaveConfig)

            Dim config As String = File.ReadAllText(fds.Folder & "data/svrcfg_cnc.ini")
            Assert.Contains("MapName00=C&C_Field.mix", config)
            Assert.Contains("MapName01=C&C_Islands.mix", config)
            Assert.Contains("MapName02=C&C_Walls.mix", config)
            Assert.DoesNotContain("Hourglass", config)
            Assert.Contains("TimeLimitMinutes=45", config)
            Assert.Contains("NickName=NewHost", File.ReadAllText(fds.Folder & "Server.ini"))

            form.cmbFDSGameType.SelectedItem = "GameSpy"
            ' The constructor rewrote only RemoteAdminPort in Gamespy.ini, so the game port read
            ' back is still the copied 4848.
            Assert.Equal("4848", form.txtGSGamePort.Text)
            form.txtGSGamePort.Text = "4850"
            Click(form.btGSSaveSettings)
            Assert.Contains("GameSpyGamePort=4850", File.ReadAllText(fds.Folder & "Gamespy.ini"))
        End Using
    End Sub

    <Fact>
    Public Sub RunFdsNormalStartsTheServerInTheFdsFolder()
        Using fds As New FdsStandIn(False)
            Dim form As frmStartup = fds.Open
            Click(form.mnuFileRunFDSNormal)
            Dim renLog As String = fds.Folder & "RenLog_" & Month(Now) & "-" & DateAndTime.Day(Now) & "-" & Year(Now) & ".txt"
            Assert.True(Eventually(Function() File.Exists(renLog) AndAlso File.ReadAllText(renLog).Contains("Loading level C&C_Field.mix")), "the FDS did not start")
        End Using
    End Sub

    <Fact>
    Public Sub TheUpdateAndAnnounceTimersAskTheServer()
        ' AutoRotate.txt is written before the form opens. Its "%website" is then filled from the
        ' UserUrl given in the extra settings.
        File.WriteAllLines(Path.Combine(Application.StartupPath, "AutoRotate.txt"), {"Visit %website"})
        Using fds As New FdsStandIn
            Dim form As frmStartup = fds.Connect("UserUrl=http://brserver.example")
            ' The private Tick handlers are invoked by reflection instead of waiting for the
            ' timers. The update tick draws both a game_info answer and a player list.
            CallPrivate(form, "tmrUpdateStats_Tick", Nothing, EventArgs.Empty)
            Assert.True(fds.WaitFor("C&C mode active since"))
            Assert.True(fds.WaitFor("No players"))
            form.txtBRAutoRotateInterval.Text = "5"
            CallPrivate(form, "tmrAutoRotate_Tick", Nothing, EventArgs.Empty)
            Assert.True(fds.WaitFor("Host: Visit http://brserver.example"))
            ' An interval of "5" minutes becomes 5 × 60 × 1000 = 300000 milliseconds.
            Assert.Equal(5 * 60 * 1000, form.tmrAutoRotate.Interval)
        End Using
        File.Delete(Path.Combine(Application.StartupPath, "AutoRotate.txt"))
    End Sub
End Class
