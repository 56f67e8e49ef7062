''' <summary>
''' Finds which game server a player is on, using one of three regional ports on the same host. Each
''' LocatePlayer method stores the search name and either rejects it at once through LocateReturn or
''' points the socket at its port and connects. When Connected fires, NICK, PASS and FINDUSEREX
''' lines are sent; the Nick property must be set beforehand because its value goes out as the NICK
''' line. DataArrival reads a status code from each reply line, raises LocateReturn with a matching
''' message, and then closes the connection.
''' </summary>
Public Class RenChat4

    Public Event LocateReturn(ByVal retMessage As String)

    Private WithEvents cIRC As New IRCSocket

    Dim sNick As String
    Dim sPass As String = "supersecret"
    Dim sServer As String = "renchat4.westwood.com"
    Dim iUSAPort As Integer = 7000
    Dim iEUROPort As Integer = 7001
    Dim iPACPort As Integer = 7002
    Dim sSearch As String


    Public Property Nick() As String
        Get
            Nick = sNick
        End Get
        Set(ByVal Value As String)
            sNick = Value
        End Set
    End Property
    Public Sub LocatePlayerUSA(ByVal pName As String)
        sSearch = pName
        ' Characters 3, 31 and 2 are chat formatting codes (color, underline and bold). pName must
        ' not be empty, since Substring(0, 1) throws on an empty string.
        If pName.Substring(0, 1) = Chr(3) Or pName.Substring(0, 1) = Chr(31) Or pName.Substring(0, 1) = Chr(2) Then
            RaiseEvent LocateReturn("Please send the locate request without any formatting please...")
        Else
            cIRC.RemoteHost = sServer
            cIRC.RemotePort = iUSAPort
            cIRC.Connect()
        End If
    End Sub
    Public Sub LocatePlayerEURO(ByVal pName As String)
        sSearch = pName
        ' This region checks only for character 3.
        If pName.Substring(0, 1) = Chr(3) Then
            RaiseEvent LocateReturn("Please send the locate request without any formatting please...")
        Else
            cIRC.RemoteHost = sServer
            cIRC.RemotePort = iEUROPort
            cIRC.Connect()
        End If
    End Sub
    Public Sub LocatePlayerPAC(ByVal pName As String)
        sSearch = pName
        If pName.Substring(0, 1) = Chr(3) Then
            RaiseEvent LocateReturn("Please send the locate request without any formatting please...")
        Else
            cIRC.RemoteHost = sServer
            cIRC.RemotePort = iPACPort
            cIRC.Connect()
        End If
    End Sub

    Private Sub cIRC_Connected() Handles cIRC.Connected
        ' Each command ends in CR LF. The name and search text have their line breaks removed so
        ' they stay on one command line; the password is sent unchanged.
        cIRC.SendString("NICK " + StripLineBreaks(sNick) + Chr(13) + Chr(10))
        cIRC.SendString("PASS " + sPass + Chr(13) + Chr(10))
        cIRC.SendString("FINDUSEREX " + StripLineBreaks(sSearch) + " 0 " + (Chr(13) + Chr(10)))
    End Sub

    Private Shared Function StripLineBreaks(ByVal value As String) As String
        If value Is Nothing Then Return value
        Return value.Replace(Chr(13), "").Replace(Chr(10), "")
    End Function

    Private Sub cIRC_DataArrival(ByVal sData As String) Handles cIRC.DataArrival

        Dim sLines() As String = Nothing
        Dim sArgs() As String = Nothing
        Dim i As Integer = 0
        Dim ii As Integer = 0

        sLines = Split(sData, Chr(10))

        For i = 0 To UBound(sLines) - LBound(sLines)
            If Mid(sLines(i), 1, 1) = ":" Then
                sLines(i) = Mid(sLines(i), 2)
            End If
        Next

        For ii = 0 To UBound(sLines) - LBound(sLines)
            sArgs = Split(sLines(ii), " ")
            ' Padding keeps sArgs(3) and sArgs(4) in range on short lines; a Nothing code matches
            ' no Case, so the line is ignored.
            ReDim Preserve sArgs(2000)

            If Not sArgs(0) = "" Then
                ' The fourth field is a status code, and the messages below show what each value
                ' means.
                Select Case sArgs(3)
                    Case "0"
                        ' This local variable hides the host field, so the host is unchanged. The
                        ' name runs from index 2 to just before the first comma; InStr is 1-based,
                        ' so for "xxName,1" it returns 7, the length is 7 - 3 = 4, and the result
                        ' is "Name".
                        Dim sServer As String = sArgs(4).Substring(2, InStr(sArgs(4), ",") - 3)
                        ' The comparison ignores case, so a search that matches the returned
                        ' server name produces a different reply.
                        If sServer.ToLower = sSearch.ToLower Then
                            RaiseEvent LocateReturn("You have tried to locate the server " + sServer)
                        Else
                            RaiseEvent LocateReturn(sSearch + " is playing on server " + sServer)
                        End If
                    Case "1"
                        RaiseEvent LocateReturn(sSearch + " is not currently logged onto WOL")
                    Case "2"
                        RaiseEvent LocateReturn(sSearch + " is logged onto WOL, but seems to have turned off there locator")
                    Case "3"
                        RaiseEvent LocateReturn(sSearch + " is logged onto WOL, but is still browsing for a game")
                End Select
            End If
        Next

        ' The connection is closed after one block, even if the reply line had not arrived yet.
        cIRC.Disconnect()

    End Sub
End Class
