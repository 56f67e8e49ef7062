Partial Public Class frmStartup
    Inherits System.Windows.Forms.Form

#Region " Vars "

#End Region

#Region " RenegadeConnection1 "
#Region " Events "

    ''' <summary>
    ''' Chr(2) is the IRC bold control code, so the whole reply shows in bold. It goes to CurRoom
    ''' only while IRC is connected, and is copied to CurPubRoom when the public room box is ticked.
    ''' </summary>
    Private Sub RC4_LocateReturn(ByVal retMessage As String) Handles RC4.LocateReturn
        If Me.IRC.IsConnected = True Then
            Me.IRC.Message(Chr(2) & retMessage & Chr(2), CurRoom)
            If chkPublicRoom.Checked = True Then Me.IRC.Message(Chr(2) & retMessage & Chr(2), CurPubRoom)
        End If
    End Sub
    ''' <summary>
    ''' Only the formatted Stats text is posted, in bold, to CurRoom and, with the public room box
    ''' ticked, to CurPubRoom as well.
    ''' </summary>
    Private Sub RC2_WOLStatsReturn(ByVal Stats As String, ByVal RawStats As String) Handles RC2.WOLStatsReturn
        Me.IRC.Message(Chr(2) & Stats & Chr(2), CurRoom)
        If chkPublicRoom.Checked = True Then Me.IRC.Message(Chr(2) & Stats & Chr(2), CurPubRoom)
    End Sub
    ''' <summary>
    ''' Only the nick is wrapped in the bold codes, and " not found." follows in plain text.
    ''' </summary>
    Private Sub RC2_WOLNickNotFound(ByVal Nick As String) Handles RC2.WOLNickNotFound
        Me.IRC.Message(Chr(2) & Nick & Chr(2) & " not found.", CurRoom)
        If chkPublicRoom.Checked = True Then Me.IRC.Message(Chr(2) & Nick & Chr(2) & " not found.", CurPubRoom)
    End Sub

#End Region
#End Region

#Region " IRC "
#Region " Dll Pointers "

    ''' <summary>
    ''' Sequential layout keeps the eight Int32 fields in their declared order when the structure is
    ''' marshalled, so the field order must not change.
    ''' </summary>
    <System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Sequential)>
    Friend Structure MemoryStatus
        Public dwLength As Int32
        Public dwMemoryLoad As Int32
        Public dwTotalPhys As Int32
        Public dwAvailPhys As Int32
        Public dwTotalPageFile As Int32
        Public dwAvailPageFile As Int32
        Public dwTotalVirtual As Int32
        Public dwAvailVirtual As Int32
    End Structure

#End Region

#Region " Internal Stuff "

    ''' <summary>
    ''' One record per remote admin. CheckForID matches pName case-insensitively, and IsTemp decides
    ''' whether an identified admin is announced with +v or +o.
    ''' </summary>
    Private Structure RemoteAdmins
        Dim pName As String
        Dim IPArray As String()
        Dim AccessLevel As Integer
        Dim IsTemp As Boolean
    End Structure

    ''' <summary>
    ''' These values tag the lines passed to AT. The calls in this part all pass Normal.
    ''' </summary>
    Public Enum TypeInput As Integer
        Normal = 0
        UserJoined = 1
        UserExit = 2
        MsgChat = 3
        MsgTeam = 4
        MsgPage = 5
        MsgVehicle = 6
        PlayerInfo = 7
        GameInfo = 8
        PlayerDropped = 9
        GameDropped = 10
        NoPlayers = 11
        GameShutdown = 12
        NewMap = 13
        GameOver = 14
        ServerStartup = 15
        PlayerInfoStart = 16
        PlayerInfoEnd = 17
        PlayerNotFound = 18
        LoadingPercent = 19
        MsgHost = 20
        MsgTeamGdi = 21
        MsgTeamNod = 22
    End Enum

#End Region

#Region " IRC "

#Region " Events "

    ''' <summary>
    ''' IRCConn is cleared before the disconnect, so any code that reads the flag during the
    ''' disconnect already sees the link as down.
    ''' </summary>
    Private Sub IRC_IRC_Dropped() Handles IRC.IRC_Dropped
        IRCConn = False
        Me.IRC.DisconnectFromServer()
    End Sub
    ''' <summary>
    ''' Both branches clear IRCConn. A reconnect is attempted only while tmrServerCapture is
    ''' enabled, so a disconnect with capture stopped stays down.
    ''' </summary>
    Private Sub IRC_IRC_Disconnected() Handles IRC.IRC_Disconnected
        If tmrServerCapture.Enabled = True Then
            IRCConn = False
            Me.IRC.ConnectToServer()
        Else
            IRCConn = False
        End If
    End Sub
    ''' <summary>
    ''' The error text is logged first. A disconnect is requested only when IRCConn says the link is
    ''' up, and the reconnect advice is logged in every case.
    ''' </summary>
    Private Sub IRC_IRC_Error(ByVal e As System.Exception) Handles IRC.IRC_Error
        AT(e.Message, "", TypeInput.Normal)
        If IRCConn = True Then
            Me.IRC.DisconnectFromServer()
        End If
        AT("You may need to reconnect to the FDS, i would recommend checking your IRC Settings first, and validating the server address & port", "", TypeInput.Normal)
    End Sub
    ''' <summary>
    ''' Only a kick of this client's own nick triggers a rejoin, using the trimmed room key text.
    ''' Kicks of other users are ignored.
    ''' </summary>
    Private Sub IRC_IRC_Kick(ByVal user As String, ByVal KickedBy As String, ByVal reason As String) Handles IRC.IRC_Kick
        If user = Me.IRC.NickName Then
            Me.IRC.Join(CurRoom, Trim$(txtRoomKey.Text))
        End If
    End Sub
    Private Sub IRC_IRC_Page(ByVal user As String, ByVal message As String) Handles IRC.IRC_Page
        AddPage(user, message, True)
    End Sub
    ''' <summary>
    ''' Only messages starting with "!" are handled. Split with a limit of 2 keeps everything after
    ''' the first space as the password, so "!RestartFDS my pass" gives {"!RestartFDS", "my pass"}.
    ''' The command is matched case-insensitively, the password case-sensitively, and unknown
    ''' commands fall through silently.
    ''' </summary>
    Private Sub IRC_IRC_PM(ByVal user As String, ByVal message As String) Handles IRC.IRC_PM
        If message.Length > 0 AndAlso message.Substring(0, 1) = "!" Then
            Dim parr() = Split(message, " ", 2)
            Select Case parr(0).ToLower
                Case "!restartbr"
                    ' UBound greater than 0 means text followed the command. A trailing space
                    ' alone gives an empty parr(1), which is still compared with the password.
                    If UBound(parr) > 0 Then
                        If Not parr(1) = txtFDSRemoteAdminPass.Text Then
                            Me.IRC.SendPM(Chr(2) & "You have supplied an incorrect password", user)
                            Exit Select
                        End If
                        ' The notice goes out before RestartBR, so the room hears it before the
                        ' restart begins.
                        Me.IRC.Notice("BR .Net Restarting...", CurRoom)
                        RestartBR(Me)
                    Else
                        Me.IRC.SendPM(Chr(2) & "This function requires the RemoteAdminPass as specified in your FDS server config file", user)
                    End If
                Case "!restartfds"
                    If UBound(parr) > 0 Then
                        If Not parr(1) = txtFDSRemoteAdminPass.Text Then
                            Me.IRC.SendPM(Chr(2) & "You have supplied an incorrect password", user)
                            Exit Select
                        End If
                        Me.IRC.Message("Restarting FDS by " & user & "'s command.", CurRoom)
                        FDSTalk.FDSSendRestart()
                    Else
                        Me.IRC.SendPM(Chr(2) & "This function requires the RemoteAdminPass as specified in your FDS server config file", user)
                    End If
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Each team list is checked for an exact item match, and the name counts as online if it is in
    ''' either list.
    ''' </summary>
    Public Function CheckPlayerOnLine(ByVal pname As String) As Boolean
        If (lstGDI.Items.Contains(pname) = True) Then
            Return True
        End If
        If (lstNod.Items.Contains(pname) = True) Then
            Return True
        End If
        Return False
    End Function

#End Region
#End Region

#Region " Ladder "
#Region " Events "

#Region " Form "

    Private Sub btLadSaveSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btLadSaveSettings.Click
        SaveLadder()
    End Sub
    ''' <summary>
    ''' The settings are written to curBRINI and then copied into Lad, so they take effect without
    ''' reloading. The checkbox and index are stored as their text forms.
    ''' </summary>
    Private Sub SaveLadder()
        Dim objIniFile As New IniFile
        objIniFile.FileName = curBRINI

        objIniFile.WriteString("Ladder", "EnableLadder", ckLadEnable.Checked)
        objIniFile.WriteString("Ladder", "DBType", cmLadDBType.SelectedIndex)
        objIniFile.WriteString("Ladder", "DBLocation", txtLadDBLocal.Text)
        objIniFile.WriteString("Ladder", "DBName", txtLadDBName.Text)
        objIniFile.WriteString("Ladder", "TableName", txtLadTableName.Text)
        objIniFile.WriteString("Ladder", "UID", txtLadUID.Text)
        objIniFile.WriteString("Ladder", "PWD", txtLadPWD.Text)

        Lad.DB_LOCATION = txtLadDBLocal.Text
        Lad.DB_DataBase = txtLadDBName.Text
        Lad.DB_Table = txtLadTableName.Text
        Lad.DB_UserID = txtLadUID.Text
        Lad.DB_Password = txtLadPWD.Text
        Lad.DB_Type = cmLadDBType.SelectedIndex
    End Sub
    ''' <summary>
    ''' With no saved values this gives: ladder disabled, DB type 0, MyLad.mdb in the startup
    ''' folder, and "Ladder" as both the database and table name. CBool and CInt throw on stored
    ''' text they cannot convert.
    ''' </summary>
    Private Sub LoadLadder()
        Dim objIniFile As New IniFile
        objIniFile.FileName = curBRINI

        ckLadEnable.Checked = CBool(objIniFile.ReadString("Ladder", "EnableLadder", "False"))
        cmLadDBType.SelectedIndex = CInt(objIniFile.ReadString("Ladder", "DBType", "0"))
        txtLadDBLocal.Text = objIniFile.ReadString("Ladder", "DBLocation", Application.StartupPath & "\MyLad.mdb")
        txtLadDBName.Text = objIniFile.ReadString("Ladder", "DBName", "Ladder")
        txtLadTableName.Text = objIniFile.ReadString("Ladder", "TableName", "Ladder")
        txtLadUID.Text = objIniFile.ReadString("Ladder", "UID", "")
        txtLadPWD.Text = objIniFile.ReadString("Ladder", "PWD", "")

        Lad.DB_LOCATION = txtLadDBLocal.Text
        Lad.DB_DataBase = txtLadDBName.Text
        Lad.DB_Table = txtLadTableName.Text
        Lad.DB_UserID = txtLadUID.Text
        Lad.DB_Password = txtLadPWD.Text
        Lad.DB_Type = cmLadDBType.SelectedIndex
    End Sub
    ''' <summary>
    ''' Each name from GetPlayers is looked up again with GetLadder, and entries that come back with
    ''' an empty PlayerName are skipped. When GetPlayers returns Nothing, the view is just emptied.
    ''' </summary>
    Private Sub btLadUpdateView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btLadUpdateView.Click
        Dim retArr = Lad.GetPlayers
        If Not retArr Is Nothing Then
            lvLadView.Items.Clear()
            For a = 0 To UBound(retArr)
                Dim PLI = Lad.GetLadder(retArr(a))
                If Not PLI.PlayerName = "" Then
                    lvLadView.Items.Add(PLI.Rank)
                    ' Sub-items attach to the item just added, in column order: name, kills,
                    ' deaths, ratio, score, ladder, GDI, Nod. The Rank added above fills the first
                    ' column.
                    lvLadView.Items(lvLadView.Items.Count - 1).SubItems.Add(PLI.PlayerName)
                    lvLadView.Items(lvLadView.Items.Count - 1).SubItems.Add(PLI.Kill)
                    lvLadView.Items(lvLadView.Items.Count - 1).SubItems.Add(PLI.Deaths)
                    lvLadView.Items(lvLadView.Items.Count - 1).SubItems.Add(PLI.Ratio)
                    lvLadView.Items(lvLadView.Items.Count - 1).SubItems.Add(PLI.Score)
                    lvLadView.Items(lvLadView.Items.Count - 1).SubItems.Add(PLI.Ladder)
                    lvLadView.Items(lvLadView.Items.Count - 1).SubItems.Add(PLI.GDI)
                    lvLadView.Items(lvLadView.Items.Count - 1).SubItems.Add(PLI.Nod)
                End If
            Next
        Else
            lvLadView.Items.Clear()
        End If

    End Sub

#End Region
#End Region
#End Region
#End Region

#Region " Join Messages "
    ''' <summary>
    ''' The map is cleared first, so a missing file leaves it empty. Each line is "user||message",
    ''' and the split limit of 2 lets the message itself contain "||". Every line must hold the
    ''' separator, because parr(1) is read unconditionally.
    ''' </summary>
    Private Sub LoadJoinMessages()
        Dim Prt As Integer = FreeFile()
        JoinMessages.Clear()
        If Dir(fJoinMessages, FileAttribute.Normal) = "" Then Exit Sub
        FileOpen(Prt, fJoinMessages, OpenMode.Input)
        Do Until EOF(Prt)
            Dim Lin As String = LineInput(Prt)
            Dim parr() = Split(Lin, "||", 2)
            JoinMessages.Add(parr(0), parr(1))
        Loop
        FileClose(Prt)
    End Sub
    ''' <summary>
    ''' Output mode truncates the file, and it is rebuilt from JoinMessages in the same
    ''' "user||message" form that LoadJoinMessages reads.
    ''' </summary>
    Private Sub SaveJoinMessages()
        Dim Itm As System.Collections.IDictionaryEnumerator = JoinMessages.GetEnumerator
        Dim Prt As Integer = FreeFile()
        FileOpen(Prt, fJoinMessages, OpenMode.Output)
        Do While Itm.MoveNext
            PrintLine(Prt, Itm.Key & "||" & Itm.Value)
        Loop
        FileClose(Prt)
    End Sub
    ''' <summary>
    ''' The message is inserted or replaced, then the whole file is saved at once, so every edit is
    ''' persisted straight away.
    ''' </summary>
    Private Sub EditJoinMessage(ByVal strMessage As String, ByVal strUser As String)
        If JoinMessages.ContainsKey(strUser) Then
            JoinMessages(strUser) = strMessage
        Else
            JoinMessages.Add(strUser, strMessage)
        End If
        SaveJoinMessages()
    End Sub
    ''' <summary>
    ''' With no message stored, the player is told only when view is True. Otherwise nothing is
    ''' sent.
    ''' </summary>
    Private Sub SendJoinMessage(ByVal strUser As String, Optional ByVal view As Boolean = False)
        If JoinMessages.ContainsKey(strUser) Then
            FDSTalk.FDSSendMessage(strUser & ": " & JoinMessages(strUser))
        ElseIf view Then
            FDSTalk.FDSSendMessage(strUser & " does not have a join message set, (!setjoin <message>)")
        End If
    End Sub
#End Region

#Region " ID "
    Private Sub IRC_IRC_Raw_Recieved(ByVal RawData As String) Handles IRC.IRC_Raw_Recieved
    End Sub

    ''' <summary>
    ''' Rows.Find needs a primary key on the Ident table. It returns the Pass column of the matching
    ''' row, or Nothing when no row matches.
    ''' </summary>
    Private Function GetPassword(ByVal modNick As String) As String
        Dim ot = dsData.Tables("Ident")
        Dim r As DataRow = ot.Rows.Find(modNick)
        If r Is Nothing Then
            'no record found
            Return Nothing
        Else
            'record exists...
            Return r("Pass")
        End If
    End Function

    ''' <summary>
    ''' Only remote admins get past the first check. The command is split on every space, so parr(1)
    ''' is the password and later words are ignored. Unlike the PM commands, the command word is
    ''' matched case-sensitively.
    ''' </summary>
    Private Sub CheckForID(ByVal user As String, ByVal command As String)
        Dim parr() = Split(command, " ")
        If Not IsRemoteAdmin(user) Then Exit Sub
        Dim i As Integer
        Select Case parr(0)
            Case "!register"
                ' Passwords shorter than eight characters, or a missing password, are refused.
                If UBound(parr) < 1 OrElse parr(1).Length < 8 Then
                    FDSTalk.FDSPagePlayer(user, "You must supply at least an eight character password.")
                    Exit Sub
                End If
                Try
                    ' The nick is stored lowercased. A second registration violates the table key
                    ' and lands in the ConstraintException handler.
                    Dim temp As Object() = New Object() {user.ToLower, parr(1)}
                    dsData.Tables("Ident").Rows.Add(temp)
                    FDSTalk.FDSPagePlayer(user, "You have registered '" & parr(1) & "' as your password, remember it!")
                Catch cex As ConstraintException
                    FDSTalk.FDSPagePlayer(user, "You have already registered, use /r !id pass to identify.")
                End Try
            Case "!id"
                Dim pass = GetPassword(user)
                If pass Is Nothing Then
                    FDSTalk.FDSPagePlayer(user, "Please register for a password first, use: /r !register pass.")
                    Exit Sub
                End If
                ' LoggedRA stops a second identification from repeating the announcement and mode
                ' message.
                If LoggedRA.Contains(user) Then
                    FDSTalk.FDSPagePlayer(user, "You have already identified.")
                    Exit Sub
                End If
                If UBound(parr) > 0 AndAlso pass = parr(1) Then
                    FDSTalk.FDSSendMessage(user & " has been identified as an in-game moderator.")
                    ' The first admin entry whose name matches case-insensitively decides the
                    ' announced mode: +o for a permanent admin, +v for a temporary one. A user
                    ' with no matching entry is still identified, but no mode message is sent.
                    For i = LBound(RemoteAdminList) To UBound(RemoteAdminList)
                        If RemoteAdminList(i).pName.ToLower = user.ToLower Then
                            If RemoteAdminList(i).IsTemp = False Then
                                FDSTalk.FDSSendMessage(txtFDSNickName.Text & " sets mode +o " & user.ToLower)
                            Else
                                FDSTalk.FDSSendMessage(txtFDSNickName.Text & " sets mode +v " & user.ToLower)
                            End If
                            Exit For
                        End If
                    Next
                    ' The user is recorded only after a correct password.
                    LoggedRA.Add(user)
                Else
                    FDSTalk.FDSPagePlayer(user, "Incorrect password supplied.")
                    Exit Sub
                End If
            Case Else
        End Select
    End Sub
    ''' <summary>
    ''' The key box is editable only while the key option is ticked.
    ''' </summary>
    Private Sub chkRoomKey_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRoomKey.CheckedChanged
        txtRoomKey.Enabled = chkRoomKey.Checked
    End Sub

    ''' <summary>
    ''' The identification system and IRC password are editable only while identification is on.
    ''' </summary>
    Private Sub chkIdent_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkIdent.CheckedChanged
        cboIdentSys.Enabled = chkIdent.Checked
        txtIRCPass.Enabled = chkIdent.Checked
    End Sub

    ''' <summary>
    ''' The public room name and its chat and command options follow the public room checkbox.
    ''' </summary>
    Private Sub chkPublicRoom_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPublicRoom.CheckedChanged
        txtIRCServerRoomPublic.Enabled = chkPublicRoom.Checked
        chkPublicChat.Enabled = chkPublicRoom.Checked
        chkPublicCommands.Enabled = chkPublicRoom.Checked
    End Sub

    ''' <summary>
    ''' Each change is written to the INI at once, as "True" or "False".
    ''' </summary>
    Private Sub ckID_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckID.CheckedChanged
        Dim objIniFile As New IniFile(curBRINI)
        objIniFile.WriteString("Settings", "RequireIdentification", CStr(ckID.Checked))
    End Sub
#End Region


End Class
