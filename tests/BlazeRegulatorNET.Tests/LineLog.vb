''' <summary>
''' The lines a server or a client printed; waits for a line holding a text after the last one waited for.
''' </summary>
Public Class LineLog
    Private ReadOnly Seen As New List(Of String)
    Private Consumed As Integer

    Public Sub Add(ByVal line As String)
        SyncLock Seen
            Seen.Add(line)
        End SyncLock
    End Sub

    Public Function Lines() As String()
        SyncLock Seen
            Return Seen.ToArray
        End SyncLock
    End Function

    Public Function WaitFor(ByVal text As String, Optional ByVal seconds As Integer = 10) As Boolean
        Return Eventually(Function()
                              Dim all() As String = Lines()
                              For i As Integer = Consumed To all.Length - 1
                                  If all(i).Contains(text) Then
                                      Consumed = i + 1
                                      Return True
                                  End If
                              Next
                              Return False
                          End Function, seconds)
    End Function
End Class
