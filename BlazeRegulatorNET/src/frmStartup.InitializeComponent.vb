Option Explicit On 
Option Strict Off

Imports System.Data.SqlClient.SqlConnection
Imports System.Data.SqlClient.SqlCommand
Imports System.Data.SqlClient.SqlDataReader
Imports System.Net.Sockets
Imports System.ComponentModel
Imports System.Threading
Imports System.IO
Imports System.Runtime.InteropServices
Partial Public Class frmStartup
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmStartup))
        Me.tpServerEvents = New System.Windows.Forms.TabPage
        Me.rtfServerEvents = New System.Windows.Forms.TextBox
        Me.btGameOver = New System.Windows.Forms.Button
        Me.btRestart = New System.Windows.Forms.Button
        Me.btAdminMessage = New System.Windows.Forms.Button
        Me.btPlayerInfo = New System.Windows.Forms.Button
        Me.btGameInfo = New System.Windows.Forms.Button
        Me.txtSendToChat = New System.Windows.Forms.TextBox
        Me.btFDSSendToChat = New System.Windows.Forms.Button
        Me.lblCurrentMap = New System.Windows.Forms.Label
        Me.lblNodScore = New System.Windows.Forms.Label
        Me.lblGDIScore = New System.Windows.Forms.Label
        Me.lstNod = New System.Windows.Forms.ListBox
        Me.ctNODMenu = New System.Windows.Forms.ContextMenu
        Me.mnuNODPI = New System.Windows.Forms.MenuItem
        Me.MenuItem9 = New System.Windows.Forms.MenuItem
        Me.mnuNODSM = New System.Windows.Forms.MenuItem
        Me.mnuNODKick = New System.Windows.Forms.MenuItem
        Me.MenuItem12 = New System.Windows.Forms.MenuItem
        Me.mnuNODBan = New System.Windows.Forms.MenuItem
        Me.lstGDI = New System.Windows.Forms.ListBox
        Me.ctGDIMenu = New System.Windows.Forms.ContextMenu
        Me.mnuGDIPI = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.mnuGDISM = New System.Windows.Forms.MenuItem
        Me.mnuGDIKick = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.mnuGDIBan = New System.Windows.Forms.MenuItem
        Me.tbBRConfig = New System.Windows.Forms.TabPage
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.chkPublicRoom = New System.Windows.Forms.CheckBox
        Me.Label86 = New System.Windows.Forms.Label
        Me.txtIRCServerRoomPublic = New System.Windows.Forms.TextBox
        Me.txtIRCPass = New System.Windows.Forms.TextBox
        Me.txtIRCNick = New System.Windows.Forms.TextBox
        Me.Label79 = New System.Windows.Forms.Label
        Me.Label78 = New System.Windows.Forms.Label
        Me.txtIRCServerRoom = New System.Windows.Forms.TextBox
        Me.Label70 = New System.Windows.Forms.Label
        Me.txtIRCServerPort = New System.Windows.Forms.TextBox
        Me.Label69 = New System.Windows.Forms.Label
        Me.txtIRCServerName = New System.Windows.Forms.TextBox
        Me.Label68 = New System.Windows.Forms.Label
        Me.Label87 = New System.Windows.Forms.Label
        Me.chkPublicCommands = New System.Windows.Forms.CheckBox
        Me.chkPublicChat = New System.Windows.Forms.CheckBox
        Me.Label85 = New System.Windows.Forms.Label
        Me.cboIdentSys = New System.Windows.Forms.ComboBox
        Me.chkIdent = New System.Windows.Forms.CheckBox
        Me.txtRoomKey = New System.Windows.Forms.TextBox
        Me.chkRoomKey = New System.Windows.Forms.CheckBox
        Me.btBRSaveConfig = New System.Windows.Forms.Button
        Me.ckIRCEnableStream = New System.Windows.Forms.CheckBox
        Me.Label71 = New System.Windows.Forms.Label
        Me.Label56 = New System.Windows.Forms.Label
        Me.txtBRAutoRotateInterval = New System.Windows.Forms.TextBox
        Me.Label55 = New System.Windows.Forms.Label
        Me.ckBREnableAutoRotate = New System.Windows.Forms.CheckBox
        Me.Label54 = New System.Windows.Forms.Label
        Me.Label52 = New System.Windows.Forms.Label
        Me.Label51 = New System.Windows.Forms.Label
        Me.txtBRPlayerUpdateRate = New System.Windows.Forms.TextBox
        Me.ckBRPlayerUpdate = New System.Windows.Forms.CheckBox
        Me.cmbBRGameType = New System.Windows.Forms.ComboBox
        Me.Label39 = New System.Windows.Forms.Label
        Me.Label38 = New System.Windows.Forms.Label
        Me.txtBRFDSIP = New System.Windows.Forms.TextBox
        Me.txtBRTalkPort = New System.Windows.Forms.TextBox
        Me.txtBRRenLogPath = New System.Windows.Forms.TextBox
        Me.Label37 = New System.Windows.Forms.Label
        Me.Label36 = New System.Windows.Forms.Label
        Me.Label35 = New System.Windows.Forms.Label
        Me.txtBRFDSDir = New System.Windows.Forms.TextBox
        Me.Label34 = New System.Windows.Forms.Label
        Me.tbFDSConfig = New System.Windows.Forms.TabPage
        Me.gpGameSettings = New System.Windows.Forms.GroupBox
        Me.btGameMapAdd = New System.Windows.Forms.Button
        Me.btGameMapRemove = New System.Windows.Forms.Button
        Me.btGameMapMoveDown = New System.Windows.Forms.Button
        Me.btGameMapMoveUp = New System.Windows.Forms.Button
        Me.Label33 = New System.Windows.Forms.Label
        Me.lstGameMaps = New System.Windows.Forms.ListBox
        Me.btGameSaveFile = New System.Windows.Forms.Button
        Me.ckGameClanGame = New System.Windows.Forms.CheckBox
        Me.Label32 = New System.Windows.Forms.Label
        Me.cmbGameRadarMode = New System.Windows.Forms.ComboBox
        Me.ckGameBuildingEnds = New System.Windows.Forms.CheckBox
        Me.ckGameBeaconEnds = New System.Windows.Forms.CheckBox
        Me.ckGameAllowTC = New System.Windows.Forms.CheckBox
        Me.ckGameAllowFF = New System.Windows.Forms.CheckBox
        Me.ckGameSpawnWeapons = New System.Windows.Forms.CheckBox
        Me.ckGameDriverisGunner = New System.Windows.Forms.CheckBox
        Me.ckGameRepairBuildings = New System.Windows.Forms.CheckBox
        Me.ckGameRemixTeams = New System.Windows.Forms.CheckBox
        Me.ckGameLaddered = New System.Windows.Forms.CheckBox
        Me.ckGameQM = New System.Windows.Forms.CheckBox
        Me.ckGamePassword = New System.Windows.Forms.CheckBox
        Me.ckGameAutoRestart = New System.Windows.Forms.CheckBox
        Me.ckGameMapsLoop = New System.Windows.Forms.CheckBox
        Me.txtGameMaxPlayers = New System.Windows.Forms.TextBox
        Me.txtGameStartingCredits = New System.Windows.Forms.TextBox
        Me.txtGamePassword = New System.Windows.Forms.TextBox
        Me.txtGameTimeLimit = New System.Windows.Forms.TextBox
        Me.txtGameMOTD = New System.Windows.Forms.TextBox
        Me.txtGameTitle = New System.Windows.Forms.TextBox
        Me.txtGameConfigname = New System.Windows.Forms.TextBox
        Me.Label31 = New System.Windows.Forms.Label
        Me.Label30 = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.cmbFDSWOLServer = New System.Windows.Forms.ComboBox
        Me.Label53 = New System.Windows.Forms.Label
        Me.cmdFDSSaveConfig = New System.Windows.Forms.Button
        Me.ckFDSAllowRemoteAdmin = New System.Windows.Forms.CheckBox
        Me.txtFDSBandwidthUp = New System.Windows.Forms.TextBox
        Me.txtFDSNetUpdateRate = New System.Windows.Forms.TextBox
        Me.txtFDSRemoteAdminIP = New System.Windows.Forms.TextBox
        Me.txtFDSRemoteAdminPort = New System.Windows.Forms.TextBox
        Me.txtFDSRemoteAdminPass = New System.Windows.Forms.TextBox
        Me.txtFDSSerial = New System.Windows.Forms.TextBox
        Me.txtFDSPassword = New System.Windows.Forms.TextBox
        Me.txtFDSNickName = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.cmbFDSGameType = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.cmbFDSConfigFiles = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.tbAdmin = New System.Windows.Forms.TabPage
        Me.btAdminSaveSettings = New System.Windows.Forms.Button
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.btAdminKeywordRemove = New System.Windows.Forms.Button
        Me.btAdminKeywordAdd = New System.Windows.Forms.Button
        Me.lstAdminKeywordList = New System.Windows.Forms.ListBox
        Me.ckAdminWarningKeyword = New System.Windows.Forms.CheckBox
        Me.ckAdminKickKeyword = New System.Windows.Forms.CheckBox
        Me.txtAdminCustomKeywordWarn = New System.Windows.Forms.TextBox
        Me.txtAdminCustomKeywordKick = New System.Windows.Forms.TextBox
        Me.ckAdminCustomKeywordWarn = New System.Windows.Forms.CheckBox
        Me.ckAdminCustomKeywordKick = New System.Windows.Forms.CheckBox
        Me.Label50 = New System.Windows.Forms.Label
        Me.Label49 = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.ckAdminCustomVehicleKick = New System.Windows.Forms.CheckBox
        Me.ckAdminCustomVehicleWarning = New System.Windows.Forms.CheckBox
        Me.txtAdminCustomVehicleKick = New System.Windows.Forms.TextBox
        Me.txtAdminCustomVehicleWarning = New System.Windows.Forms.TextBox
        Me.ckAdminWarnVehcilePurchase = New System.Windows.Forms.CheckBox
        Me.Label48 = New System.Windows.Forms.Label
        Me.ckAdminKickVehiclePurchase = New System.Windows.Forms.CheckBox
        Me.Label47 = New System.Windows.Forms.Label
        Me.tbLogs = New System.Windows.Forms.TabPage
        Me.txtLogSoundNotification = New System.Windows.Forms.TextBox
        Me.ckLogSoundNotification = New System.Windows.Forms.CheckBox
        Me.Label80 = New System.Windows.Forms.Label
        Me.txtPAGELog = New System.Windows.Forms.TextBox
        Me.ckLogKickBan = New System.Windows.Forms.CheckBox
        Me.Label40 = New System.Windows.Forms.Label
        Me.ckLogServerPage = New System.Windows.Forms.CheckBox
        Me.ckLogTeamChat = New System.Windows.Forms.CheckBox
        Me.ckLogChat = New System.Windows.Forms.CheckBox
        Me.ckLogVehiclePurchase = New System.Windows.Forms.CheckBox
        Me.ckLogPlayerIP = New System.Windows.Forms.CheckBox
        Me.Label46 = New System.Windows.Forms.Label
        Me.Label45 = New System.Windows.Forms.Label
        Me.Label44 = New System.Windows.Forms.Label
        Me.Label43 = New System.Windows.Forms.Label
        Me.Label42 = New System.Windows.Forms.Label
        Me.Label41 = New System.Windows.Forms.Label
        Me.txtLogPath = New System.Windows.Forms.TextBox
        Me.tbBanList = New System.Windows.Forms.TabPage
        Me.lblBanInfo = New System.Windows.Forms.Label
        Me.btBanDeleteSelected = New System.Windows.Forms.Button
        Me.txtBanAddUser = New System.Windows.Forms.TextBox
        Me.btBanAdd = New System.Windows.Forms.Button
        Me.lstBanList = New System.Windows.Forms.ListBox
        Me.tbRemoteAdmin = New System.Windows.Forms.TabPage
        Me.txtPassword = New System.Windows.Forms.TextBox
        Me.Label88 = New System.Windows.Forms.Label
        Me.ckID = New System.Windows.Forms.CheckBox
        Me.btRemoteAdminNew = New System.Windows.Forms.Button
        Me.btRemoteAdminSave = New System.Windows.Forms.Button
        Me.btRemoteAdminIPRemove = New System.Windows.Forms.Button
        Me.btRemoteAdminIPAdd = New System.Windows.Forms.Button
        Me.lstRemoteAdminIp = New System.Windows.Forms.ListBox
        Me.ckRemoteAdminIsTemp = New System.Windows.Forms.CheckBox
        Me.txtRemoteAdminAccess = New System.Windows.Forms.TextBox
        Me.txtRemoteAdminPname = New System.Windows.Forms.TextBox
        Me.Label84 = New System.Windows.Forms.Label
        Me.Label83 = New System.Windows.Forms.Label
        Me.Label82 = New System.Windows.Forms.Label
        Me.Label81 = New System.Windows.Forms.Label
        Me.lvRemoteAdmin = New System.Windows.Forms.ListView
        Me.clmName = New System.Windows.Forms.ColumnHeader
        Me.clmAccess = New System.Windows.Forms.ColumnHeader
        Me.clmIsTemp = New System.Windows.Forms.ColumnHeader
        Me.ctmRemoteAdminList = New System.Windows.Forms.ContextMenu
        Me.mnuRemoteAdminRemove = New System.Windows.Forms.MenuItem
        Me.ckRemoteAdminEnable = New System.Windows.Forms.CheckBox
        Me.tbShortcutKeys = New System.Windows.Forms.TabPage
        Me.btShortCutsSave = New System.Windows.Forms.Button
        Me.txtShortCutF12 = New System.Windows.Forms.TextBox
        Me.txtShortCutF11 = New System.Windows.Forms.TextBox
        Me.txtShortCutF9 = New System.Windows.Forms.TextBox
        Me.txtShortCutF8 = New System.Windows.Forms.TextBox
        Me.txtShortCutF7 = New System.Windows.Forms.TextBox
        Me.txtShortCutF6 = New System.Windows.Forms.TextBox
        Me.txtShortCutF5 = New System.Windows.Forms.TextBox
        Me.txtShortCutF4 = New System.Windows.Forms.TextBox
        Me.txtShortCutF3 = New System.Windows.Forms.TextBox
        Me.txtShortCutF2 = New System.Windows.Forms.TextBox
        Me.txtShortCutF1 = New System.Windows.Forms.TextBox
        Me.Label67 = New System.Windows.Forms.Label
        Me.Label66 = New System.Windows.Forms.Label
        Me.Label65 = New System.Windows.Forms.Label
        Me.Label64 = New System.Windows.Forms.Label
        Me.Label63 = New System.Windows.Forms.Label
        Me.Label62 = New System.Windows.Forms.Label
        Me.Label61 = New System.Windows.Forms.Label
        Me.Label60 = New System.Windows.Forms.Label
        Me.Label59 = New System.Windows.Forms.Label
        Me.Label58 = New System.Windows.Forms.Label
        Me.Label57 = New System.Windows.Forms.Label
        Me.tbLadder = New System.Windows.Forms.TabPage
        Me.btLadUpdateView = New System.Windows.Forms.Button
        Me.btLadSaveSettings = New System.Windows.Forms.Button
        Me.lvLadView = New System.Windows.Forms.ListView
        Me.ColumnHeader9 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader6 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader7 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader8 = New System.Windows.Forms.ColumnHeader
        Me.pnlLadder = New System.Windows.Forms.Panel
        Me.txtLadPWD = New System.Windows.Forms.TextBox
        Me.txtLadUID = New System.Windows.Forms.TextBox
        Me.txtLadTableName = New System.Windows.Forms.TextBox
        Me.txtLadDBName = New System.Windows.Forms.TextBox
        Me.txtLadDBLocal = New System.Windows.Forms.TextBox
        Me.Label77 = New System.Windows.Forms.Label
        Me.Label76 = New System.Windows.Forms.Label
        Me.Label75 = New System.Windows.Forms.Label
        Me.Label74 = New System.Windows.Forms.Label
        Me.Label73 = New System.Windows.Forms.Label
        Me.cmLadDBType = New System.Windows.Forms.ComboBox
        Me.Label72 = New System.Windows.Forms.Label
        Me.ckLadEnable = New System.Windows.Forms.CheckBox
        Me.tbGS = New System.Windows.Forms.TabPage
        Me.btGSSaveSettings = New System.Windows.Forms.Button
        Me.lblGSInfo2 = New System.Windows.Forms.Label
        Me.lblGSInfo1 = New System.Windows.Forms.Label
        Me.txtGSQueryPort = New System.Windows.Forms.TextBox
        Me.txtGSGamePort = New System.Windows.Forms.TextBox
        Me.lblGSInfo = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.mnuMain = New System.Windows.Forms.MainMenu
        Me.mnuFile = New System.Windows.Forms.MenuItem
        Me.mnuFileFDSConnect = New System.Windows.Forms.MenuItem
        Me.mnuFileMinimizeToTray = New System.Windows.Forms.MenuItem
        Me.mnuFileSep0 = New System.Windows.Forms.MenuItem
        Me.mnuFileRunFDSNormal = New System.Windows.Forms.MenuItem
        Me.mnuFileSep1 = New System.Windows.Forms.MenuItem
        Me.mnuFileExit = New System.Windows.Forms.MenuItem
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.mnuShortCutF1 = New System.Windows.Forms.MenuItem
        Me.mnuShortCutF2 = New System.Windows.Forms.MenuItem
        Me.mnuShortCutF3 = New System.Windows.Forms.MenuItem
        Me.mnuShortCutF4 = New System.Windows.Forms.MenuItem
        Me.mnuShortCutF5 = New System.Windows.Forms.MenuItem
        Me.mnuShortCutF6 = New System.Windows.Forms.MenuItem
        Me.mnuShortCutF7 = New System.Windows.Forms.MenuItem
        Me.mnuShortCutF8 = New System.Windows.Forms.MenuItem
        Me.mnuShortCutF9 = New System.Windows.Forms.MenuItem
        Me.mnuShortCutSep0 = New System.Windows.Forms.MenuItem
        Me.mnuShortCutF11 = New System.Windows.Forms.MenuItem
        Me.mnuShortCutF12 = New System.Windows.Forms.MenuItem
        Me.mnuHelp = New System.Windows.Forms.MenuItem
        Me.mnuHelpIRCChat = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.mnuHelpSep1 = New System.Windows.Forms.MenuItem
        Me.mnuHelpReadMe = New System.Windows.Forms.MenuItem
        Me.tmrService = New System.Windows.Forms.Timer(Me.components)
        Me.tmrServerCapture = New System.Windows.Forms.Timer(Me.components)
        Me.tmrUpdateStats = New System.Windows.Forms.Timer(Me.components)
        Me.tmrAutoRotate = New System.Windows.Forms.Timer(Me.components)
        Me.trayIcon = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.mnuTrayIcon = New System.Windows.Forms.ContextMenu
        Me.mnuTrayIconRestore = New System.Windows.Forms.MenuItem
        Me.mnuTrayIconSep0 = New System.Windows.Forms.MenuItem
        Me.mnuTrayIconAbout = New System.Windows.Forms.MenuItem
        Me.mnuTrayIconSep1 = New System.Windows.Forms.MenuItem
        Me.mnuTrayIconQuitBR = New System.Windows.Forms.MenuItem
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.dsData = New System.Data.DataSet
        Me.tblIdent = New System.Data.DataTable
        Me.clnNick = New System.Data.DataColumn
        Me.clnPass = New System.Data.DataColumn
        Me.tblBans = New System.Data.DataTable
        Me.clnPnick = New System.Data.DataColumn
        Me.clnPip = New System.Data.DataColumn
        Me.clnBanDate = New System.Data.DataColumn
        Me.clnBanMod = New System.Data.DataColumn
        Me.clnReason = New System.Data.DataColumn
        Me.tpServerEvents.SuspendLayout()
        Me.tbBRConfig.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.tbFDSConfig.SuspendLayout()
        Me.gpGameSettings.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.tbAdmin.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.tbLogs.SuspendLayout()
        Me.tbBanList.SuspendLayout()
        Me.tbRemoteAdmin.SuspendLayout()
        Me.tbShortcutKeys.SuspendLayout()
        Me.tbLadder.SuspendLayout()
        Me.pnlLadder.SuspendLayout()
        Me.tbGS.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        CType(Me.dsData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tblIdent, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tblBans, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tpServerEvents
        '
        Me.tpServerEvents.Controls.Add(Me.rtfServerEvents)
        Me.tpServerEvents.Controls.Add(Me.btGameOver)
        Me.tpServerEvents.Controls.Add(Me.btRestart)
        Me.tpServerEvents.Controls.Add(Me.btAdminMessage)
        Me.tpServerEvents.Controls.Add(Me.btPlayerInfo)
        Me.tpServerEvents.Controls.Add(Me.btGameInfo)
        Me.tpServerEvents.Controls.Add(Me.txtSendToChat)
        Me.tpServerEvents.Controls.Add(Me.btFDSSendToChat)
        Me.tpServerEvents.Controls.Add(Me.lblCurrentMap)
        Me.tpServerEvents.Controls.Add(Me.lblNodScore)
        Me.tpServerEvents.Controls.Add(Me.lblGDIScore)
        Me.tpServerEvents.Controls.Add(Me.lstNod)
        Me.tpServerEvents.Controls.Add(Me.lstGDI)
        Me.tpServerEvents.Location = New System.Drawing.Point(4, 22)
        Me.tpServerEvents.Name = "tpServerEvents"
        Me.tpServerEvents.Size = New System.Drawing.Size(752, 374)
        Me.tpServerEvents.TabIndex = 1
        Me.tpServerEvents.Text = "Server Events"
        '
        'rtfServerEvents
        '
        Me.rtfServerEvents.AcceptsReturn = True
        Me.rtfServerEvents.AcceptsTab = True
        Me.rtfServerEvents.BackColor = System.Drawing.Color.White
        Me.rtfServerEvents.Location = New System.Drawing.Point(168, 32)
        Me.rtfServerEvents.MaxLength = 32000
        Me.rtfServerEvents.Multiline = True
        Me.rtfServerEvents.Name = "rtfServerEvents"
        Me.rtfServerEvents.ReadOnly = True
        Me.rtfServerEvents.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.rtfServerEvents.Size = New System.Drawing.Size(416, 272)
        Me.rtfServerEvents.TabIndex = 10
        Me.rtfServerEvents.Text = ""
        Me.rtfServerEvents.WordWrap = False
        '
        'btGameOver
        '
        Me.btGameOver.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btGameOver.Location = New System.Drawing.Point(328, 336)
        Me.btGameOver.Name = "btGameOver"
        Me.btGameOver.Size = New System.Drawing.Size(80, 24)
        Me.btGameOver.TabIndex = 5
        Me.btGameOver.Text = "GameOver"
        '
        'btRestart
        '
        Me.btRestart.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btRestart.Location = New System.Drawing.Point(408, 336)
        Me.btRestart.Name = "btRestart"
        Me.btRestart.Size = New System.Drawing.Size(80, 24)
        Me.btRestart.TabIndex = 6
        Me.btRestart.Text = "Restart"
        '
        'btAdminMessage
        '
        Me.btAdminMessage.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btAdminMessage.Location = New System.Drawing.Point(496, 336)
        Me.btAdminMessage.Name = "btAdminMessage"
        Me.btAdminMessage.Size = New System.Drawing.Size(88, 24)
        Me.btAdminMessage.TabIndex = 2
        Me.btAdminMessage.Text = "AMSG"
        '
        'btPlayerInfo
        '
        Me.btPlayerInfo.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btPlayerInfo.Location = New System.Drawing.Point(248, 336)
        Me.btPlayerInfo.Name = "btPlayerInfo"
        Me.btPlayerInfo.Size = New System.Drawing.Size(80, 24)
        Me.btPlayerInfo.TabIndex = 4
        Me.btPlayerInfo.Text = "Player_Info"
        '
        'btGameInfo
        '
        Me.btGameInfo.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btGameInfo.Location = New System.Drawing.Point(168, 336)
        Me.btGameInfo.Name = "btGameInfo"
        Me.btGameInfo.Size = New System.Drawing.Size(80, 24)
        Me.btGameInfo.TabIndex = 3
        Me.btGameInfo.Text = "Game_Info"
        '
        'txtSendToChat
        '
        Me.txtSendToChat.Location = New System.Drawing.Point(168, 312)
        Me.txtSendToChat.Name = "txtSendToChat"
        Me.txtSendToChat.Size = New System.Drawing.Size(320, 20)
        Me.txtSendToChat.TabIndex = 0
        Me.txtSendToChat.Text = ""
        '
        'btFDSSendToChat
        '
        Me.btFDSSendToChat.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btFDSSendToChat.Location = New System.Drawing.Point(496, 312)
        Me.btFDSSendToChat.Name = "btFDSSendToChat"
        Me.btFDSSendToChat.Size = New System.Drawing.Size(88, 24)
        Me.btFDSSendToChat.TabIndex = 1
        Me.btFDSSendToChat.Text = "MSG"
        '
        'lblCurrentMap
        '
        Me.lblCurrentMap.Location = New System.Drawing.Point(168, 8)
        Me.lblCurrentMap.Name = "lblCurrentMap"
        Me.lblCurrentMap.Size = New System.Drawing.Size(416, 16)
        Me.lblCurrentMap.TabIndex = 8
        Me.lblCurrentMap.Text = "Current Map is "
        '
        'lblNodScore
        '
        Me.lblNodScore.Location = New System.Drawing.Point(592, 8)
        Me.lblNodScore.Name = "lblNodScore"
        Me.lblNodScore.Size = New System.Drawing.Size(152, 16)
        Me.lblNodScore.TabIndex = 7
        Me.lblNodScore.Text = "Score : "
        '
        'lblGDIScore
        '
        Me.lblGDIScore.Location = New System.Drawing.Point(8, 8)
        Me.lblGDIScore.Name = "lblGDIScore"
        Me.lblGDIScore.Size = New System.Drawing.Size(152, 16)
        Me.lblGDIScore.TabIndex = 6
        Me.lblGDIScore.Text = "Score : "
        '
        'lstNod
        '
        Me.lstNod.BackColor = System.Drawing.Color.Black
        Me.lstNod.ContextMenu = Me.ctNODMenu
        Me.lstNod.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstNod.ForeColor = System.Drawing.Color.Red
        Me.lstNod.Location = New System.Drawing.Point(592, 32)
        Me.lstNod.Name = "lstNod"
        Me.lstNod.Size = New System.Drawing.Size(152, 329)
        Me.lstNod.TabIndex = 5
        '
        'ctNODMenu
        '
        Me.ctNODMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuNODPI, Me.MenuItem9, Me.mnuNODSM, Me.mnuNODKick, Me.MenuItem12, Me.mnuNODBan})
        '
        'mnuNODPI
        '
        Me.mnuNODPI.Index = 0
        Me.mnuNODPI.Text = "Player_Info"
        '
        'MenuItem9
        '
        Me.MenuItem9.Index = 1
        Me.MenuItem9.Text = "-"
        '
        'mnuNODSM
        '
        Me.mnuNODSM.Index = 2
        Me.mnuNODSM.Text = "Send Message"
        '
        'mnuNODKick
        '
        Me.mnuNODKick.Index = 3
        Me.mnuNODKick.Text = "Kick"
        '
        'MenuItem12
        '
        Me.MenuItem12.Index = 4
        Me.MenuItem12.Text = "-"
        '
        'mnuNODBan
        '
        Me.mnuNODBan.Index = 5
        Me.mnuNODBan.Text = "[BR] Ban"
        '
        'lstGDI
        '
        Me.lstGDI.BackColor = System.Drawing.Color.Black
        Me.lstGDI.ContextMenu = Me.ctGDIMenu
        Me.lstGDI.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstGDI.ForeColor = System.Drawing.Color.Gold
        Me.lstGDI.Location = New System.Drawing.Point(8, 32)
        Me.lstGDI.Name = "lstGDI"
        Me.lstGDI.Size = New System.Drawing.Size(152, 329)
        Me.lstGDI.TabIndex = 4
        '
        'ctGDIMenu
        '
        Me.ctGDIMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuGDIPI, Me.MenuItem3, Me.mnuGDISM, Me.mnuGDIKick, Me.MenuItem6, Me.mnuGDIBan})
        '
        'mnuGDIPI
        '
        Me.mnuGDIPI.Index = 0
        Me.mnuGDIPI.Text = "Player_Info"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 1
        Me.MenuItem3.Text = "-"
        '
        'mnuGDISM
        '
        Me.mnuGDISM.Index = 2
        Me.mnuGDISM.Text = "Send Message"
        '
        'mnuGDIKick
        '
        Me.mnuGDIKick.Index = 3
        Me.mnuGDIKick.Text = "Kick"
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 4
        Me.MenuItem6.Text = "-"
        '
        'mnuGDIBan
        '
        Me.mnuGDIBan.Index = 5
        Me.mnuGDIBan.Text = "[BR] Ban"
        '
        'tbBRConfig
        '
        Me.tbBRConfig.Controls.Add(Me.GroupBox2)
        Me.tbBRConfig.Location = New System.Drawing.Point(4, 22)
        Me.tbBRConfig.Name = "tbBRConfig"
        Me.tbBRConfig.Size = New System.Drawing.Size(752, 374)
        Me.tbBRConfig.TabIndex = 2
        Me.tbBRConfig.Text = "BR Config"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.chkPublicRoom)
        Me.GroupBox2.Controls.Add(Me.Label86)
        Me.GroupBox2.Controls.Add(Me.txtIRCServerRoomPublic)
        Me.GroupBox2.Controls.Add(Me.txtIRCPass)
        Me.GroupBox2.Controls.Add(Me.txtIRCNick)
        Me.GroupBox2.Controls.Add(Me.Label79)
        Me.GroupBox2.Controls.Add(Me.Label78)
        Me.GroupBox2.Controls.Add(Me.txtIRCServerRoom)
        Me.GroupBox2.Controls.Add(Me.Label70)
        Me.GroupBox2.Controls.Add(Me.txtIRCServerPort)
        Me.GroupBox2.Controls.Add(Me.Label69)
        Me.GroupBox2.Controls.Add(Me.txtIRCServerName)
        Me.GroupBox2.Controls.Add(Me.Label68)
        Me.GroupBox2.Controls.Add(Me.Label87)
        Me.GroupBox2.Controls.Add(Me.chkPublicCommands)
        Me.GroupBox2.Controls.Add(Me.chkPublicChat)
        Me.GroupBox2.Controls.Add(Me.Label85)
        Me.GroupBox2.Controls.Add(Me.cboIdentSys)
        Me.GroupBox2.Controls.Add(Me.chkIdent)
        Me.GroupBox2.Controls.Add(Me.txtRoomKey)
        Me.GroupBox2.Controls.Add(Me.chkRoomKey)
        Me.GroupBox2.Controls.Add(Me.btBRSaveConfig)
        Me.GroupBox2.Controls.Add(Me.ckIRCEnableStream)
        Me.GroupBox2.Controls.Add(Me.Label71)
        Me.GroupBox2.Controls.Add(Me.Label56)
        Me.GroupBox2.Controls.Add(Me.txtBRAutoRotateInterval)
        Me.GroupBox2.Controls.Add(Me.Label55)
        Me.GroupBox2.Controls.Add(Me.ckBREnableAutoRotate)
        Me.GroupBox2.Controls.Add(Me.Label54)
        Me.GroupBox2.Controls.Add(Me.Label52)
        Me.GroupBox2.Controls.Add(Me.Label51)
        Me.GroupBox2.Controls.Add(Me.txtBRPlayerUpdateRate)
        Me.GroupBox2.Controls.Add(Me.ckBRPlayerUpdate)
        Me.GroupBox2.Controls.Add(Me.cmbBRGameType)
        Me.GroupBox2.Controls.Add(Me.Label39)
        Me.GroupBox2.Controls.Add(Me.Label38)
        Me.GroupBox2.Controls.Add(Me.txtBRFDSIP)
        Me.GroupBox2.Controls.Add(Me.txtBRTalkPort)
        Me.GroupBox2.Controls.Add(Me.txtBRRenLogPath)
        Me.GroupBox2.Controls.Add(Me.Label37)
        Me.GroupBox2.Controls.Add(Me.Label36)
        Me.GroupBox2.Controls.Add(Me.Label35)
        Me.GroupBox2.Controls.Add(Me.txtBRFDSDir)
        Me.GroupBox2.Controls.Add(Me.Label34)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(736, 360)
        Me.GroupBox2.TabIndex = 13
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Server Settings"
        '
        'chkPublicRoom
        '
        Me.chkPublicRoom.Location = New System.Drawing.Point(520, 224)
        Me.chkPublicRoom.Name = "chkPublicRoom"
        Me.chkPublicRoom.Size = New System.Drawing.Size(104, 16)
        Me.chkPublicRoom.TabIndex = 69
        '
        'Label86
        '
        Me.Label86.Location = New System.Drawing.Point(376, 248)
        Me.Label86.Name = "Label86"
        Me.Label86.Size = New System.Drawing.Size(136, 16)
        Me.Label86.TabIndex = 68
        Me.Label86.Text = "IRC Stream Public Room"
        '
        'txtIRCServerRoomPublic
        '
        Me.txtIRCServerRoomPublic.Enabled = False
        Me.txtIRCServerRoomPublic.Location = New System.Drawing.Point(512, 248)
        Me.txtIRCServerRoomPublic.Name = "txtIRCServerRoomPublic"
        Me.txtIRCServerRoomPublic.Size = New System.Drawing.Size(184, 20)
        Me.txtIRCServerRoomPublic.TabIndex = 67
        Me.txtIRCServerRoomPublic.Text = ""
        '
        'txtIRCPass
        '
        Me.txtIRCPass.Enabled = False
        Me.txtIRCPass.Location = New System.Drawing.Point(512, 192)
        Me.txtIRCPass.Name = "txtIRCPass"
        Me.txtIRCPass.Size = New System.Drawing.Size(184, 20)
        Me.txtIRCPass.TabIndex = 66
        Me.txtIRCPass.Text = ""
        '
        'txtIRCNick
        '
        Me.txtIRCNick.Location = New System.Drawing.Point(512, 128)
        Me.txtIRCNick.Name = "txtIRCNick"
        Me.txtIRCNick.Size = New System.Drawing.Size(184, 20)
        Me.txtIRCNick.TabIndex = 65
        Me.txtIRCNick.Text = ""
        '
        'Label79
        '
        Me.Label79.Location = New System.Drawing.Point(376, 192)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(128, 16)
        Me.Label79.TabIndex = 64
        Me.Label79.Text = "IRC Password"
        '
        'Label78
        '
        Me.Label78.Location = New System.Drawing.Point(376, 128)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(128, 16)
        Me.Label78.TabIndex = 63
        Me.Label78.Text = "IRC Nick"
        '
        'txtIRCServerRoom
        '
        Me.txtIRCServerRoom.Location = New System.Drawing.Point(512, 72)
        Me.txtIRCServerRoom.Name = "txtIRCServerRoom"
        Me.txtIRCServerRoom.Size = New System.Drawing.Size(184, 20)
        Me.txtIRCServerRoom.TabIndex = 59
        Me.txtIRCServerRoom.Text = ""
        '
        'Label70
        '
        Me.Label70.Location = New System.Drawing.Point(376, 72)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(128, 16)
        Me.Label70.TabIndex = 62
        Me.Label70.Text = "IRC Stream Room"
        '
        'txtIRCServerPort
        '
        Me.txtIRCServerPort.Location = New System.Drawing.Point(512, 48)
        Me.txtIRCServerPort.Name = "txtIRCServerPort"
        Me.txtIRCServerPort.Size = New System.Drawing.Size(184, 20)
        Me.txtIRCServerPort.TabIndex = 58
        Me.txtIRCServerPort.Text = "6667"
        '
        'Label69
        '
        Me.Label69.Location = New System.Drawing.Point(376, 48)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(128, 16)
        Me.Label69.TabIndex = 61
        Me.Label69.Text = "IRC Stream Server Port"
        '
        'txtIRCServerName
        '
        Me.txtIRCServerName.Location = New System.Drawing.Point(512, 24)
        Me.txtIRCServerName.Name = "txtIRCServerName"
        Me.txtIRCServerName.Size = New System.Drawing.Size(184, 20)
        Me.txtIRCServerName.TabIndex = 57
        Me.txtIRCServerName.Text = ""
        '
        'Label68
        '
        Me.Label68.Location = New System.Drawing.Point(376, 24)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(128, 16)
        Me.Label68.TabIndex = 60
        Me.Label68.Text = "IRC Stream Server"
        '
        'Label87
        '
        Me.Label87.Location = New System.Drawing.Point(376, 224)
        Me.Label87.Name = "Label87"
        Me.Label87.Size = New System.Drawing.Size(144, 16)
        Me.Label87.TabIndex = 70
        Me.Label87.Text = "Use Public Room Concept"
        '
        'chkPublicCommands
        '
        Me.chkPublicCommands.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkPublicCommands.Enabled = False
        Me.chkPublicCommands.Location = New System.Drawing.Point(376, 304)
        Me.chkPublicCommands.Name = "chkPublicCommands"
        Me.chkPublicCommands.Size = New System.Drawing.Size(288, 16)
        Me.chkPublicCommands.TabIndex = 54
        Me.chkPublicCommands.Text = "Accepts commands from mods only (in public room)"
        '
        'chkPublicChat
        '
        Me.chkPublicChat.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkPublicChat.Enabled = False
        Me.chkPublicChat.Location = New System.Drawing.Point(376, 280)
        Me.chkPublicChat.Name = "chkPublicChat"
        Me.chkPublicChat.Size = New System.Drawing.Size(288, 16)
        Me.chkPublicChat.TabIndex = 53
        Me.chkPublicChat.Text = "Show only public game chat in public room"
        '
        'Label85
        '
        Me.Label85.Location = New System.Drawing.Point(504, 152)
        Me.Label85.Name = "Label85"
        Me.Label85.Size = New System.Drawing.Size(144, 16)
        Me.Label85.TabIndex = 49
        Me.Label85.Text = "Identification System Type"
        Me.Label85.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'cboIdentSys
        '
        Me.cboIdentSys.Enabled = False
        Me.cboIdentSys.Items.AddRange(New Object() {"NickServ", "AuthServ", "Q"})
        Me.cboIdentSys.Location = New System.Drawing.Point(512, 168)
        Me.cboIdentSys.Name = "cboIdentSys"
        Me.cboIdentSys.Size = New System.Drawing.Size(184, 21)
        Me.cboIdentSys.TabIndex = 48
        '
        'chkIdent
        '
        Me.chkIdent.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkIdent.Location = New System.Drawing.Point(376, 160)
        Me.chkIdent.Name = "chkIdent"
        Me.chkIdent.Size = New System.Drawing.Size(104, 16)
        Me.chkIdent.TabIndex = 47
        Me.chkIdent.Text = "Identification"
        '
        'txtRoomKey
        '
        Me.txtRoomKey.Enabled = False
        Me.txtRoomKey.Location = New System.Drawing.Point(512, 96)
        Me.txtRoomKey.Name = "txtRoomKey"
        Me.txtRoomKey.Size = New System.Drawing.Size(184, 20)
        Me.txtRoomKey.TabIndex = 46
        Me.txtRoomKey.Text = ""
        '
        'chkRoomKey
        '
        Me.chkRoomKey.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkRoomKey.Location = New System.Drawing.Point(376, 96)
        Me.chkRoomKey.Name = "chkRoomKey"
        Me.chkRoomKey.Size = New System.Drawing.Size(104, 16)
        Me.chkRoomKey.TabIndex = 45
        Me.chkRoomKey.Text = "Room Key"
        '
        'btBRSaveConfig
        '
        Me.btBRSaveConfig.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btBRSaveConfig.Location = New System.Drawing.Point(16, 320)
        Me.btBRSaveConfig.Name = "btBRSaveConfig"
        Me.btBRSaveConfig.Size = New System.Drawing.Size(128, 24)
        Me.btBRSaveConfig.TabIndex = 20
        Me.btBRSaveConfig.Text = "SaveSettings"
        '
        'ckIRCEnableStream
        '
        Me.ckIRCEnableStream.Location = New System.Drawing.Point(168, 200)
        Me.ckIRCEnableStream.Name = "ckIRCEnableStream"
        Me.ckIRCEnableStream.Size = New System.Drawing.Size(16, 16)
        Me.ckIRCEnableStream.TabIndex = 16
        '
        'Label71
        '
        Me.Label71.Location = New System.Drawing.Point(32, 200)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(136, 16)
        Me.Label71.TabIndex = 38
        Me.Label71.Text = "Enable IRC Reporter Bot"
        '
        'Label56
        '
        Me.Label56.Location = New System.Drawing.Point(312, 176)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(48, 16)
        Me.Label56.TabIndex = 31
        Me.Label56.Text = "Minutes"
        '
        'txtBRAutoRotateInterval
        '
        Me.txtBRAutoRotateInterval.Location = New System.Drawing.Point(264, 176)
        Me.txtBRAutoRotateInterval.Name = "txtBRAutoRotateInterval"
        Me.txtBRAutoRotateInterval.Size = New System.Drawing.Size(40, 20)
        Me.txtBRAutoRotateInterval.TabIndex = 15
        Me.txtBRAutoRotateInterval.Text = "2"
        Me.txtBRAutoRotateInterval.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label55
        '
        Me.Label55.Location = New System.Drawing.Point(192, 176)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(72, 16)
        Me.Label55.TabIndex = 29
        Me.Label55.Text = "Update Rate"
        '
        'ckBREnableAutoRotate
        '
        Me.ckBREnableAutoRotate.Location = New System.Drawing.Point(168, 176)
        Me.ckBREnableAutoRotate.Name = "ckBREnableAutoRotate"
        Me.ckBREnableAutoRotate.Size = New System.Drawing.Size(16, 16)
        Me.ckBREnableAutoRotate.TabIndex = 14
        '
        'Label54
        '
        Me.Label54.Location = New System.Drawing.Point(32, 176)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(136, 16)
        Me.Label54.TabIndex = 27
        Me.Label54.Text = "AutoAnnounce Text"
        '
        'Label52
        '
        Me.Label52.Location = New System.Drawing.Point(192, 152)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(72, 16)
        Me.Label52.TabIndex = 26
        Me.Label52.Text = "Update Rate"
        '
        'Label51
        '
        Me.Label51.Location = New System.Drawing.Point(312, 152)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(48, 16)
        Me.Label51.TabIndex = 25
        Me.Label51.Text = "Seconds"
        '
        'txtBRPlayerUpdateRate
        '
        Me.txtBRPlayerUpdateRate.Location = New System.Drawing.Point(264, 152)
        Me.txtBRPlayerUpdateRate.Name = "txtBRPlayerUpdateRate"
        Me.txtBRPlayerUpdateRate.Size = New System.Drawing.Size(40, 20)
        Me.txtBRPlayerUpdateRate.TabIndex = 13
        Me.txtBRPlayerUpdateRate.Text = "30"
        Me.txtBRPlayerUpdateRate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ckBRPlayerUpdate
        '
        Me.ckBRPlayerUpdate.Location = New System.Drawing.Point(168, 152)
        Me.ckBRPlayerUpdate.Name = "ckBRPlayerUpdate"
        Me.ckBRPlayerUpdate.Size = New System.Drawing.Size(16, 16)
        Me.ckBRPlayerUpdate.TabIndex = 12
        '
        'cmbBRGameType
        '
        Me.cmbBRGameType.Items.AddRange(New Object() {"CNC"})
        Me.cmbBRGameType.Location = New System.Drawing.Point(168, 120)
        Me.cmbBRGameType.Name = "cmbBRGameType"
        Me.cmbBRGameType.Size = New System.Drawing.Size(184, 21)
        Me.cmbBRGameType.TabIndex = 11
        Me.cmbBRGameType.Text = "CNC"
        '
        'Label39
        '
        Me.Label39.Location = New System.Drawing.Point(32, 152)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(136, 16)
        Me.Label39.TabIndex = 21
        Me.Label39.Text = "Player Updating"
        '
        'Label38
        '
        Me.Label38.Location = New System.Drawing.Point(32, 120)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(136, 16)
        Me.Label38.TabIndex = 20
        Me.Label38.Text = "Game Type"
        '
        'txtBRFDSIP
        '
        Me.txtBRFDSIP.Location = New System.Drawing.Point(168, 96)
        Me.txtBRFDSIP.Name = "txtBRFDSIP"
        Me.txtBRFDSIP.Size = New System.Drawing.Size(184, 20)
        Me.txtBRFDSIP.TabIndex = 10
        Me.txtBRFDSIP.Text = "127.0.0.1"
        '
        'txtBRTalkPort
        '
        Me.txtBRTalkPort.Location = New System.Drawing.Point(168, 72)
        Me.txtBRTalkPort.Name = "txtBRTalkPort"
        Me.txtBRTalkPort.Size = New System.Drawing.Size(184, 20)
        Me.txtBRTalkPort.TabIndex = 9
        Me.txtBRTalkPort.Text = "5001"
        '
        'txtBRRenLogPath
        '
        Me.txtBRRenLogPath.Location = New System.Drawing.Point(168, 48)
        Me.txtBRRenLogPath.Name = "txtBRRenLogPath"
        Me.txtBRRenLogPath.Size = New System.Drawing.Size(184, 20)
        Me.txtBRRenLogPath.TabIndex = 8
        Me.txtBRRenLogPath.Text = ""
        '
        'Label37
        '
        Me.Label37.Location = New System.Drawing.Point(32, 96)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(136, 16)
        Me.Label37.TabIndex = 16
        Me.Label37.Text = "Server IP"
        '
        'Label36
        '
        Me.Label36.Location = New System.Drawing.Point(32, 72)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(136, 16)
        Me.Label36.TabIndex = 15
        Me.Label36.Text = "FDSTalk Local Port"
        '
        'Label35
        '
        Me.Label35.Location = New System.Drawing.Point(32, 48)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(136, 16)
        Me.Label35.TabIndex = 14
        Me.Label35.Text = "RenLog Path"
        '
        'txtBRFDSDir
        '
        Me.txtBRFDSDir.Location = New System.Drawing.Point(168, 24)
        Me.txtBRFDSDir.Name = "txtBRFDSDir"
        Me.txtBRFDSDir.Size = New System.Drawing.Size(184, 20)
        Me.txtBRFDSDir.TabIndex = 7
        Me.txtBRFDSDir.Text = ""
        '
        'Label34
        '
        Me.Label34.Location = New System.Drawing.Point(32, 24)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(136, 16)
        Me.Label34.TabIndex = 12
        Me.Label34.Text = "Renegade FDS Directory"
        '
        'tbFDSConfig
        '
        Me.tbFDSConfig.Controls.Add(Me.gpGameSettings)
        Me.tbFDSConfig.Controls.Add(Me.GroupBox1)
        Me.tbFDSConfig.Location = New System.Drawing.Point(4, 22)
        Me.tbFDSConfig.Name = "tbFDSConfig"
        Me.tbFDSConfig.Size = New System.Drawing.Size(752, 374)
        Me.tbFDSConfig.TabIndex = 3
        Me.tbFDSConfig.Text = "FDS Config"
        '
        'gpGameSettings
        '
        Me.gpGameSettings.Controls.Add(Me.btGameMapAdd)
        Me.gpGameSettings.Controls.Add(Me.btGameMapRemove)
        Me.gpGameSettings.Controls.Add(Me.btGameMapMoveDown)
        Me.gpGameSettings.Controls.Add(Me.btGameMapMoveUp)
        Me.gpGameSettings.Controls.Add(Me.Label33)
        Me.gpGameSettings.Controls.Add(Me.lstGameMaps)
        Me.gpGameSettings.Controls.Add(Me.btGameSaveFile)
        Me.gpGameSettings.Controls.Add(Me.ckGameClanGame)
        Me.gpGameSettings.Controls.Add(Me.Label32)
        Me.gpGameSettings.Controls.Add(Me.cmbGameRadarMode)
        Me.gpGameSettings.Controls.Add(Me.ckGameBuildingEnds)
        Me.gpGameSettings.Controls.Add(Me.ckGameBeaconEnds)
        Me.gpGameSettings.Controls.Add(Me.ckGameAllowTC)
        Me.gpGameSettings.Controls.Add(Me.ckGameAllowFF)
        Me.gpGameSettings.Controls.Add(Me.ckGameSpawnWeapons)
        Me.gpGameSettings.Controls.Add(Me.ckGameDriverisGunner)
        Me.gpGameSettings.Controls.Add(Me.ckGameRepairBuildings)
        Me.gpGameSettings.Controls.Add(Me.ckGameRemixTeams)
        Me.gpGameSettings.Controls.Add(Me.ckGameLaddered)
        Me.gpGameSettings.Controls.Add(Me.ckGameQM)
        Me.gpGameSettings.Controls.Add(Me.ckGamePassword)
        Me.gpGameSettings.Controls.Add(Me.ckGameAutoRestart)
        Me.gpGameSettings.Controls.Add(Me.ckGameMapsLoop)
        Me.gpGameSettings.Controls.Add(Me.txtGameMaxPlayers)
        Me.gpGameSettings.Controls.Add(Me.txtGameStartingCredits)
        Me.gpGameSettings.Controls.Add(Me.txtGamePassword)
        Me.gpGameSettings.Controls.Add(Me.txtGameTimeLimit)
        Me.gpGameSettings.Controls.Add(Me.txtGameMOTD)
        Me.gpGameSettings.Controls.Add(Me.txtGameTitle)
        Me.gpGameSettings.Controls.Add(Me.txtGameConfigname)
        Me.gpGameSettings.Controls.Add(Me.Label31)
        Me.gpGameSettings.Controls.Add(Me.Label30)
        Me.gpGameSettings.Controls.Add(Me.Label29)
        Me.gpGameSettings.Controls.Add(Me.Label28)
        Me.gpGameSettings.Controls.Add(Me.Label27)
        Me.gpGameSettings.Controls.Add(Me.Label26)
        Me.gpGameSettings.Controls.Add(Me.Label25)
        Me.gpGameSettings.Controls.Add(Me.Label24)
        Me.gpGameSettings.Controls.Add(Me.Label23)
        Me.gpGameSettings.Controls.Add(Me.Label22)
        Me.gpGameSettings.Controls.Add(Me.Label21)
        Me.gpGameSettings.Controls.Add(Me.Label20)
        Me.gpGameSettings.Controls.Add(Me.Label19)
        Me.gpGameSettings.Controls.Add(Me.Label18)
        Me.gpGameSettings.Controls.Add(Me.Label17)
        Me.gpGameSettings.Controls.Add(Me.Label16)
        Me.gpGameSettings.Controls.Add(Me.Label15)
        Me.gpGameSettings.Controls.Add(Me.Label14)
        Me.gpGameSettings.Controls.Add(Me.Label13)
        Me.gpGameSettings.Controls.Add(Me.Label12)
        Me.gpGameSettings.Controls.Add(Me.Label6)
        Me.gpGameSettings.Location = New System.Drawing.Point(272, 8)
        Me.gpGameSettings.Name = "gpGameSettings"
        Me.gpGameSettings.Size = New System.Drawing.Size(472, 360)
        Me.gpGameSettings.TabIndex = 25
        Me.gpGameSettings.TabStop = False
        Me.gpGameSettings.Text = "Game Settings"
        '
        'btGameMapAdd
        '
        Me.btGameMapAdd.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btGameMapAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btGameMapAdd.Location = New System.Drawing.Point(8, 304)
        Me.btGameMapAdd.Name = "btGameMapAdd"
        Me.btGameMapAdd.Size = New System.Drawing.Size(104, 16)
        Me.btGameMapAdd.TabIndex = 50
        Me.btGameMapAdd.Text = "Add"
        '
        'btGameMapRemove
        '
        Me.btGameMapRemove.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btGameMapRemove.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btGameMapRemove.Location = New System.Drawing.Point(8, 288)
        Me.btGameMapRemove.Name = "btGameMapRemove"
        Me.btGameMapRemove.Size = New System.Drawing.Size(104, 16)
        Me.btGameMapRemove.TabIndex = 49
        Me.btGameMapRemove.Text = "Remove"
        '
        'btGameMapMoveDown
        '
        Me.btGameMapMoveDown.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btGameMapMoveDown.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btGameMapMoveDown.Location = New System.Drawing.Point(8, 272)
        Me.btGameMapMoveDown.Name = "btGameMapMoveDown"
        Me.btGameMapMoveDown.Size = New System.Drawing.Size(104, 16)
        Me.btGameMapMoveDown.TabIndex = 48
        Me.btGameMapMoveDown.Text = "Move Down"
        '
        'btGameMapMoveUp
        '
        Me.btGameMapMoveUp.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btGameMapMoveUp.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btGameMapMoveUp.Location = New System.Drawing.Point(8, 256)
        Me.btGameMapMoveUp.Name = "btGameMapMoveUp"
        Me.btGameMapMoveUp.Size = New System.Drawing.Size(104, 16)
        Me.btGameMapMoveUp.TabIndex = 47
        Me.btGameMapMoveUp.Text = "Move Up"
        '
        'Label33
        '
        Me.Label33.Location = New System.Drawing.Point(8, 240)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(112, 16)
        Me.Label33.TabIndex = 46
        Me.Label33.Text = "Maps"
        '
        'lstGameMaps
        '
        Me.lstGameMaps.Location = New System.Drawing.Point(120, 232)
        Me.lstGameMaps.Name = "lstGameMaps"
        Me.lstGameMaps.Size = New System.Drawing.Size(208, 82)
        Me.lstGameMaps.TabIndex = 45
        '
        'btGameSaveFile
        '
        Me.btGameSaveFile.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btGameSaveFile.Location = New System.Drawing.Point(120, 328)
        Me.btGameSaveFile.Name = "btGameSaveFile"
        Me.btGameSaveFile.Size = New System.Drawing.Size(208, 24)
        Me.btGameSaveFile.TabIndex = 44
        Me.btGameSaveFile.Text = "Save Current Game Config"
        '
        'ckGameClanGame
        '
        Me.ckGameClanGame.Location = New System.Drawing.Point(448, 312)
        Me.ckGameClanGame.Name = "ckGameClanGame"
        Me.ckGameClanGame.Size = New System.Drawing.Size(16, 16)
        Me.ckGameClanGame.TabIndex = 56
        '
        'Label32
        '
        Me.Label32.Location = New System.Drawing.Point(336, 312)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(112, 16)
        Me.Label32.TabIndex = 42
        Me.Label32.Text = "Clan Game"
        '
        'cmbGameRadarMode
        '
        Me.cmbGameRadarMode.Items.AddRange(New Object() {"0 = No radar.", "1 = Show only friendly units on the radar.", "2 = Show all units on the radar."})
        Me.cmbGameRadarMode.Location = New System.Drawing.Point(120, 168)
        Me.cmbGameRadarMode.Name = "cmbGameRadarMode"
        Me.cmbGameRadarMode.Size = New System.Drawing.Size(208, 21)
        Me.cmbGameRadarMode.TabIndex = 41
        '
        'ckGameBuildingEnds
        '
        Me.ckGameBuildingEnds.Location = New System.Drawing.Point(448, 288)
        Me.ckGameBuildingEnds.Name = "ckGameBuildingEnds"
        Me.ckGameBuildingEnds.Size = New System.Drawing.Size(16, 16)
        Me.ckGameBuildingEnds.TabIndex = 55
        '
        'ckGameBeaconEnds
        '
        Me.ckGameBeaconEnds.Location = New System.Drawing.Point(448, 264)
        Me.ckGameBeaconEnds.Name = "ckGameBeaconEnds"
        Me.ckGameBeaconEnds.Size = New System.Drawing.Size(16, 16)
        Me.ckGameBeaconEnds.TabIndex = 54
        '
        'ckGameAllowTC
        '
        Me.ckGameAllowTC.Location = New System.Drawing.Point(448, 240)
        Me.ckGameAllowTC.Name = "ckGameAllowTC"
        Me.ckGameAllowTC.Size = New System.Drawing.Size(16, 16)
        Me.ckGameAllowTC.TabIndex = 53
        '
        'ckGameAllowFF
        '
        Me.ckGameAllowFF.Location = New System.Drawing.Point(448, 216)
        Me.ckGameAllowFF.Name = "ckGameAllowFF"
        Me.ckGameAllowFF.Size = New System.Drawing.Size(16, 16)
        Me.ckGameAllowFF.TabIndex = 52
        '
        'ckGameSpawnWeapons
        '
        Me.ckGameSpawnWeapons.Location = New System.Drawing.Point(448, 192)
        Me.ckGameSpawnWeapons.Name = "ckGameSpawnWeapons"
        Me.ckGameSpawnWeapons.Size = New System.Drawing.Size(16, 16)
        Me.ckGameSpawnWeapons.TabIndex = 51
        '
        'ckGameDriverisGunner
        '
        Me.ckGameDriverisGunner.Location = New System.Drawing.Point(448, 168)
        Me.ckGameDriverisGunner.Name = "ckGameDriverisGunner"
        Me.ckGameDriverisGunner.Size = New System.Drawing.Size(16, 16)
        Me.ckGameDriverisGunner.TabIndex = 50
        '
        'ckGameRepairBuildings
        '
        Me.ckGameRepairBuildings.Location = New System.Drawing.Point(448, 144)
        Me.ckGameRepairBuildings.Name = "ckGameRepairBuildings"
        Me.ckGameRepairBuildings.Size = New System.Drawing.Size(16, 16)
        Me.ckGameRepairBuildings.TabIndex = 49
        '
        'ckGameRemixTeams
        '
        Me.ckGameRemixTeams.Location = New System.Drawing.Point(448, 120)
        Me.ckGameRemixTeams.Name = "ckGameRemixTeams"
        Me.ckGameRemixTeams.Size = New System.Drawing.Size(16, 16)
        Me.ckGameRemixTeams.TabIndex = 48
        '
        'ckGameLaddered
        '
        Me.ckGameLaddered.Location = New System.Drawing.Point(448, 96)
        Me.ckGameLaddered.Name = "ckGameLaddered"
        Me.ckGameLaddered.Size = New System.Drawing.Size(16, 16)
        Me.ckGameLaddered.TabIndex = 47
        '
        'ckGameQM
        '
        Me.ckGameQM.Location = New System.Drawing.Point(448, 72)
        Me.ckGameQM.Name = "ckGameQM"
        Me.ckGameQM.Size = New System.Drawing.Size(16, 16)
        Me.ckGameQM.TabIndex = 46
        '
        'ckGamePassword
        '
        Me.ckGamePassword.Location = New System.Drawing.Point(120, 192)
        Me.ckGamePassword.Name = "ckGamePassword"
        Me.ckGamePassword.Size = New System.Drawing.Size(16, 16)
        Me.ckGamePassword.TabIndex = 42
        '
        'ckGameAutoRestart
        '
        Me.ckGameAutoRestart.Location = New System.Drawing.Point(448, 24)
        Me.ckGameAutoRestart.Name = "ckGameAutoRestart"
        Me.ckGameAutoRestart.Size = New System.Drawing.Size(16, 16)
        Me.ckGameAutoRestart.TabIndex = 44
        '
        'ckGameMapsLoop
        '
        Me.ckGameMapsLoop.Location = New System.Drawing.Point(448, 48)
        Me.ckGameMapsLoop.Name = "ckGameMapsLoop"
        Me.ckGameMapsLoop.Size = New System.Drawing.Size(16, 16)
        Me.ckGameMapsLoop.TabIndex = 45
        '
        'txtGameMaxPlayers
        '
        Me.txtGameMaxPlayers.Location = New System.Drawing.Point(120, 120)
        Me.txtGameMaxPlayers.Name = "txtGameMaxPlayers"
        Me.txtGameMaxPlayers.Size = New System.Drawing.Size(208, 20)
        Me.txtGameMaxPlayers.TabIndex = 39
        Me.txtGameMaxPlayers.Text = ""
        '
        'txtGameStartingCredits
        '
        Me.txtGameStartingCredits.Location = New System.Drawing.Point(120, 144)
        Me.txtGameStartingCredits.Name = "txtGameStartingCredits"
        Me.txtGameStartingCredits.Size = New System.Drawing.Size(208, 20)
        Me.txtGameStartingCredits.TabIndex = 40
        Me.txtGameStartingCredits.Text = ""
        '
        'txtGamePassword
        '
        Me.txtGamePassword.Location = New System.Drawing.Point(120, 208)
        Me.txtGamePassword.Name = "txtGamePassword"
        Me.txtGamePassword.Size = New System.Drawing.Size(208, 20)
        Me.txtGamePassword.TabIndex = 43
        Me.txtGamePassword.Text = ""
        '
        'txtGameTimeLimit
        '
        Me.txtGameTimeLimit.Location = New System.Drawing.Point(120, 96)
        Me.txtGameTimeLimit.Name = "txtGameTimeLimit"
        Me.txtGameTimeLimit.Size = New System.Drawing.Size(208, 20)
        Me.txtGameTimeLimit.TabIndex = 38
        Me.txtGameTimeLimit.Text = ""
        '
        'txtGameMOTD
        '
        Me.txtGameMOTD.Location = New System.Drawing.Point(120, 72)
        Me.txtGameMOTD.Name = "txtGameMOTD"
        Me.txtGameMOTD.Size = New System.Drawing.Size(208, 20)
        Me.txtGameMOTD.TabIndex = 37
        Me.txtGameMOTD.Text = ""
        '
        'txtGameTitle
        '
        Me.txtGameTitle.Location = New System.Drawing.Point(120, 48)
        Me.txtGameTitle.Name = "txtGameTitle"
        Me.txtGameTitle.Size = New System.Drawing.Size(208, 20)
        Me.txtGameTitle.TabIndex = 36
        Me.txtGameTitle.Text = ""
        '
        'txtGameConfigname
        '
        Me.txtGameConfigname.Location = New System.Drawing.Point(120, 24)
        Me.txtGameConfigname.Name = "txtGameConfigname"
        Me.txtGameConfigname.Size = New System.Drawing.Size(208, 20)
        Me.txtGameConfigname.TabIndex = 35
        Me.txtGameConfigname.Text = ""
        '
        'Label31
        '
        Me.Label31.Location = New System.Drawing.Point(8, 144)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(112, 16)
        Me.Label31.TabIndex = 20
        Me.Label31.Text = "Starting Credits"
        '
        'Label30
        '
        Me.Label30.Location = New System.Drawing.Point(336, 288)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(112, 16)
        Me.Label30.TabIndex = 19
        Me.Label30.Text = "Buiding Destruction"
        '
        'Label29
        '
        Me.Label29.Location = New System.Drawing.Point(336, 264)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(112, 16)
        Me.Label29.TabIndex = 18
        Me.Label29.Text = "Beacon Placement"
        '
        'Label28
        '
        Me.Label28.Location = New System.Drawing.Point(8, 120)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(112, 16)
        Me.Label28.TabIndex = 17
        Me.Label28.Text = "Max Players"
        '
        'Label27
        '
        Me.Label27.Location = New System.Drawing.Point(336, 240)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(112, 16)
        Me.Label27.TabIndex = 16
        Me.Label27.Text = "Allow Team Change"
        '
        'Label26
        '
        Me.Label26.Location = New System.Drawing.Point(336, 216)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(112, 16)
        Me.Label26.TabIndex = 15
        Me.Label26.Text = "Friendly Fire"
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(336, 192)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(112, 16)
        Me.Label25.TabIndex = 14
        Me.Label25.Text = "Spawn Weapons"
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(336, 168)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(112, 16)
        Me.Label24.TabIndex = 13
        Me.Label24.Text = "Driver AlwaysGunner"
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(336, 144)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(112, 16)
        Me.Label23.TabIndex = 12
        Me.Label23.Text = "Can Repair buildings"
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(336, 120)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(112, 16)
        Me.Label22.TabIndex = 11
        Me.Label22.Text = "Remix Teams"
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(336, 96)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(112, 16)
        Me.Label21.TabIndex = 10
        Me.Label21.Text = "Laddered"
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(336, 72)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(112, 16)
        Me.Label20.TabIndex = 9
        Me.Label20.Text = "Allow Quick Match"
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(8, 216)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(112, 16)
        Me.Label19.TabIndex = 8
        Me.Label19.Text = "Password"
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(8, 192)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(112, 16)
        Me.Label18.TabIndex = 7
        Me.Label18.Text = "Passworded"
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(336, 24)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(112, 16)
        Me.Label17.TabIndex = 6
        Me.Label17.Text = "Auto Restart"
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(8, 168)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(112, 16)
        Me.Label16.TabIndex = 5
        Me.Label16.Text = "Radar Mode"
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(8, 96)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(112, 16)
        Me.Label15.TabIndex = 4
        Me.Label15.Text = "Time Limit"
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(336, 48)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(112, 16)
        Me.Label14.TabIndex = 3
        Me.Label14.Text = "Do Maps Loop"
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(8, 72)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(112, 16)
        Me.Label13.TabIndex = 2
        Me.Label13.Text = "Message of the Day"
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(8, 48)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(112, 16)
        Me.Label12.TabIndex = 1
        Me.Label12.Text = "Game Title"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(8, 24)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(112, 16)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Config Name"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cmbFDSWOLServer)
        Me.GroupBox1.Controls.Add(Me.Label53)
        Me.GroupBox1.Controls.Add(Me.cmdFDSSaveConfig)
        Me.GroupBox1.Controls.Add(Me.ckFDSAllowRemoteAdmin)
        Me.GroupBox1.Controls.Add(Me.txtFDSBandwidthUp)
        Me.GroupBox1.Controls.Add(Me.txtFDSNetUpdateRate)
        Me.GroupBox1.Controls.Add(Me.txtFDSRemoteAdminIP)
        Me.GroupBox1.Controls.Add(Me.txtFDSRemoteAdminPort)
        Me.GroupBox1.Controls.Add(Me.txtFDSRemoteAdminPass)
        Me.GroupBox1.Controls.Add(Me.txtFDSSerial)
        Me.GroupBox1.Controls.Add(Me.txtFDSPassword)
        Me.GroupBox1.Controls.Add(Me.txtFDSNickName)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.cmbFDSGameType)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.cmbFDSConfigFiles)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(256, 360)
        Me.GroupBox1.TabIndex = 24
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Server Settings"
        '
        'cmbFDSWOLServer
        '
        Me.cmbFDSWOLServer.Items.AddRange(New Object() {"USA Server", "European Server", "Pacific Server"})
        Me.cmbFDSWOLServer.Location = New System.Drawing.Point(128, 72)
        Me.cmbFDSWOLServer.Name = "cmbFDSWOLServer"
        Me.cmbFDSWOLServer.Size = New System.Drawing.Size(120, 21)
        Me.cmbFDSWOLServer.TabIndex = 24
        '
        'Label53
        '
        Me.Label53.Location = New System.Drawing.Point(8, 72)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(112, 16)
        Me.Label53.TabIndex = 45
        Me.Label53.Text = "WOL Server"
        '
        'cmdFDSSaveConfig
        '
        Me.cmdFDSSaveConfig.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdFDSSaveConfig.Location = New System.Drawing.Point(8, 328)
        Me.cmdFDSSaveConfig.Name = "cmdFDSSaveConfig"
        Me.cmdFDSSaveConfig.Size = New System.Drawing.Size(240, 24)
        Me.cmdFDSSaveConfig.TabIndex = 34
        Me.cmdFDSSaveConfig.Text = "Save Settings"
        '
        'ckFDSAllowRemoteAdmin
        '
        Me.ckFDSAllowRemoteAdmin.Location = New System.Drawing.Point(8, 168)
        Me.ckFDSAllowRemoteAdmin.Name = "ckFDSAllowRemoteAdmin"
        Me.ckFDSAllowRemoteAdmin.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ckFDSAllowRemoteAdmin.Size = New System.Drawing.Size(136, 16)
        Me.ckFDSAllowRemoteAdmin.TabIndex = 28
        Me.ckFDSAllowRemoteAdmin.Text = "Allow Remote Admin"
        Me.ckFDSAllowRemoteAdmin.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtFDSBandwidthUp
        '
        Me.txtFDSBandwidthUp.Location = New System.Drawing.Point(128, 288)
        Me.txtFDSBandwidthUp.Name = "txtFDSBandwidthUp"
        Me.txtFDSBandwidthUp.Size = New System.Drawing.Size(120, 20)
        Me.txtFDSBandwidthUp.TabIndex = 33
        Me.txtFDSBandwidthUp.Text = ""
        '
        'txtFDSNetUpdateRate
        '
        Me.txtFDSNetUpdateRate.Location = New System.Drawing.Point(128, 264)
        Me.txtFDSNetUpdateRate.Name = "txtFDSNetUpdateRate"
        Me.txtFDSNetUpdateRate.Size = New System.Drawing.Size(120, 20)
        Me.txtFDSNetUpdateRate.TabIndex = 32
        Me.txtFDSNetUpdateRate.Text = ""
        '
        'txtFDSRemoteAdminIP
        '
        Me.txtFDSRemoteAdminIP.Location = New System.Drawing.Point(128, 240)
        Me.txtFDSRemoteAdminIP.Name = "txtFDSRemoteAdminIP"
        Me.txtFDSRemoteAdminIP.Size = New System.Drawing.Size(120, 20)
        Me.txtFDSRemoteAdminIP.TabIndex = 31
        Me.txtFDSRemoteAdminIP.Text = ""
        '
        'txtFDSRemoteAdminPort
        '
        Me.txtFDSRemoteAdminPort.Location = New System.Drawing.Point(128, 216)
        Me.txtFDSRemoteAdminPort.Name = "txtFDSRemoteAdminPort"
        Me.txtFDSRemoteAdminPort.Size = New System.Drawing.Size(120, 20)
        Me.txtFDSRemoteAdminPort.TabIndex = 30
        Me.txtFDSRemoteAdminPort.Text = "5000"
        '
        'txtFDSRemoteAdminPass
        '
        Me.txtFDSRemoteAdminPass.Location = New System.Drawing.Point(128, 192)
        Me.txtFDSRemoteAdminPass.Name = "txtFDSRemoteAdminPass"
        Me.txtFDSRemoteAdminPass.Size = New System.Drawing.Size(120, 20)
        Me.txtFDSRemoteAdminPass.TabIndex = 29
        Me.txtFDSRemoteAdminPass.Text = ""
        '
        'txtFDSSerial
        '
        Me.txtFDSSerial.Location = New System.Drawing.Point(128, 144)
        Me.txtFDSSerial.Name = "txtFDSSerial"
        Me.txtFDSSerial.Size = New System.Drawing.Size(120, 20)
        Me.txtFDSSerial.TabIndex = 27
        Me.txtFDSSerial.Text = ""
        '
        'txtFDSPassword
        '
        Me.txtFDSPassword.Location = New System.Drawing.Point(128, 120)
        Me.txtFDSPassword.Name = "txtFDSPassword"
        Me.txtFDSPassword.Size = New System.Drawing.Size(120, 20)
        Me.txtFDSPassword.TabIndex = 26
        Me.txtFDSPassword.Text = ""
        '
        'txtFDSNickName
        '
        Me.txtFDSNickName.Location = New System.Drawing.Point(128, 96)
        Me.txtFDSNickName.Name = "txtFDSNickName"
        Me.txtFDSNickName.Size = New System.Drawing.Size(120, 20)
        Me.txtFDSNickName.TabIndex = 25
        Me.txtFDSNickName.Text = ""
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(8, 288)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(120, 16)
        Me.Label11.TabIndex = 34
        Me.Label11.Text = "Bandwidth Up"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(8, 264)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(120, 16)
        Me.Label10.TabIndex = 33
        Me.Label10.Text = "Net Update Rate"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(8, 240)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(120, 16)
        Me.Label9.TabIndex = 32
        Me.Label9.Text = "Remote Admin IP"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(8, 216)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(120, 16)
        Me.Label8.TabIndex = 31
        Me.Label8.Text = "Remote Admin Port"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(8, 192)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(120, 16)
        Me.Label7.TabIndex = 30
        Me.Label7.Text = "Remote Admin Pass"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 144)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(120, 16)
        Me.Label5.TabIndex = 29
        Me.Label5.Text = "Serial"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 120)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(120, 16)
        Me.Label4.TabIndex = 28
        Me.Label4.Text = "Password"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 96)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(120, 16)
        Me.Label3.TabIndex = 27
        Me.Label3.Text = "NickName"
        '
        'cmbFDSGameType
        '
        Me.cmbFDSGameType.Items.AddRange(New Object() {"WOL", "LAN", "GameSpy"})
        Me.cmbFDSGameType.Location = New System.Drawing.Point(128, 48)
        Me.cmbFDSGameType.Name = "cmbFDSGameType"
        Me.cmbFDSGameType.Size = New System.Drawing.Size(120, 21)
        Me.cmbFDSGameType.TabIndex = 23
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(120, 16)
        Me.Label2.TabIndex = 25
        Me.Label2.Text = "GameType"
        '
        'cmbFDSConfigFiles
        '
        Me.cmbFDSConfigFiles.Location = New System.Drawing.Point(128, 24)
        Me.cmbFDSConfigFiles.Name = "cmbFDSConfigFiles"
        Me.cmbFDSConfigFiles.Size = New System.Drawing.Size(120, 21)
        Me.cmbFDSConfigFiles.TabIndex = 22
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(120, 16)
        Me.Label1.TabIndex = 23
        Me.Label1.Text = "Current Config"
        '
        'tbAdmin
        '
        Me.tbAdmin.Controls.Add(Me.btAdminSaveSettings)
        Me.tbAdmin.Controls.Add(Me.GroupBox4)
        Me.tbAdmin.Controls.Add(Me.GroupBox3)
        Me.tbAdmin.Location = New System.Drawing.Point(4, 22)
        Me.tbAdmin.Name = "tbAdmin"
        Me.tbAdmin.Size = New System.Drawing.Size(752, 374)
        Me.tbAdmin.TabIndex = 4
        Me.tbAdmin.Text = "Admin"
        '
        'btAdminSaveSettings
        '
        Me.btAdminSaveSettings.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btAdminSaveSettings.Location = New System.Drawing.Point(512, 16)
        Me.btAdminSaveSettings.Name = "btAdminSaveSettings"
        Me.btAdminSaveSettings.Size = New System.Drawing.Size(232, 24)
        Me.btAdminSaveSettings.TabIndex = 16
        Me.btAdminSaveSettings.Text = "Save Settings"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.btAdminKeywordRemove)
        Me.GroupBox4.Controls.Add(Me.btAdminKeywordAdd)
        Me.GroupBox4.Controls.Add(Me.lstAdminKeywordList)
        Me.GroupBox4.Controls.Add(Me.ckAdminWarningKeyword)
        Me.GroupBox4.Controls.Add(Me.ckAdminKickKeyword)
        Me.GroupBox4.Controls.Add(Me.txtAdminCustomKeywordWarn)
        Me.GroupBox4.Controls.Add(Me.txtAdminCustomKeywordKick)
        Me.GroupBox4.Controls.Add(Me.ckAdminCustomKeywordWarn)
        Me.GroupBox4.Controls.Add(Me.ckAdminCustomKeywordKick)
        Me.GroupBox4.Controls.Add(Me.Label50)
        Me.GroupBox4.Controls.Add(Me.Label49)
        Me.GroupBox4.Location = New System.Drawing.Point(8, 144)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(728, 168)
        Me.GroupBox4.TabIndex = 21
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Keyword Regulation (i.e. cursing)"
        '
        'btAdminKeywordRemove
        '
        Me.btAdminKeywordRemove.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btAdminKeywordRemove.Location = New System.Drawing.Point(464, 56)
        Me.btAdminKeywordRemove.Name = "btAdminKeywordRemove"
        Me.btAdminKeywordRemove.Size = New System.Drawing.Size(56, 24)
        Me.btAdminKeywordRemove.TabIndex = 14
        Me.btAdminKeywordRemove.Text = "Remove"
        '
        'btAdminKeywordAdd
        '
        Me.btAdminKeywordAdd.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btAdminKeywordAdd.Location = New System.Drawing.Point(464, 24)
        Me.btAdminKeywordAdd.Name = "btAdminKeywordAdd"
        Me.btAdminKeywordAdd.Size = New System.Drawing.Size(56, 24)
        Me.btAdminKeywordAdd.TabIndex = 13
        Me.btAdminKeywordAdd.Text = "Add"
        '
        'lstAdminKeywordList
        '
        Me.lstAdminKeywordList.Location = New System.Drawing.Point(528, 24)
        Me.lstAdminKeywordList.Name = "lstAdminKeywordList"
        Me.lstAdminKeywordList.Size = New System.Drawing.Size(192, 134)
        Me.lstAdminKeywordList.TabIndex = 15
        '
        'ckAdminWarningKeyword
        '
        Me.ckAdminWarningKeyword.Location = New System.Drawing.Point(168, 24)
        Me.ckAdminWarningKeyword.Name = "ckAdminWarningKeyword"
        Me.ckAdminWarningKeyword.Size = New System.Drawing.Size(16, 16)
        Me.ckAdminWarningKeyword.TabIndex = 6
        '
        'ckAdminKickKeyword
        '
        Me.ckAdminKickKeyword.Location = New System.Drawing.Point(168, 72)
        Me.ckAdminKickKeyword.Name = "ckAdminKickKeyword"
        Me.ckAdminKickKeyword.Size = New System.Drawing.Size(16, 16)
        Me.ckAdminKickKeyword.TabIndex = 9
        '
        'txtAdminCustomKeywordWarn
        '
        Me.txtAdminCustomKeywordWarn.Location = New System.Drawing.Point(200, 48)
        Me.txtAdminCustomKeywordWarn.Name = "txtAdminCustomKeywordWarn"
        Me.txtAdminCustomKeywordWarn.Size = New System.Drawing.Size(256, 20)
        Me.txtAdminCustomKeywordWarn.TabIndex = 8
        Me.txtAdminCustomKeywordWarn.Text = ""
        '
        'txtAdminCustomKeywordKick
        '
        Me.txtAdminCustomKeywordKick.Location = New System.Drawing.Point(200, 96)
        Me.txtAdminCustomKeywordKick.Name = "txtAdminCustomKeywordKick"
        Me.txtAdminCustomKeywordKick.Size = New System.Drawing.Size(256, 20)
        Me.txtAdminCustomKeywordKick.TabIndex = 12
        Me.txtAdminCustomKeywordKick.Text = ""
        '
        'ckAdminCustomKeywordWarn
        '
        Me.ckAdminCustomKeywordWarn.Location = New System.Drawing.Point(8, 48)
        Me.ckAdminCustomKeywordWarn.Name = "ckAdminCustomKeywordWarn"
        Me.ckAdminCustomKeywordWarn.Size = New System.Drawing.Size(184, 16)
        Me.ckAdminCustomKeywordWarn.TabIndex = 7
        Me.ckAdminCustomKeywordWarn.Text = "Enable Custom Message"
        '
        'ckAdminCustomKeywordKick
        '
        Me.ckAdminCustomKeywordKick.Location = New System.Drawing.Point(8, 96)
        Me.ckAdminCustomKeywordKick.Name = "ckAdminCustomKeywordKick"
        Me.ckAdminCustomKeywordKick.Size = New System.Drawing.Size(184, 16)
        Me.ckAdminCustomKeywordKick.TabIndex = 10
        Me.ckAdminCustomKeywordKick.Text = "Enable Custom Message"
        '
        'Label50
        '
        Me.Label50.Location = New System.Drawing.Point(8, 24)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(152, 16)
        Me.Label50.TabIndex = 6
        Me.Label50.Text = "Warn On Keyword"
        '
        'Label49
        '
        Me.Label49.Location = New System.Drawing.Point(8, 72)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(152, 16)
        Me.Label49.TabIndex = 20
        Me.Label49.Text = "Kick On Keyword"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.ckAdminCustomVehicleKick)
        Me.GroupBox3.Controls.Add(Me.ckAdminCustomVehicleWarning)
        Me.GroupBox3.Controls.Add(Me.txtAdminCustomVehicleKick)
        Me.GroupBox3.Controls.Add(Me.txtAdminCustomVehicleWarning)
        Me.GroupBox3.Controls.Add(Me.ckAdminWarnVehcilePurchase)
        Me.GroupBox3.Controls.Add(Me.Label48)
        Me.GroupBox3.Controls.Add(Me.ckAdminKickVehiclePurchase)
        Me.GroupBox3.Controls.Add(Me.Label47)
        Me.GroupBox3.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(496, 128)
        Me.GroupBox3.TabIndex = 20
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Vehicle Regulation"
        '
        'ckAdminCustomVehicleKick
        '
        Me.ckAdminCustomVehicleKick.Location = New System.Drawing.Point(8, 96)
        Me.ckAdminCustomVehicleKick.Name = "ckAdminCustomVehicleKick"
        Me.ckAdminCustomVehicleKick.Size = New System.Drawing.Size(184, 16)
        Me.ckAdminCustomVehicleKick.TabIndex = 4
        Me.ckAdminCustomVehicleKick.Text = "Enable Custom Message"
        '
        'ckAdminCustomVehicleWarning
        '
        Me.ckAdminCustomVehicleWarning.Location = New System.Drawing.Point(8, 48)
        Me.ckAdminCustomVehicleWarning.Name = "ckAdminCustomVehicleWarning"
        Me.ckAdminCustomVehicleWarning.Size = New System.Drawing.Size(184, 16)
        Me.ckAdminCustomVehicleWarning.TabIndex = 1
        Me.ckAdminCustomVehicleWarning.Text = "Enable Custom Message"
        '
        'txtAdminCustomVehicleKick
        '
        Me.txtAdminCustomVehicleKick.Location = New System.Drawing.Point(200, 96)
        Me.txtAdminCustomVehicleKick.Name = "txtAdminCustomVehicleKick"
        Me.txtAdminCustomVehicleKick.Size = New System.Drawing.Size(256, 20)
        Me.txtAdminCustomVehicleKick.TabIndex = 5
        Me.txtAdminCustomVehicleKick.Text = ""
        '
        'txtAdminCustomVehicleWarning
        '
        Me.txtAdminCustomVehicleWarning.Location = New System.Drawing.Point(200, 48)
        Me.txtAdminCustomVehicleWarning.Name = "txtAdminCustomVehicleWarning"
        Me.txtAdminCustomVehicleWarning.Size = New System.Drawing.Size(256, 20)
        Me.txtAdminCustomVehicleWarning.TabIndex = 2
        Me.txtAdminCustomVehicleWarning.Text = ""
        '
        'ckAdminWarnVehcilePurchase
        '
        Me.ckAdminWarnVehcilePurchase.Location = New System.Drawing.Point(168, 24)
        Me.ckAdminWarnVehcilePurchase.Name = "ckAdminWarnVehcilePurchase"
        Me.ckAdminWarnVehcilePurchase.Size = New System.Drawing.Size(16, 16)
        Me.ckAdminWarnVehcilePurchase.TabIndex = 0
        '
        'Label48
        '
        Me.Label48.Location = New System.Drawing.Point(8, 24)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(152, 16)
        Me.Label48.TabIndex = 11
        Me.Label48.Text = "Warn On Vehicle Purchase"
        '
        'ckAdminKickVehiclePurchase
        '
        Me.ckAdminKickVehiclePurchase.Location = New System.Drawing.Point(168, 72)
        Me.ckAdminKickVehiclePurchase.Name = "ckAdminKickVehiclePurchase"
        Me.ckAdminKickVehiclePurchase.Size = New System.Drawing.Size(16, 16)
        Me.ckAdminKickVehiclePurchase.TabIndex = 3
        '
        'Label47
        '
        Me.Label47.Location = New System.Drawing.Point(8, 72)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(152, 16)
        Me.Label47.TabIndex = 9
        Me.Label47.Text = "Kick On Vehicle Purchase"
        '
        'tbLogs
        '
        Me.tbLogs.Controls.Add(Me.txtLogSoundNotification)
        Me.tbLogs.Controls.Add(Me.ckLogSoundNotification)
        Me.tbLogs.Controls.Add(Me.Label80)
        Me.tbLogs.Controls.Add(Me.txtPAGELog)
        Me.tbLogs.Controls.Add(Me.ckLogKickBan)
        Me.tbLogs.Controls.Add(Me.Label40)
        Me.tbLogs.Controls.Add(Me.ckLogServerPage)
        Me.tbLogs.Controls.Add(Me.ckLogTeamChat)
        Me.tbLogs.Controls.Add(Me.ckLogChat)
        Me.tbLogs.Controls.Add(Me.ckLogVehiclePurchase)
        Me.tbLogs.Controls.Add(Me.ckLogPlayerIP)
        Me.tbLogs.Controls.Add(Me.Label46)
        Me.tbLogs.Controls.Add(Me.Label45)
        Me.tbLogs.Controls.Add(Me.Label44)
        Me.tbLogs.Controls.Add(Me.Label43)
        Me.tbLogs.Controls.Add(Me.Label42)
        Me.tbLogs.Controls.Add(Me.Label41)
        Me.tbLogs.Controls.Add(Me.txtLogPath)
        Me.tbLogs.Location = New System.Drawing.Point(4, 22)
        Me.tbLogs.Name = "tbLogs"
        Me.tbLogs.Size = New System.Drawing.Size(752, 374)
        Me.tbLogs.TabIndex = 6
        Me.tbLogs.Text = "Logs"
        '
        'txtLogSoundNotification
        '
        Me.txtLogSoundNotification.Location = New System.Drawing.Point(280, 176)
        Me.txtLogSoundNotification.Name = "txtLogSoundNotification"
        Me.txtLogSoundNotification.Size = New System.Drawing.Size(104, 20)
        Me.txtLogSoundNotification.TabIndex = 23
        Me.txtLogSoundNotification.Text = "yo1.wav"
        Me.txtLogSoundNotification.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ckLogSoundNotification
        '
        Me.ckLogSoundNotification.Location = New System.Drawing.Point(120, 176)
        Me.ckLogSoundNotification.Name = "ckLogSoundNotification"
        Me.ckLogSoundNotification.Size = New System.Drawing.Size(160, 16)
        Me.ckLogSoundNotification.TabIndex = 22
        Me.ckLogSoundNotification.Text = "Enable Sound Notification"
        '
        'Label80
        '
        Me.Label80.Location = New System.Drawing.Point(8, 176)
        Me.Label80.Name = "Label80"
        Me.Label80.Size = New System.Drawing.Size(104, 16)
        Me.Label80.TabIndex = 21
        Me.Label80.Text = "Server Pages"
        '
        'txtPAGELog
        '
        Me.txtPAGELog.AcceptsReturn = True
        Me.txtPAGELog.Location = New System.Drawing.Point(8, 200)
        Me.txtPAGELog.MaxLength = 0
        Me.txtPAGELog.Multiline = True
        Me.txtPAGELog.Name = "txtPAGELog"
        Me.txtPAGELog.ReadOnly = True
        Me.txtPAGELog.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtPAGELog.Size = New System.Drawing.Size(736, 168)
        Me.txtPAGELog.TabIndex = 20
        Me.txtPAGELog.Text = ""
        Me.txtPAGELog.WordWrap = False
        '
        'ckLogKickBan
        '
        Me.ckLogKickBan.Location = New System.Drawing.Point(120, 152)
        Me.ckLogKickBan.Name = "ckLogKickBan"
        Me.ckLogKickBan.Size = New System.Drawing.Size(16, 16)
        Me.ckLogKickBan.TabIndex = 6
        '
        'Label40
        '
        Me.Label40.Location = New System.Drawing.Point(8, 152)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(104, 16)
        Me.Label40.TabIndex = 19
        Me.Label40.Text = "Kick's & Bans"
        Me.Label40.UseMnemonic = False
        '
        'ckLogServerPage
        '
        Me.ckLogServerPage.Location = New System.Drawing.Point(120, 128)
        Me.ckLogServerPage.Name = "ckLogServerPage"
        Me.ckLogServerPage.Size = New System.Drawing.Size(16, 16)
        Me.ckLogServerPage.TabIndex = 5
        '
        'ckLogTeamChat
        '
        Me.ckLogTeamChat.Location = New System.Drawing.Point(120, 104)
        Me.ckLogTeamChat.Name = "ckLogTeamChat"
        Me.ckLogTeamChat.Size = New System.Drawing.Size(16, 16)
        Me.ckLogTeamChat.TabIndex = 4
        '
        'ckLogChat
        '
        Me.ckLogChat.Location = New System.Drawing.Point(120, 80)
        Me.ckLogChat.Name = "ckLogChat"
        Me.ckLogChat.Size = New System.Drawing.Size(16, 16)
        Me.ckLogChat.TabIndex = 3
        '
        'ckLogVehiclePurchase
        '
        Me.ckLogVehiclePurchase.Location = New System.Drawing.Point(120, 56)
        Me.ckLogVehiclePurchase.Name = "ckLogVehiclePurchase"
        Me.ckLogVehiclePurchase.Size = New System.Drawing.Size(16, 16)
        Me.ckLogVehiclePurchase.TabIndex = 2
        '
        'ckLogPlayerIP
        '
        Me.ckLogPlayerIP.Location = New System.Drawing.Point(120, 32)
        Me.ckLogPlayerIP.Name = "ckLogPlayerIP"
        Me.ckLogPlayerIP.Size = New System.Drawing.Size(16, 16)
        Me.ckLogPlayerIP.TabIndex = 1
        '
        'Label46
        '
        Me.Label46.Location = New System.Drawing.Point(8, 104)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(104, 16)
        Me.Label46.TabIndex = 7
        Me.Label46.Text = "Team Chat"
        '
        'Label45
        '
        Me.Label45.Location = New System.Drawing.Point(8, 128)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(104, 16)
        Me.Label45.TabIndex = 6
        Me.Label45.Text = "Server Pages"
        '
        'Label44
        '
        Me.Label44.Location = New System.Drawing.Point(8, 80)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(104, 16)
        Me.Label44.TabIndex = 5
        Me.Label44.Text = "Standard Chat"
        '
        'Label43
        '
        Me.Label43.Location = New System.Drawing.Point(8, 56)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(104, 16)
        Me.Label43.TabIndex = 4
        Me.Label43.Text = "Vehicle Purchases"
        '
        'Label42
        '
        Me.Label42.Location = New System.Drawing.Point(8, 32)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(104, 16)
        Me.Label42.TabIndex = 3
        Me.Label42.Text = "Player IP"
        '
        'Label41
        '
        Me.Label41.Location = New System.Drawing.Point(8, 8)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(104, 16)
        Me.Label41.TabIndex = 2
        Me.Label41.Text = "Log Path"
        '
        'txtLogPath
        '
        Me.txtLogPath.Location = New System.Drawing.Point(120, 8)
        Me.txtLogPath.Name = "txtLogPath"
        Me.txtLogPath.Size = New System.Drawing.Size(624, 20)
        Me.txtLogPath.TabIndex = 0
        Me.txtLogPath.Text = ""
        '
        'tbBanList
        '
        Me.tbBanList.Controls.Add(Me.lblBanInfo)
        Me.tbBanList.Controls.Add(Me.btBanDeleteSelected)
        Me.tbBanList.Controls.Add(Me.txtBanAddUser)
        Me.tbBanList.Controls.Add(Me.btBanAdd)
        Me.tbBanList.Controls.Add(Me.lstBanList)
        Me.tbBanList.Location = New System.Drawing.Point(4, 22)
        Me.tbBanList.Name = "tbBanList"
        Me.tbBanList.Size = New System.Drawing.Size(752, 374)
        Me.tbBanList.TabIndex = 5
        Me.tbBanList.Text = "BanList"
        '
        'lblBanInfo
        '
        Me.lblBanInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBanInfo.Location = New System.Drawing.Point(168, 8)
        Me.lblBanInfo.Name = "lblBanInfo"
        Me.lblBanInfo.Size = New System.Drawing.Size(264, 56)
        Me.lblBanInfo.TabIndex = 4
        Me.lblBanInfo.Text = "Any player nick added here will get an auto kick from BR.NET"
        '
        'btBanDeleteSelected
        '
        Me.btBanDeleteSelected.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btBanDeleteSelected.Location = New System.Drawing.Point(168, 104)
        Me.btBanDeleteSelected.Name = "btBanDeleteSelected"
        Me.btBanDeleteSelected.Size = New System.Drawing.Size(96, 24)
        Me.btBanDeleteSelected.TabIndex = 2
        Me.btBanDeleteSelected.Text = "Delete Selected"
        '
        'txtBanAddUser
        '
        Me.txtBanAddUser.Location = New System.Drawing.Point(272, 72)
        Me.txtBanAddUser.Name = "txtBanAddUser"
        Me.txtBanAddUser.Size = New System.Drawing.Size(160, 20)
        Me.txtBanAddUser.TabIndex = 0
        Me.txtBanAddUser.Text = ""
        '
        'btBanAdd
        '
        Me.btBanAdd.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btBanAdd.Location = New System.Drawing.Point(168, 72)
        Me.btBanAdd.Name = "btBanAdd"
        Me.btBanAdd.Size = New System.Drawing.Size(96, 24)
        Me.btBanAdd.TabIndex = 1
        Me.btBanAdd.Text = "Add To Ban List"
        '
        'lstBanList
        '
        Me.lstBanList.Location = New System.Drawing.Point(8, 8)
        Me.lstBanList.Name = "lstBanList"
        Me.lstBanList.Size = New System.Drawing.Size(152, 342)
        Me.lstBanList.TabIndex = 0
        '
        'tbRemoteAdmin
        '
        Me.tbRemoteAdmin.Controls.Add(Me.txtPassword)
        Me.tbRemoteAdmin.Controls.Add(Me.Label88)
        Me.tbRemoteAdmin.Controls.Add(Me.ckID)
        Me.tbRemoteAdmin.Controls.Add(Me.btRemoteAdminNew)
        Me.tbRemoteAdmin.Controls.Add(Me.btRemoteAdminSave)
        Me.tbRemoteAdmin.Controls.Add(Me.btRemoteAdminIPRemove)
        Me.tbRemoteAdmin.Controls.Add(Me.btRemoteAdminIPAdd)
        Me.tbRemoteAdmin.Controls.Add(Me.lstRemoteAdminIp)
        Me.tbRemoteAdmin.Controls.Add(Me.ckRemoteAdminIsTemp)
        Me.tbRemoteAdmin.Controls.Add(Me.txtRemoteAdminAccess)
        Me.tbRemoteAdmin.Controls.Add(Me.txtRemoteAdminPname)
        Me.tbRemoteAdmin.Controls.Add(Me.Label84)
        Me.tbRemoteAdmin.Controls.Add(Me.Label83)
        Me.tbRemoteAdmin.Controls.Add(Me.Label82)
        Me.tbRemoteAdmin.Controls.Add(Me.Label81)
        Me.tbRemoteAdmin.Controls.Add(Me.lvRemoteAdmin)
        Me.tbRemoteAdmin.Controls.Add(Me.ckRemoteAdminEnable)
        Me.tbRemoteAdmin.Location = New System.Drawing.Point(4, 22)
        Me.tbRemoteAdmin.Name = "tbRemoteAdmin"
        Me.tbRemoteAdmin.Size = New System.Drawing.Size(752, 374)
        Me.tbRemoteAdmin.TabIndex = 7
        Me.tbRemoteAdmin.Text = "Remote Admin"
        '
        'txtPassword
        '
        Me.txtPassword.Location = New System.Drawing.Point(112, 80)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.Size = New System.Drawing.Size(272, 20)
        Me.txtPassword.TabIndex = 19
        Me.txtPassword.Text = ""
        '
        'Label88
        '
        Me.Label88.Location = New System.Drawing.Point(8, 80)
        Me.Label88.Name = "Label88"
        Me.Label88.Size = New System.Drawing.Size(104, 16)
        Me.Label88.TabIndex = 18
        Me.Label88.Text = "Password"
        '
        'ckID
        '
        Me.ckID.Location = New System.Drawing.Point(192, 8)
        Me.ckID.Name = "ckID"
        Me.ckID.Size = New System.Drawing.Size(192, 16)
        Me.ckID.TabIndex = 17
        Me.ckID.Text = "Require Identification (WOL Only)"
        '
        'btRemoteAdminNew
        '
        Me.btRemoteAdminNew.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btRemoteAdminNew.Location = New System.Drawing.Point(8, 152)
        Me.btRemoteAdminNew.Name = "btRemoteAdminNew"
        Me.btRemoteAdminNew.Size = New System.Drawing.Size(96, 24)
        Me.btRemoteAdminNew.TabIndex = 16
        Me.btRemoteAdminNew.Text = "New Player"
        '
        'btRemoteAdminSave
        '
        Me.btRemoteAdminSave.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btRemoteAdminSave.Location = New System.Drawing.Point(8, 248)
        Me.btRemoteAdminSave.Name = "btRemoteAdminSave"
        Me.btRemoteAdminSave.Size = New System.Drawing.Size(96, 24)
        Me.btRemoteAdminSave.TabIndex = 15
        Me.btRemoteAdminSave.Text = "Save Player"
        '
        'btRemoteAdminIPRemove
        '
        Me.btRemoteAdminIPRemove.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btRemoteAdminIPRemove.Location = New System.Drawing.Point(8, 216)
        Me.btRemoteAdminIPRemove.Name = "btRemoteAdminIPRemove"
        Me.btRemoteAdminIPRemove.Size = New System.Drawing.Size(96, 24)
        Me.btRemoteAdminIPRemove.TabIndex = 14
        Me.btRemoteAdminIPRemove.Text = "Remove IP"
        '
        'btRemoteAdminIPAdd
        '
        Me.btRemoteAdminIPAdd.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btRemoteAdminIPAdd.Location = New System.Drawing.Point(8, 184)
        Me.btRemoteAdminIPAdd.Name = "btRemoteAdminIPAdd"
        Me.btRemoteAdminIPAdd.Size = New System.Drawing.Size(96, 24)
        Me.btRemoteAdminIPAdd.TabIndex = 13
        Me.btRemoteAdminIPAdd.Text = "Add IP"
        '
        'lstRemoteAdminIp
        '
        Me.lstRemoteAdminIp.Location = New System.Drawing.Point(112, 128)
        Me.lstRemoteAdminIp.Name = "lstRemoteAdminIp"
        Me.lstRemoteAdminIp.Size = New System.Drawing.Size(272, 238)
        Me.lstRemoteAdminIp.TabIndex = 12
        '
        'ckRemoteAdminIsTemp
        '
        Me.ckRemoteAdminIsTemp.Enabled = False
        Me.ckRemoteAdminIsTemp.Location = New System.Drawing.Point(112, 104)
        Me.ckRemoteAdminIsTemp.Name = "ckRemoteAdminIsTemp"
        Me.ckRemoteAdminIsTemp.Size = New System.Drawing.Size(272, 16)
        Me.ckRemoteAdminIsTemp.TabIndex = 11
        Me.ckRemoteAdminIsTemp.Visible = False
        '
        'txtRemoteAdminAccess
        '
        Me.txtRemoteAdminAccess.Location = New System.Drawing.Point(112, 56)
        Me.txtRemoteAdminAccess.Name = "txtRemoteAdminAccess"
        Me.txtRemoteAdminAccess.Size = New System.Drawing.Size(272, 20)
        Me.txtRemoteAdminAccess.TabIndex = 10
        Me.txtRemoteAdminAccess.Text = ""
        '
        'txtRemoteAdminPname
        '
        Me.txtRemoteAdminPname.Location = New System.Drawing.Point(112, 32)
        Me.txtRemoteAdminPname.Name = "txtRemoteAdminPname"
        Me.txtRemoteAdminPname.Size = New System.Drawing.Size(272, 20)
        Me.txtRemoteAdminPname.TabIndex = 9
        Me.txtRemoteAdminPname.Text = ""
        '
        'Label84
        '
        Me.Label84.Location = New System.Drawing.Point(8, 128)
        Me.Label84.Name = "Label84"
        Me.Label84.Size = New System.Drawing.Size(104, 16)
        Me.Label84.TabIndex = 8
        Me.Label84.Text = "IP List"
        '
        'Label83
        '
        Me.Label83.Enabled = False
        Me.Label83.Location = New System.Drawing.Point(8, 104)
        Me.Label83.Name = "Label83"
        Me.Label83.Size = New System.Drawing.Size(104, 16)
        Me.Label83.TabIndex = 7
        Me.Label83.Text = "Temp Mod?"
        Me.Label83.Visible = False
        '
        'Label82
        '
        Me.Label82.Location = New System.Drawing.Point(8, 56)
        Me.Label82.Name = "Label82"
        Me.Label82.Size = New System.Drawing.Size(104, 16)
        Me.Label82.TabIndex = 6
        Me.Label82.Text = "Access Level"
        '
        'Label81
        '
        Me.Label81.Location = New System.Drawing.Point(8, 32)
        Me.Label81.Name = "Label81"
        Me.Label81.Size = New System.Drawing.Size(104, 16)
        Me.Label81.TabIndex = 5
        Me.Label81.Text = "Player Name"
        '
        'lvRemoteAdmin
        '
        Me.lvRemoteAdmin.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.clmName, Me.clmAccess, Me.clmIsTemp})
        Me.lvRemoteAdmin.ContextMenu = Me.ctmRemoteAdminList
        Me.lvRemoteAdmin.FullRowSelect = True
        Me.lvRemoteAdmin.GridLines = True
        Me.lvRemoteAdmin.Location = New System.Drawing.Point(392, 16)
        Me.lvRemoteAdmin.MultiSelect = False
        Me.lvRemoteAdmin.Name = "lvRemoteAdmin"
        Me.lvRemoteAdmin.Size = New System.Drawing.Size(352, 352)
        Me.lvRemoteAdmin.TabIndex = 4
        Me.lvRemoteAdmin.View = System.Windows.Forms.View.Details
        '
        'clmName
        '
        Me.clmName.Text = "Player Name"
        Me.clmName.Width = 120
        '
        'clmAccess
        '
        Me.clmAccess.Text = "Access Level"
        Me.clmAccess.Width = 82
        '
        'clmIsTemp
        '
        Me.clmIsTemp.Text = "Temp Mod?"
        Me.clmIsTemp.Width = 73
        '
        'ctmRemoteAdminList
        '
        Me.ctmRemoteAdminList.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuRemoteAdminRemove})
        '
        'mnuRemoteAdminRemove
        '
        Me.mnuRemoteAdminRemove.Index = 0
        Me.mnuRemoteAdminRemove.Text = "&Remove Selected"
        '
        'ckRemoteAdminEnable
        '
        Me.ckRemoteAdminEnable.Location = New System.Drawing.Point(8, 8)
        Me.ckRemoteAdminEnable.Name = "ckRemoteAdminEnable"
        Me.ckRemoteAdminEnable.Size = New System.Drawing.Size(376, 16)
        Me.ckRemoteAdminEnable.TabIndex = 0
        Me.ckRemoteAdminEnable.Text = "Enable In Game Admin"
        '
        'tbShortcutKeys
        '
        Me.tbShortcutKeys.Controls.Add(Me.btShortCutsSave)
        Me.tbShortcutKeys.Controls.Add(Me.txtShortCutF12)
        Me.tbShortcutKeys.Controls.Add(Me.txtShortCutF11)
        Me.tbShortcutKeys.Controls.Add(Me.txtShortCutF9)
        Me.tbShortcutKeys.Controls.Add(Me.txtShortCutF8)
        Me.tbShortcutKeys.Controls.Add(Me.txtShortCutF7)
        Me.tbShortcutKeys.Controls.Add(Me.txtShortCutF6)
        Me.tbShortcutKeys.Controls.Add(Me.txtShortCutF5)
        Me.tbShortcutKeys.Controls.Add(Me.txtShortCutF4)
        Me.tbShortcutKeys.Controls.Add(Me.txtShortCutF3)
        Me.tbShortcutKeys.Controls.Add(Me.txtShortCutF2)
        Me.tbShortcutKeys.Controls.Add(Me.txtShortCutF1)
        Me.tbShortcutKeys.Controls.Add(Me.Label67)
        Me.tbShortcutKeys.Controls.Add(Me.Label66)
        Me.tbShortcutKeys.Controls.Add(Me.Label65)
        Me.tbShortcutKeys.Controls.Add(Me.Label64)
        Me.tbShortcutKeys.Controls.Add(Me.Label63)
        Me.tbShortcutKeys.Controls.Add(Me.Label62)
        Me.tbShortcutKeys.Controls.Add(Me.Label61)
        Me.tbShortcutKeys.Controls.Add(Me.Label60)
        Me.tbShortcutKeys.Controls.Add(Me.Label59)
        Me.tbShortcutKeys.Controls.Add(Me.Label58)
        Me.tbShortcutKeys.Controls.Add(Me.Label57)
        Me.tbShortcutKeys.Location = New System.Drawing.Point(4, 22)
        Me.tbShortcutKeys.Name = "tbShortcutKeys"
        Me.tbShortcutKeys.Size = New System.Drawing.Size(752, 374)
        Me.tbShortcutKeys.TabIndex = 8
        Me.tbShortcutKeys.Text = "Short Cut Keys"
        '
        'btShortCutsSave
        '
        Me.btShortCutsSave.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btShortCutsSave.Location = New System.Drawing.Point(284, 312)
        Me.btShortCutsSave.Name = "btShortCutsSave"
        Me.btShortCutsSave.Size = New System.Drawing.Size(184, 24)
        Me.btShortCutsSave.TabIndex = 11
        Me.btShortCutsSave.Text = "Save ShortCuts"
        '
        'txtShortCutF12
        '
        Me.txtShortCutF12.Location = New System.Drawing.Point(48, 272)
        Me.txtShortCutF12.Name = "txtShortCutF12"
        Me.txtShortCutF12.Size = New System.Drawing.Size(688, 20)
        Me.txtShortCutF12.TabIndex = 10
        Me.txtShortCutF12.Text = ""
        '
        'txtShortCutF11
        '
        Me.txtShortCutF11.Location = New System.Drawing.Point(48, 248)
        Me.txtShortCutF11.Name = "txtShortCutF11"
        Me.txtShortCutF11.Size = New System.Drawing.Size(688, 20)
        Me.txtShortCutF11.TabIndex = 9
        Me.txtShortCutF11.Text = ""
        '
        'txtShortCutF9
        '
        Me.txtShortCutF9.Location = New System.Drawing.Point(48, 208)
        Me.txtShortCutF9.Name = "txtShortCutF9"
        Me.txtShortCutF9.Size = New System.Drawing.Size(688, 20)
        Me.txtShortCutF9.TabIndex = 8
        Me.txtShortCutF9.Text = ""
        '
        'txtShortCutF8
        '
        Me.txtShortCutF8.Location = New System.Drawing.Point(48, 184)
        Me.txtShortCutF8.Name = "txtShortCutF8"
        Me.txtShortCutF8.Size = New System.Drawing.Size(688, 20)
        Me.txtShortCutF8.TabIndex = 7
        Me.txtShortCutF8.Text = ""
        '
        'txtShortCutF7
        '
        Me.txtShortCutF7.Location = New System.Drawing.Point(48, 160)
        Me.txtShortCutF7.Name = "txtShortCutF7"
        Me.txtShortCutF7.Size = New System.Drawing.Size(688, 20)
        Me.txtShortCutF7.TabIndex = 6
        Me.txtShortCutF7.Text = ""
        '
        'txtShortCutF6
        '
        Me.txtShortCutF6.Location = New System.Drawing.Point(48, 136)
        Me.txtShortCutF6.Name = "txtShortCutF6"
        Me.txtShortCutF6.Size = New System.Drawing.Size(688, 20)
        Me.txtShortCutF6.TabIndex = 5
        Me.txtShortCutF6.Text = ""
        '
        'txtShortCutF5
        '
        Me.txtShortCutF5.Location = New System.Drawing.Point(48, 112)
        Me.txtShortCutF5.Name = "txtShortCutF5"
        Me.txtShortCutF5.Size = New System.Drawing.Size(688, 20)
        Me.txtShortCutF5.TabIndex = 4
        Me.txtShortCutF5.Text = ""
        '
        'txtShortCutF4
        '
        Me.txtShortCutF4.Location = New System.Drawing.Point(48, 88)
        Me.txtShortCutF4.Name = "txtShortCutF4"
        Me.txtShortCutF4.Size = New System.Drawing.Size(688, 20)
        Me.txtShortCutF4.TabIndex = 3
        Me.txtShortCutF4.Text = ""
        '
        'txtShortCutF3
        '
        Me.txtShortCutF3.Location = New System.Drawing.Point(48, 64)
        Me.txtShortCutF3.Name = "txtShortCutF3"
        Me.txtShortCutF3.Size = New System.Drawing.Size(688, 20)
        Me.txtShortCutF3.TabIndex = 2
        Me.txtShortCutF3.Text = ""
        '
        'txtShortCutF2
        '
        Me.txtShortCutF2.Location = New System.Drawing.Point(48, 40)
        Me.txtShortCutF2.Name = "txtShortCutF2"
        Me.txtShortCutF2.Size = New System.Drawing.Size(688, 20)
        Me.txtShortCutF2.TabIndex = 1
        Me.txtShortCutF2.Text = ""
        '
        'txtShortCutF1
        '
        Me.txtShortCutF1.Location = New System.Drawing.Point(48, 16)
        Me.txtShortCutF1.Name = "txtShortCutF1"
        Me.txtShortCutF1.Size = New System.Drawing.Size(688, 20)
        Me.txtShortCutF1.TabIndex = 0
        Me.txtShortCutF1.Text = ""
        '
        'Label67
        '
        Me.Label67.Location = New System.Drawing.Point(16, 272)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(24, 16)
        Me.Label67.TabIndex = 10
        Me.Label67.Text = "F12"
        '
        'Label66
        '
        Me.Label66.Location = New System.Drawing.Point(16, 248)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(24, 16)
        Me.Label66.TabIndex = 9
        Me.Label66.Text = "F11"
        '
        'Label65
        '
        Me.Label65.Location = New System.Drawing.Point(16, 208)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(24, 16)
        Me.Label65.TabIndex = 8
        Me.Label65.Text = "F9"
        '
        'Label64
        '
        Me.Label64.Location = New System.Drawing.Point(16, 184)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(24, 16)
        Me.Label64.TabIndex = 7
        Me.Label64.Text = "F8"
        '
        'Label63
        '
        Me.Label63.Location = New System.Drawing.Point(16, 160)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(24, 16)
        Me.Label63.TabIndex = 6
        Me.Label63.Text = "F7"
        '
        'Label62
        '
        Me.Label62.Location = New System.Drawing.Point(16, 136)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(24, 16)
        Me.Label62.TabIndex = 5
        Me.Label62.Text = "F6"
        '
        'Label61
        '
        Me.Label61.Location = New System.Drawing.Point(16, 112)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(24, 16)
        Me.Label61.TabIndex = 4
        Me.Label61.Text = "F5"
        '
        'Label60
        '
        Me.Label60.Location = New System.Drawing.Point(16, 88)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(24, 16)
        Me.Label60.TabIndex = 3
        Me.Label60.Text = "F4"
        '
        'Label59
        '
        Me.Label59.Location = New System.Drawing.Point(16, 64)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(24, 16)
        Me.Label59.TabIndex = 2
        Me.Label59.Text = "F3"
        '
        'Label58
        '
        Me.Label58.Location = New System.Drawing.Point(16, 40)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(24, 16)
        Me.Label58.TabIndex = 1
        Me.Label58.Text = "F2"
        '
        'Label57
        '
        Me.Label57.Location = New System.Drawing.Point(16, 16)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(24, 16)
        Me.Label57.TabIndex = 0
        Me.Label57.Text = "F1"
        '
        'tbLadder
        '
        Me.tbLadder.Controls.Add(Me.btLadUpdateView)
        Me.tbLadder.Controls.Add(Me.btLadSaveSettings)
        Me.tbLadder.Controls.Add(Me.lvLadView)
        Me.tbLadder.Controls.Add(Me.pnlLadder)
        Me.tbLadder.Controls.Add(Me.ckLadEnable)
        Me.tbLadder.Location = New System.Drawing.Point(4, 22)
        Me.tbLadder.Name = "tbLadder"
        Me.tbLadder.Size = New System.Drawing.Size(752, 374)
        Me.tbLadder.TabIndex = 10
        Me.tbLadder.Text = "Local Ladder"
        '
        'btLadUpdateView
        '
        Me.btLadUpdateView.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btLadUpdateView.Location = New System.Drawing.Point(144, 344)
        Me.btLadUpdateView.Name = "btLadUpdateView"
        Me.btLadUpdateView.Size = New System.Drawing.Size(120, 24)
        Me.btLadUpdateView.TabIndex = 16
        Me.btLadUpdateView.Text = "Update View"
        '
        'btLadSaveSettings
        '
        Me.btLadSaveSettings.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btLadSaveSettings.Location = New System.Drawing.Point(16, 344)
        Me.btLadSaveSettings.Name = "btLadSaveSettings"
        Me.btLadSaveSettings.Size = New System.Drawing.Size(120, 24)
        Me.btLadSaveSettings.TabIndex = 15
        Me.btLadSaveSettings.Text = "Save Settings"
        '
        'lvLadView
        '
        Me.lvLadView.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader9, Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader6, Me.ColumnHeader7, Me.ColumnHeader8})
        Me.lvLadView.FullRowSelect = True
        Me.lvLadView.GridLines = True
        Me.lvLadView.Location = New System.Drawing.Point(280, 16)
        Me.lvLadView.Name = "lvLadView"
        Me.lvLadView.Size = New System.Drawing.Size(464, 352)
        Me.lvLadView.TabIndex = 14
        Me.lvLadView.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader9
        '
        Me.ColumnHeader9.Text = "Rank"
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Player Name"
        Me.ColumnHeader1.Width = 95
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Kills"
        Me.ColumnHeader2.Width = 34
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Deaths"
        Me.ColumnHeader3.Width = 49
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "K/D Ratio"
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Score"
        Me.ColumnHeader5.Width = 67
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "Ladder"
        Me.ColumnHeader6.Width = 62
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "# GDI"
        Me.ColumnHeader7.Width = 45
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "# Nod"
        Me.ColumnHeader8.Width = 47
        '
        'pnlLadder
        '
        Me.pnlLadder.Controls.Add(Me.txtLadPWD)
        Me.pnlLadder.Controls.Add(Me.txtLadUID)
        Me.pnlLadder.Controls.Add(Me.txtLadTableName)
        Me.pnlLadder.Controls.Add(Me.txtLadDBName)
        Me.pnlLadder.Controls.Add(Me.txtLadDBLocal)
        Me.pnlLadder.Controls.Add(Me.Label77)
        Me.pnlLadder.Controls.Add(Me.Label76)
        Me.pnlLadder.Controls.Add(Me.Label75)
        Me.pnlLadder.Controls.Add(Me.Label74)
        Me.pnlLadder.Controls.Add(Me.Label73)
        Me.pnlLadder.Controls.Add(Me.cmLadDBType)
        Me.pnlLadder.Controls.Add(Me.Label72)
        Me.pnlLadder.Location = New System.Drawing.Point(16, 32)
        Me.pnlLadder.Name = "pnlLadder"
        Me.pnlLadder.Size = New System.Drawing.Size(248, 304)
        Me.pnlLadder.TabIndex = 13
        '
        'txtLadPWD
        '
        Me.txtLadPWD.Location = New System.Drawing.Point(96, 168)
        Me.txtLadPWD.Name = "txtLadPWD"
        Me.txtLadPWD.Size = New System.Drawing.Size(136, 20)
        Me.txtLadPWD.TabIndex = 24
        Me.txtLadPWD.Text = ""
        '
        'txtLadUID
        '
        Me.txtLadUID.Location = New System.Drawing.Point(96, 136)
        Me.txtLadUID.Name = "txtLadUID"
        Me.txtLadUID.Size = New System.Drawing.Size(136, 20)
        Me.txtLadUID.TabIndex = 23
        Me.txtLadUID.Text = ""
        '
        'txtLadTableName
        '
        Me.txtLadTableName.Location = New System.Drawing.Point(96, 104)
        Me.txtLadTableName.Name = "txtLadTableName"
        Me.txtLadTableName.Size = New System.Drawing.Size(136, 20)
        Me.txtLadTableName.TabIndex = 22
        Me.txtLadTableName.Text = ""
        '
        'txtLadDBName
        '
        Me.txtLadDBName.Location = New System.Drawing.Point(96, 72)
        Me.txtLadDBName.Name = "txtLadDBName"
        Me.txtLadDBName.Size = New System.Drawing.Size(136, 20)
        Me.txtLadDBName.TabIndex = 21
        Me.txtLadDBName.Text = ""
        '
        'txtLadDBLocal
        '
        Me.txtLadDBLocal.Location = New System.Drawing.Point(96, 40)
        Me.txtLadDBLocal.Name = "txtLadDBLocal"
        Me.txtLadDBLocal.Size = New System.Drawing.Size(136, 20)
        Me.txtLadDBLocal.TabIndex = 20
        Me.txtLadDBLocal.Text = ""
        '
        'Label77
        '
        Me.Label77.Location = New System.Drawing.Point(8, 168)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(88, 16)
        Me.Label77.TabIndex = 19
        Me.Label77.Text = "Password"
        '
        'Label76
        '
        Me.Label76.Location = New System.Drawing.Point(8, 136)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(88, 16)
        Me.Label76.TabIndex = 18
        Me.Label76.Text = "User ID"
        '
        'Label75
        '
        Me.Label75.Location = New System.Drawing.Point(8, 104)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(88, 16)
        Me.Label75.TabIndex = 17
        Me.Label75.Text = "Table Name"
        '
        'Label74
        '
        Me.Label74.Location = New System.Drawing.Point(8, 40)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(88, 16)
        Me.Label74.TabIndex = 16
        Me.Label74.Text = "DB Location"
        '
        'Label73
        '
        Me.Label73.Location = New System.Drawing.Point(8, 72)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(88, 16)
        Me.Label73.TabIndex = 15
        Me.Label73.Text = "DB Name"
        '
        'cmLadDBType
        '
        Me.cmLadDBType.Items.AddRange(New Object() {"MS Access", "MS Sql 7.0", "MS Sql 2000", "My Sql"})
        Me.cmLadDBType.Location = New System.Drawing.Point(96, 8)
        Me.cmLadDBType.Name = "cmLadDBType"
        Me.cmLadDBType.Size = New System.Drawing.Size(136, 21)
        Me.cmLadDBType.TabIndex = 14
        '
        'Label72
        '
        Me.Label72.Location = New System.Drawing.Point(8, 8)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(88, 16)
        Me.Label72.TabIndex = 13
        Me.Label72.Text = "Ladder DB Type"
        '
        'ckLadEnable
        '
        Me.ckLadEnable.Location = New System.Drawing.Point(16, 8)
        Me.ckLadEnable.Name = "ckLadEnable"
        Me.ckLadEnable.Size = New System.Drawing.Size(144, 16)
        Me.ckLadEnable.TabIndex = 0
        Me.ckLadEnable.Text = "Enable Ladder Support"
        '
        'tbGS
        '
        Me.tbGS.Controls.Add(Me.btGSSaveSettings)
        Me.tbGS.Controls.Add(Me.lblGSInfo2)
        Me.tbGS.Controls.Add(Me.lblGSInfo1)
        Me.tbGS.Controls.Add(Me.txtGSQueryPort)
        Me.tbGS.Controls.Add(Me.txtGSGamePort)
        Me.tbGS.Controls.Add(Me.lblGSInfo)
        Me.tbGS.Controls.Add(Me.PictureBox1)
        Me.tbGS.Location = New System.Drawing.Point(4, 22)
        Me.tbGS.Name = "tbGS"
        Me.tbGS.Size = New System.Drawing.Size(752, 374)
        Me.tbGS.TabIndex = 11
        Me.tbGS.Text = "GameSpy Setup"
        '
        'btGSSaveSettings
        '
        Me.btGSSaveSettings.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btGSSaveSettings.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btGSSaveSettings.Location = New System.Drawing.Point(352, 120)
        Me.btGSSaveSettings.Name = "btGSSaveSettings"
        Me.btGSSaveSettings.Size = New System.Drawing.Size(168, 48)
        Me.btGSSaveSettings.TabIndex = 5
        Me.btGSSaveSettings.Text = "Save Settings"
        '
        'lblGSInfo2
        '
        Me.lblGSInfo2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGSInfo2.Location = New System.Drawing.Point(8, 144)
        Me.lblGSInfo2.Name = "lblGSInfo2"
        Me.lblGSInfo2.Size = New System.Drawing.Size(160, 16)
        Me.lblGSInfo2.TabIndex = 4
        Me.lblGSInfo2.Text = "GameSpy Query Port:"
        '
        'lblGSInfo1
        '
        Me.lblGSInfo1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGSInfo1.Location = New System.Drawing.Point(8, 120)
        Me.lblGSInfo1.Name = "lblGSInfo1"
        Me.lblGSInfo1.Size = New System.Drawing.Size(160, 16)
        Me.lblGSInfo1.TabIndex = 3
        Me.lblGSInfo1.Text = "GameSpy Game Port:"
        '
        'txtGSQueryPort
        '
        Me.txtGSQueryPort.Location = New System.Drawing.Point(176, 144)
        Me.txtGSQueryPort.Name = "txtGSQueryPort"
        Me.txtGSQueryPort.Size = New System.Drawing.Size(168, 20)
        Me.txtGSQueryPort.TabIndex = 2
        Me.txtGSQueryPort.Text = ""
        '
        'txtGSGamePort
        '
        Me.txtGSGamePort.Location = New System.Drawing.Point(176, 120)
        Me.txtGSGamePort.Name = "txtGSGamePort"
        Me.txtGSGamePort.Size = New System.Drawing.Size(168, 20)
        Me.txtGSGamePort.TabIndex = 1
        Me.txtGSGamePort.Text = ""
        '
        'lblGSInfo
        '
        Me.lblGSInfo.BackColor = System.Drawing.Color.White
        Me.lblGSInfo.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblGSInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGSInfo.Location = New System.Drawing.Point(0, 0)
        Me.lblGSInfo.Name = "lblGSInfo"
        Me.lblGSInfo.Size = New System.Drawing.Size(752, 24)
        Me.lblGSInfo.TabIndex = 0
        Me.lblGSInfo.Text = "This is for GameSpy Specific Settings"
        Me.lblGSInfo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(0, 24)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(752, 88)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 6
        Me.PictureBox1.TabStop = False
        '
        'mnuMain
        '
        Me.mnuMain.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFile, Me.MenuItem1, Me.mnuHelp})
        '
        'mnuFile
        '
        Me.mnuFile.Index = 0
        Me.mnuFile.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuFileFDSConnect, Me.mnuFileMinimizeToTray, Me.mnuFileSep0, Me.mnuFileRunFDSNormal, Me.mnuFileSep1, Me.mnuFileExit})
        Me.mnuFile.Text = "&File"
        '
        'mnuFileFDSConnect
        '
        Me.mnuFileFDSConnect.Index = 0
        Me.mnuFileFDSConnect.Text = "FDS Connect"
        '
        'mnuFileMinimizeToTray
        '
        Me.mnuFileMinimizeToTray.Index = 1
        Me.mnuFileMinimizeToTray.Text = "Minmize to Tray"
        '
        'mnuFileSep0
        '
        Me.mnuFileSep0.Index = 2
        Me.mnuFileSep0.Text = "-"
        '
        'mnuFileRunFDSNormal
        '
        Me.mnuFileRunFDSNormal.Index = 3
        Me.mnuFileRunFDSNormal.Text = "Run FDS Normal"
        '
        'mnuFileSep1
        '
        Me.mnuFileSep1.Index = 4
        Me.mnuFileSep1.Text = "-"
        '
        'mnuFileExit
        '
        Me.mnuFileExit.Index = 5
        Me.mnuFileExit.Text = "E&xit"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 1
        Me.MenuItem1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuShortCutF1, Me.mnuShortCutF2, Me.mnuShortCutF3, Me.mnuShortCutF4, Me.mnuShortCutF5, Me.mnuShortCutF6, Me.mnuShortCutF7, Me.mnuShortCutF8, Me.mnuShortCutF9, Me.mnuShortCutSep0, Me.mnuShortCutF11, Me.mnuShortCutF12})
        Me.MenuItem1.Text = "Quick Links"
        '
        'mnuShortCutF1
        '
        Me.mnuShortCutF1.Index = 0
        Me.mnuShortCutF1.Shortcut = System.Windows.Forms.Shortcut.F1
        Me.mnuShortCutF1.Text = "Message 1"
        '
        'mnuShortCutF2
        '
        Me.mnuShortCutF2.Index = 1
        Me.mnuShortCutF2.Shortcut = System.Windows.Forms.Shortcut.F2
        Me.mnuShortCutF2.Text = "Message 2"
        '
        'mnuShortCutF3
        '
        Me.mnuShortCutF3.Index = 2
        Me.mnuShortCutF3.Shortcut = System.Windows.Forms.Shortcut.F3
        Me.mnuShortCutF3.Text = "Message 3"
        '
        'mnuShortCutF4
        '
        Me.mnuShortCutF4.Index = 3
        Me.mnuShortCutF4.Shortcut = System.Windows.Forms.Shortcut.F4
        Me.mnuShortCutF4.Text = "Message 4"
        '
        'mnuShortCutF5
        '
        Me.mnuShortCutF5.Index = 4
        Me.mnuShortCutF5.Shortcut = System.Windows.Forms.Shortcut.F5
        Me.mnuShortCutF5.Text = "Message 5"
        '
        'mnuShortCutF6
        '
        Me.mnuShortCutF6.Index = 5
        Me.mnuShortCutF6.Shortcut = System.Windows.Forms.Shortcut.F6
        Me.mnuShortCutF6.Text = "Message 6"
        '
        'mnuShortCutF7
        '
        Me.mnuShortCutF7.Index = 6
        Me.mnuShortCutF7.Shortcut = System.Windows.Forms.Shortcut.F7
        Me.mnuShortCutF7.Text = "Message 7"
        '
        'mnuShortCutF8
        '
        Me.mnuShortCutF8.Index = 7
        Me.mnuShortCutF8.Shortcut = System.Windows.Forms.Shortcut.F8
        Me.mnuShortCutF8.Text = "Message 8"
        '
        'mnuShortCutF9
        '
        Me.mnuShortCutF9.Index = 8
        Me.mnuShortCutF9.Shortcut = System.Windows.Forms.Shortcut.F9
        Me.mnuShortCutF9.Text = "Message 9"
        '
        'mnuShortCutSep0
        '
        Me.mnuShortCutSep0.Index = 9
        Me.mnuShortCutSep0.Text = "-"
        '
        'mnuShortCutF11
        '
        Me.mnuShortCutF11.Index = 10
        Me.mnuShortCutF11.Shortcut = System.Windows.Forms.Shortcut.F11
        Me.mnuShortCutF11.Text = "Game Over"
        '
        'mnuShortCutF12
        '
        Me.mnuShortCutF12.Index = 11
        Me.mnuShortCutF12.Shortcut = System.Windows.Forms.Shortcut.F12
        Me.mnuShortCutF12.Text = "Shutdown"
        '
        'mnuHelp
        '
        Me.mnuHelp.Index = 2
        Me.mnuHelp.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuHelpIRCChat, Me.MenuItem4, Me.mnuHelpSep1, Me.mnuHelpReadMe})
        Me.mnuHelp.Text = "&Help"
        '
        'mnuHelpIRCChat
        '
        Me.mnuHelpIRCChat.Index = 0
        Me.mnuHelpIRCChat.Text = "Online Help Chat"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 1
        Me.MenuItem4.Text = "Temp"
        Me.MenuItem4.Visible = False
        '
        'mnuHelpSep1
        '
        Me.mnuHelpSep1.Index = 2
        Me.mnuHelpSep1.Text = "-"
        '
        'mnuHelpReadMe
        '
        Me.mnuHelpReadMe.Index = 3
        Me.mnuHelpReadMe.Text = "&Read Me"
        '
        'tmrServerCapture
        '
        Me.tmrServerCapture.Interval = 1000
        '
        'tmrUpdateStats
        '
        Me.tmrUpdateStats.Interval = 1000
        '
        'trayIcon
        '
        Me.trayIcon.ContextMenu = Me.mnuTrayIcon
        Me.trayIcon.Text = "Blaze Regulator .NET"
        Me.trayIcon.Visible = True
        '
        'mnuTrayIcon
        '
        Me.mnuTrayIcon.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuTrayIconRestore, Me.mnuTrayIconSep0, Me.mnuTrayIconAbout, Me.mnuTrayIconSep1, Me.mnuTrayIconQuitBR})
        '
        'mnuTrayIconRestore
        '
        Me.mnuTrayIconRestore.Index = 0
        Me.mnuTrayIconRestore.Text = "Restore BR.NET"
        '
        'mnuTrayIconSep0
        '
        Me.mnuTrayIconSep0.Index = 1
        Me.mnuTrayIconSep0.Text = "-"
        '
        'mnuTrayIconAbout
        '
        Me.mnuTrayIconAbout.Enabled = False
        Me.mnuTrayIconAbout.Index = 2
        Me.mnuTrayIconAbout.Text = "About BR.NET"
        '
        'mnuTrayIconSep1
        '
        Me.mnuTrayIconSep1.Index = 3
        Me.mnuTrayIconSep1.Text = "-"
        '
        'mnuTrayIconQuitBR
        '
        Me.mnuTrayIconQuitBR.Index = 4
        Me.mnuTrayIconQuitBR.Text = "Quit BR.NET"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tpServerEvents)
        Me.TabControl1.Controls.Add(Me.tbBRConfig)
        Me.TabControl1.Controls.Add(Me.tbFDSConfig)
        Me.TabControl1.Controls.Add(Me.tbAdmin)
        Me.TabControl1.Controls.Add(Me.tbLogs)
        Me.TabControl1.Controls.Add(Me.tbBanList)
        Me.TabControl1.Controls.Add(Me.tbRemoteAdmin)
        Me.TabControl1.Controls.Add(Me.tbShortcutKeys)
        Me.TabControl1.Controls.Add(Me.tbLadder)
        Me.TabControl1.Controls.Add(Me.tbGS)
        Me.TabControl1.Location = New System.Drawing.Point(8, 8)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(760, 400)
        Me.TabControl1.TabIndex = 0
        '
        'dsData
        '
        Me.dsData.DataSetName = "Data"
        Me.dsData.Locale = New System.Globalization.CultureInfo("en-AU")
        Me.dsData.Tables.AddRange(New System.Data.DataTable() {Me.tblIdent, Me.tblBans})
        '
        'tblIdent
        '
        Me.tblIdent.Columns.AddRange(New System.Data.DataColumn() {Me.clnNick, Me.clnPass})
        Me.tblIdent.Constraints.AddRange(New System.Data.Constraint() {New System.Data.UniqueConstraint("Constraint1", New String() {"Nick"}, True)})
        Me.tblIdent.PrimaryKey = New System.Data.DataColumn() {Me.clnNick}
        Me.tblIdent.TableName = "Ident"
        '
        'clnNick
        '
        Me.clnNick.AllowDBNull = False
        Me.clnNick.ColumnName = "Nick"
        '
        'clnPass
        '
        Me.clnPass.ColumnName = "Pass"
        '
        'tblBans
        '
        Me.tblBans.Columns.AddRange(New System.Data.DataColumn() {Me.clnPnick, Me.clnPip, Me.clnBanDate, Me.clnBanMod, Me.clnReason})
        Me.tblBans.Constraints.AddRange(New System.Data.Constraint() {New System.Data.UniqueConstraint("Constraint1", New String() {"Player Nick"}, True)})
        Me.tblBans.PrimaryKey = New System.Data.DataColumn() {Me.clnPnick}
        Me.tblBans.TableName = "Bans"
        '
        'clnPnick
        '
        Me.clnPnick.AllowDBNull = False
        Me.clnPnick.ColumnName = "Player Nick"
        '
        'clnPip
        '
        Me.clnPip.ColumnName = "Player IP"
        '
        'clnBanDate
        '
        Me.clnBanDate.ColumnName = "Ban Date"
        '
        'clnBanMod
        '
        Me.clnBanMod.ColumnName = "Banning Mod"
        '
        'clnReason
        '
        Me.clnReason.ColumnName = "Ban Reason"
        '
        'frmStartup
        '
        Me.AutoScale = False
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(776, 411)
        Me.Controls.Add(Me.TabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Menu = Me.mnuMain
        Me.Name = "frmStartup"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Blaze Regulator"
        Me.tpServerEvents.ResumeLayout(False)
        Me.tbBRConfig.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.tbFDSConfig.ResumeLayout(False)
        Me.gpGameSettings.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.tbAdmin.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.tbLogs.ResumeLayout(False)
        Me.tbBanList.ResumeLayout(False)
        Me.tbRemoteAdmin.ResumeLayout(False)
        Me.tbShortcutKeys.ResumeLayout(False)
        Me.tbLadder.ResumeLayout(False)
        Me.pnlLadder.ResumeLayout(False)
        Me.tbGS.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        CType(Me.dsData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tblIdent, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tblBans, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
