Option Strict On

Module basRestart

 '********************************************************************
 '*  Restart Blaze Regulator with specified options                  *
 '********************************************************************
    Public Sub RestartBR(ByVal frm As frmStartup)

        ' Waits five seconds after closing the form, then starts a new copy with /autoconnect and
        ' the same BR config before this one exits.
        frm.Close()
        System.Threading.Thread.Sleep(5000)
        ' The quotes keep a path that contains spaces as one argument.
        Shell(Chr(34) & Application.ExecutablePath & Chr(34) & " /autoconnect " & Chr(34) & frm.curBRINI & Chr(34))
        Application.Exit()
        End

    End Sub
End Module

Public Class BRStats
    Public Event Tick(ByVal value As String)

    Private myTimer As System.Threading.Timer
    Private pc As System.Diagnostics.PerformanceCounter

    Public Sub New(ByRef pcBR As System.Diagnostics.PerformanceCounter)
        pc = pcBR
        StartTimer(1000)
    End Sub

    Private Sub OnTimer(ByVal State As Object)
        Try
            ' The counter value is divided by 1024 and shown as kilobytes, so 2,097,152 becomes
            ' "2,048k". A failed read skips that tick.
            RaiseEvent Tick(Format(CInt(pc.NextValue.ToString) / 1024, "#,###") & "k")
        Catch e As Exception
        End Try
    End Sub

 ' This method starts the timer
    Private Sub StartTimer(ByVal period As Integer)
        If IsNothing(myTimer) Then
            Dim ticker As New _
             System.Threading.TimerCallback(AddressOf OnTimer)
            ' The timer fires at once and then every second, on a thread-pool thread.
            myTimer = New System.Threading.Timer( _
            ticker, Nothing, 0, period) ', callback is the Sub "OnTimer"
        End If
    End Sub
End Class
