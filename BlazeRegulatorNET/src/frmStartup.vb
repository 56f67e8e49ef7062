' Declares the fields of the startup window, a Windows Forms form. The fields cover tab pages,
' menus, a tray icon with its context menu, list views, and the text boxes and check boxes that
' hold server, IRC, ladder, remote admin and shortcut settings. Because the class is Partial, any
' other declaration of frmStartup merges into this one type and shares every field here. A DataSet
' with two DataTables and loose DataColumns sits beside the controls. Private fields below them
' keep status text, flags and the remote admin list with its selected index, and the file ends by
' declaring the kernel32 GlobalMemoryStatus call.
Option Explicit On
Imports System.Collections.Specialized

Partial Public Class frmStartup
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents lets any method of this class bind to these controls' events through a Handles
    ''' clause. Assigning a new object to the field moves those handlers to the new object, and
    ''' assigning Nothing detaches them. Friend makes each control reachable from anywhere in the
    ''' assembly, not only from this form.
    ''' </summary>
    Friend WithEvents tpServerEvents As System.Windows.Forms.TabPage
    ''' <summary>
    ''' MainMenu and MenuItem are the classic menu types, so a MainMenu shows only after it is set
    ''' as the form's Menu. Each MenuItem appears only once it is added to a parent's MenuItems
    ''' collection.
    ''' </summary>
    Friend WithEvents mnuMain As System.Windows.Forms.MainMenu
    Friend WithEvents mnuFile As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelp As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelpIRCChat As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileExit As System.Windows.Forms.MenuItem
    Friend WithEvents tbBRConfig As System.Windows.Forms.TabPage
    Friend WithEvents tbFDSConfig As System.Windows.Forms.TabPage
    ''' <summary>
    ''' A DataColumn belongs to no table until it is added to a DataTable's Columns, and it can
    ''' belong to only one table at a time. For that reason the column objects for tblBans and for
    ''' tblIdent must be separate instances.
    ''' </summary>
    Friend WithEvents clnReason As System.Data.DataColumn
    Friend WithEvents clnBanMod As System.Data.DataColumn
    Friend WithEvents clnBanDate As System.Data.DataColumn
    Friend WithEvents clnPip As System.Data.DataColumn
    Friend WithEvents clnPnick As System.Data.DataColumn
    ''' <summary>
    ''' A DataTable can be in the Tables collection of only one DataSet. Adding it to a second one
    ''' throws, so dsData is the single owner of this table once it has been added.
    ''' </summary>
    Friend WithEvents tblBans As System.Data.DataTable
    Friend WithEvents clnPass As System.Data.DataColumn
    Friend WithEvents clnNick As System.Data.DataColumn
    Friend WithEvents tblIdent As System.Data.DataTable
    Friend WithEvents dsData As System.Data.DataSet
    Friend WithEvents Label88 As System.Windows.Forms.Label
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents ckID As System.Windows.Forms.CheckBox
    Friend WithEvents Label87 As System.Windows.Forms.Label
    Friend WithEvents Label68 As System.Windows.Forms.Label
    Friend WithEvents txtIRCServerName As System.Windows.Forms.TextBox
    Friend WithEvents Label69 As System.Windows.Forms.Label
    ''' <summary>
    ''' A TextBox holds only text, so a port typed here has to be parsed from Text before use. The
    ''' control itself accepts empty, non-numeric or out-of-range input.
    ''' </summary>
    Friend WithEvents txtIRCServerPort As System.Windows.Forms.TextBox
    Friend WithEvents Label70 As System.Windows.Forms.Label
    Friend WithEvents txtIRCServerRoom As System.Windows.Forms.TextBox
    Friend WithEvents Label78 As System.Windows.Forms.Label
    Friend WithEvents Label79 As System.Windows.Forms.Label
    Friend WithEvents txtIRCNick As System.Windows.Forms.TextBox
    Friend WithEvents txtIRCPass As System.Windows.Forms.TextBox
    Friend WithEvents txtIRCServerRoomPublic As System.Windows.Forms.TextBox
    Friend WithEvents Label86 As System.Windows.Forms.Label
    Friend WithEvents chkPublicRoom As System.Windows.Forms.CheckBox
    Friend WithEvents txtRoomKey As System.Windows.Forms.TextBox
    Friend WithEvents chkRoomKey As System.Windows.Forms.CheckBox
    Friend WithEvents chkPublicCommands As System.Windows.Forms.CheckBox
    Friend WithEvents chkPublicChat As System.Windows.Forms.CheckBox
    Friend WithEvents Label85 As System.Windows.Forms.Label
    Friend WithEvents cboIdentSys As System.Windows.Forms.ComboBox
    Friend WithEvents chkIdent As System.Windows.Forms.CheckBox
    Friend WithEvents Label71 As System.Windows.Forms.Label
    Friend WithEvents ckIRCEnableStream As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' A TabPage is shown only after it is added to this control's TabPages. The order of that
    ''' collection sets the order of the tabs on screen.
    ''' </summary>
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    ''' <summary>
    ''' Although its prefix suggests rich text, the field is declared as a plain TextBox. It
    ''' therefore offers only plain-text members, and anything that needs RichTextBox formatting
    ''' would not compile against it.
    ''' </summary>
    Friend WithEvents rtfServerEvents As System.Windows.Forms.TextBox
    Friend WithEvents mnuHelpReadMe As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHelpSep1 As System.Windows.Forms.MenuItem
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents btGSSaveSettings As System.Windows.Forms.Button
    Friend WithEvents lblGSInfo2 As System.Windows.Forms.Label
    Friend WithEvents lblGSInfo1 As System.Windows.Forms.Label
    Friend WithEvents txtGSQueryPort As System.Windows.Forms.TextBox
    Friend WithEvents txtGSGamePort As System.Windows.Forms.TextBox
    Friend WithEvents lblGSInfo As System.Windows.Forms.Label
    Friend WithEvents tbGS As System.Windows.Forms.TabPage
    Friend WithEvents mnuRemoteAdminRemove As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' A ContextMenu appears only when it is assigned to a control's ContextMenu property or shown
    ''' explicitly with Show.
    ''' </summary>
    Friend WithEvents ctmRemoteAdminList As System.Windows.Forms.ContextMenu
    Friend WithEvents txtRemoteAdminAccess As System.Windows.Forms.TextBox
    Friend WithEvents btRemoteAdminNew As System.Windows.Forms.Button
    Friend WithEvents btRemoteAdminSave As System.Windows.Forms.Button
    Friend WithEvents btRemoteAdminIPRemove As System.Windows.Forms.Button
    Friend WithEvents btRemoteAdminIPAdd As System.Windows.Forms.Button
    ''' <summary>
    ''' Removing an item from a ListBox while reading SelectedIndex can leave that index at -1. Any
    ''' code that reads the selection has to handle -1 as "nothing selected".
    ''' </summary>
    Friend WithEvents lstRemoteAdminIp As System.Windows.Forms.ListBox
    Friend WithEvents ckRemoteAdminIsTemp As System.Windows.Forms.CheckBox
    Friend WithEvents txtRemoteAdminPname As System.Windows.Forms.TextBox
    Friend WithEvents Label84 As System.Windows.Forms.Label
    Friend WithEvents Label83 As System.Windows.Forms.Label
    Friend WithEvents Label82 As System.Windows.Forms.Label
    Friend WithEvents Label81 As System.Windows.Forms.Label
    Friend WithEvents clmIsTemp As System.Windows.Forms.ColumnHeader
    Friend WithEvents clmAccess As System.Windows.Forms.ColumnHeader
    Friend WithEvents clmName As System.Windows.Forms.ColumnHeader
    ''' <summary>
    ''' The clmName, clmAccess and clmIsTemp headers show as columns only after they are added to
    ''' this ListView's Columns. The column order decides which SubItems index each value needs
    ''' inside a ListViewItem.
    ''' </summary>
    Friend WithEvents lvRemoteAdmin As System.Windows.Forms.ListView
    Friend WithEvents txtLogSoundNotification As System.Windows.Forms.TextBox
    Friend WithEvents ckLogSoundNotification As System.Windows.Forms.CheckBox
    Friend WithEvents Label80 As System.Windows.Forms.Label
    Friend WithEvents txtPAGELog As System.Windows.Forms.TextBox
    Friend WithEvents ColumnHeader9 As System.Windows.Forms.ColumnHeader
    Friend WithEvents btLadUpdateView As System.Windows.Forms.Button
    Friend WithEvents btLadSaveSettings As System.Windows.Forms.Button
    Friend WithEvents ColumnHeader8 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader7 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    ''' <summary>
    ''' The nine ColumnHeader fields above pair with this view the same way, and a row's SubItems
    ''' index follows the order in which those headers are added.
    ''' </summary>
    Friend WithEvents lvLadView As System.Windows.Forms.ListView
    Friend WithEvents tbAdmin As System.Windows.Forms.TabPage
    Friend WithEvents Label72 As System.Windows.Forms.Label
    Friend WithEvents cmLadDBType As System.Windows.Forms.ComboBox
    Friend WithEvents Label73 As System.Windows.Forms.Label
    Friend WithEvents Label74 As System.Windows.Forms.Label
    Friend WithEvents Label75 As System.Windows.Forms.Label
    Friend WithEvents Label76 As System.Windows.Forms.Label
    Friend WithEvents Label77 As System.Windows.Forms.Label
    Friend WithEvents txtLadDBLocal As System.Windows.Forms.TextBox
    Friend WithEvents txtLadDBName As System.Windows.Forms.TextBox
    Friend WithEvents txtLadTableName As System.Windows.Forms.TextBox
    Friend WithEvents txtLadUID As System.Windows.Forms.TextBox
    Friend WithEvents txtLadPWD As System.Windows.Forms.TextBox
    Friend WithEvents pnlLadder As System.Windows.Forms.Panel
    Friend WithEvents ckLadEnable As System.Windows.Forms.CheckBox
    Friend WithEvents tbLadder As System.Windows.Forms.TabPage
    Friend WithEvents mnuFileSep1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileRunFDSNormal As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFileSep0 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents btBRSaveConfig As System.Windows.Forms.Button
    Friend WithEvents mnuTrayIconQuitBR As System.Windows.Forms.MenuItem
    Friend WithEvents mnuTrayIconSep1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuTrayIconAbout As System.Windows.Forms.MenuItem
    Friend WithEvents mnuTrayIconSep0 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuTrayIconRestore As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' mnuTrayIcon groups the Restore, About and Quit items with their separators. It appears only
    ''' when it is assigned to a control, for example trayIcon's ContextMenu.
    ''' </summary>
    Friend WithEvents mnuTrayIcon As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuFileMinimizeToTray As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' A NotifyIcon is shown in the notification area only while Visible is True and Icon is set.
    ''' It stays there until Visible becomes False or the object is disposed.
    ''' </summary>
    Friend WithEvents trayIcon As System.Windows.Forms.NotifyIcon
    ''' <summary>
    ''' Each function-key item F1 to F9, F11 and F12 is a separate field, so adding another key
    ''' means declaring both its menu item and any matching text box.
    ''' </summary>
    Friend WithEvents mnuShortCutF12 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuShortCutF11 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuShortCutSep0 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuShortCutF9 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuShortCutF8 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuShortCutF7 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuShortCutF6 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuShortCutF5 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuShortCutF4 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuShortCutF3 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuShortCutF2 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuShortCutF1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents tbLogs As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btShortCutsSave As System.Windows.Forms.Button
    Friend WithEvents ckFDSAllowRemoteAdmin As System.Windows.Forms.CheckBox
    Friend WithEvents txtFDSBandwidthUp As System.Windows.Forms.TextBox
    Friend WithEvents txtShortCutF12 As System.Windows.Forms.TextBox
    Friend WithEvents txtFDSNetUpdateRate As System.Windows.Forms.TextBox
    Friend WithEvents txtFDSRemoteAdminIP As System.Windows.Forms.TextBox
    Friend WithEvents txtFDSRemoteAdminPort As System.Windows.Forms.TextBox
    Friend WithEvents txtShortCutF11 As System.Windows.Forms.TextBox
    Friend WithEvents txtFDSRemoteAdminPass As System.Windows.Forms.TextBox
    Friend WithEvents txtFDSSerial As System.Windows.Forms.TextBox
    Friend WithEvents txtShortCutF9 As System.Windows.Forms.TextBox
    Friend WithEvents txtFDSPassword As System.Windows.Forms.TextBox
    Friend WithEvents txtFDSNickName As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtShortCutF8 As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtShortCutF7 As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtShortCutF6 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtShortCutF5 As System.Windows.Forms.TextBox
    Friend WithEvents cmbFDSGameType As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmbFDSConfigFiles As System.Windows.Forms.ComboBox
    Friend WithEvents txtShortCutF4 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdFDSSaveConfig As System.Windows.Forms.Button
    Friend WithEvents gpGameSettings As System.Windows.Forms.GroupBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents txtGameConfigname As System.Windows.Forms.TextBox
    Friend WithEvents txtGameTitle As System.Windows.Forms.TextBox
    Friend WithEvents txtGameMOTD As System.Windows.Forms.TextBox
    Friend WithEvents txtGameTimeLimit As System.Windows.Forms.TextBox
    Friend WithEvents txtGamePassword As System.Windows.Forms.TextBox
    Friend WithEvents txtGameStartingCredits As System.Windows.Forms.TextBox
    Friend WithEvents ckGameMapsLoop As System.Windows.Forms.CheckBox
    Friend WithEvents ckGameAutoRestart As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' These status strings start as Nothing, not as empty strings. Code that concatenates them or
    ''' tests their length must allow for Nothing until they are assigned.
    ''' </summary>
    Private ServerName As String
    Private MaxPlayers As String
    Private CurMapName As String
    Private LastTime As String
    Private CurStatus As String
    Private CurFPS As String
    Private ModeStats As String
    ''' <summary>
    ''' curBRINI is the only Public field in this block, so any code holding a frmStartup reference
    ''' can both read it and replace it.
    ''' </summary>
    Public curBRINI As String
    ''' <summary>
    ''' PlayerUpdate and IsConnected start as False, because a Boolean field defaults to False.
    ''' </summary>
    Private PlayerUpdate As Boolean
    Private RenLogPath As String
    Private IsConnected As Boolean
    Private RulesUrl As String
    ''' <summary>
    ''' AutoRotateText stays Nothing until it is given an array with ReDim or an assignment. Calling
    ''' UBound or using For Each on it before then throws.
    ''' </summary>
    Private AutoRotateText() As String
    Private ServerRules As String
    ''' <summary>
    ''' VotingTimer holds Nothing until an instance is assigned, so any member call on it before
    ''' that point throws.
    ''' </summary>
    Private VotingTimer As PlayerVoting
    Private CurRoom As String
    Private CurPubRoom As String
    ''' <summary>
    ''' RemoteAdminList is Nothing until it is sized with ReDim. CurSelAdmin indexes into it, so a
    ''' valid selection must lie between 0 and UBound(RemoteAdminList).
    ''' </summary>
    Private RemoteAdminList() As RemoteAdmins
    ''' <summary>
    ''' NewAdmin starts as False.
    ''' </summary>
    Private NewAdmin As Boolean
    ''' <summary>
    ''' Starts at -1, which means that no admin is selected; 0 is the first entry in
    ''' RemoteAdminList.
    ''' </summary>
    Private CurSelAdmin As Integer = -1
    Private JoinMessage As String
    ''' <summary>
    ''' In the designer pattern, components is the container that owns non-control components, and
    ''' it is disposed with the form. It remains Nothing until something creates it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Because it is typed as Object, member calls on MyRegistryObject are late-bound and resolved
    ''' only at run time. Such calls compile only where Option Strict is Off.
    ''' </summary>
    Private MyRegistryObject As Object

    ''' <summary>
    ''' Passing lpBuffer ByRef hands the native function the address of the caller's MemoryStatus
    ''' variable, and the function writes the memory figures straight into it. This works only if
    ''' MemoryStatus matches the native structure's field layout. Ansi makes no difference here
    ''' because no string is marshalled.
    ''' </summary>
    Friend Declare Ansi Sub GlobalMemoryStatus Lib "kernel32" (ByRef lpBuffer As MemoryStatus)
End Class
