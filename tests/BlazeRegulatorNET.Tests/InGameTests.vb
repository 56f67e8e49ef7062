''' <summary>
''' In-game "!" commands of Commands.xml, remote admins, votes and join messages, through the FDS stand-in.
''' </summary>
Public Class InGameTests
    ' Bob is a head mod (level 1) from this machine; Carol is a mod (2) only from another network, so
    ' here she and Dave are players (level 5).
    Private Const Admins As String = "Bob,False,1,127.0.0.*" & vbCrLf & "Carol,False,2,192.168.100.*" & vbCrLf

    ''' <summary>
    ''' The Admins text becomes RemoteAdmin.txt. Bob joins GDI, and Carol and Dave join Nod.
    ''' Capturing after Dave's join and bandwidth lines means the form knows all three players
    ''' before any command.
    ''' </summary>
    Private Shared Function Join(ByVal fds As FdsStandIn, ByVal settings As String) As frmStartup
        Dim form As frmStartup = fds.Connect("AllowRemoteAdmin=True" & vbCrLf & settings, Admins)
        fds.Send("join Bob GDI")
        fds.Send("join Carol Nod")
        fds.Send("join Dave Nod")
        fds.Capture(form, "Player Dave joined")
        fds.Capture(form, "kilobits/second")
        Return form
    End Function

    ''' <summary>
    ''' The capture waits for the server's echo of the chat line, so the form has read and handled
    ''' the command when Say returns.
    ''' </summary>
    Private Shared Sub Say(ByVal fds As FdsStandIn, ByVal form As frmStartup, ByVal player As String, ByVal text As String)
        fds.Send("say " & player & " " & text)
        fds.Capture(form, player & ": " & text)
    End Sub

    <Fact>
    Public Sub EachTypeOfCommandDoesWhatItsEntrySays()
        File.WriteAllLines(Path.Combine(Application.StartupPath, "AutoRotate.txt"), {"First news", "Second news"})
        Using fds As New FdsStandIn
            Dim form As frmStartup = Join(fds, "")
            Say(fds, form, "Carol", "!help")
            Assert.True(fds.WaitFor("Host: Current in game command list:  !help,"))
            ' A number picks that message, shown without a number. No number lists the messages
            ' numbered, and the check takes either listed line.
            Say(fds, form, "Carol", "!rotatemsg 2")
            Assert.True(fds.WaitFor("Host: Second news"))
            Say(fds, form, "Carol", "!rotatemsg")
            Assert.True(Eventually(Function() fds.Lines.Any(Function(l) l.EndsWith("Host: 1. First news") OrElse l.EndsWith("Host: 2. Second news"))))
            ' Past the last message, one is picked at random.
            Say(fds, form, "Carol", "!rotatemsg 9")
            ' WaitFor skips lines matched earlier, so " news" must come from a message printed
            ' after this command.
            Assert.True(fds.WaitFor(" news"))
            Say(fds, form, "Bob", "!amsg attention please")
            Assert.True(fds.WaitFor("Host: attention please"))
            Say(fds, form, "Bob", "!timelimit 45")
            Assert.True(fds.WaitFor("Host: Settings Updated"))
            Assert.Contains("TimeLimitMinutes=45", File.ReadAllText(fds.Folder & "data/svrcfg_cnc.ini"))
            Assert.Equal("45", form.txtGameTimeLimit.Text)
            ' No wait is needed here. Say's capture tick has already run the command, so the
            ' checkbox is set on return.
            Say(fds, form, "Bob", "!vehiclekick on")
            Assert.True(form.ckAdminKickVehiclePurchase.Checked)
            Say(fds, form, "Bob", "!tm Carol")
            Assert.True(fds.WaitFor("Host: Carol has been set as a temp mod."))
            Say(fds, form, "Carol", "!stm")
            Assert.True(fds.WaitFor("Host: Current temporary moderators with temp mod access are: Carol"))
            ' The fourth warning is the one past the three warning rule. It kicks Dave.
            For i As Integer = 1 To 4
                Say(fds, form, "Bob", "!warn Dave")
            Next
            Assert.True(fds.WaitFor("Player Dave left the game"))
            Assert.True(fds.WaitFor("Host: Dave has exceeded the 3 warning rule"))
            Say(fds, form, "Bob", "!kick Carol")
            Assert.True(fds.WaitFor("Player Carol left the game"))
            Say(fds, form, "Bob", "!endmap")
            Assert.True(fds.WaitFor("Host: Bob ends the map."))
            Assert.True(fds.WaitFor("Host: Map over in a moment."))
            ' Hourglass is the second map in the copied map list, so ending the map loads it next.
            Assert.True(fds.WaitFor("Loading level C&C_Hourglass.mix"))
        End Using
    End Sub

    <Fact>
    Public Sub APlayerBelowTheCommandsAccessIsRefused()
        Using fds As New FdsStandIn
            Dim form As frmStartup = Join(fds, "")
            ' Carol's admin entry covers only 192.168.100.*, so from here she is a player at level
            ' 5 and her kick is refused.
            Say(fds, form, "Carol", "!kick Bob")
            Say(fds, form, "Bob", "!sop Dave")
            Say(fds, form, "Bob", "!tm Carol")
            Assert.True(fds.WaitFor("Host: Carol has been set as a temp mod."))
            ' A temp mod (4) is still below a half mod's command.
            Say(fds, form, "Carol", "!kick Dave")
            ' Anyone may use !time. Waiting for its answer gives the earlier commands, handled in
            ' earlier ticks, the time to print before the output is checked.
            Say(fds, form, "Dave", "!time")
            Assert.True(fds.WaitFor("Host: Server time is"))
            Dim seen As String = String.Join(vbLf, fds.Lines)
            Assert.DoesNotContain("left the game", seen)
            Assert.DoesNotContain("head mod", seen)
        End Using
    End Sub

    <Fact>
    Public Sub AVotePassesOrFailsOnTheVotesCast()
        Using fds As New FdsStandIn
            Dim form As frmStartup = Join(fds, "")
            Say(fds, form, "Carol", "!votekick Dave")
            Assert.True(fds.WaitFor("Host: Carol asks to kick Dave"))
            Say(fds, form, "Bob", "!vote yes")
            Say(fds, form, "Carol", "!vote yes")
            Say(fds, form, "Dave", "!vote no")
            ' The test sleeps 31 seconds so the vote's time runs out. Two yes votes and one no
            ' vote pass the kick.
            Threading.Thread.Sleep(31000)
            Assert.True(fds.WaitFor("Player Dave left the game"))

            Say(fds, form, "Carol", "!voteend")
            Assert.True(fds.WaitFor("Host: Carol asks to end this map"))
            Say(fds, form, "Bob", "!vote no")
            ' A single no vote fails the vote to end the map. No "Terminating game" line may
            ' appear.
            Threading.Thread.Sleep(31000)
            Assert.True(fds.WaitFor("Host: The vote failed."))
            Assert.DoesNotContain("Terminating game", String.Join(vbLf, fds.Lines))
        End Using
    End Sub

    <Fact>
    Public Sub JoinMessagesAreSetAndShownOnJoin()
        Using fds As New FdsStandIn
            Dim form As frmStartup = Join(fds, "[CustomMessages]" & vbCrLf & "JoinMsg=Welcome to the server")
            ' The page line shows the joining nick in lower case.
            Assert.Contains("Page to bob: Welcome to the server", fds.Lines)
            Say(fds, form, "Bob", "!viewjoin")
            Assert.True(fds.WaitFor("Host: Bob does not have a join message set"))
            Say(fds, form, "Bob", "!setjoin The commander is here")
            ' WriteConfig deleted jMessages.cfg first, so the message found there was saved by
            ' !setjoin.
            Assert.Contains("The commander is here", File.ReadAllText(Path.Combine(Application.StartupPath, "jMessages.cfg")))
            fds.Send("leave Bob")
            fds.Capture(form, "Player Bob left")
            fds.Send("join Bob GDI")
            fds.Capture(form, "Player Bob joined")
            ' The stored join message is shown on Bob's next join.
            Assert.True(fds.WaitFor("Host: bob: The commander is here"))
        End Using
    End Sub

    <Fact>
    Public Sub AnAdminIdentifiesBeforeHisCommandsCount()
        Using fds As New FdsStandIn
            ' With identification required, Bob's first kick must not count. The later check that
            ' Carol is still in shows this.
            Dim form As frmStartup = Join(fds, "RequireIdentification=True")
            Say(fds, form, "Bob", "!kick Carol")
            ' "short" has five characters and is refused. "longsecret" has ten and registers.
            fds.Send("page Bob !register short")
            fds.Capture(form, "[Page] Bob")
            Assert.True(fds.WaitFor("Page to Bob: You must supply at least an eight character password."))
            fds.Send("page Bob !register longsecret")
            fds.Capture(form, "[Page] Bob")
            Assert.True(fds.WaitFor("Page to Bob: You have registered"))
            fds.Send("page Bob !id wrongpass")
            fds.Capture(form, "[Page] Bob")
            Assert.True(fds.WaitFor("Page to Bob: Incorrect password supplied."))
            fds.Send("page Bob !id longsecret")
            fds.Capture(form, "[Page] Bob")
            Assert.True(fds.WaitFor("Host: Bob has been identified as an in-game moderator."))
            Assert.DoesNotContain("Carol left", String.Join(vbLf, fds.Lines))
            Say(fds, form, "Bob", "!kick Carol")
            Assert.True(fds.WaitFor("Player Carol left the game"))
        End Using
    End Sub

    <Fact>
    Public Sub TheRemoteAdminTabRemovesTheSelectedAdmin()
        Using fds As New FdsStandIn(False)
            ' The form is opened without a server. The first admin line, Bob, is the item at index
            ' 0.
            Dim form As frmStartup = fds.Open(remoteAdmins:=Admins)
            form.TabControl1.SelectedTab = form.tbRemoteAdmin
            form.lvRemoteAdmin.Items(0).Selected = True
            Click(form.mnuRemoteAdminRemove)
            Dim saved As String = File.ReadAllText(Path.Combine(Application.StartupPath, "RemoteAdmin.txt"))
            Assert.DoesNotContain("Bob", saved)
            Assert.Contains("Carol", saved)
        End Using
    End Sub

    <Fact>
    Public Sub HelpReadMeShowsTheReadme()
        Using fds As New FdsStandIn(False)
            Dim form As frmStartup = fds.Open
            ' Putting stubs/notepad first on PATH makes the readme opener found there run first.
            ' The check below finds it by its command line and ends it.
            Environment.SetEnvironmentVariable("PATH", Stubs("notepad") & ":" & Environment.GetEnvironmentVariable("PATH"))
            Click(form.mnuHelpReadMe)
            ' Shown if a window shows this folder's readme.txt; it is ended at once.
            Assert.True(Eventually(Function() EndProcessesHolding("xmessage .*" & Application.StartupPath & "/readme.txt")), "no window shows readme.txt")
        End Using
    End Sub
End Class
