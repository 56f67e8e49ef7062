' Runs an IRC client for one channel over an IRCSocket: settings go in through the properties,
' ConnectToServer opens the socket, and the Connected handler registers with NICK and USER. Every
' read from the socket passes through IRCClient_DataArrival, which rebuilds whole lines, answers
' PING, and turns numerics and commands into events. When membership or modes change, it sends
' NAMES and MODE queries back to the server. The NAMES replies (353, closed by 366) rebuild the
' prefixed nick table that CheckIfOp, CheckIfHalfOp and CheckIfVoice read. The 324 reply sets the
' moderated flag that Message and Action obey, and the other public methods each format one
' outgoing command line.
Imports System
Imports System.Collections

Public Class IRC
#Region " IRC fields "
       ''' <summary>
       ''' ConnectToServer does nothing while this is empty, like the server, port and both nicks.
       ''' </summary>
       Private sEmail As String

       Dim userHash As Hashtable = New Hashtable() 'Create a new empty hashtable
       ''' <summary>
       ''' Holds the last complete listing, swapped in on 366. The Check functions read only this
       ''' table, so they answer from the previous listing until the next 366 arrives.
       ''' </summary>
       Dim m_userhash As Hashtable = New Hashtable()
       ''' <summary>
       ''' The end of the last read that had no line break yet; the next read goes on from it.
       ''' </summary>
       Private sPartLine As String = ""
       ''' <summary>
       ''' WithEvents lets the Handles clauses below receive the socket's Connected, Disconnected,
       ''' DisconnectedByRemote and DataArrival events.
       ''' </summary>
       Private WithEvents IRCClient As New IRCSocket
       ''' <summary>
       ''' Set only from the 324 reply. While it is True and this nick has no op prefix, Message and
       ''' Action send nothing.
       ''' </summary>
       Private bChannelModerated As Boolean = False
       ''' <summary>
       ''' Set when the socket connects and cleared on either kind of disconnect or by
       ''' DisconnectFromServer. ConnectToServer refuses a second connect while it is set.
       ''' </summary>
       Private bConnected As Boolean = False
       Private sServer As String
       Private iPort As Integer
       ''' <summary>
       ''' Target of every NAMES and MODE query sent from the read loop. It is set by Join or by the
       ''' Room property.
       ''' </summary>
       Private sRoom As String
       Private sNick As String
       Private sAltNick As String
       ''' <summary>
       ''' These texts are sent back by Ctcps in reply to the matching CTCP requests. The
       ''' client-info default is the list returned to a CLIENTINFO query.
       ''' </summary>
       Private Ctcp_Version As String = ""
       Private CTCP_Finger As String = ""
       Private CTCP_CleintInfo As String = "ACTION CLIENTINFO FINGER PING TIME USERINFO VERSION"
       Private CTCP_UserInfo As String = ""
#End Region
#Region " IRC Delegates "
       ''' <summary>
       ''' All of these are raised from inside the DataArrival loop, once per parsed line. An
       ''' exception thrown by a listener ends the loop for the rest of that read.
       ''' </summary>
       Public Event IRC_Channel_Invite As IRC_Channel_InviteEventHandler
       Public Delegate Sub IRC_Channel_InviteEventHandler(ByVal invitedby As String, ByVal channel As String)
       Public Event IRC_Chat As IRC_ChatEventHandler
       Public Delegate Sub IRC_ChatEventHandler(ByVal user As String, ByVal message As String)
       Public Event IRC_Connected As IRC_ConnectedEventHandler
       Public Delegate Sub IRC_ConnectedEventHandler()
       Public Event IRC_Disconnected As IRC_DisconnectedEventHandler
       Public Delegate Sub IRC_DisconnectedEventHandler()
       Public Event IRC_Dropped As IRC_DroppedEventHandler
       Public Delegate Sub IRC_DroppedEventHandler()
       Public Event IRC_Error As IRC_ErrorEventHandler
       Public Delegate Sub IRC_ErrorEventHandler(ByVal e As Exception)
       Public Event IRC_GotUserList As IRC_GotUserListEventHandler
       Public Delegate Sub IRC_GotUserListEventHandler()
       Public Event IRC_IRC_Error As IRC_IRC_ErrorEventHandler
       Public Delegate Sub IRC_IRC_ErrorEventHandler(ByVal message As String)
       Public Event IRC_Join As IRC_JoinEventHandler
       Public Delegate Sub IRC_JoinEventHandler(ByVal user As String)
       Public Event IRC_Kick As IRC_KickEventHandler
       Public Delegate Sub IRC_KickEventHandler(ByVal user As String, ByVal KickedBy As String, ByVal reason As String)
       Public Event IRC_MOTD As IRC_MOTDEventHandler
       Public Delegate Sub IRC_MOTDEventHandler(ByVal MOTD As String)
       Public Event IRC_Mode As IRC_ModeEventHandler
       Public Delegate Sub IRC_ModeEventHandler(ByVal user As String, ByVal mode As String, ByVal ChangedBy As String)
       Public Event IRC_NickChange As IRC_NickChangeEventHandler
       Public Delegate Sub IRC_NickChangeEventHandler(ByVal user As String, ByVal NewNick As String)
       Public Event IRC_Notice As IRC_NoticeEventHandler
       Public Delegate Sub IRC_NoticeEventHandler(ByVal user As String, ByVal message As String)
       Public Event IRC_PM As IRC_PMEventHandler
       Public Delegate Sub IRC_PMEventHandler(ByVal user As String, ByVal message As String)
       Public Event IRC_Page As IRC_PageEventHandler
       Public Delegate Sub IRC_PageEventHandler(ByVal user As String, ByVal message As String)
       Public Event IRC_Part As IRC_PartEventHandler
       Public Delegate Sub IRC_PartEventHandler(ByVal user As String, ByVal reason As String)
       Public Event IRC_Quit As IRC_QuitEventHandler
       Public Delegate Sub IRC_QuitEventHandler(ByVal user As String, ByVal reason As String)
       Public Event IRC_Raw_Recieved As IRC_Raw_RecievedEventHandler
       Public Delegate Sub IRC_Raw_RecievedEventHandler(ByVal RawData As String)
       Public Event IRC_Topic As IRC_TopicEventHandler
       Public Delegate Sub IRC_TopicEventHandler(ByVal NewTopic As String)
       Public Event IRC_WallChop As IRC_WallChopEventHandler
       Public Delegate Sub IRC_WallChopEventHandler(ByVal user As String, ByVal message As String, ByVal channel As String)

#End Region
#Region " IRC Functions "
       Public Sub New()

       End Sub
       Public Property Server() As String
           Get
               Server = sServer
           End Get
           Set(ByVal Value As String)
               sServer = Value
           End Set
       End Property
       Public Property Port() As Integer
           Get
               Port = iPort
           End Get
           Set(ByVal Value As Integer)
               iPort = Value
           End Set
       End Property
       Public Property Room() As String
           Get
               Room = sRoom
           End Get
           Set(ByVal Value As String)
               sRoom = Value
           End Set
       End Property
       Public ReadOnly Property IsConnected() As Boolean
           Get
               IsConnected = bConnected
           End Get
       End Property
       Public Property NickName() As String
           Get
               NickName = sNick
           End Get
           Set(ByVal Value As String)
               sNick = Value
           End Set
       End Property
       Public Property AltNickName() As String
           Get
               AltNickName = sAltNick
           End Get
           Set(ByVal Value As String)
               sAltNick = Value
           End Set
       End Property
       Public Property Email() As String
           Get
               Email = sEmail
           End Get
           Set(ByVal Value As String)
               sEmail = Value
           End Set
       End Property
       ''' <summary>
       ''' Returns quietly unless all five settings are filled in and no connection is open.
       ''' Registration is not sent here; the Connected handler sends it.
       ''' </summary>
       Public Sub ConnectToServer()
           Try
               If sServer = "" Or iPort = 0 Or sNick = "" Or sAltNick = "" Or sEmail = "" Then Exit Sub
               If bConnected = True Then Exit Sub
               IRCClient.RemoteHost = sServer
               IRCClient.RemotePort = iPort
               IRCClient.Connect()
           Catch x As Exception
               ' Failures from setting up the socket come out as IRC_Error rather than as an
               ' exception to the caller.
               RaiseEvent IRC_Error(x)
           End Try
       End Sub
       Public Sub DisconnectFromServer()
           If bConnected Then
               Try
                   ' The QUIT goes out before the socket is closed, so the server sees a normal
                   ' quit. Errors from either call are swallowed.
                   IRCClient.SendString("QUIT" & vbCrLf)
                   IRCClient.Disconnect()
                   bConnected = False
               Catch

               End Try
           Else
               ' With no connection open, listeners are still told the client is disconnected.
               RaiseEvent IRC_Disconnected()

           End If
       End Sub
       Public Function CheckIfOp(ByVal user As String) As Boolean
           If m_userhash.ContainsKey("&" & user) Or m_userhash.ContainsKey("@" & user) Or m_userhash.ContainsKey("~" & user) Or m_userhash.ContainsKey("*" & user) Or m_userhash.ContainsKey("^" & user) Then
               Return True
           Else
               Return False
           End If
       End Function
       Public Function CheckIfHalfOp(ByVal user As String) As Boolean
           If m_userhash.ContainsKey("%" & user) Then
               Return True
           Else
               Return False
           End If
       End Function
       Public Function CheckIfVoice(ByVal user As String) As Boolean
           If m_userhash.ContainsKey("+" & user) Then
               Return True
           Else
               Return False
           End If
       End Function

       ''' <summary>
       ''' sPartLine is reset so a line left over from an earlier connection is not joined onto the
       ''' first read.
       ''' </summary>
       Private Sub IRCClient_Connected() Handles IRCClient.Connected
           bConnected = True
           sPartLine = ""
           ' NICK comes before USER for registration. A 433 reply to it is answered in the read
           ' loop with the alternate nick.
           IRCClient.SendString("NICK " & sNick & vbCrLf)
           IRCClient.SendString("USER " & sNick & " localhost 0.0.0.0 :BR .NET" & vbCrLf)
       End Sub
       Private Sub IRCClient_Disconnected() Handles IRCClient.Disconnected
           bConnected = False
           RaiseEvent IRC_Disconnected()
       End Sub
       ''' <summary>
       ''' A close from the far side raises IRC_Dropped instead of IRC_Disconnected, so listeners
       ''' can tell the two apart.
       ''' </summary>
       Private Sub IRCClient_DisconnectedByRemote() Handles IRCClient.DisconnectedByRemote
           bConnected = False
           RaiseEvent IRC_Dropped()
       End Sub
       Private Sub IRCClient_DataArrival(ByVal strString As String) Handles IRCClient.DataArrival

           ' A line cut off at the end of a read waits for its rest in the next one.
           Dim strTemp = sPartLine & strString
           ' For example, if the part line is empty and the read is "PING :a" CR LF ":x PRIV",
           ' then ":x PRIV" is kept for the next read. If the text has no LF at all, InStrRev
           ' gives 0, so the whole text is kept and strTemp becomes empty.
           sPartLine = Mid(strTemp, InStrRev(strTemp, vbLf) + 1)
           strTemp = Left(strTemp, InStrRev(strTemp, vbLf))
           ' Splitting on LF alone leaves the CR on the end of each line, so the last token of
           ' every line ends in CR. The text now ends in LF, which yields a trailing empty piece,
           ' which has no second token and is skipped.
           Dim arrTemp() As String = Split(strTemp, vbLf)

           Dim LineIndex, NickIndex As Integer

           ' Removes the prefix colon, so token 0 is the sender ("nick!user@host" or a server
           ' name) or else the command itself, as with PING.
           For LineIndex = 0 To UBound(arrTemp) - LBound(arrTemp)
               If Mid(arrTemp(LineIndex), 1, 1) = ":" Then arrTemp(LineIndex) = Mid(arrTemp(LineIndex), 2)
           Next LineIndex

           For LineIndex = 0 To UBound(arrTemp) - LBound(arrTemp)
               Dim arrTemp2() As String = Split(arrTemp(LineIndex), " ")


               ' Pads the token array to 2001 entries, so reading a missing token gives Nothing
               ' instead of an index error. Combined then joins these empty slots and trims them
               ' away.
               ReDim Preserve arrTemp2(2000)
               Dim strRaw As String = arrTemp(LineIndex)
               'check the first bit of each line for a command it has send
               If arrTemp2(0) = "PING" Then
                   ' Token 1 is ":token" plus CR. Mid drops the first and last characters, so
                   ' ":abc" CR (length 5) gives Mid(x, 2, 3) = "abc".
                   IRCClient.SendString("PONG :" & StripLineBreaks(Mid(arrTemp2(1), 2, Len(arrTemp2(1)) - 2)) & vbCrLf)
               End If
               If arrTemp2(0) = "ERROR" Then
                   ' An ERROR line closes the socket and reports a drop, but any later lines in
                   ' the same read are still handled.
                   IRCClient.Disconnect()
                   RaiseEvent IRC_Dropped()
               End If

               'if this line has the command
               If arrTemp2(1) = Nothing Then GoTo SkipLine

               Select Case arrTemp2(1).ToUpper
                   Case "376", "422" 'END OF (OR NO) MESSAGE OF THE DAY
                       RaiseEvent IRC_Connected()
                       ' Asks for the channel modes once registration is done; the 324 reply sets
                       ' the moderated flag.
                       IRCClient.SendString("MODE " & Room & vbCrLf)
                   Case "433" 'NICK IN USE
                       ' Token 3 is the nick refused. The alternate is tried once; if it is taken
                       ' too, registration stops there.
                       If arrTemp2(3) <> sAltNick Then IRCClient.SendString("NICK " & sAltNick & vbCrLf)
                   Case "372" 'MOTD
                       ' Combined from token 3 gives ":- text", and Substring(2) drops its first
                       ' two characters.
                       RaiseEvent IRC_MOTD(Combined(arrTemp2, 3).Substring(2))
                   Case "353" 'user list
                       ' For ":srv 353 me = #c :@op +v nick", Combined from token 5 gives ":@op +v
                       ' nick". No token can be a bare LF, because lines were split on LF, so
                       ' IndexOf returns -1 and Split keeps every name.
                       Dim userlist() As String = Split(Combined(arrTemp2, 5), " ", Array.IndexOf(arrTemp2, ChrW(10)))
                       For NickIndex = 0 To UBound(userlist)
                           If NickIndex = 0 Then
                               ' Only the first name carries the colon of the trailing parameter.
                               userHash.Add(userlist(NickIndex).Substring(1), Room)
                           Else
                               ' Hashtable.Add throws if the same prefixed name arrives twice
                               ' before 366. Nothing in this method catches it, so the rest of the
                               ' read is lost.
                               userHash.Add(userlist(NickIndex), Room)
                           End If
                       Next NickIndex
                   Case "366" 'end of names
                       ' A copy goes into the table the Check functions read before the collector
                       ' is cleared for the next listing.
                       m_userhash = CType(userHash.Clone, Hashtable)
                       userHash.Clear()
                       RaiseEvent IRC_GotUserList()
                   Case "332"
                       ' For ":srv 332 me #c :topic", token 4 onward is ":topic", and Substring(1)
                       ' removes the colon.
                       RaiseEvent IRC_Topic(Combined(arrTemp2, 4).Substring(1))
                   Case "319" '(whois) userinfo (numeric)
                   Case "324" 'to see if channel is moderated.
                       ' Token 4 is the mode string, such as "+ntm". InStr returns a position, and
                       ' any nonzero position counts as True. The flag stays False when this nick
                       ' holds an op prefix in the current table.
                       If InStr(arrTemp2(4), "m") Then
                           If Not CheckIfOp(NickName) Then
                               bChannelModerated = True
                           Else
                               bChannelModerated = False
                           End If
                       Else
                           bChannelModerated = False
                       End If
                   Case "PRIVMSG"
                       Dim message As String = Combined(arrTemp2, 3).Substring(1)
                       ' A leading Chr(1) marks a CTCP request.
                       If message.Substring(0, 1) = Chr(1) Then
                           ' Substring(2) drops the colon and the Chr(1). For ":" Chr(1) "PING
                           ' 123" Chr(1), this gives "PING", and Combined from token 4 gives "123"
                           ' Chr(1), whose last character is then cut. With no argument, the token
                           ' ends in Chr(1) and CR, so two characters are cut.
                           Dim message_Ctcp As String = arrTemp2(3).Substring(2)
                           If arrTemp2(4) Is Nothing = False Then
                               message = Combined(arrTemp2, 4)
                               message = message.Substring(0, message.Length - 1)
                           Else
                               message = ""
                               message_Ctcp = message_Ctcp.Substring(0, message_Ctcp.Length - 2)
                           End If

                           Ctcps(StripUserFromInfo(arrTemp2(0)), sRoom, message_Ctcp, message)
                       Else
                           ' A message sent to either of this client's nicks counts as private,
                           ' whatever the case; everything else counts as channel chat.
                           If arrTemp2(2).ToLower = sNick.ToLower Or arrTemp2(2).ToLower = sAltNick.ToLower Then
                               RaiseEvent IRC_PM(StripUserFromInfo(arrTemp2(0)), Combined(arrTemp2, 3).Substring(1))
                           Else
                               RaiseEvent IRC_Chat(StripUserFromInfo(arrTemp2(0)), Combined(arrTemp2, 3).Substring(1))
                           End If
                       End If
                   Case "KICK"
                       ' The tokens are sender, KICK, channel, victim, ":reason". A fresh NAMES
                       ' follows so the op and voice table matches the new membership.
                       RaiseEvent IRC_Kick(arrTemp2(3), StripUserFromInfo(arrTemp2(0)), Combined(arrTemp2, 4).Substring(1))
                       IRCClient.SendString("NAMES " & Room & vbCrLf)
                       '=========================================================================================
                   Case "QUIT"
                       ' Tokens are "prefix QUIT :reason". Mid drops the reason's colon.
                       RaiseEvent IRC_Quit(StripUserFromInfo(arrTemp2(0)), Mid(Combined(arrTemp2, 2), 2))
                       IRCClient.SendString("NAMES " & Room & vbCrLf)
                       '=================================================================================================
                   Case "PART"
                       ' The reason is passed on as it arrives, leading colon included.
                       RaiseEvent IRC_Part(StripUserFromInfo(arrTemp2(0)), Combined(arrTemp2, 3))
                       IRCClient.SendString("NAMES " & Room & vbCrLf)
                   Case "NICK"
                       ' Token 2 is ":newnick" with the line's CR; Substring(1) removes the colon
                       ' and Trim removes the CR.
                       RaiseEvent IRC_NickChange(StripUserFromInfo(arrTemp2(0)), arrTemp2(2).Substring(1).Trim)
                       IRCClient.SendString("NAMES " & Room & vbCrLf)
                   Case "JOIN"
                       Dim strUser As String = StripUserFromInfo(arrTemp2(0))
                       ' This client's own join raises nothing (the match is case-sensitive), but
                       ' NAMES is still requested so the table fills for the new channel.
                       If Not strUser = sNick And Not strUser = sAltNick Then
                           RaiseEvent IRC_Join(StripUserFromInfo(arrTemp2(0)))
                       End If


                       IRCClient.SendString("NAMES " & Room & vbCrLf)
                   Case "MODE"
                       ' A mode change may alter prefixes or the moderated state, so both the
                       ' names and the channel modes are requested again.
                       IRCClient.SendString("NAMES " & Room & vbCrLf)
                       IRCClient.SendString("MODE " & Room & vbCrLf)
                   Case "NOTICE"
                       ' A notice sent to "@" plus the room goes to the WallChop event, with the
                       ' room's first character dropped from the channel name it passes.
                       If arrTemp2(2) = "@" & Room Then 'message notices
                           RaiseEvent IRC_WallChop(StripUserFromInfo(arrTemp2(0)), Combined(arrTemp2, 3).Substring(1), Room.Substring(1))
                       Else
                           RaiseEvent IRC_Notice(StripUserFromInfo(arrTemp2(0)), Combined(arrTemp2, 3).Substring(1))
                       End If
                   Case "TOPIC"
                       RaiseEvent IRC_Topic(Combined(arrTemp2, 3).Substring(1).Trim)
                   Case "INVITE"
                       ' The channel comes from the trailing parameter, and Substring(1) drops its
                       ' colon.
                       RaiseEvent IRC_Channel_Invite(StripUserFromInfo(arrTemp2(0)), Combined(arrTemp2, 3).Substring(1).Trim)
                       '=====================================================================================================================================
                       'error messages
                   Case "404"
                       ' Passes the text from token 3 onward, minus its first character.
                       RaiseEvent IRC_IRC_Error(Combined(arrTemp2, 3).Substring(1).Trim)
                   Case "421"

               End Select

               ' Every line that reached the command switch is also passed on raw, without its
               ' prefix colon and still ending in CR. Lines that jumped to SkipLine are not.
               RaiseEvent IRC_Raw_Recieved(strRaw)
SkipLine:

           Next LineIndex
       End Sub

       ''' <summary>
       ''' Removes CR and LF anywhere in the text, so a value cannot end the command line early and
       ''' start a second one.
       ''' </summary>
       Private Function StripLineBreaks(ByVal text As String) As String
           If text Is Nothing Then Return text
           Return text.Replace(vbCr, "").Replace(vbLf, "")
       End Function

       ''' <summary>
       ''' "nick!user@host" gives "nick". A server name with no "!" comes back unchanged.
       ''' </summary>
       Private Function StripUserFromInfo(ByVal userinfo As String) As String
           Dim ReturnSTR As String
           If InStr(userinfo, "!") Then
               ReturnSTR = Mid(userinfo, 1, InStr(userinfo, "!") - 1)
           Else
               ReturnSTR = userinfo
           End If

           Return ReturnSTR
       End Function
       ''' <summary>
       ''' Joins the tokens from StartPosition to the end with spaces, then trims. On the padded
       ''' arrays this also strips the empty slots and the CR left on the line's last token.
       ''' </summary>
       Private Function Combined(ByVal Sourcearray() As String, ByVal StartPosition As Integer) As String
           Try
               If StartPosition <= Sourcearray.Length - 1 Then
                   Combined = String.Join(" ", Sourcearray, StartPosition, Sourcearray.Length - StartPosition).Trim()
               Else
                   Combined = ""
               End If
           Catch f As Exception
           End Try
       End Function
       Public Property Version() As String
           Get
               Version = Ctcp_Version
           End Get
           Set(ByVal Value As String)
               Ctcp_Version = Value
           End Set
       End Property
       Public Property Finger() As String
           Get
               Finger = CTCP_Finger
           End Get
           Set(ByVal Value As String)
               CTCP_Finger = Value
           End Set
       End Property
       Public Property ClientInfo() As String
           Get
               ClientInfo = CTCP_CleintInfo
           End Get
           Set(ByVal Value As String)
               CTCP_CleintInfo = Value
           End Set
       End Property
       Public Property UserInfo() As String
           Get
               UserInfo = CTCP_UserInfo
           End Get
           Set(ByVal Value As String)
               CTCP_UserInfo = Value
           End Set
       End Property
       ''' <summary>
       ''' The match is case-insensitive. Known requests get a CTCP reply by NOTICE, "page" raises
       ''' IRC_Page instead, and anything else gets no answer.
       ''' </summary>
       Public Sub Ctcps(ByVal Userinfo As String, ByVal channel As String, ByVal Ctcp As String, ByVal message As String)
           Try
               Select Case LCase(Ctcp)
                   Case Is = "version"
                       ' Each reply is framed in Chr(1), like the request, and sent to the asking
                       ' nick.
                       Notice(Chr(1) & "Version " & Ctcp_Version & Chr(1), Userinfo)
                       Exit Sub
                   Case Is = "ping"
                       Notice(Chr(1) & "Ping " & message & Chr(1), Userinfo)
                       Exit Sub
                   Case Is = "time"
                       ' Now() is turned into text in the current culture's date format.
                       Notice(Chr(1) & "Time " & Now() & Chr(1), Userinfo)
                       Exit Sub
                   Case Is = "finger"
                       Notice(Chr(1) & "Finger " & CTCP_Finger & Chr(1), Userinfo)
                       Exit Sub
                   Case Is = "userinfo"
                       Notice(Chr(1) & "Userinfo " & CTCP_UserInfo & Chr(1), Userinfo)
                       Exit Sub
                   Case Is = "clientinfo"
                       Notice(Chr(1) & "Clientinfo " & CTCP_CleintInfo & Chr(1), Userinfo)
                       Exit Sub
                   Case Is = "page"
                       RaiseEvent IRC_Page(Userinfo, message)
                       Exit Sub
               End Select
           Catch

           End Try
       End Sub

       Public Sub Message(ByVal message As String, ByVal channel As String)
           ' The message is dropped silently while the channel is moderated and this nick is not
           ' an op.
           If bChannelModerated And Not CheckIfOp(NickName) Then

           Else
               IRCClient.SendString("PRIVMSG " & StripLineBreaks(channel) & " :" & StripLineBreaks(message) & vbCrLf)
           End If
       End Sub

       Public Sub SendPM(ByVal message As String, ByVal user As String)
           IRCClient.SendString("PRIVMSG " & StripLineBreaks(user) & " :" & StripLineBreaks(message) & vbCrLf)
       End Sub
       Public Sub Notice(ByVal message As String, ByVal channel As String)
           IRCClient.SendString("Notice " & StripLineBreaks(channel) & " :" & StripLineBreaks(message) & vbCrLf)
       End Sub
       Public Sub Action(ByVal MessageS As String, ByVal channel As String)
           If bChannelModerated And Not CheckIfOp(NickName) Then
           Else
               ' Wraps the text as a CTCP ACTION inside a normal PRIVMSG, under the same
               ' moderation check as Message.
               MessageS = Chr(1) & "ACTION " & MessageS & Chr(1)
               IRCClient.SendString("PRIVMSG " & StripLineBreaks(channel) & " :" & StripLineBreaks(MessageS) & vbCrLf)
           End If
       End Sub
       Public Sub Kick(ByVal NickName As String, ByVal channel As String)
           ' The nick goes out as the trailing parameter after the channel.
           IRCClient.SendString("Kick " & channel & " :" & NickName & vbCrLf)
       End Sub
       Public Sub Join(ByVal channels As String, ByVal chankey As String)
           ' sRoom is set before the JOIN goes out, so the NAMES sent when the join is seen
           ' targets this channel. An empty key sends JOIN without one.
           sRoom = channels
           If chankey.Length = 0 Then
               IRCClient.SendString("JOIN " & channels & vbCrLf)
           Else
               IRCClient.SendString("JOIN " & channels & " " & chankey & vbCrLf)
           End If

       End Sub
       Public Sub Part(ByVal channels As String, ByVal Reason As String)
           IRCClient.SendString("part " & StripLineBreaks(channels) & " :" & StripLineBreaks(Reason) & vbCrLf)
       End Sub
       Public Sub Quit(ByVal Reason As String)
           IRCClient.SendString("QUIT :" & StripLineBreaks(Reason) & vbCrLf)
       End Sub
       Public Sub Away(ByVal Reason As String)
           IRCClient.SendString("Away :" & StripLineBreaks(Reason) & vbCrLf)
       End Sub
       Public Sub Modes(ByVal changes As String)
           IRCClient.SendString("mode " & changes & vbCrLf)
       End Sub
       Public Sub Nick(ByVal NewNick As String)
           IRCClient.SendString("Nick " & NewNick & vbCrLf)
       End Sub
       Public Sub Whois(ByVal NickName As String)
           IRCClient.SendString("Whois " & NickName & vbCrLf)
       End Sub
       Public Sub Who(ByVal NickName As String)
           IRCClient.SendString("Who " & NickName & vbCrLf)
       End Sub

       ''' <summary>
       ''' NickServ and AuthServ first GHOST the primary nick, then take it back with NICK, then
       ''' identify. X and Q get a single PRIVMSG with the nick and password. Any other ServType
       ''' sends nothing.
       ''' </summary>
       Public Sub NSIdentify(ByVal password As String, ByVal ServType As String)
           Select Case ServType
               Case "NickServ"
                   IRCClient.SendString("NICKSERV" & " GHOST " & sNick & " " & password & vbCrLf)
                   IRCClient.SendString("NICK " & sNick & vbCrLf)
                   IRCClient.SendString("NICKSERV" & " IDENTIFY " & password & vbCrLf)
               Case "AuthServ"
                   IRCClient.SendString("AUTHSERV" & " GHOST " & sNick & " " & password & vbCrLf)
                   IRCClient.SendString("NICK " & sNick & vbCrLf)
                   IRCClient.SendString("AUTHSERV" & " AUTH " & password & vbCrLf)
               Case "X"
                   IRCClient.SendString("PRIVMSG" & " X " & Chr(58) & "login " & sNick & " " & password & vbCrLf)
               Case "Q"
                   IRCClient.SendString("PRIVMSG" & " Q " & Chr(58) & "AUTH " & sNick & " " & password & vbCrLf)
           End Select
       End Sub
       Public Sub Invite(ByVal nick As String, ByVal channel As String)
           IRCClient.SendString("INVITE " & nick & " " & channel & vbCrLf)
       End Sub
       Public Sub WallChops(ByVal message As String, ByVal channel As String)
           ' The "@" target matches the form the read loop turns into IRC_WallChop.
           IRCClient.SendString("NOTICE @" & StripLineBreaks(channel) & " :" & StripLineBreaks(message) & vbCrLf)

       End Sub


#End Region

   End Class
