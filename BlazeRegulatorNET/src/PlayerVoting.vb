''' <summary>
''' Runs one timed vote. The constructor zeroes the tallies and starts a thread timer, and CastVote
''' adds weighted votes until the first tick. That tick ends the vote and sends the success or
''' failure command to the form's ProcessRemoteCommand.
''' </summary>
Public Class PlayerVoting
#Region " Declarations "
    Private Num_Yes_Votes As Integer
    Private Num_No_Votes As Integer
    Public Total_Votes As Integer

    Private frmStartup As frmStartup
    Private SuccessCommand As String
    Private FailureCommand As String
    Public VoteInProgress As Boolean = False
#End Region

#Region " Timer "
    ''' <summary>
    ''' Used as both the first delay and the period, in milliseconds, so a vote lasts about 30
    ''' seconds.
    ''' </summary>
    Private m_Interval As Integer = 30000
    Private myTimer As System.Threading.Timer
    Private Disposed As Boolean

    Public Sub New(ByVal success As String, ByVal failure As String, ByRef frm As frmStartup)
        MyBase.New()
        SuccessCommand = success
        FailureCommand = failure
        frmStartup = frm
        Num_Yes_Votes = 0
        Num_No_Votes = 0
        Total_Votes = 0

        StartTimer(m_Interval)
    End Sub

    Protected Overridable Overloads Sub Dispose(ByVal Disposing As Boolean)
        If Not Me.Disposed Then
            If Disposing Then
            End If
        End If
        Me.Disposed = True
    End Sub

    ' The method that will be called on each timer tick
    Private Sub OnTimer(ByVal State As Object)
        ' StartTimer sets the flag true, so the first tick takes this branch and closes the vote.
        If VoteInProgress = True Then
            VoteInProgress = False
            StopTimer()
        Else
            VoteInProgress = True
        End If
    End Sub

    ' This method starts the timer
    Private Sub StartTimer(ByVal period As Integer)
        If IsNothing(myTimer) Then
            Dim ticker As New _
             System.Threading.TimerCallback(AddressOf OnTimer)
            myTimer = New System.Threading.Timer(ticker, _
              Nothing, period, period) ', callback is the Sub "OnTimer"
            VoteInProgress = True
        End If
    End Sub

 ' This method stops the timer
    Private Sub StopTimer()
        myTimer.Dispose()
        myTimer = Nothing
        ' A tie, including no votes at all, runs FailureCommand; for example, yes 2 and no 2
        ' fails.
        If Num_Yes_Votes > Num_No_Votes Then
            ' A success command with spaces is sent as its first word, with only the second word
            ' as the argument; for "a b c", that is "a" with "b".
            If InStr(SuccessCommand, " ") Then
                Dim Parts() As String = Split(SuccessCommand, " ")
                frmStartup.ProcessRemoteCommand(Parts(0), 0, Parts(1), "", "")
            Else
                frmStartup.ProcessRemoteCommand(SuccessCommand, 0, "", "", "")
            End If
        Else
            frmStartup.ProcessRemoteCommand(FailureCommand, 0, "", "", "")
        End If
        Me.Finalize()
    End Sub
#End Region

    Public ReadOnly Property Enabled() As Boolean
        Get
            Enabled = VoteInProgress
        End Get
    End Property

    ''' <summary>
    ''' Weight goes to the chosen tally and to Total_Votes, but only the two tallies decide the
    ''' result.
    ''' </summary>
    Public Sub CastVote(ByVal vote As Boolean, ByVal weight As Integer)
        If vote = True Then
            Num_Yes_Votes = Num_Yes_Votes + weight
        Else
            Num_No_Votes = Num_No_Votes + weight
        End If

        Total_Votes = Total_Votes + weight
    End Sub


End Class
