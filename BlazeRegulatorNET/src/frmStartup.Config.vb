' Edits and persists the server-regulator settings held in frmStartup's controls, and classifies
' single lines of server console output. Game settings go to a caller-chosen INI file. Regulator
' settings are read from and written back to one INI path, which LoadBRConfig stores in curBRINI,
' so it must run before SaveBRConfig. The map list in lstGameMaps is both written out as numbered
' keys and walked by GetNextMap to choose the next map after CurMapName. GetCommandType tests a
' line against a sequence of patterns and keeps the last match, so the order of its checks sets
' their priority.
Imports System.IO
Imports System.Net.Sockets
Imports System.Security.Cryptography.MD5
Imports System.Security.Cryptography
Imports BRLocalLadder

Partial Public Class frmStartup
    Inherits System.Windows.Forms.Form

#Region "INI Save/Load"
    ''' <summary>
    ''' Rewrites the Settings section of fName from the game controls and returns True. It returns
    ''' Nothing without touching the file when the FDS directory box is empty. DeleteSection runs
    ''' first so that map keys left over from a longer earlier list are removed.
    ''' </summary>
    Private Function SaveGameConfigFile(ByVal fName As String)
        Dim ini As New IniFile
        Dim s As String
        s = txtBRFDSDir.Text
        If s = "" Then Exit Function
        ini.FileName = fName

        ini.DeleteSection("Settings")

        ini.WriteString("Settings", "ConfigName", txtGameConfigname.Text)
        ini.WriteString("Settings", "bGameTitle", txtGameTitle.Text)
        ini.WriteString("Settings", "bMotd", txtGameMOTD.Text)
        ' Only the first character of the radar mode combo text is stored.
        ini.WriteString("Settings", "RadarMode", Mid(cmbGameRadarMode.Text, 1, 1))
        ini.WriteString("Settings", "bPassword", txtGamePassword.Text)
        ini.WriteString("Settings", "MaxPlayers", txtGameMaxPlayers.Text)
        ini.WriteString("Settings", "StartingCredits", txtGameStartingCredits.Text)
        ini.WriteString("Settings", "TimeLimitMinutes", txtGameTimeLimit.Text)
        ' ModName is always written as an empty value.
        ini.WriteString("Settings", "ModName", "")

        ' Each checkbox below is stored as the literal "yes" or "no", not as a VB Boolean string.
        If ckGameMapsLoop.Checked = True Then
            ini.WriteString("Settings", "DoMapsLoop", "yes")
        Else
            ini.WriteString("Settings", "DoMapsLoop", "no")
        End If

        If ckGameAutoRestart.Checked = True Then
            ini.WriteString("Settings", "IsAutoRestart", "yes")
        Else
            ini.WriteString("Settings", "IsAutoRestart", "no")
        End If

        If ckGamePassword.Checked = True Then
            ini.WriteString("Settings", "IsPassworded", "yes")
        Else
            ini.WriteString("Settings", "IsPassworded", "no")
        End If

        If ckGameQM.Checked = True Then
            ini.WriteString("Settings", "IsQuickMatch", "yes")
        Else
            ini.WriteString("Settings", "IsQuickMatch", "no")
        End If

        If ckGameLaddered.Checked = True Then
            ini.WriteString("Settings", "IsLaddered", "yes")
        Else
            ini.WriteString("Settings", "IsLaddered", "no")
        End If

        If ckGameRemixTeams.Checked = True Then
            ini.WriteString("Settings", "RemixTeams", "yes")
        Else
            ini.WriteString("Settings", "RemixTeams", "no")
        End If

        If ckGameRepairBuildings.Checked = True Then
            ini.WriteString("Settings", "CanRepairBuildings", "yes")
        Else
            ini.WriteString("Settings", "CanRepairBuildings", "no")
        End If

        If ckGameDriverisGunner.Checked = True Then
            ini.WriteString("Settings", "DriverIsAlwaysGunner", "yes")
        Else
            ini.WriteString("Settings", "DriverIsAlwaysGunner", "no")
        End If

        If ckGameSpawnWeapons.Checked = True Then
            ini.WriteString("Settings", "SpawnWeapons", "yes")
        Else
            ini.WriteString("Settings", "SpawnWeapons", "no")
        End If

        If ckGameAllowFF.Checked = True Then
            ini.WriteString("Settings", "IsFriendlyFirePermitted", "yes")
        Else
            ini.WriteString("Settings", "IsFriendlyFirePermitted", "no")
        End If

        If ckGameAllowTC.Checked = True Then
            ini.WriteString("Settings", "IsTeamChangingAllowed", "yes")
        Else
            ini.WriteString("Settings", "IsTeamChangingAllowed", "no")
        End If

        If ckGameClanGame.Checked = True Then
            ini.WriteString("Settings", "IsClanGame", "yes")
        Else
            ini.WriteString("Settings", "IsClanGame", "no")
        End If

        If ckGameBuildingEnds.Checked = True Then
            ini.WriteString("Settings", "BaseDestructionEndsGame", "yes")
        Else
            ini.WriteString("Settings", "BaseDestructionEndsGame", "no")
        End If

        If ckGameBeaconEnds.Checked = True Then
            ini.WriteString("Settings", "BeaconPlacementEndsGame", "yes")
        Else
            ini.WriteString("Settings", "BeaconPlacementEndsGame", "no")
        End If


        ' The list is expected to hold at least one map, because Item(0) is read before the loop.
        Dim i As Integer = 0
        Dim MapNum As String = "00"
        ' MapName holds the first map on its own, and MapName00 repeats the same map inside the
        ' numbered series.
        ini.WriteString("Settings", "MapName", lstGameMaps.Items.Item(0))
        For i = 0 To lstGameMaps.Items.Count - 1

            ' Indices below 10 are zero-padded to two digits, so 3 becomes "03" and 12 stays "12".
            ' Indices of 100 or more produce three digits.
            MapNum = ""
            If i < 10 Then
                MapNum = "0" & i
            Else
                MapNum = i
            End If
            ini.WriteString("Settings", "MapName" & MapNum, lstGameMaps.Items.Item(i))
        Next

        Return True
    End Function

    ''' <summary>
    ''' Returns the map that follows CurMapName in lstGameMaps and wraps to the first entry. With
    ''' the list A, B, C and CurMapName = C, no match sets NextMap, so A is returned. A name that is
    ''' absent from the list also yields A.
    ''' </summary>
    Private Function GetNextMap() As String
        Dim i As Integer = 0
        Dim NextMap As String = ""
        ' The loop does not stop at the first match. If a map name appears twice, the entry after
        ' the last non-final occurrence is used.
        For i = 0 To lstGameMaps.Items.Count - 1
            If lstGameMaps.Items.Item(i) = CurMapName And i <> lstGameMaps.Items.Count - 1 Then
                NextMap = lstGameMaps.Items.Item(i + 1)
            End If
        Next
        If NextMap = "" Then
            Return lstGameMaps.Items.Item(0)
        Else
            Return NextMap
        End If
    End Function

    ''' <summary>
    ''' Fills the regulator controls and the related module fields from an INI file. Every exception
    ''' is swallowed, so a failure partway leaves the controls read so far updated and the remaining
    ''' ones unchanged.
    ''' </summary>
    Private Sub LoadBRConfig(Optional ByVal fName As String = "")

        Try

            Dim ini As New IniFile

            If fName <> "" Then
                ' Double quotes are removed so that a quoted path, such as one passed on a command
                ' line, can be found by Dir.
                fName = Replace(fName, Chr(34), "")
            End If

            ' If no name is given, or Dir finds no such file, the default BRConfig.ini beside the
            ' executable is used instead.
            If fName = "" Or Dir(fName) = "" Then
                ini.FileName = Application.StartupPath & "\BRConfig.ini"
            Else
                ini.FileName = fName
            End If

            ' The chosen path is remembered so that SaveBRConfig writes back to the same file.
            curBRINI = ini.FileName

            'BR Settings
            txtBRFDSDir.Text = ini.ReadString("Settings", "FDSDir", GetFDSDirectory)
            txtBRFDSIP.Text = ini.ReadString("Settings", "FDSIP", "127.0.0.1")
            txtBRRenLogPath.Text = ini.ReadString("Settings", "RenLogPath", GetFDSDirectory)
            txtBRTalkPort.Text = ini.ReadString("Settings", "FDSTalkPort", "5000")
            ' The stored text, such as "true" or "False", is converted implicitly to Boolean. Text
            ' that is not a Boolean throws and ends the load through the Catch.
            ckBRPlayerUpdate.Checked = ini.ReadString("Settings", "PlayerUpdate", "true")
            cmbBRGameType.Text = ini.ReadString("Settings", "GameType", "CNC")
            ' Older files may hold "C&C". It is normalised to "CNC" so the combo value matches
            ' what SaveBRConfig writes.
            If cmbBRGameType.Text = "C&C" Then
                cmbBRGameType.Text = "CNC"
            End If
            ckBREnableAutoRotate.Checked = ini.ReadString("Settings", "EnableAutoRotate", "false")
            txtBRAutoRotateInterval.Text = ini.ReadString("Settings", "AutoRotateInterval", "2")
            txtBRPlayerUpdateRate.Text = ini.ReadString("Settings", "PlayerUpdateInterval", "30")
            txtIRCServerName.Text = ini.ReadString("Settings", "IRCStreamServer", "irc.radiantx.net")
            txtIRCServerPort.Text = ini.ReadString("Settings", "IRCStreamPort", "6667")
            txtIRCServerRoom.Text = ini.ReadString("Settings", "IRCStreamRoom", "")
            ckIRCEnableStream.Checked = ini.ReadString("Settings", "EnableIRCStream", "false")
            chkRoomKey.Checked = ini.ReadString("Settings", "IRCUseRoomKey", "False")
            txtRoomKey.Text = ini.ReadString("Settings", "IRCRoomKey", "")
            ' The nick and password go both into module fields and into the text boxes.
            ' SaveBRConfig updates both places again.
            IRCNick = ini.ReadString("Settings", "IRCStreamNick", "")
            IRCPass = ini.ReadString("Settings", "IRCStreamNickPass", "")
            txtIRCNick.Text = ini.ReadString("Settings", "IRCStreamNick", "")
            chkIdent.Checked = ini.ReadString("Settings", "IRCUseIdent", "False")
            cboIdentSys.Text = ini.ReadString("Settings", "IRCIdentSys", "")
            txtIRCPass.Text = ini.ReadString("Settings", "IRCStreamNickPass", "")
            chkPublicRoom.Checked = ini.ReadString("Settings", "IRCUsePublicRoom", "False")
            txtIRCServerRoomPublic.Text = ini.ReadString("Settings", "IRCStreamRoomPublic")
            chkPublicChat.Checked = ini.ReadString("Settings", "IRCPublicChatOnly", "False")
            chkPublicCommands.Checked = ini.ReadString("Settings", "IRCPublicRoomCommands", "False")
            ' The web links, the web admin credentials and QKickText are read here, but
            ' SaveBRConfig does not write them, so whatever values the file holds stay in place.
            WebURL = ini.ReadString("Settings", "UserUrl", "http://www.serveradmin.example")
            WebForums = ini.ReadString("Settings", "UserForums", "http://forums.serveradmin.example")
            WebServer.ValidUsername = ini.ReadString("WebAdmin", "User", "Administrator")
            WebServer.ValidPassword = ini.ReadString("WebAdmin", "Password", "123456")

            'BR Logging
            txtLogPath.Text = ini.ReadString("Logging", "Path", Application.StartupPath & "\Logs\")
            ckLogChat.Checked = ini.ReadString("Logging", "Chat", "true")
            ckLogKickBan.Checked = ini.ReadString("Logging", "KickBan", "true")
            ckLogPlayerIP.Checked = ini.ReadString("Logging", "PlayerIp", "true")
            ckLogServerPage.Checked = ini.ReadString("Logging", "Pages", "true")
            ckLogTeamChat.Checked = ini.ReadString("Logging", "TeamChat", "true")
            ckLogVehiclePurchase.Checked = ini.ReadString("Logging", "Vehicles", "true")
            ckLogSoundNotification.Checked = ini.ReadString("Logging", "SoundNotification", "false")
            'BR Admin

            ckAdminCustomVehicleKick.Checked = ini.ReadString("Admin", "EnableCustomVehicleKick", "false")
            ckAdminCustomVehicleWarning.Checked = ini.ReadString("Admin", "EnableCustomVehicleWarning", "false")
            ckAdminKickVehiclePurchase.Checked = ini.ReadString("Admin", "EnableKickOnVehicle", "false")
            ckAdminWarnVehcilePurchase.Checked = ini.ReadString("Admin", "EnableWarningOnVehicle", "false")
            ckAdminCustomKeywordKick.Checked = ini.ReadString("Admin", "EnableCustomKeywordKick", "false")
            ckAdminCustomKeywordWarn.Checked = ini.ReadString("Admin", "EnableCustomKeywordWarning", "false")
            ckAdminKickKeyword.Checked = ini.ReadString("Admin", "EnableKickOnKeyword", "false")
            ckAdminWarningKeyword.Checked = ini.ReadString("Admin", "EnableWarningOnKeyword", "false")

            txtAdminCustomVehicleKick.Text = ini.ReadString("CustomMessages", "VehicleKick", "")
            txtAdminCustomVehicleWarning.Text = ini.ReadString("CustomMessages", "VehicleWarning", "")
            txtAdminCustomKeywordKick.Text = ini.ReadString("CustomMEssages", "KeywordKick", "")
            txtAdminCustomKeywordWarn.Text = ini.ReadString("CustomMessages", "KeywordWarning", "")

            QKickText = ini.ReadString("CustomMessages", "QKickText", "$playername has been kicked and allowed to rejoin.")

            ' These fields mirror the controls so that other code can read the values without
            ' accessing the form.
            PlayerUpdate = ckBRPlayerUpdate.Checked
            RenLogPath = txtBRRenLogPath.Text


            JoinMessage = ini.ReadString("CustomMessages", "JoinMsg")

            cmbFDSGameType.Text = ini.ReadString("Settings", "GameMode", "WOL")
        Catch ex As Exception

        End Try

    End Sub


    ''' <summary>
    ''' Writes the regulator controls back to curBRINI, the path chosen by the last LoadBRConfig
    ''' call.
    ''' </summary>
    Private Sub SaveBRConfig()
        Dim ini As New IniFile

        ini.FileName = curBRINI

        'BR Settings
        ini.WriteString("Settings", "FDSDir", txtBRFDSDir.Text)
        ini.WriteString("Settings", "FDSIP", txtBRFDSIP.Text)
        ini.WriteString("Settings", "RenLogPath", txtBRRenLogPath.Text)
        ini.WriteString("Settings", "FDSTalkPort", txtBRTalkPort.Text)
        ' Some values are written with ToString and some are passed as Booleans. Both forms
        ' produce "True" or "False", which LoadBRConfig converts back.
        ini.WriteString("Settings", "PlayerUpdate", ckBRPlayerUpdate.Checked.ToString)

        ' The same "C&C" to "CNC" normalisation as on load. It also corrects the visible combo
        ' text.
        If cmbBRGameType.Text = "C&C" Then
            cmbBRGameType.Text = "CNC"
        End If
        ini.WriteString("Settings", "GameType", cmbBRGameType.Text)
        ini.WriteString("Settings", "EnableAutoRotate", ckBREnableAutoRotate.Checked)
        ini.WriteString("Settings", "AutoRotateInterval", txtBRAutoRotateInterval.Text)
        ini.WriteString("Settings", "PlayerUpdateInterval", txtBRPlayerUpdateRate.Text)
        ini.WriteString("Settings", "IRCStreamServer", txtIRCServerName.Text)
        ini.WriteString("Settings", "IRCStreamPort", txtIRCServerPort.Text)
        ini.WriteString("Settings", "IRCStreamRoom", txtIRCServerRoom.Text)

        ini.WriteString("Settings", "IRCUseRoomKey", chkRoomKey.Checked.ToString)
        ini.WriteString("Settings", "IRCRoomKey", txtRoomKey.Text)

        ini.WriteString("Settings", "IRCStreamNick", txtIRCNick.Text)
        IRCNick = txtIRCNick.Text

        ini.WriteString("Settings", "IRCUseIdent", chkIdent.Checked.ToString)
        ini.WriteString("Settings", "IRCIdentSys", cboIdentSys.Text)

        ini.WriteString("Settings", "IRCStreamNickPass", txtIRCPass.Text)
        IRCPass = txtIRCPass.Text
        ini.WriteString("Settings", "EnableIRCStream", ckIRCEnableStream.Checked)
        ini.WriteString("Settings", "GameMode", cmbFDSGameType.Text)
        ini.WriteString("Settings", "IRCUsePublicRoom", chkPublicRoom.Checked.ToString)
        ini.WriteString("Settings", "IRCStreamRoomPublic", txtIRCServerRoomPublic.Text)
        ini.WriteString("Settings", "IRCPublicChatOnly", chkPublicChat.Checked.ToString)
        ini.WriteString("Settings", "IRCPublicRoomCommands", chkPublicCommands.Checked.ToString)
        'BR Logging
        ini.WriteString("Logging", "Path", txtLogPath.Text)
        ini.WriteString("Logging", "Chat", ckLogChat.Checked)
        ini.WriteString("Logging", "KickBan", ckLogKickBan.Checked)
        ini.WriteString("Logging", "PlayerIp", ckLogPlayerIP.Checked)
        ini.WriteString("Logging", "Pages", ckLogServerPage.Checked)
        ini.WriteString("Logging", "TeamChat", ckLogTeamChat.Checked)
        ini.WriteString("Logging", "Vehicles", ckLogVehiclePurchase.Checked)
        ini.WriteString("Logging", "SoundNotification", ckLogSoundNotification.Checked)

        'BR Admin
        ini.WriteString("Admin", "EnableCustomVehicleKick", ckAdminCustomVehicleKick.Checked)
        ini.WriteString("Admin", "EnableCustomVehicleWarning", ckAdminCustomVehicleWarning.Checked)
        ini.WriteString("Admin", "EnableKickOnVehicle", ckAdminKickVehiclePurchase.Checked)
        ini.WriteString("Admin", "EnableWarningOnVehicle", ckAdminWarnVehcilePurchase.Checked)
        ini.WriteString("Admin", "EnableCustomKeywordKick", ckAdminCustomKeywordKick.Checked)
        ini.WriteString("Admin", "EnableCustomKeywordWarning", ckAdminCustomKeywordWarn.Checked)
        ini.WriteString("Admin", "EnableKickOnKeyword", ckAdminKickKeyword.Checked)
        ini.WriteString("Admin", "EnableWarningOnKeyword", ckAdminWarningKeyword.Checked)

        ini.WriteString("CustomMessages", "VehicleKick", txtAdminCustomVehicleKick.Text)
        ini.WriteString("CustomMessages", "VehicleWarning", txtAdminCustomVehicleWarning.Text)
        ini.WriteString("CustomMessages", "KeywordKick", txtAdminCustomKeywordKick.Text)
        ini.WriteString("CustomMessages", "KeywordWarning", txtAdminCustomKeywordWarn.Text)

        ' JoinMessage is written from the field rather than from a control.
        ini.WriteString("CustomMessages", "JoinMsg", JoinMessage)

        PlayerUpdate = ckBRPlayerUpdate.Checked
        RenLogPath = txtBRRenLogPath.Text

    End Sub
#End Region
#Region "Miscellaneous Subs & Functions"
    ''' <summary>
    ''' Classifies one console line into a TypeInput value. The checks do not return early, so each
    ''' later match overwrites an earlier one; only LoadingPercent returns immediately. A line that
    ''' matches nothing yields the enum's default value. Many checks compare text starting at
    ''' character 12, which assumes a fixed 11-character prefix on each line.
    ''' </summary>
    Public Function GetCommandType(ByVal txt As String) As TypeInput

        If InStr(1, txt, "Player ") <> 0 And InStr(1, txt, " joined ") <> 0 Then
            GetCommandType = TypeInput.UserJoined
        End If
        If InStr(1, txt, "Player ") <> 0 And InStr(1, txt, " left ") <> 0 Then
            GetCommandType = TypeInput.UserExit
        End If
        ' The InStr result is used as a Boolean, so any position other than zero counts as found.
        ' Lines whose text after the prefix starts with four spaces, "[Team]", "Load " or "[Page]"
        ' are excluded from ordinary chat.
        If InStr(11, txt, ": ") And Mid(txt, 12, 4) <> "    " And Mid(txt, 12, 6) <> "[Team]" And Mid(txt, 12, 5) <> "Load " And Mid(txt, 12, 6) <> "[Page]" Then
            GetCommandType = TypeInput.MsgChat
        End If
        ' Only characters 11 to 20 of the upper-cased line are searched, so "[team]" written
        ' anywhere later in a message does not make the line a team message.
        If InStr(11, Mid(UCase(txt), 1, 20), "[TEAM]") <> 0 Then
            GetCommandType = TypeInput.MsgTeam
        End If
        If InStr(11, Mid(UCase(txt), 1, 20), "[PAGE]") <> 0 Then
            GetCommandType = TypeInput.MsgPage
        End If
        If InStr(11, LCase(txt), " purchased a vehicle") <> 0 Then
            GetCommandType = TypeInput.MsgVehicle
        End If
        ' Rows are treated as player rows only while Players.LoadingList is set, which lets
        ' numbered lines outside a player listing fall through to other types.
        If Players.LoadingList And IsNumeric(Mid(txt, 12, 3)) Then
            GetCommandType = TypeInput.PlayerInfo
        End If
        If Mid(txt, 1, 8) = "Id  Name" Then
            GetCommandType = TypeInput.PlayerInfoStart
        End If

        ' PlayerInfoStart and PlayerInfoEnd bracket the player list: the header line starting "Id
        ' Name" opens it and the bandwidth-usage line closes it.
        If Mid(txt, 12, 29) = "Total current bandwidth usage" Then
            GetCommandType = TypeInput.PlayerInfoEnd
        End If
        If InStr(1, txt, " mode active since") <> 0 Then
            GetCommandType = TypeInput.GameInfo
        End If
        If InStr(1, txt, " Connection broken to client. ") <> 0 Then
            GetCommandType = TypeInput.PlayerDropped
        End If
        If InStr(1, txt, "Host: Quitting ") <> 0 Then
            GetCommandType = TypeInput.GameDropped
        End If
        ' Mid with length Len(txt) takes the whole remainder after the prefix, so the text must
        ' equal "no players" exactly, ignoring case.
        If LCase(Mid(txt, 12, Len(txt))) = "no players" Then
            GetCommandType = TypeInput.NoPlayers
        End If
        If LCase(Mid(txt, 12, Len(txt))) = "terminating slaves on demand..." Then
            GetCommandType = TypeInput.GameShutdown
        End If
        ' Substring throws on lines shorter than 25 characters. The empty Catch lets such lines
        ' skip this check.
        Try
            If txt.Substring(11, 14) = "Loading level " Then
                GetCommandType = TypeInput.NewMap
            End If
        Catch
        End Try
        If LCase(Mid(txt, 12, Len(txt))) = "terminating game on demand..." Then
            GetCommandType = TypeInput.GameOver
        End If
        If InStr(txt, "*** Auto starting game. Type 'quit' to abort ***") <> 0 Then
            GetCommandType = TypeInput.ServerStartup
        End If
        ' Matches any line that ends in " not found", ignoring case, and so takes priority over
        ' every earlier check.
        If Microsoft.VisualBasic.Right(txt.ToLower, Len(" not found")) = " not found" Then
            GetCommandType = TypeInput.PlayerNotFound
        End If

        ' A progress line containing "% complete" returns at once, overriding all other matches.
        If InStr(txt, "% complete") <> 0 Then
            Return TypeInput.LoadingPercent
        End If
    End Function

#End Region
End Class
