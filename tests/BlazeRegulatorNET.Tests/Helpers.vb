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

    ''' <summary>Polls the condition for up to ten seconds; gives whether it came true.</summary>
    Public Function Eventually(ByVal condition As Func(Of Boolean)) As Boolean
        Dim until As Date = Now.AddSeconds(10)
        Do Until condition()
            If Now > until Then Return False
            Threading.Thread.Sleep(50)
        Loop
        Return True
    End Function

    Public Function NewTempFolder() As String
        Dim folder As String = Path.Combine(Path.GetTempPath, "brtest_" & Guid.NewGuid.ToString("N")) & Path.DirectorySeparatorChar
        Directory.CreateDirectory(folder)
        Return folder
    End Function
End Module
