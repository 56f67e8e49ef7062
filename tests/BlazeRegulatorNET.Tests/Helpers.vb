Imports System.Reflection

''' <summary>
''' Reaches the form's private members the way its own event handlers do.
''' </summary>
Public Module Helpers
    Private Const Any As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public

    Public Function CallPrivate(ByVal target As Object, ByVal name As String, ByVal ParamArray args() As Object) As Object
        Return target.GetType.GetMethod(name, Any).Invoke(target, args)
    End Function

    ''' <summary>Clicks a button or menu item as a user does, also on a tab that is not shown.</summary>
    Public Sub Click(ByVal control As Object)
        CallPrivate(control, "OnClick", EventArgs.Empty)
    End Sub

    ''' <summary>Polls the condition for up to ten seconds (or the seconds given); gives whether it came true.</summary>
    Public Function Eventually(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Integer = 10) As Boolean
        Dim until As Date = Now.AddSeconds(seconds)
        Do Until condition()
            If Now > until Then Return False
            Threading.Thread.Sleep(50)
        Loop
        Return True
    End Function

    ''' <summary>A folder or file under stubs/, from the tests' build folder.</summary>
    Public Function Stubs(ByVal part As String) As String
        Return Path.GetFullPath(Path.Combine(Application.StartupPath, "../../../../../stubs", part))
    End Function

    ''' <summary>Ends, each by its id, the processes whose command line matches the pattern; gives whether there were any.</summary>
    Public Function EndProcessesHolding(ByVal pattern As String) As Boolean
        Dim pgrep As Process = Process.Start(New ProcessStartInfo("pgrep", "-f """ & pattern & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim ids() As String = pgrep.StandardOutput.ReadToEnd.Split({ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
        For Each id As String In ids
            Try
                Process.GetProcessById(CInt(id)).Kill()
            Catch ' it has ended meanwhile
            End Try
        Next
        Return ids.Length > 0
    End Function

    Public Function NewTempFolder() As String
        Dim folder As String = Path.Combine(Path.GetTempPath, "brtest_" & Guid.NewGuid.ToString("N")) & Path.DirectorySeparatorChar
        Directory.CreateDirectory(folder)
        Return folder
    End Function
End Module
