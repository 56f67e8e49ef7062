Imports System.IO
Imports System.Net.Sockets
Imports System.Runtime.InteropServices
Imports BRLocalLadder.LocalLadder

Partial Public Class frmStartup
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs for every chat line raised by IRC.IRC_Chat and acts only on lines that start with "!".
    ''' When chkPublicCommands is checked, users who are neither op nor half-op are dropped before
    ''' any command runs. The first word is matched against the command names, and the reply goes
    ''' one of four ways: a notice or PM to the sender, a message to CurRoom (also to CurPubRoom
    ''' when chkPublicRoom is checked), or text sent into the game through FDSTalk.
    ''' </summary>
    Private Sub IRC_IRC_Chat(ByVal user As String, ByVal message As String) Handles IRC.IRC_Chat

        '==================================================================================
        'IRC Related
        'If its a ! then were an IRC command
        '==================================================================================

        If message.Substring(0, 1) <> "!" Then Exit Sub

        '==================================================================================
        'If op only commands is on, is he an OP?
        '==================================================================================

        If Not (IRC.CheckIfOp(user) Or IRC.CheckIfHalfOp(user)) And chkPublicCommands.Checked Then Exit Sub

        'HES an OP! WHAT CAN I DO FOR YOOOOOOU


        Dim CmdArg() As String
        ' Split with a limit of 2 gives the command word in CmdArg(0) and the whole rest of the
        ' line, spaces included, in CmdArg(1). For example, "!kick Bob spamming chat" becomes
        ' "!kick" and "Bob spamming chat". A bare command gives one element, so UBound(CmdArg) = 0
        ' is the "no argument" test used throughout.
        CmdArg = Split(message, " ", 2)

        ' Only the command word is lower-cased, so "!KICK" matches "!kick" while the arguments
        ' keep their case for name lookups and messages.
        Select Case CmdArg(0).ToLower

            ' The five add commands share one body, and the nested Select turns the command word
            ' into a TempMods level. The outer Case admits only these five words, so one inner
            ' case always sets tmpLevel.
            Case "!atm", "!ahm", "!amod", "!asop", "!afounder"

                ' With no nick given, the command is ignored and no reply is sent.
                If UBound(CmdArg) = 0 Then Exit Sub

                Dim tmpLevel As TempMods.Level
                Select Case CmdArg(0).ToLower
                    Case "!atm" : tmpLevel = TempMods.Level.TOP
                    Case "!ahm" : tmpLevel = TempMods.Level.HOP
                    Case "!amod" : tmpLevel = TempMods.Level.OP
                    Case "!asop" : tmpLevel = TempMods.Level.SOP
                    Case "!afounder" : tmpLevel = TempMods.Level.FOUNDER
                End Select

                Dim tempMsg As String
                Dim x() As String
                ' Only the first word of the argument is used as the nick, and anything after it
                ' is discarded. For example, "!amod Bob now" adds "Bob".
                x = Split(CmdArg(1), " ", 2)
                ' A temp mod can only be added for a player who is currently in the game;
                ' otherwise the staff channels are told the player is missing.
                If CheckPlayerOnLine(x(0)) Then

                    ' The text returned by AddTempMod is used as the announcement, so the same
                    ' wording appears in the game, in CurRoom and, when enabled, in CurPubRoom.
                    tempMsg = Mods.AddTempMod(x(0), tmpLevel)
                    FDSTalk.FDSSendMessage(tempMsg)
                    IRC.Message(tempMsg, CurRoom)
                    If chkPublicRoom.Checked Then
                        IRC.Message(tempMsg, CurPubRoom)
                    End If

                Else

                    ' The failure message goes to the same channels as a success would, not
                    ' privately to the sender.
                    IRC.Message(x(0) & " is not in the game.", CurRoom)
                    If chkPublicRoom.Checked Then
                        IRC.Message(x(0) & " is not in the game.", CurPubRoom)
                    End If

                End If

            ' Removal takes the first word of the argument and, unlike adding, does no online
            ' check, so a mod who has already left the game can still be removed. The wording
            ' comes from DelTempMod.
            Case "!dtm"

                If UBound(CmdArg) = 0 Then Exit Sub

                Dim tmpMods() As String
                Dim tmpMsg As String

                tmpMods = Split(CmdArg(1), " ", 2)

                tmpMsg = Mods.DelTempMod(tmpMods(0))

                FDSTalk.FDSSendMessage(tmpMsg)
                IRC.Message(tmpMsg, CurRoom)
                If chkPublicRoom.Checked Then
                    IRC.Message(tmpMsg, CurPubRoom)
                End If

            ' The list commands take no argument and use the same command-to-level mapping as the
            ' add commands.
            Case "!stm", "!shm", "!smod", "!ssop", "!sfounder"

                Dim tmplevel As TempMods.Level
                Select Case CmdArg(0).ToLower
                    Case "!stm" : tmplevel = TempMods.Level.TOP
                    Case "!shm" : tmplevel = TempMods.Level.HOP
                    Case "!smod" : tmplevel = TempMods.Level.OP
                    Case "!ssop" : tmplevel = TempMods.Level.SOP
                    Case "!sfounder" : tmplevel = TempMods.Level.FOUNDER
                End Select

                ' ShowTempMods is called once for each channel, so with the public room enabled it
                ' builds the list twice.
                IRC.Message(Mods.ShowTempMods(tmplevel), CurRoom)
                If chkPublicRoom.Checked Then
                    IRC.Message(Mods.ShowTempMods(tmplevel), CurPubRoom)
                End If


            ' This clears every temporary mod at once with no argument or confirmation, and the
            ' notice goes only to IRC, not into the game.
            Case "!ctm"

                Mods.ClearAllMods()

                IRC.Message("All temporary game moderators have been cleared.", CurRoom)
                If chkPublicRoom.Checked Then
                    IRC.Message("All temporary game moderators have been cleared.", CurPubRoom)
                End If


            ' Everything here goes only to the requester as notices. Each line is wrapped in
            ' Chr(2), the IRC bold toggle, so it opens and closes bold. After the notices,
            ' FDSSendGameInfo asks the game side for its own game info output.
            Case "!gameinfo", "!gi"

                'Shows mode and status
                IRC.Notice(Chr(2) & ModeStats & "  " & Chr(2), user)
                IRC.Notice(Chr(2) & CurStatus & "  " & Chr(2), user)

                'Shows current map
                IRC.Notice(Chr(2) & "Map : " & CurMapName & "  " & Chr(2), user)
                'Shows time left
                IRC.Notice(Chr(2) & "Time : " & LastTime & "  " & Chr(2), user)

                'Shows FPS
                IRC.Notice(Chr(2) & CurFPS & "  " & Chr(2), user)

                ' The scores are read from the form labels, so they show whatever the UI last
                ' displayed.
                IRC.Notice(Chr(2) & "GDI " & lblGDIScore.Text & "  " & Chr(2), user)
                IRC.Notice(Chr(2) & "Nod " & lblNodScore.Text & "  " & Chr(2), user)

                FDSTalk.FDSSendGameInfo()

            ' The text is sent into the game prefixed with "(nick@IRC) " so players can see who
            ' wrote it from IRC. hmIssued is set to True only when a message was actually sent.
            Case "!hostmsg", "!hm", "!msg"
                If UBound(CmdArg) > 0 Then
                    FDSTalk.FDSSendMessage("(" & user & "@IRC) " & CmdArg(1))
                    hmIssued = True
                Else
                    IRC.Notice(Chr(2) & "You gotta say something...; !hostmsg <message>" & Chr(2), user)
                End If

            ' Parsing depends on the game type selected in cmbFDSGameType. In WOL mode the first
            ' word is the nick and the rest is a reason. In LAN and GameSpy modes the whole
            ' remainder is the name, because those names may contain spaces. Any other game type
            ' text falls through the Select with no action and no reply.
            Case "!kick", "!k"
                If UBound(CmdArg) > 0 Then
                    Dim x() As String
                    x = Split(CmdArg(1), " ", 2)

                    ' ToUpper lets "wol" or "Lan" in the combo box match here.
                    Select Case cmbFDSGameType.Text.ToUpper
                        Case "WOL"
                            If CheckPlayerOnLine(x(0)) Then
                                If UBound(x) > 0 Then

                                    FDSTalk.FDSKickPlayer(Players.GetPlayerID(x(0)))
                                    ' This inner test compares the combo text without ToUpper, so
                                    ' the kick reason is paged only when the text is exactly
                                    ' "WOL". Otherwise the player is kicked with no page.
                                    If cmbFDSGameType.Text = "WOL" Then
                                        FDSTalk.FDSPagePlayer(x(0), "You have been kicked <" & x(1) & ">")
                                    End If

                                Else

                                    ' A WOL kick with no reason sends nothing else, neither a page
                                    ' nor a game message.
                                    FDSTalk.FDSKickPlayer(Players.GetPlayerID(x(0)))

                                End If
                            Else
                                IRC.Notice(Chr(2) & "Player " & x(0) & " not found" & Chr(2), user)
                            End If

                        Case "LAN", "GAMESPY"
                            ' For example, "!kick Big Bob" looks up and kicks the player named
                            ' "Big Bob".
                            If CheckPlayerOnLine(CmdArg(1)) Then

                                FDSTalk.FDSKickPlayer(Players.GetPlayerID(CmdArg(1)))
                                FDSTalk.FDSSendMessage(CmdArg(1) & " has been kicked.")

                            Else
                                IRC.Notice(Chr(2) & "Player " & CmdArg(1) & " not found" & Chr(2), user)
                            End If

                    End Select

                Else
                    IRC.Notice(Chr(2) & "No player specified" & Chr(2), user)
                End If

            ' Unlike !kick and !qkick, this Select compares the combo text without ToUpper, so
            ' only exact-case "WOL", "LAN" or "GAMESPY" act. In WOL mode a reason is paged to the
            ' banned player, and a ban without a reason is announced to the whole game instead.
            Case "!ban"
                If UBound(CmdArg) > 0 Then
                    Dim x() As String
                    x = Split(CmdArg(1), " ", 2)

                    Select Case cmbFDSGameType.Text

                        Case "WOL"

                            If CheckPlayerOnLine(x(0)) Then
                                If UBound(x) > 0 Then

                                    FDSTalk.FDSBanPlayer(Players.GetPlayerID(x(0)))
                                    FDSTalk.FDSPagePlayer(x(0), "You have been banned <" & x(1) & ">")


                                Else

                                    FDSTalk.FDSBanPlayer(Players.GetPlayerID(x(0)))
                                    FDSTalk.FDSSendMessage(x(0) & " has been banned.")

                                End If
                            Else
                                IRC.Notice(Chr(2) & "Player " & x(0) & " not found" & Chr(2), user)
                            End If

                        Case "LAN", "GAMESPY"

                            If CheckPlayerOnLine(CmdArg(1)) Then

                                FDSTalk.FDSBanPlayer(Players.GetPlayerID(CmdArg(1)))
                                FDSTalk.FDSSendMessage(CmdArg(1) & " has been banned.")

                            Else
                                IRC.Notice(Chr(2) & "Player " & CmdArg(1) & " not found" & Chr(2), user)
                            End If

                    End Select

                Else
                    IRC.Notice(Chr(2) & "No player specified" & Chr(2), user)
                End If

            ' A qkick is a kick followed right away by a raw "allow" for the same name, so the
            ' player is removed but may rejoin. The kick must come before the allow. With a
            ' reason, it is both announced in the game and paged to the player.
            Case "!qkick", "!qk"
                If UBound(CmdArg) > 0 Then
                    Dim x() As String
                    x = Split(CmdArg(1), " ", 2)

                    Select Case cmbFDSGameType.Text.ToUpper

                        Case "WOL"

                            If CheckPlayerOnLine(x(0)) Then
                                If UBound(x) > 0 Then

                                    FDSTalk.FDSKickPlayer(Players.GetPlayerID(x(0)))
                                    FDSTalk.FDSSendRaw("allow " & x(0))
                                    FDSTalk.FDSSendMessage(x(0) & " was qkicked <" & x(1) & ">")
                                    FDSTalk.FDSPagePlayer(x(0), "You where qkicked <" & x(1) & ">")

                                Else

                                    FDSTalk.FDSKickPlayer(Players.GetPlayerID(x(0)))
                                    FDSTalk.FDSSendRaw("allow " & x(0))
                                    ' With no reason, the configurable QKickText template is used
                                    ' after "$playername" is replaced. For example, "$playername
                                    ' was removed" becomes "Bob was removed".
                                    FDSTalk.FDSSendMessage(Replace(QKickText, "$playername", x(0)))

                                End If
                            Else
                                IRC.Notice(Chr(2) & "Player " & x(0) & " not found" & Chr(2), user)
                            End If

                        Case "LAN", "GAMESPY"

                            If CheckPlayerOnLine(CmdArg(1)) Then

                                FDSTalk.FDSKickPlayer(Players.GetPlayerID(CmdArg(1)))
                                FDSTalk.FDSSendRaw("allow " & CmdArg(1))
                                ' LAN and GameSpy qkicks always use the template, because the
                                ' whole remainder is taken as the name and there is no room for a
                                ' reason.
                                FDSTalk.FDSSendMessage(Replace(QKickText, "$playername", CmdArg(1)))

                            Else
                                IRC.Notice(Chr(2) & "Player " & CmdArg(1) & " not found" & Chr(2), user)
                            End If

                    End Select

                Else
                    IRC.Notice(Chr(2) & "No Player specified" & Chr(2), user)
                End If

            ' The remainder is passed unchanged to the raw "allow" command with no online check,
            ' since the target is normally off the server. The confirmation does not name the
            ' player.
            Case "!allow"
                If UBound(CmdArg) > 0 Then
                    FDSTalk.FDSSendRaw("allow " & CmdArg(1))
                    IRC.Notice(Chr(2) & "Player has been allowed to rejoin the server", user)
                Else

                    IRC.Notice(Chr(2) & "No Player specified" & Chr(2), user)


                End If

            ' Paging is accepted only in WOL mode and needs both a nick and a message. The message
            ' is prefixed with "(nick@IRC) " like !hostmsg.
            Case "!page"

                If cmbFDSGameType.Text.ToUpper = "WOL" Then
                    If UBound(CmdArg) > 0 Then
                        Dim x() As String
                        x = Split(CmdArg(1), " ", 2)

                        If UBound(x) > 0 Then
                            FDSTalk.FDSPagePlayer(x(0), "(" & user & "@IRC) " & x(1))
                        Else
                            IRC.Notice(Chr(2) & "You forgot a message..." & Chr(2), user)
                        End If
                    Else
                        IRC.Notice(Chr(2) & "You forgot the playername..." & Chr(2), user)
                    End If
                Else
                    IRC.Notice(Chr(2) & "This function is not supported in LAN or GameSpy Mode" & Chr(2), user)
                End If

            ' The game ends only when the argument is the word "now", in any case. A missing or
            ' different argument is ignored without a reply.
            Case "!gameover", "!endgame"
                If UBound(CmdArg) > 0 Then
                    If CmdArg(1).ToUpper = "NOW" Then
                        FDSTalk.FDSSendGameOver()
                    End If
                End If

            ' The auto-rotate messages are listed numbered from 1, the same numbering !postmsg
            ' expects. Each entry is first passed through FillPublicVariables with empty second
            ' and third arguments.
            Case "!showmsgs", "!showmsg", "!sm"

                Dim i As Integer

                For i = 0 To UBound(AutoRotateText)
                    IRC.Notice(Chr(2) & i + 1 & ". " & Chr(2) & FillPublicVariables(AutoRotateText(i), "", ""), user)
                Next

            ' Players are scanned with a case-insensitive exact match on the name. The loop runs
            ' from 0 to PlayerCount inclusive, so PlayerCount is treated as the last index, not a
            ' count.
            Case "!player"
                If UBound(CmdArg) > 0 Then
                    If Not (Players Is Nothing) Then
                        Dim x As Integer
                        Dim found As Boolean
                        For x = 0 To Players.PlayerCount
                            If Players(x).Name.ToLower = CmdArg(1).ToLower Then

                                IRC.Notice(Chr(2) & Players(x).ID & ". " & Chr(2) & Players(x).Name & Space(5) & "Side: " & Players(x).CurTeam & Space(5) & "Score: " & Players(x).CurScore & Space(5) & "Ping: " & Players(x).Ping, user)
                                found = True
                                ' Setting the loop variable to the upper bound makes Next step
                                ' past it, which ends the scan after the first match.
                                x = Players.PlayerCount

                            End If
                        Next
                        ' found stays False unless a name matched, so a single not-found notice is
                        ' sent after the full scan.
                        If Not found Then IRC.Notice(Chr(2) & "Player " & CmdArg(1) & " not found" & Chr(2), user)
                    Else
                        IRC.Notice(Chr(2) & "Player " & CmdArg(1) & " not found" & Chr(2), user)
                    End If
                Else
                    IRC.Notice(Chr(2) & "You must specify a player name for the !player <pname> command, use !playerinfo to retrieve the full list." & Chr(2), user)
                End If
            ' Every entry from 0 to PlayerCount gets its own notice, using the same line format as
            ' !player.
            Case "!playerinfo", "!pi"
                If Players.NoPlayers <> True Then
                    Dim x As Integer
                    For x = 0 To Players.PlayerCount
                        IRC.Notice(Chr(2) & Players(x).ID & ". " & Chr(2) & Players(x).Name & Space(5) & "Side: " & Players(x).CurTeam & Space(5) & "Score: " & Players(x).CurScore & Space(5) & "Ping: " & Players(x).Ping, user)
                    Next
                Else
                    IRC.Notice(Chr(2) & "No Players" & Chr(2), user)
                End If

            ' The number is 1-based, and anything from 1 to UBound(AutoRotateText) + 1 is
            ' accepted. For example, with three messages (UBound 2), "3" sends AutoRotateText(2),
            ' while "0" or "4" gets the "Cannot find message" notice. A non-numeric argument, or
            ' none, is ignored with no reply.
            Case "!postmsg"

                If UBound(CmdArg) > 0 Then

                    If IsNumeric(CmdArg(1)) Then

                        If CInt(CmdArg(1)) > UBound(AutoRotateText) + 1 Or CInt(CmdArg(1)) <= 0 Then

                            IRC.Notice(Chr(2) & "Cannot find message " & CInt(CmdArg(1)) & Chr(2), user)

                        Else

                            FDSTalk.FDSSendMessage(FillPublicVariables(AutoRotateText(CDbl(CmdArg(1)) - 1), "", ""))

                        End If
                    End If

                End If

            ' Builds a single notice that lists the text of each lvRemoteAdmin item, each followed
            ' by "; ".
            Case "!showmods", "!adminlist"
                'Will send a list of allowed remote admins
                Dim Output As String
                Dim i As Integer

                Output = Chr(2) & "Allowed Remote Admins are "

                'Loops thru all entries in Admin log list
                For i = 0 To lvRemoteAdmin.Items.Count - 1
                    Output = Output & lvRemoteAdmin.Items.Item(i).Text & "; "

                Next

                ' Output always starts with the header, so this test always passes. An empty admin
                ' list still sends a notice that holds only the header.
                If Output <> "" Then
                    IRC.Notice(Output & Chr(2), user)
                End If

            ' Status is sent by PM rather than notice. GlobalMemoryStatus fills MS before any of
            ' the memory lines are formatted.
            Case "!status", "!sts", "!stats"
                Dim m_siOSVersion As OperatingSystem
                Dim MS As MemoryStatus

                m_siOSVersion = Environment.OSVersion

                GlobalMemoryStatus(MS)

                IRC.SendPM(Chr(2) & "BlazeRegulator .Net Edition - Version " & Application.ProductVersion & Chr(2), user)
                IRC.SendPM(Chr(2) & "FDS Status: " & ModeStats & Chr(2), user)
                IRC.SendPM(Chr(2) & "Game Status: " & CurStatus & Chr(2), user)
                IRC.SendPM(Chr(2) & "BR .Net Has Been Running Since: " & UpSinceTime & Chr(2), user)

                IRC.SendPM(Chr(2) & "Operating System: " & m_siOSVersion.Platform.ToString & " (" & m_siOSVersion.Version.Major & "." & m_siOSVersion.Version.Minor & "." & m_siOSVersion.Version.Build & "." & m_siOSVersion.Version.Revision & ")" & Chr(2), user)
                IRC.SendPM(Chr(2) & "Microsoft .NET: " & Environment.Version.Major & "." & Environment.Version.Minor & "." & Environment.Version.Build & "." & Environment.Version.Revision & Chr(2), user)

                ' Byte counts are divided by 1024 and formatted with thousands separators, and the
                ' percentage is free over total times 100, rounded by CLng. For example, 536870912
                ' free of 2147483648 bytes prints "524,288/2,097,152 KB (25%)".
                IRC.SendPM(Chr(2) & "Physical Memory Free - " & Format((MS.dwAvailPhys / 1024), "#,###") & "/" & Format((MS.dwTotalPhys / 1024), "#,###") & " KB (" & CLng(MS.dwAvailPhys / MS.dwTotalPhys * 100) & "%)" & Chr(2), user)
                IRC.SendPM(Chr(2) & "Virtual Memory Free  - " & Format((MS.dwAvailVirtual / 1024), "#,###") & "/" & Format((MS.dwTotalVirtual / 1024), "#,###") & " KB (" & CLng(MS.dwAvailVirtual / MS.dwTotalVirtual * 100) & "%)" & Chr(2), user)
                IRC.SendPM(Chr(2) & "Page File Free       - " & Format((MS.dwAvailPageFile / 1024), "#,###") & "/" & Format((MS.dwTotalPageFile / 1024), "#,###") & " KB (" & CLng(MS.dwAvailPageFile / MS.dwTotalPageFile * 100) & "%)" & Chr(2), user)
                ' dwMemoryLoad is already a percentage, so it is printed without any calculation.
                IRC.SendPM(Chr(2) & "Total Memory Usage " & MS.dwMemoryLoad & "%", user)

            Case "!nextmap", "!shownextmap", "!nmap"


                IRC.Notice(Chr(2) & "Next map is " & GetNextMap() & Chr(2), user)

            Case "!curmap", "!mapname", "!map"

                IRC.Notice(Chr(2) & "Current map is " & CurMapName & Chr(2), user)

            ' The rotation is numbered from 1 in lstGameMaps order. The entry equal to CurMapName
            ' is wrapped in Chr(3) colour codes with a "1,4" foreground,background pair and ">>
            ' <<" markers, and the closing Chr(3) resets the colour.
            Case "!maplist", "!maps"

                Dim Count As Integer

                IRC.Notice(Chr(2) & "Current map rotation is:", user)

                For Count = 0 To lstGameMaps.Items.Count - 1
                    'If its the current map highlight it
                    If lstGameMaps.Items.Item(Count) = CurMapName Then
                        IRC.Notice(Chr(2) & Chr(3) & "1,4 >> " & Count + 1 & ". " & lstGameMaps.Items.Item(Count) & " << " & Chr(3) & Chr(2), user)
                    Else
                        IRC.Notice(Chr(2) & Count + 1 & ". " & Chr(2) & lstGameMaps.Items.Item(Count), user)
                    End If
                Next

            ' RC4.Nick is set to "Locator" before every lookup. The whole remainder is passed as
            ' the name to search for.
            Case "!locateusa", "!locate"
                If UBound(CmdArg) > 0 Then
                    RC4.Nick = "Locator" 'little hack...
                    RC4.LocatePlayerUSA(CmdArg(1))
                Else
                    IRC.Notice("You forgot to tell me who to search for " & Chr(2) & user & Chr(2) & ". !locate <user>", user)
                End If


            Case "!locateeuro"
                If UBound(CmdArg) > 0 Then
                    RC4.Nick = "Locator" 'little hack...
                    RC4.LocatePlayerEURO(CmdArg(1))
                Else
                    IRC.Notice("You forgot to tell me who to search for " & Chr(2) & user & Chr(2) & ". !locate <user>", user)
                End If

            ' These follow the same pattern as !locateusa, calling only a different regional
            ' lookup on RC4.
            Case "!locatepac"
                If UBound(CmdArg) > 0 Then
                    RC4.Nick = "Locator" 'little hack...
                    RC4.LocatePlayerPAC(CmdArg(1))
                Else
                    IRC.Notice("You forgot to tell me who to search for " & Chr(2) & user & Chr(2) & ". !locate <user>", user)
                End If

            ' The trimmed remainder is passed to RC2.WOLStats. With no argument nothing happens
            ' and no reply is sent.
            Case "!wolstats"

                If UBound(CmdArg) > 0 Then
                    RC2.WOLStats(CmdArg(1).Trim)
                End If

            ' !rules sends ServerRules privately to the requester, while !showrules below
            ' broadcasts the same text into the game.
            Case "!rules"
                IRC.Notice(ServerRules, user)

            Case "!showrules"
                FDSTalk.FDSSendMessage(ServerRules)

            Case "!showcommands"
                IRC.Notice(GetCommandList, user)

            ' Ladder lookups are refused with a notice when ckLadEnable is unchecked. A numeric
            ' argument goes to the Integer overload of GetLadder and anything else to the String
            ' overload.
            Case "!ladder"

                If Not ckLadEnable.Checked Then
                    IRC.Notice(Chr(2) & "This server does not support ladders" & Chr(2), user)
                    Exit Sub
                End If

                If UBound(CmdArg) > 0 Then

                    Dim tmpInfo As PlayerLadderInfo

                    If IsNumeric(CmdArg(1)) Then
                        tmpInfo = Lad.GetLadder(CInt(CmdArg(1).Trim))
                    Else
                        tmpInfo = Lad.GetLadder(CmdArg(1).Trim)
                    End If

                    ' An empty PlayerName in the returned PlayerLadderInfo is how a failed lookup
                    ' is detected.
                    If tmpInfo.PlayerName <> "" Then

                        IRC.Notice(Chr(2) & "#" & tmpInfo.Rank & " - " & tmpInfo.PlayerName & Chr(2), user)

                        IRC.Notice(Chr(2) & "Kills: " & tmpInfo.Kill & Chr(2), user)
                        IRC.Notice(Chr(2) & "Deaths: " & tmpInfo.Deaths & Chr(2), user)
                        IRC.Notice(Chr(2) & "K/D Ratio: " & tmpInfo.Ratio & Chr(2), user)
                        IRC.Notice(Chr(2) & "Score: " & tmpInfo.Score & Chr(2), user)
                        IRC.Notice(Chr(2) & "Ladder: " & tmpInfo.Ladder & Chr(2), user)
                        ' "+" binds tighter than "&", so GDI and Nod are added as numbers before
                        ' being joined to the text. For example, 12 and 8 print "20", not "128".
                        IRC.Notice(Chr(2) & "Total Games Played On Server: " & tmpInfo.GDI + tmpInfo.Nod & Chr(2), user)


                    Else
                        IRC.Notice(Chr(2) & "Player not found" & Chr(2), user)
                    End If

                Else
                    IRC.Notice(Chr(2) & "You forgot to specify a user" & Chr(2), user)
                End If

            ' Identifies with the password from txtIRCPass and the system chosen in cboIdentSys,
            ' then posts a fixed line to CurRoom.
            Case "!ident"
                'Identify to the server
                IRC.NSIdentify(txtIRCPass.Text, Trim(cboIdentSys.Text))
                IRC.Message("IR BR.Net", CurRoom)

            ' Any remainder replaces the join message, while a bare "!setjoin" empties it.
            ' SaveBRConfig runs in both cases, so the change survives a restart.
            Case "!setjoin"
                'Sets a new join message into effect
                'Or ERASES IT
                If UBound(CmdArg) > 0 Then
                    JoinMessage = CmdArg(1)
                    IRC.Message("Join Message has been changed to: " & JoinMessage, CurRoom)
                Else
                    JoinMessage = ""
                    IRC.Message("Join Message has been deleted.", CurRoom)
                End If
                SaveBRConfig()

            Case "!viewjoin"

                'Shows the current Join Message
                IRC.Notice("Current Join Message: " & JoinMessage, user)

            Case "!time"

                'Shows Server Time
                IRC.Notice(Chr(2) & "Current Server Time is " & GetServerTimeString(), user)

            ' Team counts come from the lstGDI and lstNod lists, and each side's capacity is
            ' txtGameMaxPlayers / 2 as a Double. For example, 32 shows "/16", and an odd 15 shows
            ' "/7.5".
            Case "!players"

                IRC.Notice(Chr(2) & "Currently there are " & lstGDI.Items.Count & "/" & CDbl(txtGameMaxPlayers.Text) / 2 & " GDI, and " & lstNod.Items.Count & "/" & CDbl(txtGameMaxPlayers.Text) / 2 & " Nod Players" & Chr(2), user)

            Case "!settings"

                IRC.Notice(Chr(2) & GetSettings() & Chr(2), user)

            ' A zero count from GetWarning means the player has no entry yet, so AddPlayer creates
            ' one. Otherwise AddWarning increments the existing count. Chr(53) is the character
            ' "5", the same limit checked below.
            Case "!warn"

                If UBound(CmdArg) > 0 Then
                    If CheckPlayerOnLine(CmdArg(1)) Then

                        If Warning.GetWarning(CmdArg(1)) <> 0 Then
                            Warning.AddWarning(CmdArg(1))
                        Else
                            Warning.AddPlayer(CmdArg(1))
                        End If

                        FDSTalk.FDSSendMessage("Player " & CmdArg(1) & " has recieved warning " & Warning.GetWarning(CmdArg(1)) & "/" & Chr(53) & " from the server administration.")

                        ' Reaching 5 kicks the player and then clears their count, so a returning
                        ' player starts again at zero. For example, a player with 4 warnings is
                        ' raised to 5, shown "5/5", kicked and reset.
                        If Warning.GetWarning(CmdArg(1)) >= 5 Then
                            FDSTalk.FDSKickPlayer(Players.GetPlayerID(CmdArg(1)))
                            FDSTalk.FDSSendMessage(CmdArg(1) & " has exceeded the maximum number of warnings(5) and has been kicked")
                            Warning.ClearWarning(CmdArg(1))
                        End If
                        ' Warnings are saved after every !warn, whether or not it led to a kick.
                        Warning.SaveWarnings()

                    Else
                        IRC.Notice(Chr(2) & "Player " & CmdArg(1) & " not found" & Chr(2), user)
                    End If

                Else
                    IRC.Notice(Chr(2) & "You must specify a nick", user)
                End If

            ' Forgiving requires the player to be online. It clears the player's count, announces
            ' it in the game and saves.
            Case "!forgive"

                If UBound(CmdArg) > 0 Then
                    If CheckPlayerOnLine(CmdArg(1)) Then
                        Warning.ClearWarning(CmdArg(1))
                        FDSTalk.FDSSendMessage("Player " & CmdArg(1) & " has been forgiven")
                        Warning.SaveWarnings()
                    Else
                        IRC.Notice(Chr(2) & "Player " & CmdArg(1) & " not found" & Chr(2), user)
                    End If

                Else
                    IRC.Notice(Chr(2) & "You must specify a nick", user)
                End If

            ' Viewing warnings does no online check, so any name can be queried. A name with no
            ' entry shows whatever GetWarning returns for it.
            Case "!vwarn"

                If UBound(CmdArg) > 0 Then
                    IRC.Notice(Chr(2) & "Player " & CmdArg(1) & " currently has " & Warning.GetWarning(CmdArg(1)) & "/" & Chr(53) & " warnings" & Chr(2), user)
                Else
                    IRC.Notice(Chr(2) & "You must specify a nick", user)
                End If

            ' Clears and saves every warning. The action is reported only through AT, and the IRC
            ' user gets no reply.
            Case "!clearallwarnings"

                Warning.ClearAll()

                Warning.SaveWarnings()

                AT("All warnings reset by " & user, "", TypeInput.Normal)

            ' Help is sent as notices. Chr(3) followed by a number sets an IRC colour for a
            ' heading. The moderation lines vary by game type, and a type other than WOL, LAN or
            ' GameSpy shows no moderation commands.
            Case "!help"
                IRC.Notice(Chr(2) & Chr(3) & "14Basic Commands:" & Chr(3) & Chr(2), user)
                IRC.Notice("!hostmsg <msg>, !status, !settings, !gameinfo, !gameover NOW,", user)
                IRC.Notice("!time, !ident, !playerinfo, !players, !player <pname>,", user)
                IRC.Notice("!rules, !showrules, !viewjoin, !setjoin <msg>,", user)
                IRC.Notice("!showmsgs, !postmsg <#>, !nextmap, !curmap, !maplist, !ladder <pname>", user)
                IRC.Notice(Chr(2) & Chr(3) & "14Moderation Commands:" & Chr(3) & Chr(2), user)
                Select Case cmbFDSGameType.Text.ToUpper
                    Case "WOL"
                        IRC.Notice("!kick <pname> <reason>, !ban <pname> <reason>, !allow <pname>, !qkick <pname> <reason>", user)

                        IRC.Notice(Chr(2) & Chr(3) & "14WOL Commands:" & Chr(3) & Chr(2), user)
                        IRC.Notice("!page <pname> <msg>, !locateusa <pname>, !locateEuro <pname>, !locatePac <pname>, !wolstats <pname>", user)
                    Case "LAN", "GAMESPY"
                        IRC.Notice(Chr(2) & Chr(3) & "14Due to the ability to have spaces in your names, reasons are disabled at this time in LAN and GameSpy Mode" & Chr(3) & Chr(2), user)
                        IRC.Notice("!kick <pname>, !ban <pname>, !allow <pname>, !qkick <pname>", user)
                End Select

                IRC.Notice(Chr(2) & Chr(3) & "14Temporary Admin Commands:" & Chr(3) & Chr(2), user)
                IRC.Notice("!op <pname>, !hop <pname>, !voice <pname>, !shun <pname>, !vtemps, !ctemps", user)

                IRC.Notice(Chr(2) & Chr(3) & "14Warning Commands:" & Chr(3) & Chr(2), user)
                IRC.Notice("!warn <pname>, !forgive <pname>, !vwarn <pname>, !clearallwarnings", user)

                IRC.Notice(Chr(2) & Chr(3) & "14Server Admin Commands:" & Chr(2), user)
                IRC.Notice("!restartbr <remoteadminpass>, !restartfds <remoteadminpass> " & Chr(3) & "4*note, this is the remoteadmin pass that is found in your server.ini or gamespy.ini" & Chr(3), user)

                IRC.Notice(Chr(2) & Chr(3) & "7All Commands Must Be Sent In Normal Chat EXCEPT The Server Admin Commands, Those Must Be Private Message To The BR .Net Bot" & Chr(3) & Chr(2), user)

            ' Sends the same text as !help but by PM, so any change to the help wording has to be
            ' made in both branches.
            Case "!pmhelp"
                IRC.SendPM(Chr(2) & Chr(3) & "14Basic Commands:" & Chr(3) & Chr(2), user)
                IRC.SendPM("!hostmsg <msg>, !status, !settings, !gameinfo, !gameover NOW,", user)
                IRC.SendPM("!time, !ident, !playerinfo, !players, !player <pname>,", user)
                IRC.SendPM("!rules, !showrules, !viewjoin, !setjoin <msg>,", user)
                IRC.SendPM("!showmsgs, !postmsg <#>, !nextmap, !curmap, !maplist, !ladder <pname>", user)
                IRC.SendPM(Chr(2) & Chr(3) & "14Moderation Commands:" & Chr(3) & Chr(2), user)
                Select Case cmbFDSGameType.Text.ToUpper
                    Case "WOL"
                        IRC.SendPM("!kick <pname> <reason>, !ban <pname> <reason>, !allow <pname>, !qkick <pname> <reason>", user)

                        IRC.SendPM(Chr(2) & Chr(3) & "14WOL Commands:" & Chr(3) & Chr(2), user)
                        IRC.SendPM("!page <pname> <msg>, !locateusa <pname>, !locateEuro <pname>, !locatePac <pname>, !wolstats <pname>", user)
                    Case "LAN", "GAMESPY"
                        IRC.SendPM(Chr(2) & Chr(3) & "14Due to the ability to have spaces in your names, reasons are disabled at this time in LAN and GameSpy Mode" & Chr(3) & Chr(2), user)
                        IRC.SendPM("!kick <pname>, !ban <pname>, !allow <pname>, !qkick <pname>", user)
                End Select

                IRC.SendPM(Chr(2) & Chr(3) & "14Temporary Admin Commands:" & Chr(3) & Chr(2), user)
                IRC.SendPM("!op <pname>, !hop <pname>, !voice <pname>, !shun <pname>, !vtemps, !ctemps", user)

                IRC.SendPM(Chr(2) & Chr(3) & "14Warning Commands:" & Chr(3) & Chr(2), user)
                IRC.SendPM("!warn <pname>, !forgive <pname>, !vwarn <pname>, !clearallwarnings", user)

                IRC.SendPM(Chr(2) & Chr(3) & "14Server Admin Commands:" & Chr(2), user)
                IRC.SendPM("!restartbr <remoteadminpass>, !restartfds <remoteadminpass> " & Chr(3) & "4*note, this is the remoteadmin pass that is found in your server.ini or gamespy.ini" & Chr(3), user)

                IRC.SendPM(Chr(2) & Chr(3) & "7All Commands Must Be Sent In Normal Chat EXCEPT The Server Admin Commands, Those Must Be Private Message To The BR .Net Bot" & Chr(3) & Chr(2), user)


            ' Posts to CurRoom, not to the sender, with the sender's nick in bold.
            Case "!ween0r"
                'This Command must be kept secret, as far as I know its really not a command :P
                IRC.Message(Chr(2) & user & " is a ween0r...", CurRoom)

        End Select

    End Sub


End Class
