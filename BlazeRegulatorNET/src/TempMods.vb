' Keeps an in-memory table that maps each nickname to one moderator access level and turns every
' change or query into a ready-to-send message string. Adding, removing, looking up and listing
' all work on the same Hashtable, so a nick holds at most one level at a time, and every message
' names the level through GetAccessString. String keys are compared case-sensitively, so nicks
' differing only in case are separate entries.
Option Strict Off
Option Explicit On 
Public Class TempMods
    Dim ModTable As New Hashtable
    Public Enum Level
        FOUNDER
        SOP
        OP
        HOP
        TOP
    End Enum
    Public Function AddTempMod(ByVal Nick As String, ByVal Access As Level) As String
        If ModTable.ContainsKey(Nick) Then
            ' Late-bound comparison of the stored boxed level with the requested one, allowed
            ' because Option Strict is Off.
            If ModTable(Nick) = Access Then
                Return Nick & " is already set as a " & GetAccessString(Access) & "."
            Else
                ' Hashtable.Add throws on an existing key, so the old entry is removed before the
                ' new level is added.
                ModTable.Remove(Nick)
                ModTable.Add(Nick, Access)
                Return Nick & "'s access level changed to " & GetAccessString(Access) & "."
            End If
        Else
            ModTable.Add(Nick, Access)
            Return Nick & " has been set as a " & GetAccessString(Access) & "."
        End If
    End Function
    Public Function DelTempMod(ByVal Nick As String) As String
        If ModTable.ContainsKey(Nick) Then
            Dim tmpLevel As Level = ModTable(Nick)
            ModTable.Remove(Nick)
            Return Nick & "'s " & GetAccessString(tmpLevel) & " privilages have been revoked."
        Else
            Return Nick & " is not currently set to have any access privilages."
        End If
    End Function
    Public Function GetModLevel(ByVal Nick As String) As Integer
        If ModTable.ContainsKey(Nick) Then
            Return ModTable(Nick)
        Else
            ' Enum values run from 0 (FOUNDER) to 4 (TOP), so -1 can never be mistaken for a real
            ' level.
            Return -1
        End If
    End Function
    Public Sub ClearAllMods()
        ModTable.Clear()
    End Sub
    Public Function ShowTempMods(ByVal Access As Level) As String
        Dim ReturnString As String = ""
        ' An empty table gets a general message before any particular level is checked.
        If ModTable.Count = 0 Then
            ShowTempMods = "No temporary moderators with any access privilages present."
            Exit Function
        End If
        ' Names come out in hashtable order, not the order in which they were added.
        Dim e As IDictionaryEnumerator = ModTable.GetEnumerator
        e.Reset()
        Do While e.MoveNext
            If e.Value = Access Then
                ReturnString = ReturnString & e.Key & ", "
            End If
        Loop
        If ReturnString.Length = 0 Then
            ShowTempMods = "No temporary moderators with " & GetAccessString(Access) & " access present."
            Exit Function
        End If
        ' Drops the trailing separator, so "Bob, Ann, " becomes "Bob, Ann".
        ReturnString = ReturnString.Substring(0, ReturnString.Length - 2)
        ShowTempMods = "Current temporary moderators with " & GetAccessString(Access) & " access are: " & ReturnString
    End Function
    Private Function GetAccessString(ByVal Access As Level)
        Select Case Access
            Case Level.FOUNDER : Return "founder"
            Case Level.SOP : Return "head mod"
            Case Level.OP : Return "mod"
            Case Level.HOP : Return "half mod"
            Case Level.TOP : Return "temp mod"
        End Select
    End Function

End Class
