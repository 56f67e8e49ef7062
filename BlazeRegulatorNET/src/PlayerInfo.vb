''' <summary>
''' Holds one raw FDS line per player, as added by AddPlayer. Fields are parsed from a line only
''' when GetPlayer asks for it.
''' </summary>
Public Class PlayerInfo

    '* Player Info array: id, name, IP:port, score, team, ToS, ping, kBit/s
    '* New versions include friendly fire kills
    Public Structure PlayerInfoStruct
        Dim ID As String
        Dim Name As String
        Dim IPPort As String
        Dim CurScore As Long
        Dim CurTeam As String
        Dim ToS As String
        Dim Ping As String
        Dim KBits As String
        Dim Access As Integer
    End Structure

    Private sPlayerInfoString() As String
    Private bLoadingList As Boolean
    Private bNoPlayers As Boolean = True
    Private pPlayers() As PlayerInfoStruct = Nothing

    Public ReadOnly Property GetLongPlayerInfo() As String()
        Get
            If Not sPlayerInfoString Is Nothing Then
                Return sPlayerInfoString
            End If
        End Get
    End Property

    '* Returns the information for a player as a structure of PlayerInfoStruct
    Default Public ReadOnly Property GetPlayer(ByVal id As Integer) As PlayerInfoStruct
        Get
            Dim pInf As New PlayerInfoStruct
            ' StartList clears the lines but leaves bNoPlayers alone. Only NoPlayers resets it.
            If bNoPlayers = True Then
                Return pInf
            Else
                ' id is an index into the stored lines, not the player's ID field.
                Return iGetPlayer(id)
            End If
        End Get
    End Property

    '* Number of players in the server
    Public ReadOnly Property PlayerCount() As Integer
        Get
            If sPlayerInfoString Is Nothing Then
                Return 0
            End If
            ' This is the upper bound, one less than the number of stored lines, so three lines
            ' report 2.
            Return UBound(sPlayerInfoString)
        End Get
    End Property

    '* Are we loading the list now or copying from the list
    Public ReadOnly Property LoadingList() As Boolean
        Get
            Return bLoadingList
        End Get
    End Property

    '* Is the server clear of any players or do we have at lease one player
    Public Property NoPlayers() As Boolean
        Get
            Return bNoPlayers
        End Get
        Set(ByVal Value As Boolean)
            bNoPlayers = Value
        End Set
    End Property

    '* Adds the supplied string in FDS format as player information
    Public Function AddPlayer(ByVal FDSString As String) As Boolean
        If sPlayerInfoString Is Nothing Then
            ReDim sPlayerInfoString(0)
        Else
            ReDim Preserve sPlayerInfoString(UBound(sPlayerInfoString) + 1)
        End If

        sPlayerInfoString(UBound(sPlayerInfoString)) = FDSString
        bNoPlayers = False
    End Function

    '* Starts the loading of the list
    Public Function StartList() As Boolean
        sPlayerInfoString = Nothing
        bLoadingList = True
    End Function

    '* Ends the loading of the list
    Public Function EndList() As Boolean
        bLoadingList = False
   End Function

    '* Get's the specified player's ID
    Public Function GetPlayerID(ByVal player As String) As String
        Dim s As Integer

        If player = "" Then
            Return "0"
        End If
        ' No match, or no list loaded, returns Nothing, while an empty name returns "0".
        If sPlayerInfoString Is Nothing Then Return Nothing
        For s = LBound(sPlayerInfoString) To UBound(sPlayerInfoString)
            ' This is a case-sensitive substring test, and the first line containing the text
            ' wins. "Bob" matches a "Bobby" line that comes earlier.
            If InStr(sPlayerInfoString(s), player) Then
                Dim I As PlayerInfoStruct = GetPlayer(s)
                Return I.ID
            End If
        Next s
    End Function

    '* Returns the player's IP (not port) in the format 127.0.0.1
    Public Function GetPlayerIp(ByVal player As String) As String
        Dim s As Integer

        ' "host" in any case maps to loopback without searching.
        If player.ToLower = "host" Then
            Return "127.0.0.1"
        End If

        If player <> "" AndAlso sPlayerInfoString IsNot Nothing Then
            For s = LBound(sPlayerInfoString) To UBound(sPlayerInfoString)
                If InStr(sPlayerInfoString(s), player) Then
                    Dim I As PlayerInfoStruct = GetPlayer(s)
                    Dim Parts() As String = Split(I.IPPort, ";")
                    Return Parts(0)
                End If
            Next s
        End If

        Return ""
    End Function

    '* Gets just the player's team
    Public Function GetPlayerTeam(ByVal player As String) As String
        Dim s As Integer

        If player Is Nothing OrElse sPlayerInfoString Is Nothing Then Exit Function

        For s = 0 To UBound(sPlayerInfoString)
            ' The match is case-insensitive. The team is the word before the first tab, GDI is
            ' tested before NOD on each line, and no match returns Nothing.
            If InStr(sPlayerInfoString(s).ToLower, player.ToLower) <> 0 AndAlso InStr(sPlayerInfoString(s).ToLower, " gdi" & vbTab) <> 0 Then
                Return "GDI"
            ElseIf InStr(sPlayerInfoString(s).ToLower, player.ToLower) <> 0 AndAlso InStr(sPlayerInfoString(s).ToLower, " nod" & vbTab) <> 0 Then
                Return "NOD"
            End If
        Next
    End Function

    '* Returns the information for a player as a structure of PlayerInfoStruct
    Private Function iGetPlayer(ByVal id As Integer) As PlayerInfoStruct
        Dim ulongString() As String
        Dim [Partial]() As String
        Dim uendString() As String
        Dim s As Integer
        Dim c As Integer = 0
        Dim iNumParts As Integer
        Dim pInf As PlayerInfoStruct
        Dim Parts() As String

        '* First get everything that isn't null into a new array
        ulongString = Split(sPlayerInfoString(id), " ")

        ' Runs of spaces leave empty pieces after Split, and these are dropped.
        For s = 0 To UBound(ulongString)
            If Not ulongString(s) = "" Then
                ReDim Preserve [Partial](c)
                [Partial](c) = ulongString(s)
                c = c + 1
            End If
        Next s
        iNumParts = UBound([Partial])

        '* Check that we have the correct number of parts
        If Not iNumParts = 6 Then
            '* Got some spaces in the player's name so join them back together
            c = UBound([Partial]) - 6
            ' Seven tokens (0 to 6) means a one-word name. Extra tokens belong to the name and
            ' shift the later fields: a three-word name gives nine tokens, c = 2, the name comes
            ' from tokens 2 to 4 and the score from token 5.
            uendString = Split([Partial](4 + c), vbTab)

            For s = 2 To 2 + c
                ' The name is rejoined with single spaces, so doubled spaces come back as one.
                pInf.Name = pInf.Name & [Partial](s) & " "
            Next s
            pInf.ID = [Partial](1)
            pInf.Name = Trim(pInf.Name)
            pInf.CurScore = CLng([Partial](3 + c))
            ' The tab-separated token holds team, ping and IPPort in that order.
            pInf.CurTeam = uendString(0)
            pInf.Ping = uendString(1)
            pInf.IPPort = uendString(2)
            pInf.KBits = [Partial](5 + c)
            pInf.ToS = [Partial](6 + c)
            pInf.Access = 5
            uendString = Nothing
        Else
            'Ends Not iNumParts = 6
            '* The player doesn't have any spaces in their name
            Parts = Split([Partial](4), vbTab)
            pInf.ID = [Partial](1)
            pInf.Name = [Partial](2)
            pInf.CurScore = CLng([Partial](3))
            pInf.CurTeam = Parts(0)
            pInf.Ping = Parts(1)
            pInf.IPPort = Parts(2)
            pInf.KBits = [Partial](5)
            pInf.ToS = [Partial](6)
            pInf.Access = 5
            Parts = Nothing
        End If

        Return pInf

    End Function

End Class
