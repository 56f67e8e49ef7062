Imports System.Runtime.InteropServices.Marshal
Imports System.Runtime.InteropServices
Imports System.Net

''' <summary>
''' Wraps FDSTalk.dll. Every command sends the password as its own message first, then the command,
''' both to intPort1.
''' </summary>
Public Class FDSTalk


    Private myFDS As FDSConnection
    Private longIP As Integer

    '********************************************************************
    '*       Structure for holding FDS connection information           *
    '*          public strIP - IP of server running FDS                 *
    '*          public strPass - password used on the FDS server       *
    '*          public intPort1 - port used to send commands to server *
    '*          public intPort2 - port used to recieve replies from sv *
    '* both ports should be identical if using an FDS version > 1.00   *
    '********************************************************************
    Public Structure FDSConnection
        Public strIP As String
        Public strPass As String
        Public intPort1 As Integer
        Public intPort2 As Integer
    End Structure

    
    '********************************************************************
    '*               Send Message to players (msg)                      *
    '********************************************************************
    Public Function FDSSendMessage(ByVal msg As String) As Boolean
        ' The message is cut to 250 characters before "msg " is added, so the sent line is at most
        ' 254.
        msg = Mid(msg, 1, 250)
        ' Send_Message gives nothing back, so True only means both sends were made.
        Send_Message(myFDS.strPass, longIP, myFDS.intPort1)
        Dim sndmsg As String = "msg " & msg
        Send_Message(sndmsg, longIP, myFDS.intPort1)
        FDSSendMessage = True
    End Function

    '********************************************************************
    '*           Send Raw message command without appending 'msg'       *
    '********************************************************************
    Public Function FDSSendRaw(ByVal msg As String) As Boolean
        ' msg is sent as the whole command, so the caller supplies the command word. Only the
        ' first 250 characters go out.
        msg = Mid(msg, 1, 250)
        Send_Message(myFDS.strPass, longIP, myFDS.intPort1)
        Send_Message(msg, longIP, myFDS.intPort1)
        FDSSendRaw = True
    End Function

    '********************************************************************
    '*           Send Admin Message to players (amsg)                   *
    '********************************************************************
    Public Function FDSAdminMessage(ByVal msg As String) As Boolean
        msg = Mid(msg, 1, 250)
        Send_Message(myFDS.strPass, longIP, myFDS.intPort1)
        Dim sndmsg As String = "amsg " & msg
        Send_Message(sndmsg, longIP, myFDS.intPort1)
        FDSAdminMessage = True
    End Function

    '********************************************************************
    '*               Kick Player From Server (kick)                     *
    '********************************************************************
    Public Function FDSKickPlayer(ByVal pName As String) As Boolean
        pName = Mid(pName, 1, 250)
        Send_Message(myFDS.strPass, longIP, myFDS.intPort1)
        Dim sndmsg As String = "kick " & pName
        Send_Message(sndmsg, longIP, myFDS.intPort1)
        FDSKickPlayer = True
    End Function

    '********************************************************************
    '*               Ban Player From Server (ban)                       *
    '********************************************************************
    Public Function FDSBanPlayer(ByVal pName As String) As Boolean
        pName = Mid(pName, 1, 250)
        Send_Message(myFDS.strPass, longIP, myFDS.intPort1)
        Dim sndmsg As String = "ban " & pName
        Send_Message(sndmsg, longIP, myFDS.intPort1)
        FDSBanPlayer = True
    End Function


    '********************************************************************
    '*               Send Private Message (page)                        *
    '********************************************************************
    Public Function FDSPagePlayer(ByVal pName As String, ByVal msg As String) As Boolean
        ' Only msg is cut to 250. pName is sent whole, so the full line has no cap.
        msg = Mid(msg, 1, 250)
        Send_Message(myFDS.strPass, longIP, myFDS.intPort1)
        Dim sndmsg As String = "page " & pName & " " & msg
        Send_Message(sndmsg, longIP, myFDS.intPort1)
        FDSPagePlayer = True
    End Function

    '********************************************************************
    '*            Sends Gameover Command (gameover)                     *
    '********************************************************************
    Public Function FDSSendGameOver() As Boolean
        Send_Message(myFDS.strPass, longIP, myFDS.intPort1)
        Dim sndmsg As String = "gameover"
        Send_Message(sndmsg, longIP, myFDS.intPort1)
        FDSSendGameOver = True
    End Function

    '********************************************************************
    '*            Sends Restart Command (restart)                       *
    '********************************************************************
    Public Function FDSSendRestart() As Boolean
        Send_Message(myFDS.strPass, longIP, myFDS.intPort1)
        Dim sndmsg As String = "restart"
        Send_Message(sndmsg, longIP, myFDS.intPort1)
        FDSSendRestart = True
    End Function

    '********************************************************************
    '*            Sends Quit Server Command (quit)                     *
    '********************************************************************
    Public Function FDSSendServerQuit() As Boolean
        Send_Message(myFDS.strPass, longIP, myFDS.intPort1)
        Dim sndmsg As String = "quit"
        Send_Message(sndmsg, longIP, myFDS.intPort1)
        FDSSendServerQuit = True
    End Function

    '********************************************************************
    '*            Sends List Game Info Command (game_info)             *
    '********************************************************************
    Public Function FDSSendGameInfo() As Boolean
        Send_Message(myFDS.strPass, longIP, myFDS.intPort1)
        Dim sndmsg As String = "game_info"
        Send_Message(sndmsg, longIP, myFDS.intPort1)
        FDSSendGameInfo = True
    End Function

    '********************************************************************
    '*            Sends Player Info Command (player_info)              *
    '********************************************************************
    Public Function FDSSendPlayerInfo() As Boolean
        Send_Message(myFDS.strPass, longIP, myFDS.intPort1)
        Dim sndmsg As String = "player_info"
        Send_Message(sndmsg, longIP, myFDS.intPort1)
        FDSSendPlayerInfo = True
    End Function


    '********************************************************************
    '*               Initialize FDS                                     *
    '*  The program MUST call this Init function to initialize FDS      *
    '********************************************************************
    Public Function InitializeFDS(ByVal fds As FDSConnection) As Boolean
        ' The settings are stored before Init runs, so they are kept even when Init fails.
        myFDS = fds
        longIP = BitConverter.ToInt32(BitConverter.GetBytes(IPAddress.Parse(myFDS.strIP).Address), 0)

        ' Init gets intPort2, while every send uses intPort1.
        If Init(fds.intPort2, fds.strPass) = True Then
            InitializeFDS = True
            ' The password is sent once, right after a successful Init.
            Send_Message(myFDS.strPass, longIP, myFDS.intPort1)
        Else
            'Init Failed!
            InitializeFDS = False
            Exit Function
        End If

    End Function

    '********************************************************************
    '*               Service commands from the server                   *
    '*          If a response is waiting from the server, returns it    *
    '********************************************************************
    Public Function FDSService() As String
        ' rr stays unset when no response is waiting, so callers get Nothing rather than an empty
        ' string.
        Dim rr As String
        Dim rp As String = ""
        Service()
        Get_Response(rp)
        If Len(rp) Then
            rr = rp
        End If
        FDSService = rr
    End Function

    '********************************************************************
    '*               Shutdown the FDS connection                        *
    '*  The program must call this function when the program is closed  *
    '********************************************************************
    Public Sub FDSShutdown()
        Shutdown()
    End Sub


End Class
