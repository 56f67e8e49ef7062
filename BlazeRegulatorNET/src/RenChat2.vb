''' <summary>
''' Looks up one player's ranking statistics: WOLStats sets the socket's fixed host and port, stores
''' the name and starts connecting, and the Connected handler then sends a LISTSEARCH request for
''' that name. Replies arrive through DataArrival, which splits the text into lines and raises
''' WOLNickNotFound or WOLStatsReturn for each result line before closing the connection. Both
''' events are raised on the socket's listener thread.
''' </summary>
Public Class RenChat2

    Public Event WOLNickNotFound(ByVal Nick As String)
    Public Event WOLStatsReturn(ByVal Stats As String, ByVal RawStats As String)

    Private WithEvents cIRC As New IRCSocket

    Dim sNick As String
    Dim sPass As String = "supersecret"
    Dim sServer As String = "renchat2.westwood.com"
    Dim iPort As Integer = 3845
    Dim sSearch As String

    Public Property Nick() As String
        Get
            Nick = sNick
        End Get
        Set(ByVal Value As String)
            sNick = Value
        End Set
    End Property

    Public Sub WOLStats(ByVal pName As String)
        cIRC.RemoteHost = sServer
        cIRC.RemotePort = iPort
        sNick = pName
        cIRC.Connect()
    End Sub

    Private Sub cIRC_Connected() Handles cIRC.Connected
        ' Line breaks are removed from the name so that it cannot end the request line early.
        cIRC.SendString("LISTSEARCH 16780288 -1 0 0 0 :" + StripLineBreaks(sNick) + ":" + Chr(10) + Chr(10))
    End Sub

    Private Shared Function StripLineBreaks(ByVal value As String) As String
        If value Is Nothing Then Return value
        Return value.Replace(Chr(13), "").Replace(Chr(10), "")
    End Function

    Private Sub cIRC_DataArrival(ByVal sData As String) Handles cIRC.DataArrival
        Dim sLines() As String = Nothing
        Dim sArgs() As String = Nothing
        Dim sTotalRanks As String
        Dim i As Integer = 0
        Dim ii As Integer = 0

        sLines = Split(sData, Chr(10))

        ' The leading colon is dropped so the first token is the keyword or the rank.
        For i = 0 To UBound(sLines) - LBound(sLines)
            If Mid(sLines(i), 1, 1) = ":" Then
                sLines(i) = Mid(sLines(i), 2)
            End If
        Next

        For ii = 0 To UBound(sLines) - LBound(sLines)
            sArgs = Split(sLines(ii), " ")
            ' Padding to 2001 elements lets short lines be indexed up to 16 without an exception;
            ' missing fields are Nothing and concatenate as empty text.
            ReDim Preserve sArgs(2000)

            If Not sArgs(0) = "" Then
                Select Case sArgs(0)
                    Case "TIMESTAMP"
                        'NONE
                    Case "TOTAL"
                        ' The total only lasts for this call, so it appears in a stats message
                        ' only when the TOTAL line arrived in the same block.
                        sTotalRanks = sArgs(1)
                    Case "NOTFOUND"
                        RaiseEvent WOLNickNotFound(sNick)
                    Case Else
                        ' Takes every second field, 0 through 16; for example "12 a Bob b 900"
                        ' gives "12:Bob:900::::::".
                        Dim sRawStats As String = sArgs(0) + ":" + sArgs(2) + ":" + sArgs(4) + ":" + sArgs(6) + ":" + sArgs(8) + ":" + sArgs(10) + ":" + sArgs(12) + ":" + sArgs(14) + ":" + sArgs(16)
                        Dim sStats As String = sArgs(2) + " is ranked " + sArgs(0) + "/" + sTotalRanks + " has " + sArgs(4) + " points, with " + sArgs(6) + " wins: " + sArgs(8) + " losses: " + sArgs(12) + " kills: " + sArgs(14) + " deaths"
                        RaiseEvent WOLStatsReturn(sStats, sRawStats)
                End Select
            End If
        Next

        ' The connection is closed after the first block of data, whether or not a result line was
        ' in it.
        cIRC.Disconnect()
    End Sub

End Class
