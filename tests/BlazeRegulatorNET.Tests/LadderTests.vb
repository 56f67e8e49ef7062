Imports MySqlConnector

''' <summary>
''' The ladder library on its two kinds of database: a SQLite file (MS Access type) and MariaDB (My Sql type).
''' </summary>
Public Class LadderTests
    ''' <summary>
    ''' The ladder's own schema script is read once for the class. It runs whole on both databases,
    ''' so it has to suit both.
    ''' </summary>
    Private Shared ReadOnly Schema As String = File.ReadAllText(Path.Combine(Application.StartupPath, "../../../../../BRLocalLadder/src/Ladder.sql"))

    ''' <summary>A ladder on a fresh table, with its own folder for the archived results.</summary>
    Friend Shared Function NewLadder(ByVal type As LocalLadder.DBType) As LocalLadder
        Dim lad As New LocalLadder
        ' AppPath is joined to names without a separator, so it is expected to end with one.
        lad.AppPath = NewTempFolder()
        Directory.CreateDirectory(lad.AppPath & "Results")
        lad.DB_Table = "Ladder"
        If type = LocalLadder.DBType.MS_ACCESS Then
            lad.DB_LOCATION = lad.AppPath & "lad.mdb"
            ' The MS Access type is backed here by a new SQLite file in a fresh folder, so the
            ' schema always runs on an empty database.
            Using conn As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & lad.DB_LOCATION & ";Version=3")
                conn.Open()
                Run(conn, Schema)
            End Using
        Else
            lad.DB_LOCATION = "127.0.0.1"
            lad.DB_DataBase = "brladder"
            lad.DB_UserID = "br"
            lad.DB_Password = "brpass"
            Using conn As New MySqlConnection("Server=127.0.0.1;Database=brladder;User ID=br;Password=brpass")
                conn.Open()
                ' The MariaDB database is shared by every run, so the old table is dropped first
                ' to start empty.
                Run(conn, "DROP TABLE IF EXISTS Ladder")
                Run(conn, Schema)
            End Using
        End If
        lad.DB_Type = type
        Return lad
    End Function

    ''' <summary>
    ''' Runs the whole text as one command through the common ADO.NET base types, so it works for
    ''' both connection kinds.
    ''' </summary>
    Private Shared Sub Run(ByVal conn As Data.Common.DbConnection, ByVal sql As String)
        Using command As Data.Common.DbCommand = conn.CreateCommand
            command.CommandText = sql
            command.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>A results file as the FDS writes it: five header lines, a row a player, one footer line.</summary>
    Private Shared Function Results(ByVal folder As String, ByVal ParamArray rows() As String) As String
        ' A GUID in the name keeps results files from clashing. ProcessLadder renames the file
        ' when it archives it.
        Dim name As String = folder & "results" & Guid.NewGuid.ToString("N") & ".txt"
        ' The five header lines come first, then the player rows, and then the footer.
        Dim lines As New List(Of String) From {"Results", "Played", "Players", "", "Rank Name Kills Deaths Ratio Time Score Ladder Ping Side"}
        lines.AddRange(rows)
        lines.Add("End of results")
        File.WriteAllLines(name, lines)
        Return name
    End Function

    <Theory>
    <InlineData(LocalLadder.DBType.MS_ACCESS)>
    <InlineData(LocalLadder.DBType.MY_SQL)>
    Public Sub ResultsAddUpAndRankByLadderPointsThenScore(ByVal type As LocalLadder.DBType)
        Dim lad As LocalLadder = NewLadder(type)
        Dim first As String = Results(lad.AppPath, "1 Bob 5 2 2.50 00:20:00 500 2 20 GDI", "2 Alice 1 5 0.20 00:20:00 100 2 20 Nod")
        ' The results file is moved into the Results folder as results0.txt, the first archive in
        ' a fresh folder.
        Assert.True(lad.ProcessLadder(first))
        Assert.False(File.Exists(first))
        Assert.True(File.Exists(lad.AppPath & "Results/results0.txt"))
        ' Both players have 2 ladder points, so score decides the order: Bob's 500 beats Alice's
        ' 100.
        Assert.Equal({"Bob", "Alice"}, lad.GetPlayers)

        ' After this game the ladder points are Alice 2+4=6, Bob 2 and Carol 1. That gives the
        ' order Alice, Bob, Carol.
        Assert.True(lad.ProcessLadder(Results(lad.AppPath, "1 Alice 6 1 6.00 00:20:00 700 4 20 GDI", "2 Carol 0 3 - 00:20:00 50 1 20 Nod")))
        Assert.Equal({"Alice", "Bob", "Carol"}, lad.GetPlayers)

        Dim alice As LocalLadder.PlayerLadderInfo = lad.GetLadder(1)
        Assert.Equal("Alice", alice.PlayerName)
        ' Alice's totals add across both games: kills 1+6=7, deaths 5+1=6, score 100+700=800. She
        ' has one game on each side.
        Assert.Equal(7, alice.Kill)
        Assert.Equal(6, alice.Deaths)
        Assert.Equal(800L, alice.Score)
        Assert.Equal("6", alice.Ladder)
        Assert.Equal(1, alice.GDI)
        Assert.Equal(1, alice.Nod)

        Dim bob As LocalLadder.PlayerLadderInfo = lad.GetLadder("Bob")
        Assert.Equal(2, CInt(bob.Rank))
        ' Bob's ratio is 5 kills / 2 deaths = 2.5. Carol's file has "-" as her ratio, and her
        ' ratio is 0.
        Assert.Equal(2.5, bob.Ratio)
        Dim carol As LocalLadder.PlayerLadderInfo = lad.GetLadder("Carol")
        Assert.Equal(3, CInt(carol.Rank))
        Assert.Equal(0.0, carol.Ratio)
        ' Adding "" turns a Nothing name into "", so an unknown player passes whether the name is
        ' Nothing or empty.
        Assert.Equal("", lad.GetLadder("Nobody").PlayerName & "")
    End Sub

    <Fact>
    Public Sub AResultsFileThatIsShortOrNotWrittenGivesFalse()
        Dim lad As LocalLadder = NewLadder(LocalLadder.DBType.MS_ACCESS)
        Dim missing As String = lad.AppPath & "results_none.txt"
        ' A file that does not exist gives False.
        Assert.False(lad.ProcessLadder(missing))
        Dim shortFile As String = lad.AppPath & "results_short.txt"
        File.WriteAllLines(shortFile, {"Results", "Played", "Players", "", "Rank Name", "1 Bob 5 2 2.50 00:20:00 500 2 20 GDI"})
        ' The short file has no footer. It still gives False, is archived, and adds nobody, so
        ' GetPlayers stays Nothing.
        Assert.False(lad.ProcessLadder(shortFile))
        Assert.False(File.Exists(shortFile))
        Assert.True(File.Exists(lad.AppPath & "Results/results0.txt"))
        Assert.Null(lad.GetPlayers)

        ' Rows the database does not take make it False too.
        lad.DB_Table = "NoSuchTable"
        ' A valid file gives False when the insert into a missing table fails.
        Assert.False(lad.ProcessLadder(Results(lad.AppPath, "1 Bob 5 2 2.50 00:20:00 500 2 20 GDI")))
    End Sub

    <Fact>
    Public Sub EachNewMapUpdatesTheLadderShownInTheForm()
        Dim lad As LocalLadder = NewLadder(LocalLadder.DBType.MS_ACCESS)
        Using fds As New FdsStandIn
            ' The form is pointed at the same SQLite file and table that NewLadder made.
            Dim form As frmStartup = fds.Connect("[Ladder]" & vbCrLf & "EnableLadder=True" & vbCrLf & "DBType=0" & vbCrLf &
                                                 "DBLocation=" & lad.DB_LOCATION & vbCrLf & "TableName=Ladder")
            fds.Send("join Bob GDI")
            fds.Send("join Alice Nod")
            fds.Send("kill Bob Alice")
            fds.Send("kill Bob Alice")
            fds.Send("endmap")
            ' The wait for the next level ends each map, so each endmap is handled before more
            ' kills are sent.
            fds.Capture(form, "Loading level C&C_Hourglass.mix")
            fds.Send("kill Alice Bob")
            fds.Send("endmap")
            fds.Capture(form, "Loading level C&C_Islands.mix")

            Click(form.btLadUpdateView)
            ' Each row's cells are joined with spaces. Bob killed Alice twice on the first map and
            ' Alice killed Bob once on the second, so Bob has 2 kills and 1 death and Alice has 1
            ' kill and 2 deaths (ratio 0.5). Both have 3 ladder points, so Bob's higher score puts
            ' him first.
            Dim rows = form.lvLadView.Items.Cast(Of ListViewItem).Select(Function(i) String.Join(" ", i.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(c) c.Text))).ToArray
            ' Rank, name, kills, deaths, ratio, score, ladder points, GDI games, Nod games.
            Assert.Equal({"1 Bob 2 1 2 200 3 2 0", "2 Alice 1 2 0.5 100 3 0 2"}, rows)
        End Using
    End Sub
End Class
