Option Strict Off
Option Explicit On

Imports BRLocalLadder.LocalLadder

Partial Public Class frmStartup
    Inherits System.Windows.Forms.Form
#Region "Declarations"
#End Region
    ''' <summary>
    ''' Nothing is sent while the box is empty or IsConnected is False. The box is cleared only
    ''' after a send, so text typed while disconnected stays in place.
    ''' </summary>
    Private Sub btAdminMessage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAdminMessage.Click
        'Description : Attempt to send a administrator message
        'Return: Nothing
        If txtSendToChat.Text <> "" Then
            If IsConnected Then
                FDSTalk.FDSAdminMessage(txtSendToChat.Text)
                txtSendToChat.Text = ""
            End If
        End If
    End Sub
    ''' <summary>
    ''' Like the Game Over, Player Info and Game Info buttons below, this does nothing while
    ''' IsConnected is False.
    ''' </summary>
    Private Sub btRestart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btRestart.Click
        'Description: Sends a instruction to restart the game
        'Return: Nothing
        If IsConnected Then FDSTalk.FDSSendRestart()
    End Sub

    Private Sub btGameOver_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btGameOver.Click
        'Description: Call the server to end the game
        'Return: Nothing
        If IsConnected Then FDSTalk.FDSSendGameOver()
    End Sub

    Private Sub btPlayerInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPlayerInfo.Click
        'Description: Sends a instruction to send the playerinfo
        'Return: Nothing
        If IsConnected Then FDSTalk.FDSSendPlayerInfo()
    End Sub

    Private Sub btGameInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btGameInfo.Click
        'Description: Sends a instruction to send the gameinfo
        'Return: Nothing
        If IsConnected Then FDSTalk.FDSSendGameInfo()
    End Sub

    ''' <summary>
    ''' Each tick polls FDSTalk.FDSService once, separately from the log-file capture done in
    ''' tmrServerCapture_Tick.
    ''' </summary>
    Private Sub tmrService_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrService.Tick
        'Description: Check the Regulator for any input
        'Return: Nothing

        Dim Input As String = ""

        Input = Me.FDSTalk.FDSService()

        If Input <> "" Then
        End If
    End Sub

    ''' <summary>
    ''' Each tick first matches the IRC link and the stats and auto-rotate timers to their
    ''' checkboxes. Then, if today's server log exists, it moves the log aside, reads every line
    ''' into strResult, deletes the moved copy and handles the lines in order by their command type.
    ''' Because the file is moved away, the server starts a fresh log, and no line is read twice.
    ''' </summary>
    Private Sub tmrServerCapture_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrServerCapture.Tick
        'Description: Captures the renegade server and translate the data
        'Return: Nothing
        Dim iResult As Integer
        ' Month and Day are not zero-padded, so single-digit values appear as one digit.
        ' txtBRRenLogPath is joined directly, so it must end with a path separator.
        Dim strRenLogName As String = txtBRRenLogPath.Text & "RenLog_" & Month(Now) & "-" & Microsoft.VisualBasic.DateAndTime.Day(Now) & "-" & Year(Now) & ".txt"
        Dim strResult() As String
        Dim strRegInput As TypeInput
        Dim s As System.IO.StreamReader
        Dim StrReadLine As String
        Dim CurPlayer As String
        Dim bl As Integer
        Dim intCount As Integer
        Dim CurString As String
        Dim ex As Exception
        ' The timer stays off while a batch is handled, so a long batch is not entered again by
        ' the next tick. Every exit below must turn it back on, as the retry branch and the end of
        ' the method do.
        tmrServerCapture.Enabled = False
        'Check result for server events
        'Return result to server events
        If ckIRCEnableStream.Checked = False Then
            ' Unchecking the stream box takes effect here, on the next capture tick, not when the
            ' box changes.
            If IRCConn = True Then
                IRC.DisconnectFromServer()
                IRCConn = False
            End If
        End If

        ' The stats and auto-rotate timers follow their checkboxes once per capture tick.
        If ckBRPlayerUpdate.Checked = True Then
            tmrUpdateStats.Enabled = True
        Else
            tmrUpdateStats.Enabled = False
        End If

        If ckBREnableAutoRotate.Checked = True Then
            tmrAutoRotate.Enabled = True
        Else
            tmrAutoRotate.Enabled = False
        End If

        ' When no log exists yet, only the timer settings above have any effect.
        If System.IO.File.Exists(strRenLogName) = True Then
            Dim CurrentRenLogName As String = Application.StartupPath() & "\renlog.bak"

            ' Move fails if renlog.bak already exists or the server still has the log open. An
            ' existing backup is deleted and the move is tried again. Otherwise the tick is given
            ' up.
            While True
                Try
                    System.IO.File.Move(strRenLogName, CurrentRenLogName)
                    Exit While
                Catch
                    ' Dir returns an empty string when no file matches, which marks the failure as
                    ' a locked source rather than an old backup.
                    If FileSystem.Dir(CurrentRenLogName) <> "" Then
                        Try
                            FileSystem.Kill(CurrentRenLogName)
                        Catch
                        End Try
                    Else
                        ' The server still holds the log: the next tick tries again.
                        tmrServerCapture.Enabled = True
                        Exit Sub
                    End If

                End Try
            End While

            ' With an empty log, strResult keeps one Nothing element, so the loop below runs once
            ' and that pass fails inside the inner Try.
            ReDim strResult(0)
            Try
                s = New System.IO.StreamReader(CurrentRenLogName)
                StrReadLine = s.ReadLine
                Do While Not StrReadLine Is Nothing
                    ' The array grows by one slot per line read, so index iResult always exists
                    ' before it is filled.
                    ReDim Preserve strResult(iResult)
                    strResult(iResult) = StrReadLine
                    ' Each raw line is logged with category 6 before any character replacement
                    ' below.
                    AddToLog(strResult(iResult), 6)
                    iResult = iResult + 1
                    StrReadLine = s.ReadLine
                Loop
                s.Close()
                ' The backup is deleted whether reading succeeded or not, so lines already read
                ' are still handled below.
                FileSystem.Kill(CurrentRenLogName)
            Catch
                FileSystem.Kill(CurrentRenLogName)
            End Try

            Try
                ' bl is fixed here, while the GameInfo case moves iResult forward inside the loop.
                bl = UBound(strResult)

                For iResult = 0 To bl
                    ' A line that cannot be handled, such as a game_info answer cut off at the end
                    ' of this batch, is passed over and the lines after it are still handled.
                    Try
                    ' Every line is changed before it is classified, displayed, logged or checked
                    ' for keywords, so "&" and "connection" never reach those steps in their
                    ' original form.
                    strResult(iResult) = strResult(iResult).Replace("&", "+")
                    strResult(iResult) = strResult(iResult).Replace("connection", "c0nnection")
                    ' Substring(11) and Mid(s, 12) below both drop the first 11 characters of a
                    ' line. A shorter line throws, and that line is skipped.
                    strRegInput = GetCommandType(strResult(iResult))

                    Select Case strRegInput
                        Case TypeInput.GameDropped
                            AT(strResult(iResult).Substring(11), , TypeInput.GameDropped)
                            lstGDI.Items.Clear()
                            lstNod.Items.Clear()
                        ' A game-info answer takes seven lines, read by position: the map name is
                        ' the ninth space-separated token of the third line, and each score is the
                        ' sixteenth token of the sixth and seventh lines. Repeated spaces yield
                        ' empty tokens, and these count toward those positions.
                        Case TypeInput.GameInfo
                            ModeStats = Trim(strResult(iResult).Substring(11))
                            CurStatus = Trim(strResult(iResult + 1).Substring(11))
                            Dim b() As String = Split(strResult(iResult + 2), " ")

                            If CurMapName <> b(8) Then
                                CurMapName = b(8)
                            End If

                            b = Nothing

                            LastTime = Trim(strResult(iResult + 3).Substring(17))
                            CurFPS = Trim(strResult(iResult + 4).Substring(11))
                            ' Split with no delimiter splits on spaces, the same as the explicit "
                            ' " above.
                            b = Split(strResult(iResult + 5))
                            lblGDIScore.Text = "Score : " & b(15)

                            b = Nothing
                            b = Split(strResult(iResult + 6))
                            lblNodScore.Text = "Score : " & b(15)
                            iResult = iResult + 6

                            b = Nothing
                        Case TypeInput.GameOver
                            AT("Current Game Over...", , TypeInput.GameOver)
                        Case TypeInput.GameShutdown
                            AT(strResult(iResult).Substring(11), , TypeInput.GameShutdown)
                        Case TypeInput.MsgChat
                            Dim b() As String
                            Dim a() As String

                            ' The limit of 2 keeps any later colons inside the message. For
                            ' "Player: go: now" the name is "Player" and the message is "go: now".
                            ' A line with no colon has no b(1), so it throws and is skipped.
                            b = Split(Mid(strResult(iResult), 12), ":", 2)

                            CheckBRKeywordList(Trim(b(0)), Trim(b(1)))

                            ' Chat whose sender is "Host" is shown and streamed with the host
                            ' format instead of team colours.
                            If Trim(b(0)) = "Host" Then
                                AT(Trim(b(1)), Trim(b(0)), TypeInput.MsgHost)
                            Else
                                AT(Trim(b(1)), Trim(b(0)), TypeInput.MsgChat)
                            End If

                            If Me.ckLogChat.Checked Then
                                AddToLog(strResult(iResult), 0)
                            End If

                            ' Commands run only when remote admin is enabled. a(0) is the command
                            ' word and a(1), if present, is the rest of the message as its
                            ' argument.
                            If Mid(Trim(b(1)), 1, 1) = "!" And Me.ckRemoteAdminEnable.Checked Then
                                a = Split(Trim(b(1)), " ", 2)

                                If UBound(a) = 1 Then
                                    ProcessRemoteCommand(Trim(a(0)), CheckForRemoteAdmin(Trim(b(0))), Trim(a(1)), "", Trim(b(0)))
                                Else
                                    ProcessRemoteCommand(a(0), CheckForRemoteAdmin(Trim(b(0))), "", "", Trim(b(0)))
                                End If

                                ' Votes are therefore counted only for messages starting with "!"
                                ' while remote admin is enabled. Each vote has a weight of 1.
                                CheckVotingStatus(Trim(b(1)), 1)

                                ' These are prefix checks, so any message starting with "!setjoin"
                                ' or "!viewjoin" matches. !viewjoin acts only when no argument
                                ' follows.
                                If Mid(Trim(b(1)), 1, 8) = "!setjoin" Then
                                    If UBound(a) = 1 Then
                                        EditJoinMessage(a(1), Trim(b(0)))
                                    Else
                                        EditJoinMessage("", Trim(b(0)))
                                    End If
                                ElseIf Mid(Trim(b(1)), 1, 9) = "!viewjoin" Then
                                    If UBound(a) <> 1 Then
                                        SendJoinMessage(Trim(b(0)), True)
                                    End If
                                End If
                            End If

                        Case TypeInput.MsgPage
                            Dim b() As String
                            b = Split(Mid(strResult(iResult), 12), ":", 2)
                            ' The first six characters of the trimmed sender part are removed
                            ' before the rest is used as the player name. The team case does the
                            ' same.
                            b(0) = Trim(Mid(Trim(b(0)), 7))
                            ' The ID check runs before the page is shown or stored.
                            If Me.ckID.Checked Then
                                CheckForID(b(0), Trim(b(1)))
                            End If

                            AT(Trim(b(1)), Trim(b(0)), TypeInput.MsgPage)
                            AddPage(Trim(b(0)), Trim(b(1)), False)
                            If Me.ckLogServerPage.Checked Then
                                AddToLog(strResult(iResult), 2)
                            End If

                        Case TypeInput.MsgTeam
                            Dim b() As String
                            b = Split(Mid(strResult(iResult), 12), ":", 2)
                            b(0) = Trim(Mid(Trim(b(0)), 7))
                            CheckBRKeywordList(Trim(b(0)), Trim(b(1)))

                            ' Any team other than "GDI", including a player not in the list, is
                            ' shown in the Nod format.
                            If Players.GetPlayerTeam(Trim(b(0))) = "GDI" Then
                                AT(Trim(b(1)), Trim(b(0)), TypeInput.MsgTeamGdi)
                            Else
                                AT(Trim(b(1)), Trim(b(0)), TypeInput.MsgTeamNod)
                            End If

                            If Me.ckLogTeamChat.Checked Then
                                AddToLog(strResult(iResult), 1)
                            End If

                        Case TypeInput.MsgVehicle
                            Dim b() As String
                            ' The first space-separated word after the 11-character prefix is
                            ' taken as the buyer's name.
                            b = Split(Mid(strResult(iResult), 12))

                            AT(Trim(b(0)) & " has purchased a vehicle", , TypeInput.MsgVehicle)
                            VehicleCheck(Trim(b(0)))
                            If Me.ckLogVehiclePurchase.Checked Then
                                AddToLog(Trim(b(0)) & " has purchased a vehicle", 3)
                            End If

                        Case TypeInput.NewMap
                            'server capture loop for new map
                            FDSTalk.FDSSendGameInfo()
                            AT(strResult(iResult).Substring(11), , TypeInput.NewMap)
                            If ckLadEnable.Checked Then
                                ' The ladder is processed from the results path built from
                                ' txtBRFDSDir and GetLastResults, and only when ladder support is
                                ' checked.
                                Dim FullDIR As String = txtBRFDSDir.Text & GetLastResults()
                                Lad.ProcessLadder(FullDIR)
                            End If

                        Case TypeInput.PlayerDropped
                            ' A fresh player list is requested so the team lists drop the player.
                            Me.FDSTalk.FDSSendPlayerInfo()
                            AT(strResult(iResult).Substring(11), , TypeInput.PlayerDropped)

                        Case TypeInput.PlayerInfoStart
                            ' The start, entry and end lines of a player-info answer must arrive
                            ' in that order. Start empties both team lists, and each entry line
                            ' refills them.
                            Players.NoPlayers = False
                            Players.StartList()
                            lstGDI.Items.Clear()
                            lstNod.Items.Clear()
                        Case TypeInput.PlayerInfoEnd
                            Players.EndList()
                        Case TypeInput.NoPlayers
                            lstGDI.Items.Clear()
                            lstNod.Items.Clear()
                            Players.NoPlayers = True

                        Case TypeInput.PlayerInfo
                            Dim CurInfo As PlayerInfo.PlayerInfoStruct
                            Players.AddPlayer(strResult(iResult))
                            ' This reads back the entry just added at index PlayerCount, so
                            ' AddPlayer is expected to append there.
                            CurInfo = Players(Players.PlayerCount)

                            If CurInfo.CurTeam = "GDI" Then
                                ' NewUser is set when a join line is handled. The join is
                                ' announced once, when the player first appears in a list, and
                                ' then cleared. Players on any team other than "GDI" go to the Nod
                                ' list.
                                If Players(Players.PlayerCount).Name = NewUser Then
                                    AT(NewUser & " has joined fighting for team GDI", , TypeInput.PlayerInfo)
                                    NewUser = ""
                                End If

                                lstGDI.Items.Add(Players(Players.PlayerCount).Name)
                            Else
                                If Players(Players.PlayerCount).Name = NewUser Then
                                    AT(NewUser & " has joined fighting for team Nod", , TypeInput.PlayerInfo)
                                    NewUser = ""
                                End If

                                lstNod.Items.Add(Players(Players.PlayerCount).Name)
                            End If

                            AddToLog(Players(Players.PlayerCount).Name & vbTab & Players(Players.PlayerCount).IPPort, 4)
                        Case TypeInput.UserExit
                            Me.FDSTalk.FDSSendPlayerInfo()
                            ' The name is taken to sit after an 18-character prefix and before 14
                            ' trailing characters. For a 40-character line that gives 8
                            ' characters, starting at position 19.
                            CurPlayer = Mid(strResult(iResult), 19, Len(strResult(iResult)) - 14 - 18)

                            ' A temporary moderator level is removed on exit, and the result of
                            ' DelTempMod is shown. The player is also taken out of LoggedRA.
                            If Mods.GetModLevel(CurPlayer) <> -1 Then
                                AT(Mods.DelTempMod(CurPlayer), , TypeInput.UserExit)
                            End If

                            If LoggedRA.Contains(CurPlayer) Then
                                LoggedRA.Remove(CurPlayer)
                            End If
                            AT(strResult(iResult).Substring(11), , TypeInput.UserExit)
                        Case TypeInput.UserJoined
                            Dim b() As String
                            b = Split(Mid(strResult(iResult), 12))
                            ' Here the name is taken as ending 16 characters before the end. For a
                            ' 40-character line that gives 6 characters from position 19.
                            CurString = Microsoft.VisualBasic.Mid(strResult(iResult), 19, Len(strResult(iResult)) - 16 - 18)
                            CheckBRBanList(CurString)

                            If CurString.ToLower = "creatorone" Or CurString.ToLower = "creatortwo" Or CurString.ToLower = "creatorfds" Then
                                FDSTalk.FDSSendMessage("BR .Net's creator has arrived....")
                            ElseIf CurString.ToLower = "helperone" Or CurString.ToLower = "helpertwo" Then
                                FDSTalk.FDSSendMessage("BR .Net's developer has arrived....")
                            End If

                            ' The join message is paged only in WOL games. SendJoinMessage below
                            ' runs for every game type.
                            If cmbFDSGameType.Text = "WOL" Then
                                If JoinMessage <> "" Then
                                    FDSTalk.FDSPagePlayer(CurString.ToLower, JoinMessage)
                                End If
                            End If

                            SendJoinMessage(CurString.ToLower, False)

                            ' For a listed remote admin, ID mode pages a register or id hint
                            ' instead of granting a mode. Otherwise, +o is announced for a
                            ' permanent entry and +v for a temporary one, using the second word of
                            ' the line.
                            For intCount = LBound(RemoteAdminList) To UBound(RemoteAdminList)
                                If RemoteAdminList(intCount).pName.ToLower = CurString.ToLower Then
                                    If ckID.Checked Then
                                        If GetPassword(CurString.ToLower) Is Nothing Then
                                            FDSTalk.FDSPagePlayer(CurString, "You need to create a password, use: /r !register pass")
                                        Else
                                            FDSTalk.FDSPagePlayer(CurString, "You need to id to this nick prior to use, use: /r !id pass")
                                        End If
                                    Else
                                        If RemoteAdminList(intCount).IsTemp = False Then
                                            FDSTalk.FDSSendMessage(txtFDSNickName.Text & " sets mode +o " & Trim(b(1)).ToLower)
                                            Exit For
                                        Else
                                            FDSTalk.FDSSendMessage(txtFDSNickName.Text & " sets mode +v " & Trim(b(1)).ToLower)
                                            Exit For
                                        End If
                                    End If
                                End If
                            Next

                            ' Only one pending join is kept, so a second join before the player
                            ' list arrives replaces the first.
                            NewUser = CurString
                            Me.FDSTalk.FDSSendPlayerInfo()
                        Case TypeInput.ServerStartup
                            AT("Server is loading...", , TypeInput.ServerStartup)
                        Case TypeInput.PlayerNotFound
                            AT(strResult(iResult).Substring(11), , TypeInput.PlayerNotFound)
                        ' Loading-percent lines and any unlisted command types are passed over
                        ' without action.
                        Case TypeInput.LoadingPercent

                    End Select
                    Catch
                    End Try
                Next
            Catch ex
            Finally

            End Try
            ' The label is refreshed after every batch, whether or not it contained game info.
            lblCurrentMap.Text = "Current Map is " & CurMapName
        End If
        tmrServerCapture.Enabled = True
    End Sub

    ''' <summary>
    ''' The rate box holds seconds, so "2.5" gives 2500 ms. A new interval applies from the next
    ''' tick, and game info is requested before player info.
    ''' </summary>
    Private Sub tmrUpdateStats_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrUpdateStats.Tick
        'Description: Check the server's status
        'Return: Nothing
        If IsConnected Then
            ' An empty, non-numeric or zero rate keeps the interval the timer has.
            If Val(txtBRPlayerUpdateRate.Text) > 0 Then tmrUpdateStats.Interval = CInt(CDbl(txtBRPlayerUpdateRate.Text) * 1000)
            FDSTalk.FDSSendGameInfo()
            FDSTalk.FDSSendPlayerInfo()
        End If
    End Sub

    Private Sub tmrAutoRotate_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrAutoRotate.Tick
        'Description: Auto spam the server with the desired text
        'Return: Nothing
        If IsConnected Then
            Call Randomize()
            ' The index is Int(count * Rnd) + LBound, and Rnd is below 1. With entries 0 to 3,
            ' count is 4 and the index falls in 0 to 3. Randomize reseeds from the system timer on
            ' every tick.
            FDSTalk.FDSSendMessage(FillPublicVariables(AutoRotateText(CInt(Int((UBound(AutoRotateText) - LBound(AutoRotateText) + 1) * Rnd() + LBound(AutoRotateText)))), "", ""))
        End If
        ' The interval box holds minutes, so "1.5" gives 90000 ms. It is set even while
        ' disconnected.
        tmrAutoRotate.Interval = CInt(CDbl(txtBRAutoRotateInterval.Text) * 60 * 1000)
    End Sub

    ''' <summary>
    ''' Input is ignored unless a vote object exists and the first word is "!vote" or "!v" in any
    ''' case. "yes", "ye" or "y" counts as a yes and "no" or "n" as a no, only while VotingTimer is
    ''' enabled. A double space after the command makes the second word empty, so that vote is
    ''' ignored.
    ''' </summary>
    Private Sub CheckVotingStatus(ByVal strVote As String, ByVal votingWieght As Integer)
        'Description: This checks for player votes
        'Return: Nothing
        Dim strSplit() As String

        If VotingTimer Is Nothing = True Then
            Exit Sub
        End If

        strSplit = Split(strVote, " ")

        If LCase(strSplit(0)) <> "!vote" And LCase(strSplit(0)) <> "!v" Then
            Exit Sub
        End If

        If UBound(strSplit) < 1 Then
            Exit Sub
        End If

        If VotingTimer.Enabled = True Then
            If LCase(strSplit(1)) = "yes" Or LCase(strSplit(1)) = "ye" Or LCase(strSplit(1)) = "y" Then
                VotingTimer.CastVote(True, votingWieght)
            End If

            If LCase(strSplit(1)) = "no" Or LCase(strSplit(1)) = "n" Then
                VotingTimer.CastVote(False, votingWieght)
            End If
        End If
    End Sub

    Private Sub StartVote(ByVal success As String, ByVal failure As String)
        ' Any vote in progress is replaced. The form is passed to PlayerVoting along with the two
        ' strings.
        VotingTimer = New PlayerVoting(success, failure, Me)
    End Sub

    ''' <summary>
    ''' Each event is written to the events box and passed on for IRC. msgType defaults to the
    ''' enum's zero value, so it falls into Case Else unless a listed type maps to zero.
    ''' </summary>
    Private Sub AT(ByVal strText As String, Optional ByVal strUser As String = "", Optional ByVal msgType As TypeInput = Nothing)
        'Description: Attempts to output the text to the textbox for the list of events and stream to irc?
        'Return: Nothing
        Dim intTextColour As Integer
        Dim strFullText As String
        Dim ircText As String

        Select Case msgType
            Case TypeInput.MsgHost
                If strUser = "" Then
                    strUser = "Host"
                End If

                strFullText = strUser & ": " & strText & vbNewLine
                intTextColour = 14
                ' In IRC formatting, Chr(2) toggles bold and Chr(3) followed by a number starts
                ' colour, while a bare Chr(3) ends it.
                ircText = "" & Chr(2) & Chr(3) & intTextColour & strUser & ": " & Chr(3) & strText & Chr(2)
            Case TypeInput.MsgChat
                If strUser = "" Then
                    strUser = "Host"
                End If

                strFullText = strUser & ": " & strText & vbNewLine
                ' When the team is neither "NOD" nor "GDI", intTextColour stays 0.
                If Players.GetPlayerTeam(strUser) = "NOD" Then
                    intTextColour = 4
                End If

                If Players.GetPlayerTeam(strUser) = "GDI" Then
                    intTextColour = 7
                End If
                ircText = "" & Chr(3) & intTextColour & strUser & Chr(3) & ": " & strText
            Case TypeInput.MsgTeamGdi
                strFullText = "[Team] " & strUser & ": " & strText & vbNewLine
                ircText = "" & Chr(3) & "7[Team] " & strUser & Chr(3) & ": " & strText
            Case TypeInput.MsgTeamNod
                strFullText = "[Team] " & strUser & ": " & strText & vbNewLine
                ircText = "" & Chr(3) & "4[Team] " & strUser & Chr(3) & ": " & strText
            Case TypeInput.MsgPage
                strFullText = "[Page] " & strUser & ": " & strText & vbNewLine
                ircText = Chr(2) & Chr(3) & "14" & "[Page] " & strUser & Chr(3) & ": " & Chr(2) & strText
            Case TypeInput.GameDropped, TypeInput.GameShutdown
                strFullText = "***************Server Alert******************" & vbNewLine & strText & vbNewLine
                ircText = "" & Chr(2) & Chr(3) & strText & Chr(3) & Chr(2)
            Case Else
                If Not strText Is Nothing Then
                    strFullText = strText & vbNewLine
                    ircText = "" & Chr(2) & strText & Chr(2)
                End If
        End Select

        ' The box is reset, not trimmed, when the new text would reach MaxLength. With MaxLength
        ' 1000, 990 characters shown and 15 to add, all earlier events are replaced by the reset
        ' notice.
        If rtfServerEvents.TextLength = rtfServerEvents.MaxLength Or rtfServerEvents.TextLength + Len(strFullText) >= rtfServerEvents.MaxLength Then
            rtfServerEvents.Text = "Server Events Text Reset" & vbNewLine
        End If

        rtfServerEvents.AppendText(strFullText)
        rtfServerEvents.ScrollToCaret()

        ' IRCText receives the raw text and type as well as the formatted ircText.
        Me.IRCText(strText, msgType, strUser, ircText)
    End Sub


End Class
