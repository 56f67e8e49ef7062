' Relays server events to IRC through message templates, logs pages, sends typed chat to the game
' server, reads leftover startup files, builds status text and manages the remote-admin list.
' RemoteAdminList is the shared state for remote admins. Adding, removing or editing an entry goes
' through SaveRemoteAdmin, which rewrites RemoteAdmin.txt and then calls LoadRemoteAdmin to
' rebuild the array and the list view from that file. Because of that rebuild, list view item i
' always shows array entry i, and the selection handler and the save button rely on this.
' CheckForRemoteAdmin combines the moderator level, the admin name and the IP masks to decide a
' player's access level.
Imports System.IO

Partial Public Class frmStartup
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Picks a template from the CustomMessages section of the INI by message type and fills in
    ''' $message$ and $user$. It sends only when streaming is ticked and IRCConn is set. The text
    ''' always goes to CurRoom, and also to CurPubRoom when both public options are ticked and the
    ''' type is one of those listed below.
    ''' </summary>
    Private Sub IRCText(ByVal strText As String, ByVal msgType As TypeInput, Optional ByVal strUser As String = "", Optional ByVal strDefault As String = "")

        Dim MSG As String

        Dim IniFile As New IniFile(curBRINI)

        Select Case msgType
            Case TypeInput.MsgHost
                MSG = IniFile.ReadString("CustomMessages", "IRCHostMsg")
                ' An empty template is left empty, and the default text is used further down. With
                ' a template of "<$user$> $message$", user "Bob" and text "hi", the result is
                ' "<Bob> hi".
                If MSG = "" Then : Else
                    MSG = MSG.Replace("$message$", strText)
                    MSG = MSG.Replace("$user$", strUser)
                End If
            Case TypeInput.MsgChat
                MSG = IniFile.ReadString("CustomMessages", "IRCGameChat")
                If MSG = "" Then : Else
                    MSG = MSG.Replace("$message$", strText)
                    MSG = MSG.Replace("$user$", strUser)
                End If
            Case TypeInput.MsgTeamGdi
                MSG = IniFile.ReadString("CustomMessages", "IRCGDIChat")
                If MSG = "" Then : Else
                    MSG = MSG.Replace("$message$", strText)
                    MSG = MSG.Replace("$user$", strUser)
                End If
            Case TypeInput.MsgTeamNod
                MSG = IniFile.ReadString("CustomMessages", "IRCNodChat")
                If MSG = "" Then : Else
                    MSG = MSG.Replace("$message$", strText)
                    MSG = MSG.Replace("$user$", strUser)
                End If
            Case TypeInput.MsgPage
                MSG = IniFile.ReadString("CustomMessages", "IRCInGamePage")
                If MSG = "" Then : Else
                    MSG = MSG.Replace("$message$", strText)
                    MSG = MSG.Replace("$user$", strUser)
                End If
            ' Both server-failure types share the IRCServerAlert template.
            Case TypeInput.GameShutdown, TypeInput.GameDropped
                MSG = IniFile.ReadString("CustomMessages", "IRCServerAlert")
                If MSG = "" Then : Else
                    MSG = MSG.Replace("$message$", strText)
                    MSG = MSG.Replace("$user$", strUser)
                End If
            ' Every type without its own case, such as UserJoined or NewMap, uses the IRCMisc
            ' template.
            Case Else
                MSG = IniFile.ReadString("CustomMessages", "IRCMisc")
                If MSG = "" Then : Else
                    MSG = MSG.Replace("$message$", strText)
                    MSG = MSG.Replace("$user$", strUser)
                End If
        End Select
        If ckIRCEnableStream.Checked = True Then
            If IRCConn Then
                Dim newMsg As String
                ' The caller's strDefault is used only when the template is empty, so templates
                ' override the default wording.
                If MSG = "" Then : newMsg = strDefault : Else : newMsg = MSG : End If
                IRC.Message(newMsg, CurRoom)
                ' The public room gets a second copy only when both public checkboxes are ticked.
                ' Otherwise none of the branches below run.
                If chkPublicRoom.Checked = True And chkPublicChat.Checked = True Then
                    Select Case msgType
                        Case TypeInput.MsgChat, TypeInput.UserExit, _
                            TypeInput.UserJoined, TypeInput.PlayerInfo, _
                            TypeInput.PlayerDropped, TypeInput.GameDropped, TypeInput.NewMap, TypeInput.ServerStartup, _
                            TypeInput.PlayerNotFound
                            IRC.Message(newMsg, CurPubRoom)
                        Case TypeInput.MsgHost
                            ' A host message reaches the public room only if hmIssued was set
                            ' beforehand. The flag is then cleared, so it covers a single host
                            ' message. This only happens when the public checkboxes let control
                            ' get this far.
                            If hmIssued Then
                                IRC.Message(newMsg, CurPubRoom)
                            End If
                            hmIssued = False
                        Case Else

                    End Select
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes one page line, tagged IRC or GAME by the flag, with the current time, user and
    ''' message.
    ''' </summary>
    Private Sub AddPage(ByVal user As String, ByVal message As String, ByVal IRC As Boolean)
        If IRC Then
            txtPAGELog.AppendText("IRC: [" & Now & "] " & user & ": " & message & vbNewLine)
        Else
            txtPAGELog.AppendText("GAME: [" & Now & "] " & user & ": " & message & vbNewLine)
        End If

        ' Only the clsAudio constructor is called here with the configured path. Any exception it
        ' throws is written to the page log and does not leave this method.
        If ckLogSoundNotification.Checked = True Then
            Dim Audio As clsAudio
            Try
                Audio = New clsAudio(txtLogSoundNotification.Text)
            Catch
                txtPAGELog.AppendText("***Could not play sound notification***" & vbNewLine)
            Finally
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Enter with non-empty text sends it through FDSTalk. When IsConnected is false the method
    ''' exits first, so the text stays in the box and can be sent later.
    ''' </summary>
    Private Sub txtSendToChat_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSendToChat.KeyDown
        If e.KeyCode = Keys.Enter Then
            If txtSendToChat.Text = "" = True Then
            Else
                If IsConnected = True Then : Else : Exit Sub : End If
                FDSTalk.FDSSendMessage(txtSendToChat.Text)
                txtSendToChat.Text = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' The three server names are appended to whatever the combo box already holds. They are not
    ''' replaced.
    ''' </summary>
    Private Sub GetWOLServerList()
        Try
            cmbFDSWOLServer.Items.Add("USA Server")
            cmbFDSWOLServer.Items.Add("European Server")
            cmbFDSWOLServer.Items.Add("Pacific Server")
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Joins every line of ServerRules.txt into one string, adding a space after each line. The
    ''' lines "No cheating" and "Be nice" give "No cheating Be nice ".
    ''' </summary>
    Private Sub LoadRulesFile()
        Dim file As Integer = FreeFile()
        Dim strPath As String = Application.StartupPath + "\ServerRules.txt"
        Dim CurLine As String = ""
        Dim rules As String = ""
        Try
            FileOpen(file, strPath, OpenMode.Input)
            While Not EOF(file)
                CurLine = LineInput(file)
                rules = rules & CurLine & " "
            End While
            FileClose(file)
        Catch ex As Exception
        Finally
            ' Runs on both success and failure. A file that is missing or can't be read leaves
            ' ServerRules with whatever was read before the error, or an empty string if opening
            ' failed.
            Me.ServerRules = rules
        End Try

    End Sub

    ''' <summary>
    ''' Builds the path of the current day's RenLog without zero padding. Month 3 and day 7 give
    ''' "RenLog_3-7-" followed by the four-digit year.
    ''' </summary>
    Private Sub CleanUpOnStartup()
        Dim strPath As String = txtBRRenLogPath.Text & "\RenLog_" & _
                Month(Now) & "-" & DateAndTime.Day(Now) & "-" & Year(Now) & ".txt"

        Dim cntr As Integer
        Dim RenBuff() As String
        ' This stops after a full read and delete, or at the first failure to read or delete, which
        ' leaves the file to the capture timer.
        Do While (True)
            Try
                Dim sWrite As StreamReader = New StreamReader(strPath)
                Dim sText As String = sWrite.ReadLine
                While Not (sText Is Nothing)
                    ' Every line is passed to AddToLog with 6 before the file is deleted. Lines
                    ' already logged stay logged even if a later read or the Kill fails.
                    ReDim Preserve RenBuff(0 To cntr)
                    RenBuff(cntr) = sText
                    AddToLog(RenBuff(cntr), 6)
                    cntr = cntr + 1
                    sText = sWrite.ReadLine
                End While
                sWrite.Close()
                ' The reader must be closed before Kill, or the delete would find the file still
                ' open.
                Kill(strPath)
                Exit Do
            Catch
                Exit Do
            End Try
        Loop

        ' With ladder processing on, each file in the FDS directory whose name starts with
        ' "results" goes to Lad.ProcessLadder with its full path. Calling Dir() with no arguments
        ' continues the same search, and it returns "" when no names are left.
        If ckLadEnable.Checked = True Then
            Dim strResult As String = Dir(txtBRFDSDir.Text + "\" + "results" & "*")
            While strResult <> ""
                Lad.ProcessLadder(txtBRFDSDir.Text + "\" + strResult)
                strResult = Dir()
            End While
        End If
    End Sub

    ''' <summary>
    ''' Returns the bare name of the last "results*" file in the order Dir lists them, not the
    ''' newest by time. It returns Nothing when no such file exists.
    ''' </summary>
    Private Function GetLastResults() As String
        Dim FileCount As Integer
        Dim Files() As String
        Dim FileName As String = Dir(txtBRFDSDir.Text + "\" + "results" & "*")
        While FileName <> ""
            ReDim Preserve Files(0 To FileCount)
            Files(FileCount) = FileName
            FileCount = FileCount + 1
            FileName = Dir()
        End While
        If FileCount > 0 Then
            GetLastResults = Files(FileCount - 1)
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Appends the local zone's daylight or standard name to the current time, choosing by whether
    ''' daylight saving applies now.
    ''' </summary>
    Private Function GetServerTimeString() As String
        Dim myTimeZone As TimeZone = TimeZone.CurrentTimeZone
        Dim s As String
        If myTimeZone.IsDaylightSavingTime(Now) Then
            s = Now & " " & myTimeZone.DaylightName
        Else
            s = Now & " " & myTimeZone.StandardName
        End If
        Return s
    End Function

    ''' <summary>
    ''' Builds one line of game settings from the form controls. Checkboxes appear as "True" or
    ''' "False", and text boxes appear as typed, with no validation.
    ''' </summary>
    Private Function GetSettings() As String
        Dim sMsg As String = "Current Settings Are: Passworded=" & ckGamePassword.Checked.ToString _
                                & ", Time Limit=" & txtGameTimeLimit.Text & _
                                ", Laddered=" & ckGameLaddered.Checked.ToString & ", Remix Teams=" _
                                            & ckGameRemixTeams.Checked.ToString & ", Repair Buildings=" _
                                            & ckGameRepairBuildings.Checked.ToString & _
                                            ", Driver Is Always Gunner=" & ckGameDriverisGunner.Checked.ToString & _
                                            ", Spawn Weapons=" & ckGameSpawnWeapons.Checked.ToString & _
                                            ", Friendly Fire=" & ckGameAllowFF.Checked.ToString & _
                                            ", Team Change=" & ckGameAllowTC.Checked.ToString & _
                                            ", Max Players=" & txtGameMaxPlayers.Text & _
                                            ", Base Destruct Ends Game=" & ckGameBuildingEnds.Checked.ToString & _
                                            ", Beacon Placement Ends Game=" & ckGameBeaconEnds.Checked.ToString & _
                                            ", Starting Credits=" & txtGameStartingCredits.Text & _
                                            ", Current Host=" & txtFDSNickName.Text
        Return sMsg
    End Function

    ''' <summary>
    ''' Matches only the name, ignoring case and IP. An empty list, as LoadRemoteAdmin leaves it,
    ''' runs the loop zero times and returns False.
    ''' </summary>
    Private Function IsRemoteAdmin(ByVal pName As String) As Boolean
        For i As Integer = LBound(RemoteAdminList) To UBound(RemoteAdminList)
            If RemoteAdminList(i).pName.ToLower = pName.ToLower Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Returns an access level. When identification is required and a listed admin has not logged
    ''' in, it returns 5 at once. Any moderator level other than -1 takes precedence over the list.
    ''' Otherwise the first entry with a matching name and a matching IP mask decides the level, and
    ''' 5 is returned when nothing matches.
    ''' </summary>
    Private Function CheckForRemoteAdmin(ByVal pName As String) As Integer
        If ckID.Checked = True And IsRemoteAdmin(pName) And Not LoggedRA.Contains(pName) Then
            Return 5
        End If
        If Mods.GetModLevel(pName) = -1 Then
            For i As Integer = LBound(RemoteAdminList) To UBound(RemoteAdminList)
                If RemoteAdminList(i).pName.ToLower = pName.ToLower Then
                    For k As Integer = LBound(RemoteAdminList(i).IPArray) To UBound(RemoteAdminList(i).IPArray)
                        ' InStr returns the 1-based position of "*", so any nonzero result means
                        ' the mask has a wildcard.
                        If InStr(RemoteAdminList(i).IPArray(k), "*") Then
                            Dim asterixloc As Integer = InStr(RemoteAdminList(i).IPArray(k), "*") - 1
                            ' A mask keeps only the text before its first "*" and compares it as a
                            ' prefix of the player's IP, so "127.0.*" compares the first 6
                            ' characters, "127.0.", and matches any address starting with them.
                            ' Left gives a shorter IP whole, which then does not match.
                            If RemoteAdminList(i).IPArray(k).Substring(0, asterixloc) = Strings.Left(Players.GetPlayerIp(pName), asterixloc) Then
                                Return RemoteAdminList(i).AccessLevel
                            End If
                        Else
                            ' Without a wildcard, the mask must equal the player's IP string
                            ' exactly.
                            If RemoteAdminList(i).IPArray(k) = Players.GetPlayerIp(pName) Then
                                Return RemoteAdminList(i).AccessLevel
                            End If
                        End If
                    Next
                End If
            Next
        Else
            Return Mods.GetModLevel(pName)
        End If
        Return 5
    End Function

    ''' <summary>
    ''' Appends one entry and saves it. The save then reloads everything from the file, so the new
    ''' entry reappears in the list view at the last index.
    ''' </summary>
    Private Sub AddRemoteAdmin(ByVal pName As String, ByVal pAccess As Integer, _
                               ByVal pTemp As Boolean, ByVal pIPList() As String)
        ' A list that was never loaded becomes an empty array, so the extension below makes index
        ' 0.
        If RemoteAdminList Is Nothing Then ReDim RemoteAdminList(-1)
        ReDim Preserve RemoteAdminList(0 To UBound(RemoteAdminList) + 1)
        Dim ublimit As Integer = UBound(RemoteAdminList)
        RemoteAdminList(ublimit).pName = pName
        RemoteAdminList(ublimit).AccessLevel = pAccess
        RemoteAdminList(ublimit).IsTemp = pTemp
        ReDim Preserve RemoteAdminList(ublimit).IPArray(0 To pIPList.Length - 1)
        ' The caller's array itself becomes IPArray, in place of the array from the ReDim above.
        RemoteAdminList(ublimit).IPArray = pIPList
        SaveRemoteAdmin()
    End Sub

    ''' <summary>
    ''' Keeps every entry whose name differs by exact, case-sensitive comparison. All entries with
    ''' the given name are dropped, then the list is saved and reloaded.
    ''' </summary>
    Private Sub RemoveRemoteAdmin(ByVal pName As String)
        Dim intPos As Integer = 0
        Dim newRA() As RemoteAdmins
        For s As Integer = (LBound(RemoteAdminList)) To UBound(RemoteAdminList)
            If RemoteAdminList(s).pName <> pName = True Then
                ReDim Preserve newRA(0 To intPos)
                newRA(intPos) = RemoteAdminList(s)
                intPos += 1
            End If
        Next
        ' When every entry was removed, newRA is still Nothing. It becomes an empty array so the
        ' save loop runs zero times and writes an empty file.
        If newRA Is Nothing Then ReDim newRA(-1)
        ReDim RemoteAdminList(0 To UBound(newRA))
        RemoteAdminList = newRA
        SaveRemoteAdmin()
    End Sub

    ''' <summary>
    ''' Each line of RemoteAdmin.txt has the form name,isTemp,level,ip1,ip2,... The array is emptied
    ''' first and then rebuilt from the file, and the list view is rebuilt from the array.
    ''' </summary>
    Private Sub LoadRemoteAdmin()
        Dim file As Integer = FreeFile()
        Dim ccount As Integer = 0
        Dim loopcount As Integer = 0
        Dim strPath As String = Application.StartupPath + "\RemoteAdmin.txt"
        Dim CurLine As String = ""
        Dim strParams() As String
        Dim inif As IniFile
        Try
            lvRemoteAdmin.Items.Clear()
            ReDim RemoteAdminList(-1)
            FileOpen(file, strPath, OpenMode.Input)
            While Not EOF(file)
                CurLine = LineInput(file)
                strParams = Split(CurLine, ",")
                ' Lines with an empty first field, fewer than three fields or a level that is not a
                ' number are skipped and do not use up an index.
                If strParams(0) = Nothing OrElse UBound(strParams) < 2 OrElse Not IsNumeric(strParams(2)) Then : Else
                    ReDim Preserve RemoteAdminList(0 To ccount)
                    RemoteAdminList(ccount).pName = strParams(0)
                    ' The second field must read as a Boolean, as the "True"/"False" written by
                    ' SaveRemoteAdmin does. Other text throws, the Catch closes the file, and the
                    ' list view stays empty.
                    RemoteAdminList(ccount).IsTemp = CBool(strParams(1))
                    RemoteAdminList(ccount).AccessLevel = CInt(strParams(2))
                    ' An entry without masks gets an empty array, so the loops over it run zero times.
                    ReDim RemoteAdminList(ccount).IPArray(-1)
                    For loopcount = 3 To UBound(strParams)
                        ReDim Preserve RemoteAdminList(ccount).IPArray(0 To loopcount - 3)
                        RemoteAdminList(ccount).IPArray(loopcount - 3) = strParams(loopcount)
                    Next
                    ccount = ccount + 1
                End If
            End While
            FileClose(file)
            ' If the file held no entries, RemoteAdminList is still empty here and the list view
            ' stays empty.
            For i As Integer = (LBound(RemoteAdminList)) To UBound(RemoteAdminList)
                ' Items are added in array order, so list view index i is array index i.
                ' lvRemoteAdmin_SelectedIndexChanged depends on this.
                lvRemoteAdmin.Items.Add(RemoteAdminList(i).pName.ToString)
                lvRemoteAdmin.Items(i).SubItems.Add(RemoteAdminList(i).AccessLevel.ToString)
                lvRemoteAdmin.Items(i).SubItems.Add(RemoteAdminList(i).IsTemp.ToString)
            Next
            btRemoteAdminSave.Enabled = False
        Catch ex As Exception
            FileClose(file)
        End Try
        ' The INI settings are read even when the file could not be read, because this runs after
        ' the Try. Setting Checked may raise ckRemoteAdminEnable_CheckedChanged, which writes the
        ' same value back.
        inif = New IniFile(curBRINI)
        ckRemoteAdminEnable.Checked = CBool(inif.ReadString("Settings", "AllowRemoteAdmin", "false"))
        ckID.Checked = CBool(inif.ReadString("Settings", "RequireIdentification", "false"))
    End Sub

    Private Sub ckRemoteAdminEnable_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckRemoteAdminEnable.CheckedChanged
        Dim inif As IniFile = New IniFile(curBRINI)
        ' Saves the checkbox state to the INI immediately, so it is kept without using the save
        ' button.
        inif.WriteString("Settings", "AllowRemoteAdmin", ckRemoteAdminEnable.Checked)
    End Sub

    ''' <summary>
    ''' OpenMode.Output truncates the file, so the whole list is rewritten on each save.
    ''' </summary>
    Private Sub SaveRemoteAdmin()
        Dim file As Integer = FreeFile()
        Dim ccount As Integer = 0
        Dim strPath As String = Application.StartupPath + "\RemoteAdmin.txt"
        Dim RAdmin As String
        Dim y As Integer
        Try
            FileOpen(file, strPath, OpenMode.Output)
            For ccount = LBound(RemoteAdminList) To UBound(RemoteAdminList)
                ' CStr of a Boolean writes "True" or "False", which CBool reads back in
                ' LoadRemoteAdmin.
                RAdmin = RemoteAdminList(ccount).pName & "," & CStr(RemoteAdminList(ccount).IsTemp) & "," & CStr(RemoteAdminList(ccount).AccessLevel)
                For y = LBound(RemoteAdminList(ccount).IPArray) To UBound(RemoteAdminList(ccount).IPArray)
                    RAdmin = RAdmin & "," & CStr(RemoteAdminList(ccount).IPArray(y))
                Next
                Print(file, RAdmin & vbNewLine)
            Next
            FileClose(file)
        Catch ex As Exception
            FileClose(file)
        End Try
        ' Reloads even when writing failed, so the array and the list view always show what the
        ' file now holds.
        LoadRemoteAdmin()

    End Sub

    ''' <summary>
    ''' Clears the form for a new entry with access level 1. NewAdmin makes the next save append
    ''' instead of editing CurSelAdmin.
    ''' </summary>
    Private Sub btRemoteAdminNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btRemoteAdminNew.Click
        txtRemoteAdminPname.Text = ""
        txtRemoteAdminAccess.Text = 1
        ckRemoteAdminIsTemp.Checked = False
        lstRemoteAdminIp.Items.Clear()
        NewAdmin = True
        btRemoteAdminSave.Enabled = True
    End Sub

    Private Sub btRemoteAdminIPAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btRemoteAdminIPAdd.Click
        Dim strAdd As String = InputBox("Please enter an IP address in the following formats." & _
                    vbNewLine & "127.0.0.1" & vbNewLine & "127.0.0.*" & vbNewLine & "127.0.*", "Add Remote Admin IP Address")
        ' The text is stored as typed, without format checks. Only empty input is ignored, and
        ' InputBox returns that on Cancel.
        If strAdd = "" Then : Else : lstRemoteAdminIp.Items.Add(strAdd) : End If
    End Sub

    Private Sub btRemoteAdminIPRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btRemoteAdminIPRemove.Click
        If lstRemoteAdminIp.SelectedIndex = -1 Then : Else
            lstRemoteAdminIp.Items.RemoveAt(lstRemoteAdminIp.SelectedIndex)
        End If
    End Sub

    Private Sub btRemoteAdminSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btRemoteAdminSave.Click
        ' Saving needs a name, a numeric access level and at least one IP mask. Otherwise nothing
        ' happens and the fields keep their text.
        If Not IsNumeric(txtRemoteAdminAccess.Text) Or txtRemoteAdminPname.Text = "" Or lstRemoteAdminIp.Items.Count = 0 Then : Exit Sub : End If
        If NewAdmin = True Then
            ' A password is optional, but if one is given it must be at least 8 characters after
            ' trimming.
            If Trim(txtPassword.Text).Length < 8 And Not Trim(txtPassword.Text).Length = 0 Then
                MsgBox("Enter at least an 8 character password or leave blank.", 64, "Password")
                Exit Sub
            End If
            ' The name and the password are both trimmed and lowercased before the row is added to
            ' the Ident table.
            If Trim(txtPassword.Text).Length >= 8 Then
                Dim arRow(1) As Object
                Dim strUsr As String = CStr(txtRemoteAdminPname.Text.ToLower.Trim)
                Dim strPwd As String = CStr(txtPassword.Text.ToLower.Trim)
                arRow(0) = strUsr
                arRow(1) = strPwd
                dsData.Tables("Ident").Rows.Add(arRow)
            End If
            Dim IPList() As String
            For i As Integer = 0 To lstRemoteAdminIp.Items.Count - 1
                ReDim Preserve IPList(0 To i)
                IPList(i) = CStr(lstRemoteAdminIp.Items(i))
            Next
            AddRemoteAdmin(txtRemoteAdminPname.Text, CInt(txtRemoteAdminAccess.Text), _
                                             ckRemoteAdminIsTemp.Checked, IPList)
            btRemoteAdminSave.Enabled = False
            NewAdmin = False
        Else
            ' Editing overwrites the entry at CurSelAdmin, the index set by the last list view
            ' selection, and then rewrites the whole file.
            RemoteAdminList(CurSelAdmin).pName = txtRemoteAdminPname.Text
            RemoteAdminList(CurSelAdmin).AccessLevel = CInt(txtRemoteAdminAccess.Text)
            RemoteAdminList(CurSelAdmin).IsTemp = ckRemoteAdminIsTemp.Checked
            Dim FinalList() As String
            For i As Integer = 0 To lstRemoteAdminIp.Items.Count - 1
                ReDim Preserve FinalList(0 To i)
                FinalList(i) = CStr(lstRemoteAdminIp.Items(i))
            Next
            ReDim RemoteAdminList(CurSelAdmin).IPArray(0 To UBound(FinalList))
            RemoteAdminList(CurSelAdmin).IPArray = FinalList
            SaveRemoteAdmin()
            btRemoteAdminSave.Enabled = False
        End If
        ' Both branches clear the form afterwards, including the access level. The next save stops
        ' at the numeric check unless a new entry or a selection fills the form again.
        txtRemoteAdminPname.Text = ""
        txtRemoteAdminAccess.Text = ""
        ckRemoteAdminIsTemp.Checked = False
        lstRemoteAdminIp.Items.Clear()
    End Sub

    ''' <summary>
    ''' Fills the form from the selected entry and enables saving. NewAdmin is left as it is, so
    ''' which branch the save takes still depends on the last New or Save click. An exception ends
    ''' the method quietly and leaves the form partly filled.
    ''' </summary>
    Private Sub lvRemoteAdmin_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvRemoteAdmin.SelectedIndexChanged
        Try
            If lvRemoteAdmin.SelectedItems.Count = 0 Then
                btRemoteAdminSave.Enabled = False
                Exit Sub
            End If
            Dim intSelected As Integer = lvRemoteAdmin.SelectedItems(0).Index
            CurSelAdmin = intSelected
            txtRemoteAdminPname.Text = RemoteAdminList(intSelected).pName
            txtRemoteAdminAccess.Text = CStr(RemoteAdminList(intSelected).AccessLevel)
            ckRemoteAdminIsTemp.Checked = RemoteAdminList(intSelected).IsTemp
            lstRemoteAdminIp.Items.Clear()
            For i As Integer = (LBound(RemoteAdminList(intSelected).IPArray)) To UBound(RemoteAdminList(intSelected).IPArray)
                lstRemoteAdminIp.Items.Add(RemoteAdminList(intSelected).IPArray(i))
            Next
            btRemoteAdminSave.Enabled = True
        Catch
        End Try

    End Sub

End Class
