Option Strict Off
Option Explicit On 

Imports BRLocalLadder
Imports System.CodeDom.Compiler
Imports System.IO
Imports Microsoft.VisualBasic

Partial Public Class frmStartup
    Inherits System.Windows.Forms.Form

#Region "Variables"
    'FDSTalk variables
    Private WithEvents IRC As New IRC
    ''' <summary>
    ''' WithEvents fields keep their Handles-bound handlers attached to whatever object the field
    ''' holds; assigning a new instance unhooks the old one and hooks the new one.
    ''' </summary>
    Private WithEvents RC4 As New RenChat4     'My Render Chat Control
    Private WithEvents RC2 As New RenChat2     'Rens WOL Chat Control
    
    Friend FDSTalk As New FDSTalk
    Friend fds As New FDSTalk.FDSConnection
    Friend Players As New PlayerInfo
    Dim WebURL As String = "http://www.serverbot.example"   'It it is changed by the program, it is changed in all locations
    Dim WebForums As String = "http://www.gameforum.example/forum/" 'It it is changed by the program, it is changed in all locations
    ' Customizable once the program is running.
    Dim RemoteCommandFile As String = Application.StartupPath & "\Commands.xml"  'Save to file
    Dim REWOL As Boolean = False    'Variable that treats WOL differently

    'IRC Variables
    Dim IRCConn As Boolean = False  'Connection Variable to IRC
    Dim IRCNick As String = ""
    Dim IRCPass As String = ""
    Dim QKickText As String = ""    'Kick Text
    Dim Lad As New LocalLadder 'Local Ladder
    Dim Warning As New PlayerWarning    'Player warning object. 1 Strike before ban, 2 Strikes and kicked
    Dim WebServer As New clsWebServer(Me)  'Web admin on port 2311
    Dim NewUser As String = ""  'Update skin functions with newest user
    ''' <summary>
    ''' Captured once when the form instance is built, since field initializers run right after
    ''' MyBase.New; it does not move when the server later restarts unless reassigned.
    ''' </summary>
    Dim UpSinceTime As String = GetServerTimeString()   'times when server started

    'Temp Mod Variables
    Dim hmIssued As Boolean = False 'has host mask been given
    Dim Mods As New TempMods

    'Logged RA Sessions
    Dim LoggedRA As New Collections.Specialized.StringCollection

    'Join Messages
    Dim JoinMessages As New Hashtable(StringComparer.OrdinalIgnoreCase)
    ''' <summary>
    ''' Resolved against the executable's folder at construction, so the file is found regardless of
    ''' the current working directory.
    ''' </summary>
    Dim fJoinMessages As String = Application.StartupPath + "\jMessages.cfg"
#End Region

#Region " Windows Form Designer generated code "

#Region "Not Used"

#End Region

    Public Sub New()
        ' VB runs the field initializers right after this base call, so every object declared
        ' above already exists before InitializeComponent and any event it raises.
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit Dispose; during finalization they
        ' may already be gone, so they are left alone.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base call must run in both cases so the window handle and base resources are freed.
        MyBase.Dispose(disposing)
    End Sub

#End Region

#Region "Startup Code"
    ''' <summary>
    ''' Windows Forms needs a single-threaded apartment for dialogs, clipboard and COM-based
    ''' controls; removing this attribute breaks them.
    ''' </summary>
    <System.STAThread()> _
    Public Shared Sub Main()
        ' Blocks on the message loop until this form closes; returning from Main then ends the
        ' process.
        Application.Run(New frmStartup())
    End Sub

#End Region

End Class
