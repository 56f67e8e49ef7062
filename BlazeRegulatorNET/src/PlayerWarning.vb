' Keeps a warning count for each nick in a hashtable. SaveWarnings and LoadWarnings round-trip the
' whole table as nick and count pairs through warnings.brc in the startup folder, using VB file
' number 1.
Imports System.Collections


Public Class PlayerWarning
    Private pwarn As System.Collections.Hashtable
    Public Sub New()
        pwarn = New Hashtable
    End Sub

    Public Sub AddWarning(ByVal nick As String)
        ' A new nick starts at 0 and is then raised, so its first warning gives 1.
        If Not pwarn.ContainsKey(nick) Then pwarn.Add(nick, 0)
        pwarn.Item(nick) += 1

    End Sub

    Public Sub AddPlayer(ByVal nick As String)
        ' Hashtable.Add throws if the nick is already present, unlike AddWarning.
        pwarn.Add(nick, 1)
    End Sub

    Public Function GetWarning(ByVal nick As String) As Integer
        ' The hashtable returns Nothing for an unknown nick, so such a nick reports 0.
        If pwarn.Item(nick) IsNot Nothing Then
            Return CInt(pwarn.Item(nick))
        Else
            Return 0
        End If
    End Function

    Public Sub ClearWarning(ByVal nick As String)
        pwarn.Remove(nick)
    End Sub

    Public Sub ClearAll()
        pwarn.Clear()
    End Sub


    Public Function SaveWarnings() As Boolean
        Dim sf As String
        Dim en As IDictionaryEnumerator
        Try
            sf = Application.StartupPath & "\warnings.brc"
            en = pwarn.GetEnumerator()
            FileOpen(1, sf, OpenMode.Output)
            While (en.MoveNext())
                Write(1, en.Key, en.Value)
            End While

            FileClose(1)
        Catch ex As Exception
            FileClose(1)
            Console.WriteLine(ex.Message)
            Return False
        End Try
        ' Returns False when writing failed. Errors go only to the console.
        Return True
    End Function

    Public Sub LoadWarnings()
        Dim s As String
        Dim c As String
        Dim k As Integer
        Try

            s = Application.StartupPath & "\warnings.brc"

            If Dir(s) <> "" Then

                FileOpen(1, s, OpenMode.Input)

                ' The table is replaced only when the file exists, and entries read before a
                ' failure stay in it.
                pwarn.Clear()
                While Not EOF(1)
                    Input(1, c)
                    Input(1, k)
                    pwarn.Add(c, k)
                End While

                FileClose(1)
            End If
        Catch ex As Exception
            FileClose(1)
            Console.WriteLine(ex.Message)
        Finally
        End Try

    End Sub
End Class
