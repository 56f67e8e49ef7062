' Keeps the auto-rotate message list in a text file, keeps the F-key shortcut texts in the
' "ShortCuts" section of the INI file at curBRINI, and sends a shortcut's text through FDSTalk
' when its menu item is clicked. It also checks the IRC fields, configures and connects the IRC
' client, and joins rooms when the client raises its connected event. The form-level state it
' shares is AutoRotateText, curBRINI, IsConnected, IRCNick, IRCPass, CurRoom and IRCConn.
' InitBRIrcClient stores the room in CurRoom, and IRC_IRC_Connected joins that room.
Imports System
Imports System.Threading.Thread
Imports Microsoft.VisualBasic

Partial Public Class frmStartup
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes the whole AutoRotateText array from index 0 to AutoRotate.txt in the startup folder.
    ''' OpenMode.Output replaces any earlier contents. Print adds no line break, so each entry is
    ''' followed by vbCrLf to give one entry per line.
    ''' </summary>
    Private Sub SaveAutoRotate()
        Dim LongText As String
        Dim FileNum As Integer

        LongText = Application.StartupPath & "\" & "AutoRotate.txt"
        FileNum = FreeFile()
        FileOpen(FileNum, LongText, OpenMode.Output)
        Dim i As Integer
        For i = 0 To UBound(AutoRotateText)
            Print(FileNum, AutoRotateText(i) & vbCrLf)
        Next
        FileClose(FileNum)
    End Sub
    ''' <summary>
    ''' Appends one message and rewrites the file. For example, with UBound 2 (three entries) the
    ''' array grows to UBound 3, the message goes into index 3, and the file gets four lines.
    ''' AutoRotateText must already be an array, since UBound raises an error on Nothing.
    ''' </summary>
    Private Sub AddAutoRotate(ByVal strNewMessage As String)
        ReDim Preserve AutoRotateText(UBound(AutoRotateText) + 1)
        AutoRotateText(UBound(AutoRotateText)) = strNewMessage
        SaveAutoRotate()
    End Sub

    ''' <summary>
    ''' Fills F1–F9, F11 and F12 (there is no F10) from the INI file, and a missing key gives an
    ''' empty box. An exception is swallowed, so boxes after the failing read keep their earlier
    ''' text.
    ''' </summary>
    Private Sub LoadShortCutKeys()
        Try
            Dim objIniFile As New IniFile(curBRINI)
            txtShortCutF1.Text = objIniFile.ReadString("ShortCuts", "F1", "")
            txtShortCutF2.Text = objIniFile.ReadString("ShortCuts", "F2", "")
            txtShortCutF3.Text = objIniFile.ReadString("ShortCuts", "F3", "")
            txtShortCutF4.Text = objIniFile.ReadString("ShortCuts", "F4", "")
            txtShortCutF5.Text = objIniFile.ReadString("ShortCuts", "F5", "")
            txtShortCutF6.Text = objIniFile.ReadString("ShortCuts", "F6", "")
            txtShortCutF7.Text = objIniFile.ReadString("ShortCuts", "F7", "")
            txtShortCutF8.Text = objIniFile.ReadString("ShortCuts", "F8", "")
            txtShortCutF9.Text = objIniFile.ReadString("ShortCuts", "F9", "")
            txtShortCutF11.Text = objIniFile.ReadString("ShortCuts", "F11", "")
            txtShortCutF12.Text = objIniFile.ReadString("ShortCuts", "F12", "")
        Catch er As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Writes back the same eleven keys as LoadShortCutKeys. There is no Try here, so a write error
    ''' reaches the Save button handler.
    ''' </summary>
    Private Sub SaveShortCutKeys()
        Dim objIniFile As New IniFile(curBRINI)
        objIniFile.WriteString("ShortCuts", "F1", txtShortCutF1.Text)
        objIniFile.WriteString("ShortCuts", "F2", txtShortCutF2.Text)
        objIniFile.WriteString("ShortCuts", "F3", txtShortCutF3.Text)
        objIniFile.WriteString("ShortCuts", "F4", txtShortCutF4.Text)
        objIniFile.WriteString("ShortCuts", "F5", txtShortCutF5.Text)
        objIniFile.WriteString("ShortCuts", "F6", txtShortCutF6.Text)
        objIniFile.WriteString("ShortCuts", "F7", txtShortCutF7.Text)
        objIniFile.WriteString("ShortCuts", "F8", txtShortCutF8.Text)
        objIniFile.WriteString("ShortCuts", "F9", txtShortCutF9.Text)
        objIniFile.WriteString("ShortCuts", "F11", txtShortCutF11.Text)
        objIniFile.WriteString("ShortCuts", "F12", txtShortCutF12.Text)
    End Sub

    ''' <summary>
    ''' Each F-key handler sends its box's text only while IsConnected is True, and otherwise the
    ''' click does nothing.
    ''' </summary>
    Private Sub mnuShortCutF1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuShortCutF1.Click
        If IsConnected = True Then
            FDSTalk.FDSSendMessage(txtShortCutF1.Text)
        End If
    End Sub

    Private Sub mnuShortCutF2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuShortCutF2.Click
        If IsConnected = True Then
            FDSTalk.FDSSendMessage(txtShortCutF2.Text)
        End If
    End Sub

    Private Sub mnuShortCutF3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuShortCutF3.Click
        If IsConnected = True Then
            FDSTalk.FDSSendMessage(txtShortCutF3.Text)
        End If
    End Sub

    Private Sub mnuShortCutF4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuShortCutF4.Click
        If IsConnected = True Then
            FDSTalk.FDSSendMessage(txtShortCutF4.Text)
        End If
    End Sub

    Private Sub mnuShortCutF5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuShortCutF5.Click
        If IsConnected = True Then
            FDSTalk.FDSSendMessage(txtShortCutF5.Text)
        End If
    End Sub

    Private Sub mnuShortCutF6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuShortCutF6.Click
        If IsConnected = True Then
            FDSTalk.FDSSendMessage(txtShortCutF6.Text)
        End If
    End Sub

    Private Sub mnuShortCutF7_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuShortCutF7.Click
        If IsConnected = True Then
            FDSTalk.FDSSendMessage(txtShortCutF7.Text)
        End If
    End Sub

    Private Sub mnuShortCutF8_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuShortCutF8.Click
        If IsConnected = True Then
            FDSTalk.FDSSendMessage(txtShortCutF8.Text)
        End If
    End Sub

    Private Sub mnuShortCutF9_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuShortCutF9.Click
        If IsConnected = True Then
            FDSTalk.FDSSendMessage(txtShortCutF9.Text)
        End If
    End Sub

    ''' <summary>
    ''' The message is sent before the game-over command, so it goes out first.
    ''' </summary>
    Private Sub mnuShortCutF11_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuShortCutF11.Click
        If IsConnected = True Then
            FDSTalk.FDSSendMessage(txtShortCutF11.Text)
            FDSTalk.FDSSendGameOver()
        End If
    End Sub

    ''' <summary>
    ''' As with F11, the text goes out first and the restart command follows.
    ''' </summary>
    Private Sub mnuShortCutF12_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuShortCutF12.Click
        If IsConnected = True Then
            FDSTalk.FDSSendMessage(txtShortCutF12.Text)
            FDSTalk.FDSSendRestart()
        End If
    End Sub

    ''' <summary>
    ''' Persists whatever is currently typed in the eleven shortcut boxes.
    ''' </summary>
    Private Sub btShortCutsSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btShortCutsSave.Click
        SaveShortCutKeys()
    End Sub

#Region "IRC"
    ''' <summary>
    ''' Each failed check shows a message, unchecks ckIRCEnableStream and returns before any IRC
    ''' property is set.
    ''' </summary>
    Private Sub InitBRIrcClient()
        If txtIRCServerName.Text = "" Then
            MsgBox("No Server selected for IRC")
            ckIRCEnableStream.Checked = False
            Exit Sub
        End If

        If Not IsNumeric(txtIRCServerPort.Text) Then
            MsgBox("No Port selected for IRC")
            ckIRCEnableStream.Checked = False
            Exit Sub
        End If

        If txtIRCServerRoom.Text = "" Then
            MsgBox("No Room selected for IRC")
            ckIRCEnableStream.Checked = False
            Exit Sub
        End If

        IRC.Server = txtIRCServerName.Text
        ' The check above lets only a number reach CInt, which sits outside the Try below.
        IRC.Port = CInt(txtIRCServerPort.Text)

        ' An empty IRCNick gives a nick built from the FDS nickname, so "Pilot" becomes
        ' "[BR]Pilot".
        If IRCNick = "" Then
            IRC.NickName = "[BR]" & txtFDSNickName.Text
        Else
            IRC.NickName = IRCNick
        End If
        ' The time-based seed gives AltNickName another suffix on each run.
        Dim rn As Random = New Random()
        ' The alternate nick has no "[BR]" prefix and ends with a non-negative random integer, for
        ' example "Pilot123456".
        IRC.AltNickName = txtFDSNickName.Text & rn.Next().ToString
        IRC.Email = "ircbot@mail.example"
        IRC.Version = "BR .NET Irc Client 1.3.0"
        IRC.Finger = "_|_(o_o)_|_"
        IRC.UserInfo = "BR .NET Beta Build"
        ' The password is kept in IRCPass, but the identify step in IRC_IRC_Connected reads
        ' txtIRCPass directly.
        IRCPass = txtIRCPass.Text

        ' A connection failure is reported in the output through AT instead of being raised, and
        ' CurRoom is still assigned afterwards.
        Try
            IRC.ConnectToServer()
        Catch
            AT("Cannot Connect to IRC Server", "", TypeInput.Normal)
        End Try
        CurRoom = txtIRCServerRoom.Text
    End Sub

    ''' <summary>
    ''' Runs when the client reports a connection. It identifies first if chkIdent is checked,
    ''' trimming the service name, and then joins rooms.
    ''' </summary>
    Private Sub IRC_IRC_Connected() Handles IRC.IRC_Connected
        If chkIdent.Checked = True Then
            IRC.NSIdentify(txtIRCPass.Text, Trim$(cboIdentSys.Text))
        End If
        'wait
        Sleep(200)
        'join room
        IRC.Join(CurRoom, Trim$(txtRoomKey.Text))

        ' The public room is joined with an empty key.
        If chkPublicRoom.Checked = True Then
            IRC.Join(CurPubRoom, "")
        End If

        ' IRCConn becomes True only after the join requests have been issued.
        IRCConn = True
    End Sub

    ''' <summary>
    ''' Sends a notice to the user who just joined that names the help commands.
    ''' </summary>
    Private Sub IRC_IRC_Join(ByVal user As String) Handles IRC.IRC_Join
        IRC.Notice("Welcome to the BR.Net moderated Server channel " + user + ".  Please type !help for a list of commands, or !pmhelp to be Private Messaged the list.", user)
    End Sub
#End Region

#Region " Windows Form Designer generated code "

#End Region

End Class
