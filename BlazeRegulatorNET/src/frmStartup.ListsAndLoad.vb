' Runs the main form's startup and shutdown, keeps the ban and keyword lists, and applies warn and
' kick rules to players through FDSTalk. Bans.txt and Keywords.txt sit beside the executable and
' are read into list boxes at load. Every add or remove then rewrites the whole file from the list
' box, and the checks read only the list boxes. Startup reads the command-line switches and runs
' the loaders in a fixed order under a progress form. It then opens the FDS link from the port
' fields and reads data.xml. Closing drops the link and writes data.xml back.
Imports System.Windows.Forms
Imports System.xml


Partial Public Class frmStartup
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Appends one line to a log file chosen by Type and named with today's month, day and year,
    ''' with no zero padding. Month 3, day 5 gives "chat_3-5-" plus the four-digit year and ".txt".
    ''' The log path text is joined to the name with nothing in between, so it must end with a
    ''' separator. Any error, such as a missing folder, is swallowed and the line is lost.
    ''' </summary>
    Private Function AddToLog(ByVal strLine As String, ByVal Type As Integer)
        Try
            Dim strLogFilename As String

            strLogFilename = txtLogPath.Text

            ' A Type outside 0 to 6 matches no case, so the file name stays as the bare log path.
            Select Case Type
                Case 0
                    strLogFilename = strLogFilename & "chat_" & Month(Now) & "-" & DateAndTime.Day(Now) & "-" & Year(Now) & ".txt"
                Case 1
                    strLogFilename = strLogFilename & "teamchat_" & Month(Now) & "-" & DateAndTime.Day(Now) & "-" & Year(Now) & ".txt"
                Case 2
                    strLogFilename = strLogFilename & "serverpages_" & Month(Now) & "-" & DateAndTime.Day(Now) & "-" & Year(Now) & ".txt"
                Case 3
                    strLogFilename = strLogFilename & "vehicles_" & Month(Now) & "-" & DateAndTime.Day(Now) & "-" & Year(Now) & ".txt"
                Case 4
                    strLogFilename = strLogFilename & "playerip_" & Month(Now) & "-" & DateAndTime.Day(Now) & "-" & Year(Now) & ".txt"
                Case 5
                    strLogFilename = strLogFilename & "kick_ban_" & Month(Now) & "-" & DateAndTime.Day(Now) & "-" & Year(Now) & ".txt"
                Case 6
                    strLogFilename = strLogFilename & "Archive_" & Month(Now) & "-" & DateAndTime.Day(Now) & "-" & Year(Now) & ".txt"
            End Select

            Dim FileNum As Integer

            ' FreeFile hands out an unused file number each call, so these legacy file handles
            ' never collide with the ones the other methods open.
            FileNum = FreeFile()
            ' Append mode creates the file when it is absent and writes after any existing lines.
            FileOpen(FileNum, strLogFilename, OpenMode.Append, OpenAccess.Default, OpenShare.Default)

            Print(FileNum, strLine & vbNewLine)

            FileClose(FileNum)
        Catch ex As Exception
        End Try
    End Function

#Region "Player Ban List"
    ''' <summary>
    ''' Items.Contains compares whole items, so the name must equal a ban entry exactly. A hit kicks
    ''' by name and returns True. A miss reaches End Function and returns the Boolean default,
    ''' False.
    ''' </summary>
    Private Function CheckBRBanList(ByVal pName As String) As Boolean
        If lstBanList.Items.Contains(pName) = True Then
            FDSTalk.FDSKickPlayer(pName)
            Return True
        End If
    End Function

    ''' <summary>
    ''' Fills the ban list box from Bans.txt, adding to what is already there, and returns False if
    ''' the file is missing or unreadable. Nothing is shown to the user on failure.
    ''' </summary>
    Private Function LoadBRBanList() As Boolean
        Dim FileNum As Integer

        FileNum = FreeFile()
        Try
            FileOpen(FileNum, Application.StartupPath & "\Bans.txt", OpenMode.Input, OpenAccess.Default, OpenShare.Default)
            Dim strRemove As String

            Do Until EOF(FileNum) = True
                ' Input reads one field at a time, split at commas as well as line ends, so a line
                ' holding a comma comes back as separate entries. Empty fields are skipped.
                Input(FileNum, strRemove)
                If strRemove <> "" Then
                    lstBanList.Items.Add(strRemove)
                End If
            Loop

            FileClose(FileNum)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Duplicates are not checked. The add goes to the list box, and SaveBanList then rewrites
    ''' Bans.txt from it.
    ''' </summary>
    Private Function AddToBRBanList(ByVal pName As String) As Boolean
        lstBanList.Items.Add(pName)
        SaveBanList()
    End Function

    ''' <summary>
    ''' Callers check SelectedIndex first, so a selected item is there to remove. Any exception from
    ''' the remove or the save turns into a False result.
    ''' </summary>
    Private Function RemoveFromBRBanList() As Boolean
        Try
            lstBanList.Items.Remove(lstBanList.SelectedItem)
            SaveBanList()
            Return True
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Output mode truncates Bans.txt, then writes each list box item on its own line in the layout
    ''' LoadBRBanList reads back. There is no Try here, so file errors go to the caller.
    ''' </summary>
    Private Function SaveBanList() As Boolean
        Dim FileNum As Integer

        FileNum = FreeFile()
        FileOpen(FileNum, Application.StartupPath & "\Bans.txt", OpenMode.Output, OpenAccess.Default, OpenShare.Default)

        Dim i As Integer

        For i = 0 To lstBanList.Items.Count - 1
            Print(FileNum, lstBanList.Items(i) & vbNewLine)
        Next

        FileClose(FileNum)
    End Function
#End Region

#Region "Vehicle Check"
    ''' <summary>
    ''' Kicking and warning are two separate settings, and with both checked a player is kicked and
    ''' then warned. A custom message has $playername and $rulesurl replaced before it is sent.
    ''' </summary>
    Private Function VehicleCheck(ByVal pName As String) As Boolean
        Dim strSend As String
        If ckAdminKickVehiclePurchase.Checked = True Then
            If ckAdminCustomVehicleKick.Checked = True Then
                strSend = Replace(txtAdminCustomVehicleKick.Text, "$playername", pName)
                strSend = Replace(strSend, "$rulesurl", RulesUrl)

                FDSTalk.FDSSendMessage(strSend)
                ' The purchase kick passes the name, while the warning-limit kick further down
                ' passes Players.GetPlayerID(pName).
                FDSTalk.FDSKickPlayer(pName)
            Else
                FDSTalk.FDSKickPlayer(pName)
            End If
        End If

        If ckAdminWarnVehcilePurchase.Checked = True Then
            If ckAdminCustomVehicleWarning.Checked = True Then
                strSend = Replace(txtAdminCustomVehicleWarning.Text, "$playername", pName)
                strSend = Replace(strSend, "$rulesurl", RulesUrl)
                FDSTalk.FDSSendMessage(strSend)
            Else
                FDSTalk.FDSSendMessage(pName & " has recieved a warning for purchasing a vehicle on this server... please do NOT do it again...")
            End If

            Dim IsWarned As Integer
            ' AddWarning has to run before GetWarning, so the count read back already includes
            ' this warning.
            Warning.AddWarning(pName)
            IsWarned = Warning.GetWarning(pName)

            ' With a limit of 5, the fourth warning leaves a count of 4 and no kick. The fifth
            ' gives 5, which kicks, announces and clears the count, so the next offence starts
            ' again from 1.
            If IsWarned >= 5 Then
                FDSTalk.FDSKickPlayer(Players.GetPlayerID(pName))
                FDSTalk.FDSSendMessage(pName & " has exceeded the maximum warnings, and has been kicked.")
                Warning.ClearWarning(pName)

            End If
        End If

    End Function
#End Region

#Region "Keyword Checking"
    ''' <summary>
    ''' Returns True when any keyword appears in the text. The warn and kick settings then act on
    ''' their own, the same way they do in VehicleCheck.
    ''' </summary>
    Private Function CheckBRKeywordList(ByVal pName As String, ByVal strText As String) As Boolean
        Dim strSend As String
        Dim i As Integer = 0
        Dim blnKeywordFound As Boolean

        For i = 0 To lstAdminKeywordList.Items.Count - 1
            ' InStr matches anywhere in the text and in any case, so a keyword inside a longer word
            ' also counts. The loop does not stop early, and several hits still give only one
            ' warning or kick.
            If InStr(strText, lstAdminKeywordList.Items(i), CompareMethod.Text) <> 0 Then
                blnKeywordFound = True
            End If
        Next


        If blnKeywordFound = True Then
            If ckAdminWarningKeyword.Checked = True Then
                If ckAdminCustomKeywordWarn.Checked = True Then
                    strSend = Replace(txtAdminCustomKeywordWarn.Text, "$playername", pName)
                    strSend = Replace(strSend, "$rulesurl", RulesUrl)
                    FDSTalk.FDSSendMessage(strSend)
                Else
                    FDSTalk.FDSSendMessage(pName & " has recieved a warning for using inappropriate language on this server... please do NOT do it again...")
                End If

                Dim IsWarned As Integer
                Warning.AddWarning(pName)
                IsWarned = Warning.GetWarning(pName)

                ' Same limit and reset as the vehicle path: a count of 5 or more kicks by player
                ' ID and clears the count.
                If IsWarned >= 5 Then
                    FDSTalk.FDSKickPlayer(Players.GetPlayerID(pName))
                    FDSTalk.FDSSendMessage(pName & " has exceeded the maximum warnings, and has been kicked.")
                    Warning.ClearWarning(pName)

                End If
            End If

            ' Runs whether or not a warning was just given, so a player can be warned and then
            ' kicked for the same message.
            If ckAdminKickKeyword.Checked = True Then
                If ckAdminCustomKeywordKick.Checked = True Then
                    strSend = Replace(txtAdminCustomKeywordKick.Text, "$playername", pName)
                    strSend = Replace(strSend, "$rulesurl", RulesUrl)
                    FDSTalk.FDSSendMessage(strSend)
                    FDSTalk.FDSKickPlayer(pName)
                Else
                    FDSTalk.FDSKickPlayer(pName)
                End If
            End If


        End If

        Return blnKeywordFound
    End Function



    ''' <summary>
    ''' Loads keywords exactly as LoadBRBanList loads bans, comma splitting included. The one
    ''' difference is that a failure shows the exception text in a message box.
    ''' </summary>
    Private Function LoadBRKeywordList() As Boolean
        Dim FileNum As Integer

        FileNum = FreeFile()
        Try
            FileOpen(FileNum, Application.StartupPath & "\Keywords.txt", OpenMode.Input, OpenAccess.Default, OpenShare.Default)
            Dim strRemove As String

            Do Until EOF(FileNum) = True
                Input(FileNum, strRemove)
                If strRemove <> "" Then
                    lstAdminKeywordList.Items.Add(strRemove)
                End If
            Loop

            FileClose(FileNum)
            Return True
        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Despite its name, pName holds the keyword. Duplicates are not checked, and the whole of
    ''' Keywords.txt is rewritten.
    ''' </summary>
    Private Function AddToBRKeywordList(ByVal pName As String) As Boolean
        lstAdminKeywordList.Items.Add(pName)
        SaveKeywordList()
    End Function

    Private Function RemoveFromBRKeywordList() As Boolean
        Try
            lstAdminKeywordList.Items.Remove(lstAdminKeywordList.SelectedItem)
            SaveKeywordList()
            Return True
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Truncates Keywords.txt and writes one keyword per line, the layout LoadBRKeywordList
    ''' expects. File errors go to the caller.
    ''' </summary>
    Private Function SaveKeywordList() As Boolean
        Dim FileNum As Integer

        FileNum = FreeFile()
        FileOpen(FileNum, Application.StartupPath & "\Keywords.txt", OpenMode.Output, OpenAccess.Default, OpenShare.Default)

        Dim i As Integer

        For i = 0 To lstAdminKeywordList.Items.Count - 1
            Print(FileNum, lstAdminKeywordList.Items(i) & vbNewLine)
        Next

        FileClose(FileNum)
    End Function
#End Region

#Region "Startup"
    ''' <summary>
    ''' Startup sequence: read the switches, run the loaders behind a progress form, set up the FDS
    ''' link from the port fields, then run any auto actions and read data.xml. Any
    ''' FileNotFoundException from any step ends the load silently and skips every later step. Other
    ''' exceptions show their message with "- Main Loadup" added.
    ''' </summary>
    Private Sub frmStartup_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        System.Windows.Forms.Application.EnableVisualStyles()
        Dim ls As frmLoading
        Dim i As Integer
        Dim strParam As String
        Dim strSwitches() As String
        Dim blnAutoConnect As Boolean
        Dim blnAutoRunFDS As Boolean
        Dim F As IO.FileStream

        Try
            strParam = ""
            blnAutoConnect = False
            blnAutoRunFDS = False

            ' The arguments are split on single spaces, so a quoted value that contains spaces
            ' arrives in pieces. Any token that is not a known switch overwrites strParam, so the
            ' last one wins and goes to LoadBRConfig.
            If Command() <> "" Then
                'Existing Arguments... I'll handle them here then :)
                strSwitches = Split(Command(), " ")

                For i = 0 To UBound(strSwitches)
                    Dim strCommand As String
                    strCommand = strSwitches(i).ToLower()

                    'Switches
                    Select Case strCommand
                        Case "/autoconnect" 'Auto Connect to FDS via TS
                            blnAutoConnect = True
                            ' This pause runs on the UI thread, once for each /autoconnect token,
                            ' before the loading form appears.
                            System.Threading.Thread.Sleep(1000)
                        Case "/autorunfds"
                            blnAutoRunFDS = True
                        Case Else
                            strParam = strSwitches(i)
                    End Select
                Next
            End If

            ls = New frmLoading
            ls.Show()

            'Loading Xy Configs
            ls.pbLoadingBar.Maximum = 100
            ls.pbLoadingBar.Value = 25
            ls.lblLoadingText.Text = "Loading : Blaze Regulator Configurations..."
            ' DoEvents lets the loading form repaint before the blocking loaders run. Later steps
            ' only change its values without pumping messages.
            Application.DoEvents()
            LoadJoinMessages()
            LoadAutoRotate()
            LoadRulesFile()
            LoadBRConfig(strParam)
            LoadShortCutKeys()

            ls.pbLoadingBar.Value = 35
            ls.lblLoadingText.Text = "Loading : Web Items"
            WebServer.Listen()

            ls.pbLoadingBar.Value = 50
            ls.lblLoadingText.Text = "Loading : Renegade FDS Configurations..."
            LoadFDSConfigFiles()

            ls.pbLoadingBar.Value = 70
            ls.lblLoadingText.Text = "Loading : Blaze Regulator Ban List..."
            LoadBRBanList()

            ls.pbLoadingBar.Value = 80
            ls.lblLoadingText.Text = "Loading : Blaze Regulator Keyword Filters..."
            LoadBRKeywordList()

            ls.pbLoadingBar.Value = 90
            ls.lblLoadingText.Text = "Loading : Blaze Regulator Remote Admin List..."
            LoadRemoteAdmin()

            ls.pbLoadingBar.Value = 100
            ls.Close()

            Me.Text = Me.Text & " Version " & System.Windows.Forms.Application.ProductVersion.ToString()

            ' Empty port fields fall back to 5001 for remote admin and 7000 for the talk port.
            ' Text that is not a number makes the CType calls below throw, which ends up in the
            ' generic catch.
            If txtFDSRemoteAdminPort.Text = "" Then
                txtFDSRemoteAdminPort.Text = 5001
            End If

            If txtBRTalkPort.Text = "" Then
                txtBRTalkPort.Text = 7000
            End If

            fds.intPort1 = CType(txtFDSRemoteAdminPort.Text, Integer)
            fds.intPort2 = CType(txtBRTalkPort.Text, Integer)
            fds.strIP = txtBRFDSIP.Text
            fds.strPass = txtFDSRemoteAdminPass.Text

            ' Only a successful initialize starts tmrService. On failure the buttons that send to
            ' the server are disabled and the talk port is reported.
            If FDSTalk.InitializeFDS(fds) = True Then
                tmrService.Enabled = True
            Else
                btFDSSendToChat.Enabled = False
                btAdminMessage.Enabled = False
                btPlayerInfo.Enabled = False
                btGameInfo.Enabled = False
                btRestart.Enabled = False
                MsgBox("Could not initialize on port " & fds.intPort2, MsgBoxStyle.Exclamation, "Error connecting to FDS")
            End If

            LoadLadder()
            Lad.AppPath = Application.StartupPath

            ' The auto switches run after the FDS setup, through the same handlers as the menu
            ' items, with Nothing for sender and args.
            If blnAutoConnect = True Then
                mnuFileFDSConnect_Click(Nothing, Nothing)
            End If

            If blnAutoRunFDS = True Then
                mnuFileRunFDSNormal_Click(Nothing, Nothing)
            End If

            Warning.LoadWarnings()

            'Read the DataSet in from the XML file.
            F = New IO.FileStream(Application.StartupPath & "\data.xml", IO.FileMode.Open)
            dsData.ReadXML(F)
            F.Close()

        Catch ex As IO.FileNotFoundException
            Exit Sub
        Catch ex As Exception
            Dim strMessage As String
            strMessage = ex.Message & "- Main Loadup"
            If F IsNot Nothing Then F.Close()
            MsgBox(strMessage)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' The web listener is stopped every time. The FDS, timer and IRC teardown runs only while
    ''' IsConnected is set, and it calls the connect menu handler again before shutting FDSTalk
    ''' down.
    ''' </summary>
    Private Sub frmStartup_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        WebServer.EndListen()
        If IsConnected Then
            mnuFileFDSConnect_Click(sender, e)
            tmrService.Enabled = False
            tmrServerCapture.Enabled = False
            FDSTalk.FDSShutdown()
            If IRCConn Then
                IRC.Part(CurRoom, "BR.NET going offline")
                IRC.DisconnectFromServer()
                IRC = Nothing
            End If
            FDSTalk = Nothing
        End If

        Try
            'Save the DataSet per user session
            Dim F As New IO.FileStream(Application.StartupPath & "\data.xml", IO.FileMode.Create)
            dsData.WriteXML(F)
            F.Close()
        Catch ex As IO.IOException
        End Try
    End Sub

    Private Sub cmbFDSGameType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbFDSGameType.SelectedIndexChanged
        If cmbFDSGameType.SelectedIndex <> -1 Then
            ' The text is upper-cased, so the game type matches in any case, and an unknown type
            ' changes nothing. Each known type reloads the FDS config and saves the program
            ' config. ckID stays usable only for WOL and is cleared and disabled for LAN and
            ' GameSpy.
            Select Case cmbFDSGameType.Text.ToUpper
                Case "WOL"
                    ' FDS Start Config
                    tbGS.Enabled = False ' Gamespy is not needed

                    LoadFDSConfigFiles()

                    SaveBRConfig()
                    ckID.Enabled = True
                Case "LAN"
                    ' FDS Start Config
                    tbGS.Enabled = False ' Gamespy is not needed

                    LoadFDSConfigFiles()

                    SaveBRConfig()
                    ckID.Checked = False
                    ckID.Enabled = False
                Case "GAMESPY"
                    ' FDS Start Config
                    tbGS.Enabled = True ' Gamespy is needed

                    LoadFDSConfigFiles()

                    SaveBRConfig()
                    ckID.Checked = False
                    ckID.Enabled = False
            End Select

        End If
    End Sub

    Private Sub cmdFDSSaveConfig_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdFDSSaveConfig.Click
        SaveFDSConfigFiles()
    End Sub

    Private Sub btGSSaveSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btGSSaveSettings.Click
        SaveFDSConfigFiles()
    End Sub

    Private Sub cmbFDSConfigFiles_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbFDSConfigFiles.SelectedIndexChanged
        ' The path is built by plain joining, which needs txtBRFDSDir to end in a backslash. The
        ' two save-settings buttons make sure it does.
        LoadGameConfigFile(txtBRFDSDir.Text & "Data\" & cmbFDSConfigFiles.Text)
    End Sub

    Private Sub btGameSaveFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btGameSaveFile.Click
        SaveGameConfigFile(txtBRFDSDir.Text & "Data\" & cmbFDSConfigFiles.Text)
    End Sub

#Region "Move Game Maps Up/Down/Remove/Add"
    Private Sub btGameMapMoveUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btGameMapMoveUp.Click
        ' Or evaluates both tests, which is harmless here. Nothing moves when there is no
        ' selection or the first item is selected.
        If lstGameMaps.SelectedIndex = -1 Or lstGameMaps.SelectedIndex = 0 Then
            Exit Sub
        End If

        Dim strTemp As String

        ' Swaps the selected map with the one above, then moves the selection up so the same map
        ' stays selected. With index 2 selected, items 2 and 1 swap and the selection becomes 1.
        strTemp = lstGameMaps.Items(lstGameMaps.SelectedIndex)

        lstGameMaps.Items(lstGameMaps.SelectedIndex) = lstGameMaps.Items(lstGameMaps.SelectedIndex - 1)
        lstGameMaps.Items((lstGameMaps.SelectedIndex) - 1) = strTemp

        lstGameMaps.SelectedIndex -= 1
    End Sub

    Private Sub btGameMapMoveDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btGameMapMoveDown.Click
        ' Mirror of move-up: with the last item selected nothing happens, otherwise the map swaps
        ' with the one below and the selection follows it.
        If lstGameMaps.SelectedIndex = -1 Or lstGameMaps.SelectedIndex = (lstGameMaps.Items.Count - 1) Then
            Exit Sub
        End If

        Dim strTemp As String

        strTemp = lstGameMaps.Items(lstGameMaps.SelectedIndex)

        lstGameMaps.Items(lstGameMaps.SelectedIndex) = lstGameMaps.Items(lstGameMaps.SelectedIndex + 1)
        lstGameMaps.Items((lstGameMaps.SelectedIndex) + 1) = strTemp

        lstGameMaps.SelectedIndex += 1
    End Sub

    Private Sub btGameMapRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btGameMapRemove.Click
        ' The rotation is never emptied. With one map left, the message appears even when nothing
        ' is selected.
        If lstGameMaps.Items.Count > 1 Then
            If lstGameMaps.SelectedIndex = -1 Then Exit Sub
            lstGameMaps.Items.RemoveAt(lstGameMaps.SelectedIndex)
        Else
            MsgBox("You need at least one map in rotation...", MsgBoxStyle.Information, "n00b Detection Enabled...")
        End If

    End Sub

    Private Sub btGameMapAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btGameMapAdd.Click
        Dim addMapForm As New frmAddMix

        ' The browser gets the FDS folder and this form, and it is shown modeless, so this form
        ' stays usable while it is open.
        addMapForm.ShowMapBrowser(txtBRFDSDir.Text, Me)

        addMapForm.Show()
    End Sub
#End Region

    Private Sub btBRSaveConfig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btBRSaveConfig.Click
        ' Adds the trailing backslash that later path joins such as "Data\" rely on before the
        ' config is saved. The admin save button below does the same.
        If txtBRFDSDir.Text.EndsWith("\") = False Then txtBRFDSDir.Text = txtBRFDSDir.Text & "\"
        If txtBRRenLogPath.Text.EndsWith("\") = False Then txtBRRenLogPath.Text = txtBRRenLogPath.Text & "\"

        SaveBRConfig()
    End Sub

    Private Sub btAdminSaveSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAdminSaveSettings.Click
        If txtBRFDSDir.Text.EndsWith("\") = False Then txtBRFDSDir.Text = txtBRFDSDir.Text & "\"
        If txtBRRenLogPath.Text.EndsWith("\") = False Then txtBRRenLogPath.Text = txtBRRenLogPath.Text & "\"

        SaveBRConfig()
    End Sub

    Private Sub btBanAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btBanAdd.Click
        ' An empty name is ignored. Any other text is added as typed, with no trimming.
        If txtBanAddUser.Text = "" Then Exit Sub

        AddToBRBanList(txtBanAddUser.Text)
    End Sub

    Private Sub btBanDeleteSelected_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btBanDeleteSelected.Click
        If lstBanList.SelectedIndex < 0 Then Exit Sub

        RemoveFromBRBanList()
    End Sub

    Private Sub btAdminKeywordAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAdminKeywordAdd.Click
        Dim strNewKeyword As String
        ' InputBox returns an empty string when cancelled, so Cancel and an empty entry both end
        ' here with nothing added.
        strNewKeyword = InputBox("Please enter a word to check for", "New Keyword")

        If strNewKeyword = "" Then
            Exit Sub
        End If

        AddToBRKeywordList(strNewKeyword)
    End Sub

    Private Sub btAdminKeywordRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAdminKeywordRemove.Click
        If lstAdminKeywordList.SelectedIndex < 0 Then Exit Sub

        RemoveFromBRKeywordList()
    End Sub

    Private Sub btFDSSendToChat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFDSSendToChat.Click
        ' Nothing is sent while disconnected. The text box is cleared only after a send.
        If txtSendToChat.Text = "" Then Exit Sub
        If IsConnected = False Then Exit Sub
        FDSTalk.FDSSendMessage(txtSendToChat.Text)
        txtSendToChat.Text = ""
    End Sub

End Class
