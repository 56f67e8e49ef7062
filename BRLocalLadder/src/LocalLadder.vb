' Keeps a game ladder in a database reached through OLE DB. ProcessLadder reads a results text
' file, moves it to a numbered file under AppPath\Results, parses each player row and passes it to
' UpdateDB, which adds the row's figures to an existing player or inserts a new one. GetLadder and
' GetPlayers read the same table back sorted by ladder points and then score, so a player's rank
' is their 1-based position in that ordering. All queries use the connection string built when
' DB_Type is set, so location, database, user and password must be assigned before DB_Type.
Imports System.Data.OleDb
Imports System.IO


Public Class LocalLadder

#Region "Variables"


    Private s_dblocal As String = "c:\BRLad.mdb" '//LOCATION OF DB ON SERVER
    ''' <summary>
    ''' Picks which connection string SetConnectionString builds; it reads as MS_ACCESS, the first
    ''' enum member, until DB_Type is set.
    ''' </summary>
    Private s_dbtype As DBType
    Private s_dbpass As String = "" '//PASSWORD OF DB
    Private s_dbuser As String = "" '//DB USER
    Private s_dbdb As String = "" '//DB
    ''' <summary>
    ''' Stays Nothing until DB_Type is assigned; every query method opens its own connection with
    ''' this value and closes it in Finally.
    ''' </summary>
    Private s_dbconnstring As String '//HOLDS CONNECTION STRING
    ''' <summary>
    ''' Spliced directly into each SQL statement as the table name; the code reads and writes the
    ''' columns pName, pKills, pDeaths, pScore, pLadder, pGDI and pNod.
    ''' </summary>
    Private s_dbtable As String = "" '//HOLDS TABLE
    Public AppPath As String = "" '//PROGRAM PATH - IT IS SET BY MAIN PROGRAM

#End Region


#Region "Structures"

    Public Enum DBType '//DB Type
        MS_ACCESS
        MS_SQL7
        MS_SQL2K
        MY_SQL
    End Enum

    ''' <summary>
    ''' In ProcessLadder, GDI and Nod are 0/1 flags for the side played in one match; in GetLadder
    ''' they hold the totals read from the table. Rank is a string that GetLadder fills with a
    ''' position number.
    ''' </summary>
    Public Structure PlayerLadderInfo '//HOLDS ALL INFORMATION ABOUT PERSON
        Dim PlayerName As String
        Dim Kill As Integer
        Dim Deaths As Integer
        Dim Ratio As Double
        Dim Score As Long
        Dim Ladder As String
        Dim Rank As String
        Dim Nod As Integer
        Dim GDI As Integer
    End Structure

#End Region

#Region "Properties"
    Public Property DB_Password() As String
        Get
            Return s_dbpass
        End Get
        Set(ByVal Value As String)
            s_dbpass = Value
        End Set
    End Property

    Public Property DB_UserID() As String
        Get
            Return s_dbuser
        End Get
        Set(ByVal Value As String)
            s_dbuser = Value
        End Set
    End Property

    Public Property DB_DataBase() As String
        Get
            Return s_dbdb
        End Get
        Set(ByVal Value As String)
            s_dbdb = Value
        End Set
    End Property

    Public Property DB_LOCATION() As String
        Get
            Return s_dblocal
        End Get
        Set(ByVal Value As String)
            s_dblocal = Value
        End Set
    End Property

    Public Property DB_Table() As String
        Get
            Return s_dbtable
        End Get
        Set(ByVal Value As String)
            s_dbtable = Value
        End Set
    End Property

    Public Property DB_Type() As DBType
        Get
            Return s_dbtype
        End Get
        Set(ByVal Value As DBType)
            s_dbtype = Value
            ' The string is built from the location, database, user and password as they stand
            ' now; changing them later has no effect until DB_Type is set again.
            s_dbconnstring = SetConnectionString(s_dbtype)
        End Set
    End Property


#End Region


#Region "Public Functions"
    ''' <summary>
    ''' Returns True only when the file exists, has at least seven lines and every parsed row was
    ''' written. A row that fails to write lets later rows run, but a parse or I/O exception stops
    ''' the loop and returns False.
    ''' </summary>
    Function ProcessLadder(ByVal FileName As String) As Boolean
        Dim PlayerLadder As PlayerLadderInfo
        Dim Rows() As String, FileW As Integer
        Dim tmpLine As Integer = 0
        Dim i, j As Integer
        Dim Words() As String

        Dim Tokens() As String
        ' False once a row could not be written to the database.
        Dim Written As Boolean = True
        FileW = FreeFile()

        ' Dir returns an empty string for a missing file, so that case returns False without
        ' touching anything.
        If Dir(FileName) <> "" Then
            Try


                FileOpen(FileW, FileName, OpenMode.Input)
                While Not EOF(FileW)
                    ReDim Preserve Rows(tmpLine)
                    Rows(tmpLine) = LineInput(FileW)
                    tmpLine += 1
                End While
                FileClose(FileW)

                ' The raw file is archived and deleted before parsing, so a later parse failure
                ' still leaves it moved. File.Copy does not overwrite: if the target name exists,
                ' the copy throws, the catch returns False and the original stays. An empty file
                ' leaves Rows unassigned, so UBound throws after the move.
                File.Copy(FileName, GetNextResults)
                File.Delete(FileName)
                If UBound(Rows) >= 6 Then

                    For tmpLine = 5 To UBound(Rows) - 1
                        j = 0
                        ' Redimensioning clears the previous row's tokens. It holds eleven words,
                        ' so a row with more non-empty words throws and ends processing with
                        ' False.
                        ReDim Tokens(10)
                        If InStr(Rows(tmpLine), "Loading") = 0 Then
                            ' Turning " - " into " 0 " keeps a dash-only column as a zero so later
                            ' columns keep their token positions: "Bob 5 - 3" becomes "Bob 5 0 3".
                            Rows(tmpLine) = Replace(Rows(tmpLine), " - ", " 0 ")
                            Rows(tmpLine) = Replace(Rows(tmpLine), "#", " ")
                            ' Splitting on single spaces yields empty strings for runs of spaces;
                            ' skipping them packs the real words into Tokens from index 0.
                            Words = Split(Rows(tmpLine), " ")
                            For i = 0 To UBound(Words)
                                If Words(i) <> "" Then
                                    Tokens(j) = Words(i)
                                    j = j + 1
                                End If
                            Next

                            ' Token 1 is the name, 2 kills, 3 deaths, 4 ratio, 6 score, 7 ladder
                            ' and 9 side; tokens 0, 5 and 8 are ignored. Numeric fields convert
                            ' implicitly, so non-numeric text throws and aborts the run.
                            PlayerLadder.PlayerName = Tokens(1)
                            PlayerLadder.Kill = Tokens(2)
                            PlayerLadder.Deaths = Tokens(3)
                            PlayerLadder.Ratio = Tokens(4)
                            PlayerLadder.Score = Tokens(6)
                            PlayerLadder.Ladder = Tokens(7)
                            PlayerLadder.Rank = 0
                            ' Any value other than GDI, including a missing token, counts as Nod,
                            ' so exactly one flag is set per row.
                            If Tokens(9) = "GDI" Then
                                PlayerLadder.GDI = 1
                            Else
                                PlayerLadder.Nod = 1
                            End If

                            If UpdateDB(PlayerLadder) = False Then Written = False
                            ' Resetting clears GDI and Nod; without it a flag from an earlier row
                            ' would stay set and both sides could be counted.
                            PlayerLadder = Nothing

                        End If
                    Next
                Else
                    Return False
                End If
            Catch e As Exception
                Return False
            Finally
                FileClose(FileW)
            End Try

            Return Written
        End If
        Return False
    End Function

    ''' <summary>
    ''' Walks the whole ranked table and copies the row whose 1-based position equals LadderID. If
    ''' the table is shorter, only Rank is filled and PlayerName stays Nothing; a database error
    ''' leaves PlayerName empty.
    ''' </summary>
    Function GetLadder(ByVal LadderID As Integer) As PlayerLadderInfo
        Dim tmpLadder As PlayerLadderInfo
        Dim cmdLadder As OleDbCommand
        Dim dataLadder As OleDbDataReader
        Dim Cnt As Integer
        Dim conn As OleDbConnection
        Dim SQL As String

        tmpLadder.Rank = LadderID 'hold information as a Rank for storage
        SQL = "Select * from " & s_dbtable & " ORDER BY pLadder DESC, pScore DESC"

        Try
            conn = New OleDbConnection(s_dbconnstring)
            cmdLadder = New OleDbCommand(SQL, conn)
            conn.Open()
            dataLadder = cmdLadder.ExecuteReader()

            While dataLadder.Read()
                Cnt = Cnt + 1
                If Cnt = LadderID Then
                    tmpLadder.PlayerName = dataLadder.Item("pName")
                    tmpLadder.Kill = dataLadder.Item("pKills")
                    tmpLadder.Deaths = dataLadder.Item("pDeaths")
                    tmpLadder.Score = dataLadder.Item("pScore")
                    tmpLadder.GDI = dataLadder.Item("pGDI")
                    tmpLadder.Nod = dataLadder.Item("pNod")
                    tmpLadder.Ladder = dataLadder.Item("pLadder")
                    ' Kills over deaths are rounded by the "#.##" format: 10 and 3 give "3.33", 10
                    ' and 4 give "2.5". When the formatted text is not numeric, Ratio falls back
                    ' to 0 rather than failing the conversion.
                    If IsNumeric(Format(dataLadder.Item("pKills") / dataLadder.Item("pDeaths"), "#.##")) = False Then
                        tmpLadder.Ratio = 0
                    Else
                        tmpLadder.Ratio = Format(dataLadder.Item("pKills") / dataLadder.Item("pDeaths"), "#.##")
                    End If
                    tmpLadder.Rank = Cnt
                End If
            End While
            dataLadder.Close()
            dataLadder = Nothing

        Catch e As Exception
            tmpLadder.PlayerName = ""
        Finally
            If Not (cmdLadder Is Nothing) Then cmdLadder = Nothing
            If Not (conn Is Nothing) Then conn.Close()
            conn = Nothing
        End Try
        Return tmpLadder
    End Function

    ''' <summary>
    ''' Checks membership first, then scans the ranked table and records the matching row's position
    ''' as Rank.
    ''' </summary>
    Function GetLadder(ByVal PlayerName As String) As PlayerLadderInfo
        Dim tmpLadder As PlayerLadderInfo
        Dim cmdLadder As OleDbCommand
        Dim dataLadder As OleDbDataReader
        Dim Cnt As Integer
        Dim conn As OleDbConnection
        Dim SQL As String

        tmpLadder.PlayerName = PlayerName
        ' PlayerExist also returns False when its query fails, so a database error here yields the
        ' empty structure too.
        If PlayerExist(PlayerName) = False Then Return Nothing


        SQL = "Select * from " & s_dbtable & " ORDER BY pLadder DESC, pScore DESC"

        Try
            conn = New OleDbConnection(s_dbconnstring)
            cmdLadder = New OleDbCommand(SQL, conn)
            conn.Open()
            dataLadder = cmdLadder.ExecuteReader()

            While dataLadder.Read()
                Cnt = Cnt + 1
                ' Matching continues to the end of the reader, so a later row with the same name
                ' overwrites the figures and position.
                If dataLadder.Item("pName") = PlayerName Then
                    tmpLadder.Kill = dataLadder.Item("pKills")
                    tmpLadder.Deaths = dataLadder.Item("pDeaths")
                    tmpLadder.Score = dataLadder.Item("pScore")
                    tmpLadder.GDI = dataLadder.Item("pGDI")
                    tmpLadder.Nod = dataLadder.Item("pNod")
                    tmpLadder.Ladder = dataLadder.Item("pLadder")
                    If IsNumeric(Format(dataLadder.Item("pKills") / dataLadder.Item("pDeaths"), "#.##")) = False Then
                        tmpLadder.Ratio = 0
                    Else
                        tmpLadder.Ratio = Format(dataLadder.Item("pKills") / dataLadder.Item("pDeaths"), "#.##")
                    End If
                    tmpLadder.Rank = Cnt
                End If
            End While
            dataLadder.Close()
            dataLadder = Nothing

        Catch e As Exception
            tmpLadder.PlayerName = ""
        Finally
            If Not (cmdLadder Is Nothing) Then cmdLadder = Nothing
            If Not (conn Is Nothing) Then conn.Close()
            conn = Nothing
        End Try

        Return tmpLadder


    End Function



    ''' <summary>
    ''' Names come back in rank order, top-ranked first. With no rows, or an error before the first
    ''' row, Nothing is returned; an error mid-read returns the names gathered so far.
    ''' </summary>
    Function GetPlayers() As String()
        Dim cmdLadder As OleDbCommand
        Dim dataLadder As OleDbDataReader
        Dim SQL As String
        Dim Names() As String
        Dim cnt As Integer

        SQL = "Select pName from " & s_dbtable & " ORDER BY pLadder DESC, pScore DESC"
        cnt = 0

        Dim conn As OleDbConnection
        Try
            conn = New OleDbConnection(s_dbconnstring)
            cmdLadder = New OleDbCommand(SQL, conn)
            conn.Open()
            dataLadder = cmdLadder.ExecuteReader()

            While dataLadder.Read()
                ReDim Preserve Names(cnt)
                Names(cnt) = dataLadder.Item("pName")
                cnt = cnt + 1
            End While
            dataLadder.Close()
            dataLadder = Nothing

        Catch e As Exception

        Finally
            If Not (cmdLadder Is Nothing) Then cmdLadder = Nothing
            If Not (conn Is Nothing) Then conn.Close()
            conn = Nothing
        End Try



        Return Names
    End Function

#End Region

#Region "private functions"

    ''' <summary>
    ''' The name is bound as a parameter, not spliced into SQL. Returning inside Try still runs
    ''' Finally; an exception falls through to the end, giving the default False.
    ''' </summary>
    Private Function PlayerExist(ByVal pName As String) As Boolean
        Dim cmdLadder As OleDbCommand
        Dim dataLadder As OleDbDataReader
        Dim SQL As String

        If pName Is Nothing Then pName = ""
        SQL = "Select pName from " & s_dbtable & " WHERE pName = ?"

        Dim conn As OleDbConnection
        Try
            conn = New OleDbConnection(s_dbconnstring)
            cmdLadder = New OleDbCommand(SQL, conn)
            cmdLadder.Parameters.Add("pName", OleDbType.VarWChar).Value = pName
            conn.Open()
            dataLadder = cmdLadder.ExecuteReader()

            If dataLadder.Read() = False Then
                Return False
            Else
                Return True
            End If


        Catch e As Exception

        Finally
            If Not (cmdLadder Is Nothing) Then cmdLadder = Nothing
            If Not (conn Is Nothing) Then conn.Close()
            conn = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Adds one parsed row to the player's totals, or inserts a new row for an unknown name.
    ''' Numbers are spliced into the text, while the name fills the single ? that both the Update
    ''' and Insert texts contain. Any exception is swallowed and False is returned.
    ''' </summary>
    Private Function UpdateDB(ByVal PI As PlayerLadderInfo) As Boolean
        Dim conn As OleDbConnection
        Dim cmdLadder As OleDbCommand
        Dim SQL As String

        ' A row whose ladder value is not numeric is skipped without writing anything. True only
        ' once the row is written.
        If Not IsNumeric(PI.Ladder) Then Return False
        Try
            conn = New OleDbConnection(s_dbconnstring)
            If PlayerExist(PI.PlayerName) = True Then 'user in database
                SQL = "Update " & s_dbtable & " Set pKills = pKills + " & PI.Kill & ", pDeaths = pDeaths + " & PI.Deaths & ", "


                ' A negative value already carries its sign, so no "+" is added: a score of -20
                ' gives "pScore = pScore -20", while 15 gives "pScore = pScore + 15". Ladder
                ' follows the same rule.
                If InStr(PI.Score, "-") <> 0 Then
                    SQL = SQL & "pScore = pScore " & PI.Score & ", "
                Else
                    SQL = SQL & "pScore = pScore + " & PI.Score & ", "
                End If

                If InStr(PI.Ladder, "-") <> 0 Then
                    SQL = SQL & "pLadder = pLadder " & PI.Ladder & ", "
                Else
                    SQL = SQL & "pLadder = pLadder + " & PI.Ladder & ", "
                End If

                ' ProcessLadder sets exactly one of GDI or Nod, so exactly one of these branches
                ' ends the SET list and adds the Where clause.
                If PI.GDI = 1 Then
                    SQL = SQL & " pGDI = pGDI + 1 Where pName = ?"
                End If

                If PI.Nod = 1 Then
                    SQL = SQL & " pNod = pNod + 1 Where pName = ?"
                End If
            Else
                SQL = "Insert INTO " & s_dbtable & " (pName,pKills,pDeaths,pScore,pLadder,pGDI,pNod) " & _
                "Values(?," & PI.Kill & "," & PI.Deaths & "," & PI.Score & "," & _
                PI.Ladder & "," & PI.GDI & "," & PI.Nod & ")"

            End If

            cmdLadder = New OleDbCommand(SQL, conn)
            ' OLE DB placeholders are positional, so this parameter fills the only ? in whichever
            ' statement was built.
            cmdLadder.Parameters.Add("pName", OleDbType.VarWChar).Value = IIf(PI.PlayerName Is Nothing, "", PI.PlayerName)
            conn.Open()
            cmdLadder.ExecuteNonQuery()
            UpdateDB = True

        Catch e As Exception

        Finally
            If Not (conn Is Nothing) Then conn.Close()
            cmdLadder = Nothing
            conn = Nothing
        End Try

    End Function

    ''' <summary>
    ''' Reads the s_dbtype field rather than the argument; the DB_Type setter assigns the field
    ''' first, so both agree there. Both SQL Server types produce the same string, and an empty
    ''' location yields an empty string.
    ''' </summary>
    Private Function SetConnectionString(ByVal db As DBType) As String
        If (s_dblocal <> "") Then
            Select Case s_dbtype
                Case DBType.MS_ACCESS
                    Return "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & s_dblocal
                Case DBType.MS_SQL7
                    Return "Provider=sqloledb;Server=" & s_dblocal & ";Database=" & s_dbdb & ";User Id=" & s_dbuser & ";Password=" & s_dbpass
                Case DBType.MS_SQL2K
                    Return "Provider=sqloledb;Server=" & s_dblocal & ";Database=" & s_dbdb & ";User Id=" & s_dbuser & ";Password=" & s_dbpass
                Case DBType.MY_SQL
                    Return "Provider=MySQLProv;Location=" & s_dblocal & ";Data Source=" & s_dbdb & ";User Id=" & s_dbuser & ";Password=" & s_dbpass
                Case Else
                    Return ""
            End Select
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Counts files starting with "results" in AppPath\Results and uses the count as the new
    ''' number: with results0.txt and results1.txt present it returns results2.txt, with none
    ''' results0.txt. A gap in the numbering can yield a name that already exists.
    ''' </summary>
    Private Function GetNextResults() As String
        Dim i As Integer
        Dim tmp As String

        tmp = Dir(AppPath & "\Results\results*")

        Do While tmp <> ""
            i = i + 1
            ' Dir with no argument continues the previous search and returns an empty string when
            ' no more files match.
            tmp = Dir()
        Loop
        Return AppPath & "\Results\results" & i & ".txt"

    End Function

#End Region

End Class
