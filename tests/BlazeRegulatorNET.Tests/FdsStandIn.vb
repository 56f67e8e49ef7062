Imports System.Diagnostics
Imports System.Net
Imports System.Net.Sockets

''' <summary>
''' Runs the FDS stand-in (stubs/renegadeserver) in a fresh copy of its folder, on a free port, and
''' joins a form to it the way the program does at start (BRConfig.ini beside the exe, then Load).
''' </summary>
Public Class FdsStandIn
    Implements IDisposable

    Public ReadOnly Folder As String = NewTempFolder()
    Private ReadOnly Server As Process
    Private ReadOnly Output As New LineLog
    Private ReadOnly Forms As New List(Of frmStartup)

    Public Sub New(Optional ByVal start As Boolean = True)
        Dim built As String = Stubs("renegadeserver/bin/Debug/net48")
        For Each file As String In Directory.GetFiles(built, "*", SearchOption.AllDirectories)
            If Path.GetFileName(file).StartsWith("results") OrElse Path.GetFileName(file).StartsWith("RenLog") OrElse file.Contains("/Data/") Then Continue For
            Dim target As String = Folder & file.Substring(built.Length + 1)
            Directory.CreateDirectory(Path.GetDirectoryName(target))
            IO.File.Copy(file, target)
        Next
        Dim port As Integer = FreePort()
        For Each ini As String In {Folder & "Server.ini", Folder & "Gamespy.ini"}
            IO.File.WriteAllText(ini, IO.File.ReadAllText(ini).Replace("RemoteAdminPort=4849", "RemoteAdminPort=" & port))
        Next
        If Not start Then Exit Sub
        Dim info As New ProcessStartInfo("mono", """" & Folder & "renegadeserver.exe""")
        info.UseShellExecute = False
        info.RedirectStandardInput = True
        info.RedirectStandardOutput = True
        Server = Process.Start(info)
        AddHandler Server.OutputDataReceived, Sub(s, e) If e.Data IsNot Nothing Then Output.Add(e.Data)
        Server.BeginOutputReadLine()
        Assert.True(WaitFor("listening"), "the FDS stand-in did not start")
    End Sub

    Private Shared Function FreePort() As Integer
        Dim probe As New TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        FreePort = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
    End Function

    ''' <summary>A console line that stands for what a player does.</summary>
    Public Sub Send(ByVal line As String)
        Server.StandardInput.WriteLine(line)
    End Sub

    Public Function Lines() As String()
        Return Output.Lines
    End Function

    ''' <summary>Waits until the stand-in prints a line holding the text, after the last one waited for.</summary>
    Public Function WaitFor(ByVal text As String, Optional ByVal seconds As Integer = 10) As Boolean
        Return Output.WaitFor(text, seconds)
    End Function

    ''' <summary>Starts the program's form with a BRConfig.ini that points at this folder, and connects.</summary>
    Public Function Connect(Optional ByVal extraSettings As String = "", Optional ByVal remoteAdmins As String = Nothing) As frmStartup
        Dim form As frmStartup = Open(extraSettings, remoteAdmins)
        form.mnuFileFDSConnect_Click(Nothing, Nothing)
        Capture(form, "No players")
        Return form
    End Function

    ''' <summary>Starts the program's form with a BRConfig.ini that points at this folder.</summary>
    Public Function Open(Optional ByVal extraSettings As String = "", Optional ByVal remoteAdmins As String = Nothing) As frmStartup
        WriteConfig(extraSettings, remoteAdmins)
        Dim form As New frmStartup
        Forms.Add(form)
        form.Show()
        Return form
    End Function

    ''' <summary>Writes the BRConfig.ini beside the exe that points at this folder, and clears the other lists there.</summary>
    Public Sub WriteConfig(Optional ByVal extraSettings As String = "", Optional ByVal remoteAdmins As String = Nothing)
        For Each leftover As String In {"Bans.txt", "RemoteAdmin.txt", "warnings.brc", "BRConfig.ini", "jMessages.cfg", "data.xml"}
            IO.File.Delete(Path.Combine(Application.StartupPath, leftover))
        Next
        If remoteAdmins IsNot Nothing Then IO.File.WriteAllText(Path.Combine(Application.StartupPath, "RemoteAdmin.txt"), remoteAdmins)
        IO.File.WriteAllText(Path.Combine(Application.StartupPath, "BRConfig.ini"),
            "[Settings]" & vbCrLf & "FDSDir=" & Folder & vbCrLf & "RenLogPath=" & Folder & vbCrLf &
            "FDSTalkPort=0" & vbCrLf & "GameMode=WOL" & vbCrLf & extraSettings & vbCrLf &
            "[Logging]" & vbCrLf & "Path=" & Application.StartupPath & "/logs/" & vbCrLf)
        Directory.CreateDirectory(Application.StartupPath & "/logs")
        Directory.CreateDirectory(Application.StartupPath & "/Results")
    End Sub

    ''' <summary>One tick of the form's RenLog capture, once the stand-in has printed the text.</summary>
    Public Sub Capture(ByVal form As frmStartup, Optional ByVal text As String = Nothing)
        If text IsNot Nothing Then Assert.True(WaitFor(text), "the stand-in never printed: " & text)
        Threading.Thread.Sleep(100)
        CallPrivate(form, "tmrServerCapture_Tick", Nothing, EventArgs.Empty)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each form As frmStartup In Forms
            form.Close()
        Next
        If Server Is Nothing Then
            ' Ends a copy that the program started itself (Run FDS Normal).
            EndProcessesHolding(Folder)
            Exit Sub
        End If
        Try
            Server.StandardInput.WriteLine("quit")
            If Not Server.WaitForExit(3000) Then Server.Kill()
        Catch
        End Try
    End Sub
End Class
