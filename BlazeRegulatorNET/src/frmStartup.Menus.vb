' Form code that finds the game and FDS install folders in the registry, handles the menu actions,
' and loads and saves the FDS and game settings files. Connecting to the FDS resets state,
' announces itself, starts the capture timer and can start the IRC client; disconnecting reverses
' these steps. The player menus act on the selected name in the Nod or GDI list, choosing the
' first entry when nothing is selected. The directory in txtBRFDSDir is joined straight to file
' names, so it is expected to end with a backslash.
Imports System.Net.Sockets
Imports System.Threading
Imports BRLocalLadder

Partial Public Class frmStartup
    Inherits System.Windows.Forms.Form

#Region " Server Capture"

    ''' <summary>
    ''' Returns the game's install folder with a trailing backslash, or "" on any failure. For a
    ''' stored value of "C:\Games\R\Renegade.exe", InStr gives the 1-based position 12 of the exe
    ''' name, so Substring(0, 11) yields "C:\Games\R\".
    ''' </summary>
    Public Function GetRenegadeDirectory() As String
        Try
            MyRegistryObject = Microsoft.Win32.Registry.LocalMachine
            ' The full path is split into key and value name by GetKeyFromString and
            ' GetSubKeyFromString. False is the writable argument, so the key is opened read-only.
            Dim Key As Object = MyRegistryObject.OpenSubKey(GetKeyFromString("SOFTWARE\Westwood\Renegade\InstallPath"), False)
            ' If the key does not exist, Key is Nothing and this call throws, which the Catch
            ' turns into "".
            Dim RenegadeLoc As String = Key.GetValue(GetSubKeyFromString("SOFTWARE\Westwood\Renegade\InstallPath"), "")

            Key.Close()

            If RenegadeLoc <> "" Then
                ' If the exe name is absent, InStr returns 0, the length becomes -1, and Substring
                ' throws; the Catch then returns "".
                GetRenegadeDirectory = RenegadeLoc.Substring(0, InStr(RenegadeLoc, "Renegade.exe") - 1)
                Exit Function
            Else
                GetRenegadeDirectory = ""
                Exit Function
            End If
        Catch e As Exception
            GetRenegadeDirectory = ""
            Exit Function
        End Try
    End Function

    ''' <summary>
    ''' Does the same as GetRenegadeDirectory, but for the FDS install key, cutting the value at the
    ''' server exe name. The result keeps its trailing backslash, so it fits the way txtBRFDSDir is
    ''' joined to file names below.
    ''' </summary>
    Private Function GetFDSDirectory() As String
        Try

            MyRegistryObject = Microsoft.Win32.Registry.LocalMachine
            Dim Key As Object = MyRegistryObject.opensubkey(GetKeyFromString("SOFTWARE\Westwood\RenegadeFDS\InstallPath"), False)
            Dim RenegadeLoc As String = Key.getvalue(GetSubKeyFromString("SOFTWARE\Westwood\RenegadeFDS\InstallPath"), "")

            Key.close()

            If RenegadeLoc <> "" Then
                GetFDSDirectory = RenegadeLoc.Substring(0, InStr(RenegadeLoc, "renegadeserver.exe") - 1)
                Exit Function
            Else
                GetFDSDirectory = ""
                Exit Function
            End If

        Catch e As Exception
            GetFDSDirectory = ""
            Exit Function
        End Try
    End Function

    ''' <summary>
    ''' Returns everything before the last backslash, which is the registry key path. For "A\B\C",
    ''' InStrRev gives 4 and Left(3) gives "A\B". A string with no backslash is returned whole.
    ''' </summary>
    Private Function GetKeyFromString(ByVal KeyString As String)
        Dim x
        x = InStrRev(KeyString, "\")

        If x = 0 Then
            GetKeyFromString = KeyString
        Else
            GetKeyFromString = Strings.Left(KeyString, CInt(x - 1))
        End If
    End Function

    ''' <summary>
    ''' Returns everything after the last backslash, which is the value name. For "A\B\C" (length 5,
    ''' x = 4), Right(1) gives "C". A string with no backslash is returned whole, the same as
    ''' GetKeyFromString.
    ''' </summary>
    Private Function GetSubKeyFromString(ByVal KeyString As String)
        Dim x
        x = InStrRev(KeyString, "\")

        If x = 0 Then
            GetSubKeyFromString = KeyString
        Else
            GetSubKeyFromString = Strings.Right(KeyString, CInt(Len(KeyString) - x))
        End If
    End Function

#End Region

#Region " Menu Sub's "

    ''' <summary>
    ''' End stops the process at once, so form closing handlers and Finally blocks do not run.
    ''' </summary>
    Private Sub mnuFileExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFileExit.Click
        'Never do a CleanUpOnClose function as this closes it all 
        End
    End Sub

    'Help::Online Help Chat
    Private Sub mnuHelpIRCChat_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuHelpIRCChat.Click
        MsgBox("Please visit irc.n00bstories.com and join #brarevia for any help you may need with BR .Net", MsgBoxStyle.Information, "Online Help Chat")
    End Sub

    Private Sub mnuHelpReadMe_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuHelpReadMe.Click
        ' The path is wrapped in quotes so a startup folder that contains spaces reaches notepad
        ' as one argument.
        Call Shell("notepad.exe """ & Application.StartupPath & "\readme.txt""", AppWinStyle.NormalFocus)
    End Sub

#End Region

#Region " Menu Item Events "

    'START::Connect FDS
    Sub mnuFileFDSConnect_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFileFDSConnect.Click
        ' Each click toggles between connect and disconnect, and IsConnected selects the branch.
        If Not IsConnected Then
            If chkIdent.Checked = True Then
                ' Or evaluates both sides; a blank password or a blank identification type stops
                ' the connect before any state changes.
                If Trim(txtIRCPass.Text) = "" Or Trim(cboIdentSys.Text) = "" Then
                    MsgBox("You have chosen to identify with the IRC server." & Chr(13) & Chr(10) & _
                    "Supplying a password and selecting the identification server type, might help!", _
                    MsgBoxStyle.OKOnly, "Information")
                    Exit Sub
                End If
            End If

            If chkPublicRoom.Checked = True Then
                If Trim(txtIRCServerRoomPublic.Text) = "" Then
                    MsgBox("You have chosen to use a public room." & Chr(13) & Chr(10) & _
                    "Supplying a room name might help!", MsgBoxStyle.OKOnly, "Information")
                    Exit Sub
                Else
                    ' CurPubRoom is only set when the public room is checked, so it keeps its
                    ' previous value otherwise.
                    CurPubRoom = Trim(txtIRCServerRoomPublic.Text)
                End If
            End If

            ' State is reset before the announcement and the player and game info are sent to the
            ' FDS.
            CleanUpOnStartup()

            FDSTalk.FDSSendMessage("BR.NET online...")
            FDSTalk.FDSSendGameInfo()
            FDSTalk.FDSSendPlayerInfo()

            IsConnected = True
            mnuFileFDSConnect.Text = "FDS Disconnect"
            ' The capture timer starts only after IsConnected is set, so its ticks run with the
            ' connected state already in place.
            tmrServerCapture.Enabled = True

            If ckIRCEnableStream.Checked = True Then
                ' IRCConn guards against starting a second IRC client if one is still connected.
                If Not IRCConn Then
                    InitBRIrcClient()
                End If
            End If
        Else
            ' The timer stops first, so no capture tick runs while the connection is being torn
            ' down.
            tmrServerCapture.Enabled = False
            IsConnected = False
            If IRCConn Then
                ' IRCConn is cleared so that the next connect calls InitBRIrcClient again.
                IRCConn = False
                IRC.DisconnectFromServer()
            End If
            FDSTalk.FDSSendMessage("BR.NET offline...")
            mnuFileFDSConnect.Text = "FDS Connect"
        End If
    End Sub
#End Region

#Region " Nod player control events "
    'START::Display Player Info
    Private Sub mnuNODPI_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuNODPI.Click
        If lstNod.Items.Count > 0 Then
            If lstNod.SelectedIndex < 0 Then lstNod.SelectedIndex = 0

            ' The loop compares every player entry with the selected name and shows a message box
            ' for each match, so duplicate names produce several boxes.
            For c As Integer = 0 To Players.PlayerCount
                If Players(c).Name = CStr(lstNod.SelectedItem) Then
                    MsgBox(Players(c).Name & vbCr & "Score: " & CStr(Players(c).CurScore) & vbCr & "Ping: " & Players(c).Ping & vbCr & Players(c).KBits & vbCr & "Address: " & Players(c).IPPort, MsgBoxStyle.Information, Players(c).Name)
                End If
            Next
        End If
    End Sub
    'END
    'START::Send Page
    Private Sub mnuNODSM_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuNODSM.Click
        If lstNod.Items.Count > 0 Then
            If lstNod.SelectedIndex < 0 Then lstNod.SelectedIndex = 0

            ' InputBox returns "" both for empty input and for Cancel, so neither case sends a
            ' page.
            Dim GetMessage As String = InputBox("Please enter the message you would like to send...", "Send Page to player")
            If GetMessage <> "" Then
                Call FDSTalk.FDSPagePlayer(CStr(lstNod.SelectedItem), GetMessage)
            End If
        End If
    End Sub
    'START::Kick Player
    Private Sub mnuNODKick_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuNODKick.Click
        If lstNod.Items.Count > 0 Then
            If lstNod.SelectedIndex < 0 Then lstNod.SelectedIndex = 0
            Call FDSTalk.FDSKickPlayer(CStr(lstNod.SelectedItem))
        End If
    End Sub
    'END
    'START::Ban Player
    Private Sub mnuNODBan_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuNODBan.Click
        If lstNod.Items.Count > 0 Then
            If lstNod.SelectedIndex < 0 Then lstNod.SelectedIndex = 0
            ' The name goes on the ban list before the kick, so the player is already listed if
            ' they try to rejoin.
            Call AddToBRBanList(CStr(lstNod.SelectedItem))
            Call FDSTalk.FDSKickPlayer(CStr(lstNod.SelectedItem))
        End If
    End Sub
    'END


#End Region

#Region " GDI player control events "
    'START::Display Player Info
    Private Sub mnuGDIPI_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuGDIPI.Click
        ' Mirrors mnuNODPI_Click, but uses the GDI list.
        If lstGDI.Items.Count > 0 Then
            If lstGDI.SelectedIndex < 0 Then lstGDI.SelectedIndex = 0

            For c As Integer = 0 To Players.PlayerCount
                If Players(c).Name = CStr(lstGDI.SelectedItem) Then
                    MsgBox(Players(c).Name & vbCr & "Score: " & CStr(Players(c).CurScore) & vbCr & "Ping: " & Players(c).Ping & vbCr & Players(c).KBits & vbCr & "Address: " & Players(c).IPPort, MsgBoxStyle.Information, Players(c).Name)
                End If
            Next
        End If
    End Sub
    'END
    'START::Send Page
    Private Sub mnuGDISM_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuGDISM.Click
        If lstGDI.Items.Count > 0 Then
            If lstGDI.SelectedIndex < 0 Then lstGDI.SelectedIndex = 0

            Dim GetMessage As String = InputBox("Please enter the message you would like to send...", "Send Page to player")
            If GetMessage <> "" Then
                Call FDSTalk.FDSPagePlayer(CStr(lstGDI.SelectedItem), GetMessage)
            End If
        End If
    End Sub
    'START::Kick Player
    Private Sub mnuGDIKick_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuGDIKick.Click
        If lstGDI.Items.Count > 0 Then
            If lstGDI.SelectedIndex < 0 Then lstGDI.SelectedIndex = 0
            Call FDSTalk.FDSKickPlayer(CStr(lstGDI.SelectedItem))
        End If
    End Sub
    'END
    'START::Ban Player
    Private Sub mnuGDIBan_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuGDIBan.Click
        If lstGDI.Items.Count > 0 Then
            If lstGDI.SelectedIndex < 0 Then lstGDI.SelectedIndex = 0
            Call AddToBRBanList(CStr(lstGDI.SelectedItem))
            Call FDSTalk.FDSKickPlayer(CStr(lstGDI.SelectedItem))
        End If
    End Sub
    'END
#End Region

#Region " Tray Icon Functions"

    Private Sub mnuFileMinimizeToTray_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFileMinimizeToTray.Click
        Me.Hide()
        ' The tray icon takes the form's current icon each time the form is hidden.
        trayIcon.Icon = Me.Icon
        trayIcon.Visible = True
    End Sub

    Private Sub mnuTrayIconRestore_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuTrayIconRestore.Click
        trayIcon.Visible = False
        Me.Visible = True
    End Sub

    Private Sub mnuTrayIconQuitBR_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuTrayIconQuitBR.Click
        End
    End Sub
#End Region

#Region " FDS Button "

    Private Sub mnuFileRunFDSNormal_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuFileRunFDSNormal.Click
        ' Dir returns "" when the file is missing, which selects the error message.
        If Dir(txtBRFDSDir.Text & "renegadeserver.exe") <> "" Then
            ' The path is quoted so folders with spaces reach Shell as a single program path.
            Shell("""" & txtBRFDSDir.Text & "renegadeserver.exe""")
        Else
            MsgBox("You do not have the FDS Installed, please run it from the correct computer, or install to this computer")
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Fills the FDS settings controls from the server INI and lists the config files in the data
    ''' folder. Any exception ends the load silently, leaving the controls already set as they are.
    ''' </summary>
    Private Sub LoadFDSConfigFiles()
        Try
            Dim SIni As New IniFile
            Dim ConfigDir As String

            Dim FileName As String
            ConfigDir = txtBRFDSDir.Text
            If ConfigDir = "" Then Exit Sub

            ' The INI file is chosen from the game type: the first two types share Server.ini, and
            ' the third uses its own file. An unrecognised type leaves FileName unset.
            Select Case cmbFDSGameType.Text.ToUpper
                Case "WOL" : SIni.FileName = ConfigDir & "Server.ini"
                Case "LAN" : SIni.FileName = ConfigDir & "Server.ini"
                Case "GAMESPY" : SIni.FileName = ConfigDir & "Gamespy.ini"
            End Select

            FileName = Dir(txtBRFDSDir.Text & "data\*.ini")
            cmbFDSConfigFiles.Items.Clear()

            ' Dir() with no argument continues the previous data\*.ini search and returns "" when
            ' no files remain.
            Do While Not FileName = ""
                cmbFDSConfigFiles.Items.Add(FileName)
                FileName = Dir()
            Loop

            cmbFDSConfigFiles.Text = SIni.ReadString("Server", "Config", "")
            ' The GameType stored in the file overwrites the combo whose value chose that file.
            cmbFDSGameType.Text = SIni.ReadString("Server", "GameType", "WOL")
            txtFDSBandwidthUp.Text = SIni.ReadString("Server", "BandwidthUp", "0")
            txtFDSNetUpdateRate.Text = SIni.ReadString("Server", "NetUpdateRate", "10")
            txtFDSNickName.Text = SIni.ReadString("Server", "NickName", "")
            txtFDSPassword.Text = SIni.ReadString("Server", "Password", "")
            txtFDSRemoteAdminIP.Text = SIni.ReadString("Server", "RemoteAdminIP", "")
            txtFDSRemoteAdminPass.Text = SIni.ReadString("Server", "RemoteAdminPassword", "")
            txtFDSRemoteAdminPort.Text = SIni.ReadString("Server", "RemoteAdminPort", "7000")
            txtFDSSerial.Text = SIni.ReadString("Server", "Serial", "")
            txtGSGamePort.Text = SIni.ReadString("Server", "GameSpyGamePort", "0")
            txtGSQueryPort.Text = SIni.ReadString("Server", "GameSpyQueryPort", "0")
            ' The False default is passed as text, and the string result is converted to Boolean
            ' for Checked.
            ckFDSAllowRemoteAdmin.Checked = SIni.ReadString("Server", "AllowRemoteAdmin", False)
            cmbFDSWOLServer.Text = SIni.ReadString("Server", "LoginServer", "USA Server")
        Catch e As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Writes the FDS settings controls back to the INI file chosen by game type, using the same
    ''' rule as LoadFDSConfigFiles. There is no Try, so write errors reach the caller.
    ''' </summary>
    Public Sub SaveFDSConfigFiles()
        Dim SIni As New IniFile
        Dim ConfigDir As String

        ConfigDir = txtBRFDSDir.Text
        If ConfigDir = "" Then Exit Sub

        Select Case cmbFDSGameType.Text.ToUpper
            Case "WOL" : SIni.FileName = ConfigDir & "Server.ini"
            Case "LAN" : SIni.FileName = ConfigDir & "Server.ini"
            Case "GAMESPY" : SIni.FileName = ConfigDir & "Gamespy.ini"
        End Select

        SIni.WriteString("Server", "Config", cmbFDSConfigFiles.Text)
        SIni.WriteString("Server", "GameType", cmbFDSGameType.Text)
        SIni.WriteString("Server", "Bandwidthup", txtFDSBandwidthUp.Text)
        SIni.WriteString("Server", "NetUpdateRate", txtFDSNetUpdateRate.Text)
        SIni.WriteString("Server", "NickName", txtFDSNickName.Text)
        SIni.WriteString("Server", "Password", txtFDSPassword.Text)
        SIni.WriteString("Server", "RemoteAdminIP", txtFDSRemoteAdminIP.Text)
        SIni.WriteString("Server", "RemoteAdminPassword", txtFDSRemoteAdminPass.Text)
        SIni.WriteString("Server", "RemoteAdminPort", txtFDSRemoteAdminPort.Text)
        SIni.WriteString("Server", "Serial", txtFDSSerial.Text)
        ' The Boolean is written as "True" or "False", which converts back when LoadFDSConfigFiles
        ' reads it.
        SIni.WriteString("Server", "AllowRemoteAdmin", ckFDSAllowRemoteAdmin.Checked)
        SIni.WriteString("Server", "LoginServer", cmbFDSWOLServer.Text)
        SIni.WriteString("Server", "GameSpyGamePort", txtGSGamePort.Text)
        SIni.WriteString("Server", "GameSpyQueryPort", txtGSQueryPort.Text)
    End Sub


    ''' <summary>
    ''' Loads a game config INI from fName into the game settings controls and sets ServerName,
    ''' MaxPlayers and CurMapName. Returns True on success and False on any exception. An empty FDS
    ''' directory also returns False, through Exit Function with the default return value, even
    ''' though fName does not depend on that directory.
    ''' </summary>
    Public Function LoadGameConfigFile(ByVal fName As String) As Boolean
        Dim SIni As New IniFile
        Dim ConfigDir As String, MapName As String

        ConfigDir = txtBRFDSDir.Text

        Try

            If ConfigDir = "" Then Exit Function

            SIni.FileName = fName

            txtGameConfigname.Text = SIni.ReadString("Settings", "ConfigName")
            txtGameTitle.Text = SIni.ReadString("Settings", "bGameTitle")
            ServerName = SIni.ReadString("Settings", "bGameTitle")
            txtGameMOTD.Text = SIni.ReadString("Settings", "bMotd")
            txtGameTimeLimit.Text = SIni.ReadString("Settings", "TimeLimitMinutes")
            ' The text value is converted to an index; text that is not numeric, or an index out
            ' of range, throws and makes the function return False.
            cmbGameRadarMode.SelectedIndex = SIni.ReadString("Settings", "RadarMode")
            txtGameMaxPlayers.Text = SIni.ReadString("Settings", "MaxPlayers")
            MaxPlayers = SIni.ReadString("Settings", "MaxPlayers")
            txtGameStartingCredits.Text = SIni.ReadString("Settings", "StartingCredits")
            txtGamePassword.Text = SIni.ReadString("Settings", "bPassword")

            ' Only the exact text "yes" checks a box; any other value, including "" for a missing
            ' key, unchecks it. The same rule applies to every flag below.
            If SIni.ReadString("Settings", "DoMapsLoop") = "yes" Then
                ckGameMapsLoop.Checked = True
            Else
                ckGameMapsLoop.Checked = False
            End If

            If SIni.ReadString("Settings", "IsAutoRestart") = "yes" Then
                ckGameAutoRestart.Checked = True
            Else
                ckGameAutoRestart.Checked = False
            End If

            If SIni.ReadString("Settings", "IsPassworded") = "yes" Then
                ckGamePassword.Checked = True
            Else
                ckGamePassword.Checked = False
            End If

            If SIni.ReadString("Settings", "IsQuickMatch") = "yes" Then
                ckGameQM.Checked = True
            Else
                ckGameQM.Checked = False
            End If

            If SIni.ReadString("Settings", "IsLaddered") = "yes" Then
                ckGameLaddered.Checked = True
            Else
                ckGameLaddered.Checked = False
            End If

            If SIni.ReadString("Settings", "RemixTeams") = "yes" Then
                ckGameRemixTeams.Checked = True
            Else
                ckGameRemixTeams.Checked = False
            End If

            If SIni.ReadString("Settings", "CanRepairBuildings") = "yes" Then
                ckGameRepairBuildings.Checked = True
            Else
                ckGameRepairBuildings.Checked = False
            End If

            If SIni.ReadString("Settings", "DriverIsAlwaysGunner") = "yes" Then
                ckGameDriverisGunner.Checked = True
            Else
                ckGameDriverisGunner.Checked = False
            End If

            If SIni.ReadString("Settings", "SpawnWeapons") = "yes" Then
                ckGameSpawnWeapons.Checked = True
            Else
                ckGameSpawnWeapons.Checked = False
            End If

            If SIni.ReadString("Settings", "IsFriendlyFirePermitted") = "yes" Then
                ckGameAllowFF.Checked = True
            Else
                ckGameAllowFF.Checked = False
            End If

            If SIni.ReadString("Settings", "IsTeamChangingAllowed") = "yes" Then
                ckGameAllowTC.Checked = True
            Else
                ckGameAllowTC.Checked = False
            End If

            If SIni.ReadString("Settings", "IsClanGame") = "yes" Then
                ckGameClanGame.Checked = True
            Else
                ckGameClanGame.Checked = False
            End If

            If SIni.ReadString("Settings", "BaseDestructionEndsGame") = "yes" Then
                ckGameBuildingEnds.Checked = True
            Else
                ckGameBuildingEnds.Checked = False
            End If

            If SIni.ReadString("Settings", "BeaconPlacementEndsGame") = "yes" Then
                ckGameBeaconEnds.Checked = True
            Else
                ckGameBeaconEnds.Checked = False
            End If

            ' CurMapName is filled from ModName, while MapName is used only as a gate for the map
            ' list.
            CurMapName = SIni.ReadString("Settings", "ModName")
            MapName = SIni.ReadString("Settings", "MapName")

            Dim i As Integer, CX As String
            lstGameMaps.Items.Clear()
            i = 0
            CX = "00"
            ' An empty unsuffixed MapName leaves the map list empty. Otherwise the loop reads
            ' MapName00, MapName01 and so on, and stops at the first empty value.
            Do While Not MapName = ""
                MapName = SIni.ReadString("Settings", "MapName" & CX)
                If Not MapName = "" Then lstGameMaps.Items.Add(MapName)
                i = i + 1
                ' Suffixes are zero-padded to two digits below 10: i = 9 gives "09" and i = 10
                ' gives "10".
                If i < 10 Then CX = "0" & CStr(i) Else CX = CStr(i)
            Loop

            Return True
        Catch e As Exception
            Return False
        End Try

    End Function

End Class
