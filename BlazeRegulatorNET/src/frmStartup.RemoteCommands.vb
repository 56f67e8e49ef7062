Imports System
Imports System.IO
Imports System.Xml
Imports System.Data
Imports Microsoft.VisualBasic

Partial Public Class frmStartup
    Inherits System.Windows.Forms.Form

#Region " Events "

    ''' <summary>
    ''' Runs only when a remote admin row is selected, since CurSelAdmin holds -1 when nothing is
    ''' selected. The entry is removed by the text of that row. The selection and the edit fields
    ''' are then reset, and Save is disabled so the cleared fields can't be saved as a new entry.
    ''' Any exception, such as a stale index, is swallowed and leaves the form as it was.
    ''' </summary>
    Private Sub mnuRemoteAdminRemove_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuRemoteAdminRemove.Click
        Try
            If CurSelAdmin <> -1 Then
                RemoveRemoteAdmin(lvRemoteAdmin.Items(CurSelAdmin).Text)
                CurSelAdmin = -1
                txtRemoteAdminPname.Text = ""
                txtRemoteAdminAccess.Text = ""
                ckRemoteAdminIsTemp.Checked = False
                lstRemoteAdminIp.Items.Clear()
                btRemoteAdminSave.Enabled = False
            End If
        Catch noitm As Exception
        End Try
    End Sub

#End Region

#Region " Methods "

    ''' <summary>
    ''' Builds one chat line listing the syntax of every command in the remote command file, with no
    ''' access filtering. Each name is appended as " name, " and the last two characters are then
    ''' cut off. For commands a and b the result is "Current in game command list:  a,  b". With no
    ''' commands at all, the cut removes the header's own ": " instead.
    ''' </summary>
    Private Function GetCommandList() As String
        Dim XMLDoc As New Xml.XmlDocument
        ' Clearing the resolver stops the document from resolving external resources, such as
        ' DTDs, while the file is read.
        XMLDoc.XmlResolver = Nothing
        ' The file is read again on each call, so edits to the command file take effect without
        ' restarting.
        XMLDoc.Load(RemoteCommandFile)
        Dim CommandList As Xml.XmlNodeList = XMLDoc.GetElementsByTagName("command")
        Dim chatbuffer As String = "Current in game command list: "
        For Each CommandNode As Xml.XmlNode In CommandList
            chatbuffer = chatbuffer & " " & CommandNode.Attributes("syntax").Value & ", "
        Next CommandNode
        GetCommandList = chatbuffer.Substring(0, Len(chatbuffer) - 2)
    End Function

    ''' <summary>
    ''' This is the same list as the overload above, but it keeps only commands whose access
    ''' attribute is greater than or equal to the caller's level. For example, level 2 sees commands
    ''' marked 2 or 5 but not 1, so a lower number reaches more commands. FillPublicVariables uses
    ''' this overload when a player name is known.
    ''' </summary>
    Private Function GetCommandList(ByVal access As Integer) As String
        Dim XMLDoc As New Xml.XmlDocument
        XMLDoc.XmlResolver = Nothing
        XMLDoc.Load(RemoteCommandFile)
        Dim CommandList As Xml.XmlNodeList = XMLDoc.GetElementsByTagName("command")
        Dim chatbuffer As String = "Current in game command list: "
        For Each CommandNode As Xml.XmlNode In CommandList
            ' The attribute string is converted implicitly to compare it as a number. A command
            ' node without an access attribute makes this line throw.
            If access <= CommandNode.Attributes("access").Value Then
                chatbuffer = chatbuffer & " " & CommandNode.Attributes("syntax").Value & ", "
            End If
        Next CommandNode
        GetCommandList = chatbuffer.Substring(0, Len(chatbuffer) - 2)
    End Function

    ''' <summary>
    ''' The command file is scanned once, and every node whose syntax equals strCommand and whose
    ''' access value is at least Access is run. Two nodes with the same syntax both run in file
    ''' order. The node's type attribute picks one of six paths. "command" writes a single setting.
    ''' "macro" runs a list of actions. "msg", "amsg" and "fdscommand" send one action text.
    ''' "warning" counts a warning against strParameter. "function" runs a named built-in. Every
    ''' outgoing text goes through FillPublicVariables, so %tokens are expanded against the current
    ''' game state.
    ''' </summary>
    Public Function ProcessRemoteCommand(ByVal strCommand As String, ByVal Access As Integer, Optional ByVal strParameter As String = "", Optional ByVal strDefault As String = "", Optional ByVal strPlayer As String = "") As String
        'Processes the remote admin/user XML commands
        'Pass the command to pseudo-run, the access level of the user, and optional strParameter if applicable
        Dim XMLDoc As New Xml.XmlDocument
        XMLDoc.XmlResolver = Nothing
        XMLDoc.Load(RemoteCommandFile)
        Dim CommandList As Xml.XmlNodeList = XMLDoc.GetElementsByTagName("command")
        Dim strProcessReturn As String

        For Each CommandNode As Xml.XmlNode In CommandList
            ' The access check uses the same rule as GetCommandList(access): a caller may run a
            ' command only when its level is less than or equal to the command's access value.
            If CommandNode.Attributes("syntax").Value = strCommand And Access <= CommandNode.Attributes("access").Value AndAlso CommandNode.Attributes IsNot Nothing Then    'Check for command, also compares access
                Select Case CommandNode.Attributes("type").Value
                    Case "command"
                        'This command type just records data, so we deal with settings saving here
                        If CommandNode.SelectSingleNode("setting").InnerText = "" Then
                        Else
                            'Type of variables are...
                            'int = 0 if only ajustment
                            'string = null if only adjustment
                            'bool = needs nothing, will add/remove based on existence.
                            'list = needs nothing, should be parsed in different handler
                            Select Case CommandNode.Attributes("vartype").Value
                                Case "int"
                                    ' An adjustment with no value becomes "0". strParameter is
                                    ' ByVal, so the change stays local, but the later actions for
                                    ' this call see "0".
                                    If strParameter = "" Then strParameter = 0
                                Case "string"
                                    'No "default" change for string.  They MUST have a parameter
                                Case Else
                            End Select
                            ' The value attribute is the INI key, and the node text, after token
                            ' filling, is the value written. INIChange writes nothing when either
                            ' is empty but still reloads the file. A single "Settings Updated"
                            ' message is then sent to the game.
                            INIChange(CommandNode.Attributes("settingsfile").Value, CommandNode.Attributes("value").Value, FillPublicVariables(CommandNode.InnerText, strParameter, strPlayer))
                            FDSTalk.FDSSendMessage("Settings Updated")
                        End If

                    Case "macro"
                        'First, deal with the BR internal commands
                        Dim CommandActionList As XmlNodeList = CommandNode.SelectNodes("actions/action")
                        ' Each action node is processed in document order. Messages, settings and
                        ' functions therefore happen in the order the macro lists them, and later
                        ' actions see any default that an earlier "setting" action put into
                        ' strParameter.
                        If CommandActionList IsNot Nothing Then
                            For Each ActionNode As Xml.XmlNode In CommandActionList
                                Select Case ActionNode.Attributes("type").Value
                                    Case "msg"
                                        FDSTalk.FDSSendMessage(FillPublicVariables(ActionNode.InnerText, strParameter, strPlayer))

                                    Case "amsg"
                                        FDSTalk.FDSAdminMessage(FillPublicVariables(ActionNode.InnerText, strParameter, strPlayer))

                                    Case "fdscommand"
                                        FDSTalk.FDSSendRaw(FillPublicVariables(ActionNode.InnerText, strParameter, strPlayer))

                                    ' Action nodes read "varType" with a capital T, while command
                                    ' nodes read "vartype". XML attribute names are
                                    ' case-sensitive, so each kind of node must use its own
                                    ' spelling or the lookup fails.
                                    Case "setting"
                                        Select Case ActionNode.Attributes("varType").Value
                                            Case "int"
                                                ' This matches the int default in the "command"
                                                ' branch: an empty parameter becomes "0" before the
                                                ' setting is written.
                                                If strParameter = "" Then strParameter = "0"
                                            Case "string"

                                            Case "list"
                                        End Select

                                        INIChange(ActionNode.Attributes("settingsfile").Value, ActionNode.Attributes("value").Value, FillPublicVariables(ActionNode.InnerText, strParameter, strPlayer))


                                    ' Only players found online can be warned. An offline name
                                    ' does nothing and sends no reply.
                                    Case "warning"
                                        'Does warning action
                                        If CheckPlayerOnLine(strParameter) Then
                                            Warning.AddWarning(strParameter) 'Add a warning
                                            ' The kick happens only once GetWarning reports more
                                            ' than 3 for the name. The player's ID is looked up by
                                            ' name at that moment. The counter is cleared
                                            ' afterwards, so later warnings start again from zero.
                                            If Warning.GetWarning(strParameter) > 3 Then
                                                FDSTalk.FDSKickPlayer(Players.GetPlayerID(strParameter)) 'Kick the player
                                                FDSTalk.FDSSendMessage(strParameter & " has exceeded the 3 warning rule, and has been kicked from the server until the next reboot.")
                                                Warning.ClearWarning(strParameter)
                                            End If
                                        End If

                                    Case "function"
                                        'for miscelaneous functions.  "Function", child node of InnerText for ARA.
                                        If ActionNode.InnerText <> "" Then
                                            Select Case ActionNode.Attributes("name").Value
                                                Case "AddTempMod"
                                                    ' Each Add* case grants a different TempMods level
                                                    ' but follows the same pattern: the target must be
                                                    ' online, and the reply text comes from
                                                    ' Mods.AddTempMod.
                                                    If CheckPlayerOnLine(strParameter) Then
                                                        FDSTalk.FDSSendMessage(Mods.AddTempMod(strParameter, TempMods.Level.TOP))
                                                    Else
                                                        FDSTalk.FDSSendMessage(strParameter & " is not in the game.")
                                                    End If
                                                Case "DelTempMod"
                                                    ' Removal is allowed when the target's mod level is
                                                    ' at least the caller's Access. With Access 2, a
                                                    ' target at level 3 is removed, but a target at
                                                    ' level 1 "outranks you".
                                                    If Mods.GetModLevel(strParameter) >= Access Then
                                                        FDSTalk.FDSSendMessage(Mods.DelTempMod(strParameter))
                                                    Else
                                                        FDSTalk.FDSSendMessage(strParameter & " outranks you, no action taken.")
                                                    End If

                                                Case "AddHalfMod"
                                                    If CheckPlayerOnLine(strParameter) Then
                                                        FDSTalk.FDSSendMessage(Mods.AddTempMod(strParameter, TempMods.Level.HOP))
                                                    Else
                                                        FDSTalk.FDSSendMessage(strParameter & " is not in the game.")
                                                    End If
                                                Case "AddMod"
                                                    If CheckPlayerOnLine(strParameter) Then
                                                        FDSTalk.FDSSendMessage(Mods.AddTempMod(strParameter, TempMods.Level.OP))
                                                    Else
                                                        FDSTalk.FDSSendMessage(strParameter & " is not in the game.")
                                                    End If
                                                Case "AddSop"
                                                    If CheckPlayerOnLine(strParameter) Then
                                                        FDSTalk.FDSSendMessage(Mods.AddTempMod(strParameter, TempMods.Level.SOP))
                                                    Else
                                                        FDSTalk.FDSSendMessage(strParameter & " is not in the game.")
                                                    End If
                                                Case "AddFounder"
                                                    If CheckPlayerOnLine(strParameter) Then
                                                        FDSTalk.FDSSendMessage(Mods.AddTempMod(strParameter, TempMods.Level.FOUNDER))
                                                    Else
                                                        FDSTalk.FDSSendMessage(strParameter & " is not in the game.")
                                                    End If
                                                ' Clears every temporary mod with no reply in the
                                                ' game.
                                                Case "ClearTempMods"
                                                    Mods.ClearAllMods()
                                                Case "ShowTempMods"
                                                    FDSTalk.FDSSendMessage(Mods.ShowTempMods(TempMods.Level.TOP))
                                                Case "ShowHalfMods"
                                                    FDSTalk.FDSSendMessage(Mods.ShowTempMods(TempMods.Level.HOP))
                                                Case "ShowSops"
                                                    FDSTalk.FDSSendMessage(Mods.ShowTempMods(TempMods.Level.SOP))
                                                Case "ShowFounders"
                                                    FDSTalk.FDSSendMessage(Mods.ShowTempMods(TempMods.Level.FOUNDER))
                                                Case "ClearMaps"
                                                    Dim i As Integer
                                                    ' Every item except the first is removed by deleting
                                                    ' index 1 again and again. For 4 maps, i runs from 1
                                                    ' to 3, three removals happen, and only item 0 is
                                                    ' left. The loop counter is never used as an index,
                                                    ' so the shrinking list doesn't shift the removals.
                                                    For i = 1 To lstGameMaps.Items.Count - 1
                                                        lstGameMaps.Items.RemoveAt(1)
                                                    Next i
                                                    ' The trimmed map list is written to the config file
                                                    ' currently selected in the data folder, so the
                                                    ' change outlasts a reload.
                                                    SaveGameConfigFile(txtBRFDSDir.Text & "data\" & cmbFDSConfigFiles.Text)

                                                Case "Ban"
                                                    ' The ban is passed on as an IRC chat line "!ban
                                                    ' name", sent under the bot's own trimmed nick,
                                                    ' instead of acting on the game server directly.
                                                    IRC_IRC_Chat(Trim(txtIRCNick.Text), "!ban " & strParameter)

                                                Case "AutoRotate"
                                                    ' Only the exact text "on" turns the feature on. Any
                                                    ' other value, including an empty one, turns it off.
                                                    ' The timer and the checkbox are set together so the
                                                    ' form matches the timer's state.
                                                    If strParameter = "on" Then
                                                        tmrAutoRotate.Enabled = True
                                                        ckBREnableAutoRotate.Checked = True
                                                    Else
                                                        tmrAutoRotate.Enabled = False
                                                        ckBREnableAutoRotate.Checked = False
                                                    End If
                                                Case "VehicleKick"
                                                    ' Like AutoRotate, each of these toggles sets its
                                                    ' checkbox to on only for an exact "on" and to off
                                                    ' for anything else.
                                                    If strParameter = "on" Then
                                                        ckAdminKickVehiclePurchase.Checked = True
                                                    Else
                                                        ckAdminKickVehiclePurchase.Checked = False
                                                    End If
                                                Case "VehicleWarn"
                                                    If strParameter = "on" Then
                                                        ckAdminWarnVehcilePurchase.Checked = True
                                                    Else
                                                        ckAdminWarnVehcilePurchase.Checked = False
                                                    End If
                                                Case "KeywordKick"
                                                    If strParameter = "on" Then
                                                        ckAdminKickKeyword.Checked = True
                                                    Else
                                                        ckAdminKickKeyword.Checked = False
                                                    End If
                                                Case "KeywordWarn"
                                                    If strParameter = "on" Then
                                                        ckAdminWarningKeyword.Checked = True
                                                    Else
                                                        ckAdminWarningKeyword.Checked = False
                                                    End If
                                                Case "AutoRotateMsg"
                                                    ' A random message number from 1 to the message
                                                    ' count is picked. With 5 messages, UBound is 4,
                                                    ' Rnd()*5 falls in [0,5), Int gives 0 to 4, and
                                                    ' adding 1 gives 1 to 5. It is 1-based so it can be
                                                    ' shown to players and then indexed with -1.
                                                    Dim chatcounter As Integer = Int(Rnd() * (UBound(AutoRotateText) + 1)) + 1
                                                    ' With no parameter, or a non-numeric one, the
                                                    ' random message is sent with its number as a
                                                    ' prefix. This tells players which number to ask
                                                    ' for.
                                                    If strParameter = "" Or Not IsNumeric(strParameter) Then    'Print random - no args
                                                        FDSTalk.FDSSendMessage(chatcounter & ". " & FillPublicVariables(AutoRotateText(chatcounter - 1), strParameter, strPlayer))
                                                    ElseIf CInt(strParameter) <= UBound(AutoRotateText) + 1 And CInt(strParameter) > 0 Then 'Requests specific message
                                                        ' strParameter is a string, and VB converts it to a
                                                        ' number implicitly before subtracting 1 to get the
                                                        ' 0-based index.
                                                        FDSTalk.FDSSendMessage(FillPublicVariables(AutoRotateText(strParameter - 1), strParameter, strPlayer))
                                                    Else    'was out of range, print random
                                                        FDSTalk.FDSSendMessage(chatcounter & ". " & FillPublicVariables(AutoRotateText(chatcounter - 1), strParameter, strPlayer))
                                                    End If
                                                Case "StartVote"
                                                    ' The success and failure texts come from the parent
                                                    ' command node, not from this action. They are
                                                    ' filled before StartVote receives them, so their
                                                    ' tokens reflect the time the vote starts.
                                                    StartVote(FillPublicVariables(CommandNode.SelectSingleNode("success").InnerText, strParameter, strPlayer), FillPublicVariables(CommandNode.SelectSingleNode("failure").InnerText, strParameter, strPlayer))
                                                Case "ShowMods"
                                                    Dim Temp As String
                                                    ' When ckID is checked, the names come from
                                                    ' LoggedRA. Otherwise, remote admins are listed only
                                                    ' if their name exactly matches an entry in either
                                                    ' team list. A name found in both team lists is
                                                    ' added twice.
                                                    If ckID.Checked = True Then
                                                        For Z = 0 To LoggedRA.Count - 1
                                                            Temp = Temp & LoggedRA(Z) & "; "
                                                        Next Z
                                                    Else
                                                        Dim j As Integer
                                                        For j = 0 To lvRemoteAdmin.Items.Count - 1
                                                            If lstGDI.FindStringExact(lvRemoteAdmin.Items(j).Text) >= 0 Then
                                                                Temp = Temp & lvRemoteAdmin.Items(j).Text & "; "
                                                            End If
                                                            If lstNod.FindStringExact(lvRemoteAdmin.Items(j).Text) >= 0 Then
                                                                Temp = Temp & lvRemoteAdmin.Items(j).Text & "; "
                                                            End If
                                                        Next j
                                                    End If
                                                    ' Temp begins as Nothing, and VB treats a Nothing
                                                    ' string as equal to "", so an empty result picks
                                                    ' the "no moderators" text. The temporary OP listing
                                                    ' is added in both cases.
                                                    If Temp <> "" Then
                                                        Temp = "Current Mods In Game are " & Temp & ".  " & Mods.ShowTempMods(TempMods.Level.OP)
                                                    Else
                                                        Temp = "There are no moderators online at this time.  " & Mods.ShowTempMods(TempMods.Level.OP)
                                                    End If
                                                    FDSTalk.FDSSendMessage(Temp)

                                            End Select
                                        End If
                                End Select
                            Next ActionNode
                        End If

                    Case "msg"
                        ' These single-action types read the first "action" child only. Empty text
                        ' sends nothing for msg and amsg, but the fdscommand type below sends its
                        ' text even when empty.
                        If CommandNode.SelectSingleNode("action").InnerText <> "" Then
                            FDSTalk.FDSSendMessage(FillPublicVariables(CommandNode.SelectSingleNode("action").InnerText, strParameter, strPlayer))
                        End If

                    Case "amsg"
                        If CommandNode.SelectSingleNode("action").InnerText <> "" Then
                            FDSTalk.FDSAdminMessage(FillPublicVariables(CommandNode.SelectSingleNode("action").InnerText, strParameter, strPlayer))
                        End If

                    Case "fdscommand"
                        FDSTalk.FDSSendRaw(FillPublicVariables(CommandNode.SelectSingleNode("action").InnerText, strParameter, strPlayer))

                    ' The same rules apply as for the macro warning action: an online check, a
                    ' kick when the count passes 3, then the count is cleared.
                    Case "warning"
                        'Does warning action
                        If CheckPlayerOnLine(strParameter) Then
                            Warning.AddWarning(strParameter) 'Add a warning
                            If Warning.GetWarning(strParameter) > 3 Then
                                FDSTalk.FDSKickPlayer(Players.GetPlayerID(strParameter)) 'Kick the player
                                FDSTalk.FDSSendMessage(strParameter & " has exceeded the 3 warning rule, and has been kicked from the server until the next reboot.")
                                Warning.ClearWarning(strParameter)
                            End If
                        End If

                    Case "function"
                        'for miscelaneous functions.  "Function", child node of InnerText for ARA.
                        If CommandNode.SelectSingleNode("action").InnerText <> "" Then
                            Select Case CommandNode.Attributes("name").Value
                                Case "ClearMaps"
                                    Dim i As Integer
                                    For i = 1 To lstGameMaps.Items.Count - 1
                                        lstGameMaps.Items.RemoveAt(1)
                                    Next i
                                    SaveGameConfigFile(txtBRFDSDir.Text & "data\" & cmbFDSConfigFiles.Text)
                                Case "AutoRotate"
                                    If strParameter = "on" Then
                                        tmrAutoRotate.Enabled = True
                                        ckBREnableAutoRotate.Checked = True
                                    Else
                                        tmrAutoRotate.Enabled = False
                                        ckBREnableAutoRotate.Checked = False
                                    End If
                                Case "VehicleKick"
                                    If strParameter = "on" Then
                                        ckAdminKickVehiclePurchase.Checked = True
                                    Else
                                        ckAdminKickVehiclePurchase.Checked = False
                                    End If
                                Case "VehicleWarn"
                                    If strParameter = "on" Then
                                        ckAdminWarnVehcilePurchase.Checked = True
                                    Else
                                        ckAdminWarnVehcilePurchase.Checked = False
                                    End If
                                Case "KeywordKick"
                                    If strParameter = "on" Then
                                        ckAdminKickKeyword.Checked = True
                                    Else
                                        ckAdminKickKeyword.Checked = False
                                    End If
                                Case "KeywordWarn"
                                    If strParameter = "on" Then
                                        ckAdminWarningKeyword.Checked = True
                                    Else
                                        ckAdminWarningKeyword.Checked = False
                                    End If
                                Case "AutoRotateMsg"
                                    ' The numbering and range rules match the macro version. Here,
                                    ' though, the stored message is sent as it is, with no %token
                                    ' filling.
                                    Dim chatcounter As Integer = Int(Rnd() * (UBound(AutoRotateText) + 1)) + 1
                                    ' Like the macro branch, a number out of range gets a random message.
                                    If strParameter = "" OrElse Not IsNumeric(strParameter) OrElse CInt(strParameter) > UBound(AutoRotateText) + 1 OrElse CInt(strParameter) <= 0 Then
                                        FDSTalk.FDSSendMessage(chatcounter & ". " & AutoRotateText(chatcounter - 1))
                                    Else
                                        FDSTalk.FDSSendMessage(AutoRotateText(strParameter - 1))
                                    End If
                                Case "StartVote"
                                    ' Unlike the macro version, a "message" child is announced
                                    ' before the vote starts. It is filled with the same parameter
                                    ' and player.
                                    FDSTalk.FDSSendMessage(FillPublicVariables(CommandNode.SelectSingleNode("message").InnerText, strParameter, strPlayer))
                                    StartVote(FillPublicVariables(CommandNode.SelectSingleNode("success").InnerText, strParameter, strPlayer), FillPublicVariables(CommandNode.SelectSingleNode("failure").InnerText, strParameter, strPlayer))
                                Case "ShowMods"
                                    Dim Temp As String
                                    If ckID.Checked = True Then
                                        For Z = 0 To LoggedRA.Count - 1
                                            Temp = Temp & LoggedRA(Z) & "; "
                                        Next Z
                                    Else
                                        ' Z is used here without a Dim of its own, like the
                                        ' LoggedRA loop above.
                                        For Z = 0 To lvRemoteAdmin.Items.Count - 1
                                            If lstGDI.FindStringExact(lvRemoteAdmin.Items(Z).Text) >= 0 Then
                                                Temp = Temp & lvRemoteAdmin.Items(Z).Text & "; "
                                            End If
                                            If lstNod.FindStringExact(lvRemoteAdmin.Items(Z).Text) >= 0 Then
                                                Temp = Temp & lvRemoteAdmin.Items(Z).Text & "; "
                                            End If
                                        Next
                                    End If
                                    If Temp <> "" Then
                                        Temp = "Current Mods In Game are " & Temp & "  " & Mods.ShowTempMods(TempMods.Level.OP)
                                    Else
                                        Temp = "There are no moderators online at this time.  " & Mods.ShowTempMods(TempMods.Level.OP)
                                    End If
                                    FDSTalk.FDSSendMessage(Temp)
                            End Select
                        End If
                End Select
            End If
        Next CommandNode

        ' When strProcessReturn holds no text, the caller's strDefault is returned. With the
        ' optional argument left out, this is the empty string.
        If strProcessReturn = "" Then
            ProcessRemoteCommand = strDefault
        Else
            ProcessRemoteCommand = strProcessReturn
        End If
    End Function

    ''' <summary>
    ''' strSettingsFile chooses the target. "game" writes to the [Settings] section of the config
    ''' file selected in the data folder. "server" writes to the [Server] section of server.ini in
    ''' the FDS folder. Any other value does nothing at all.
    ''' </summary>
    Private Function INIChange(ByVal strSettingsFile As String, ByVal strKey As String, ByVal strValue As String)
        'First, detirmine the file to save to - Note that "NONE" command type should NOT call this routine.
        Select Case strSettingsFile
            Case "game"
                Dim IniFile As New IniFile(txtBRFDSDir.Text & "data\" & cmbFDSConfigFiles.Text)
                ' Both key and value must be non-empty for a write. The reload below runs anyway,
                ' so the form is refreshed even when nothing changed.
                If strKey <> "" And strValue <> "" Then
                    IniFile.WriteString("Settings", strKey, strValue)
                End If
                ' The game config is reloaded from the same path it was written to, so the form
                ' shows the value that was just saved.
                LoadGameConfigFile(txtBRFDSDir.Text & "data\" & cmbFDSConfigFiles.Text)
            Case "server"
                Dim IniFile As New IniFile(txtBRFDSDir.Text & "server" & ".ini")
                If strKey <> "" And strValue <> "" Then
                    IniFile.WriteString("Server", strKey, strValue)
                End If
                ' The server settings are refreshed through LoadFDSConfigFiles instead of a direct
                ' file load.
                LoadFDSConfigFiles()
        End Select
    End Function

    ''' <summary>
    ''' Expands the %tokens in a message template using the current form state, the ladder and the
    ''' optional parameter and player name. Tokens are replaced one after another, in a fixed order,
    ''' across the whole string with case-sensitive matching. Unknown tokens stay in the text.
    ''' </summary>
    Private Function FillPublicVariables(ByVal strReplaceString As String, Optional ByVal strParameter As String = "", Optional ByVal strPlayer As String = "") As String
        'First, the static vars
        Dim strReplacement As String = strReplaceString
        ' "%maptime" must be replaced before "%map". Otherwise "%map" would match its prefix and
        ' turn "%maptime" into the map name followed by "time".
        strReplacement = Replace(strReplacement, "%maptime", LastTime, 1, -1, CompareMethod.Binary)
        strReplacement = Replace(strReplacement, "%map", lblCurrentMap.Text, 1, -1, CompareMethod.Binary)
        strReplacement = Replace(strReplacement, "%nextmap", GetNextMap(), 1, -1, CompareMethod.Binary)
        ' The time parts are not zero-padded, so 9 hours, 5 minutes and 3 seconds gives "9:5:3".
        strReplacement = Replace(strReplacement, "%time", Now.Hour & ":" & Now.Minute & ":" & Now.Second, 1, -1, CompareMethod.Binary)
        strReplacement = Replace(strReplacement, "%website", WebURL, 1, -1, CompareMethod.Binary)
        strReplacement = Replace(strReplacement, "%forum", WebForums, 1, -1, CompareMethod.Binary)
        ' An empty parameter or player removes its token completely instead of leaving it in
        ' place.
        strReplacement = Replace(strReplacement, "%parameter", strParameter, 1, -1, CompareMethod.Binary)
        strReplacement = Replace(strReplacement, "%rules", ServerRules, 1, -1, CompareMethod.Binary)
        strReplacement = Replace(strReplacement, "%playername", strPlayer, 1, -1, CompareMethod.Binary)

        'The relamental vars
        Dim strRank As String
        Dim TmpRank As BRLocalLadder.LocalLadder.PlayerLadderInfo
        ' The rank source is chosen in this order. A numeric parameter looks up that ladder
        ' position, so "5" finds rank #5. Otherwise a known player looks up their own rank.
        ' Otherwise the parameter is used as a player name. The lookup runs on every call, even
        ' when the template has no %rank.
        If IsNumeric(strParameter) Then
            'Rank type command
            TmpRank = Lad.GetLadder(CInt(strParameter))
        ElseIf strPlayer <> "" Then
            'For when they use user rank
            TmpRank = Lad.GetLadder(strPlayer)
        Else
            'For when they want a named rank
            TmpRank = Lad.GetLadder(strParameter)
        End If
        ' An empty PlayerName in the result means the lookup found no one, and that becomes
        ' "Player not found".
        If TmpRank.PlayerName <> "" Then
            strRank = TmpRank.PlayerName & " is currently ranked #" & TmpRank.Rank
        Else
            strRank = "Player not found"
        End If

        strReplacement = Replace(strReplacement, "%rank", strRank, 1, -1, CompareMethod.Binary)

        If strPlayer <> "" Then
            ' When a player is known, the command list is filtered by that player's remote admin
            ' level from CheckForRemoteAdmin. Without a player, every command is listed. The
            ' command file is read again in both cases.
            strReplacement = Replace(strReplacement, "%commands", GetCommandList(CheckForRemoteAdmin(strPlayer)), 1, -1, CompareMethod.Binary)
        Else
            strReplacement = Replace(strReplacement, "%commands", GetCommandList(), 1, -1, CompareMethod.Binary)
        End If

        Return strReplacement
    End Function

    ''' <summary>
    ''' Loads the message list used by AutoRotateMsg from AutoRotate.txt in the startup folder. Each
    ''' non-empty line becomes one entry, in file order.
    ''' </summary>
    Private Sub LoadAutoRotate()
        Try
            Dim iFile As Integer
            Dim sData As String
            Dim I As Integer
            sData = ""
            ' FreeFile provides an unused file number for the legacy FileOpen and LineInput calls.
            ' The same number must be passed to FileClose.
            iFile = FreeFile()
            sData = Application.StartupPath & "\AutoRotate.txt"
            ' The array is reset to a single element first. If the file is missing or has no
            ' usable lines, UBound stays 0, so AutoRotateMsg still has one slot to pick.
            ReDim AutoRotateText(0)
            FileOpen(iFile, sData, OpenMode.Input)
            Do Until EOF(iFile)
                sData = LineInput(iFile)
                ' Blank lines are skipped, so message numbers count only lines with text. For
                ' lines "a", "", "b", message 2 is "b".
                If sData <> "" Then
                    ' The array grows by one for each kept line, and Preserve keeps the entries
                    ' already stored. The first kept line fills the slot made by the reset above.
                    ReDim Preserve AutoRotateText(I)
                    AutoRotateText(I) = sData
                    I = I + 1
                End If
            Loop
            ' A failure while reading skips this close and is swallowed by the Catch. Lines read
            ' before the failure stay in the array.
            FileClose(iFile)
        Catch exAuto As Exception
        End Try
    End Sub

#End Region

End Class
