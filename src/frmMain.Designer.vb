Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents CopyToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PasteToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents InsertPictureToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents InsertPictureToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents butImage As System.Windows.Forms.ToolStripButton
    Friend WithEvents OpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents panelAD As System.Windows.Forms.Panel
    Friend WithEvents SplitContainerAD As System.Windows.Forms.SplitContainer
    Friend WithEvents adSelectToolstripContainer As System.Windows.Forms.ToolStripContainer
    Friend WithEvents adMainToolStripContainer As System.Windows.Forms.ToolStripContainer
    Friend WithEvents DirectoryEntry As System.DirectoryServices.DirectoryEntry
    Friend WithEvents DirectorySearcher As System.DirectoryServices.DirectorySearcher
    Friend WithEvents ADSplitContainer As System.Windows.Forms.SplitContainer
    Friend WithEvents adTab As System.Windows.Forms.TabControl
    Friend WithEvents adGroupsTab As System.Windows.Forms.TabPage
    Friend WithEvents butADGroupAdd As System.Windows.Forms.Button
    Friend WithEvents lstViewADUser As System.Windows.Forms.ListView
    Friend WithEvents colGroupName As System.Windows.Forms.ColumnHeader
    Friend WithEvents colGroupDescription As System.Windows.Forms.ColumnHeader
    Friend WithEvents butADUserSearch As System.Windows.Forms.Button
    Friend WithEvents txtADUserSearch As System.Windows.Forms.TextBox
    Friend WithEvents lblADUserSearch As System.Windows.Forms.Label
    Friend WithEvents adSitesTab As System.Windows.Forms.TabPage
    Friend WithEvents adDomainTab As System.Windows.Forms.TabPage
    Friend WithEvents adOUsTab As System.Windows.Forms.TabPage
    Friend WithEvents adCompUserTab As System.Windows.Forms.TabPage
    Friend WithEvents ADTopPanel As System.Windows.Forms.Panel
    Friend WithEvents lnkSwitchMode As System.Windows.Forms.LinkLabel
    Friend WithEvents lblTargetInfo As System.Windows.Forms.Label
    Friend WithEvents lblTargetTitle As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lstViewTargets As System.Windows.Forms.ListView
    Friend WithEvents colName As System.Windows.Forms.ColumnHeader
    Friend WithEvents colType As System.Windows.Forms.ColumnHeader
    Friend WithEvents butADSaveAs As System.Windows.Forms.Button
    Friend WithEvents butRemove As System.Windows.Forms.Button
    Friend WithEvents ImageList As System.Windows.Forms.ImageList
    Friend WithEvents lblBottomStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents colDomain As System.Windows.Forms.ColumnHeader
    Friend WithEvents colDetail As System.Windows.Forms.ColumnHeader
    Friend WithEvents AddADContextMenuStrip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents AddADContextMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RemoveADContextMenuStrip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents RemoveADContextMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents picboxADUserGroups As System.Windows.Forms.PictureBox
    Friend WithEvents picboxADSite As PictureBox
    Friend WithEvents butSiteSearch As Button
    Friend WithEvents txtSiteSearch As TextBox
    Friend WithEvents lblSiteSearch As Label
    Friend WithEvents butSiteAdd As Button
    Friend WithEvents lstViewSite As ListView
    Friend WithEvents colSiteName As ColumnHeader
    Friend WithEvents colSiteDescription As ColumnHeader
    Friend WithEvents colSiteSubnets As ColumnHeader
    Friend WithEvents picboxADDomain As PictureBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.lstViewDomain = New System.Windows.Forms.ListView()
        Me.butDomainSearch = New System.Windows.Forms.Button()
        Me.txtDomainSearch = New System.Windows.Forms.TextBox()
        Me.lblDomainSearch = New System.Windows.Forms.Label()
        Me.butDomainAdd = New System.Windows.Forms.Button()
        Me.colDomainName = New System.Windows.Forms.ColumnHeader()
        Me.colDomainFQDN = New System.Windows.Forms.ColumnHeader()
        Me.TreeViewOUs = New System.Windows.Forms.TreeView()
        Me.ImageListOU = New System.Windows.Forms.ImageList(Me.components)
        Me.butOUrefresh = New System.Windows.Forms.Button()
        Me.picboxADOUs = New System.Windows.Forms.PictureBox()
        Me.butOUsAdd = New System.Windows.Forms.Button()
        Me.lblADOUSelectedPCs = New System.Windows.Forms.Label()
        Me.picboxADOUsUsers = New System.Windows.Forms.PictureBox()
        Me.picboxADOUsPCs = New System.Windows.Forms.PictureBox()
        Me.lblADou = New System.Windows.Forms.Label()
        Me.lblADOUSelectedUsers = New System.Windows.Forms.Label()
        Me.lblADOUnotes = New System.Windows.Forms.Label()
        Me.lblADusers = New System.Windows.Forms.Label()
        Me.lblADsite = New System.Windows.Forms.Label()
        Me.lblADdomain = New System.Windows.Forms.Label()
        Me.picboxADindividualSearch = New System.Windows.Forms.PictureBox()
        Me.lblADindCOMPUTERsearch = New System.Windows.Forms.Label()
        Me.lblADindTYPEsearch = New System.Windows.Forms.Label()
        Me.lblADindividual = New System.Windows.Forms.Label()
        Me.lblADindNAMEsearch = New System.Windows.Forms.Label()
        Me.butADindSearch = New System.Windows.Forms.Button()
        Me.txtADindNameSearch = New System.Windows.Forms.TextBox()
        Me.butADindividualAdd = New System.Windows.Forms.Button()
        Me.lstViewADindividual = New System.Windows.Forms.ListView()
        Me.colIndName = New System.Windows.Forms.ColumnHeader()
        Me.colIndDescription = New System.Windows.Forms.ColumnHeader()
        Me.cmbADindSearch = New System.Windows.Forms.ComboBox()
        Me.colIndDomain = New System.Windows.Forms.ColumnHeader()
        Me.colGroupDomain = New System.Windows.Forms.ColumnHeader()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.lblAdvAppearance = New System.Windows.Forms.Label()
        Me.cmbBoxAdvStyle = New System.Windows.Forms.ComboBox()
        Me.lblAdvStyle = New System.Windows.Forms.Label()
        Me.picboxAdvDisplay = New System.Windows.Forms.PictureBox()
        Me.cmbBoxAdvAppearance = New System.Windows.Forms.ComboBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.txtAdvFrom = New System.Windows.Forms.TextBox()
        Me.ChkAdvFrom = New System.Windows.Forms.CheckBox()
        Me.nUDAdvMinutes = New System.Windows.Forms.NumericUpDown()
        Me.lblAdvMinutes = New System.Windows.Forms.Label()
        Me.nUDAdvHours = New System.Windows.Forms.NumericUpDown()
        Me.lblAdvHours = New System.Windows.Forms.Label()
        Me.ChkAdvSound = New System.Windows.Forms.CheckBox()
        Me.lblAdvTitle = New System.Windows.Forms.Label()
        Me.txtAdvTitle = New System.Windows.Forms.TextBox()
        Me.ChkAdvOnTop = New System.Windows.Forms.CheckBox()
        Me.ChkAdvAutoClose = New System.Windows.Forms.CheckBox()
        Me.lblAdvAutoClose = New System.Windows.Forms.Label()
        Me.SplitContainerSend = New System.Windows.Forms.SplitContainer()
        Me.SplitContainerSendLEFT = New System.Windows.Forms.SplitContainer()
        Me.SendTopPanel = New System.Windows.Forms.Panel()
        Me.lblSendTopSummary = New System.Windows.Forms.Label()
        Me.lblSendTopTitle = New System.Windows.Forms.Label()
        Me.GroupBoxSendMessage = New System.Windows.Forms.GroupBox()
        Me.rtbMessageSummary = New System.Windows.Forms.RichTextBox()
        Me.ImageListSummary = New System.Windows.Forms.ImageList(Me.components)
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.butSendSEND = New System.Windows.Forms.Button()
        Me.ListViewSendTargets = New System.Windows.Forms.ListView()
        Me.colSendName = New System.Windows.Forms.ColumnHeader()
        Me.colSendType = New System.Windows.Forms.ColumnHeader()
        Me.colSendDomain = New System.Windows.Forms.ColumnHeader()
        Me.colSendDetail = New System.Windows.Forms.ColumnHeader()
        Me.rtbFrom = New System.Windows.Forms.RichTextBox()
        Me.rtbFootCarridge = New System.Windows.Forms.RichTextBox()
        Me.colIndSAM = New System.Windows.Forms.ColumnHeader()
        Me.ChkAdvOverride = New System.Windows.Forms.CheckBox()
        Me.BackgroundWorkerSendMulticast = New System.ComponentModel.BackgroundWorker()
        Me.TestTimer = New System.Windows.Forms.Timer(Me.components)
        Me.Button2 = New System.Windows.Forms.Button()
        Me.butSendSchedule = New System.Windows.Forms.Button()
        Me.butSendPreview = New System.Windows.Forms.Button()
        Me.CustomizeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContentsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IndexToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SearchToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.butSiteManual = New System.Windows.Forms.Button()
        Me.lstViewGroups = New System.Windows.Forms.ListView()
        Me.colheadGroupName = New System.Windows.Forms.ColumnHeader()
        Me.colHeadGroupDescription = New System.Windows.Forms.ColumnHeader()
        Me.colHeadGroupGuid = New System.Windows.Forms.ColumnHeader()
        Me.PreDefMainContextMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.PreDefConCreate = New System.Windows.Forms.ToolStripMenuItem()
        Me.PreDefConEditDetails = New System.Windows.Forms.ToolStripMenuItem()
        Me.PreDefConEditNodes = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.PreDefConDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.PreDefConName = New System.Windows.Forms.ToolStripMenuItem()
        Me.butSaveTarget = New System.Windows.Forms.Button()
        Me.PredefinedGroupsPanel = New System.Windows.Forms.Panel()
        Me.SplitContainerPredefinedGroups = New System.Windows.Forms.SplitContainer()
        Me.butPredefDelete = New System.Windows.Forms.Button()
        Me.butPredefADD = New System.Windows.Forms.Button()
        Me.PreDefLstViewGroups = New System.Windows.Forms.ListView()
        Me.colPreDefName = New System.Windows.Forms.ColumnHeader()
        Me.colPreDefDesc = New System.Windows.Forms.ColumnHeader()
        Me.colPreDefGUID = New System.Windows.Forms.ColumnHeader()
        Me.PreDefGroupBoxDetails = New System.Windows.Forms.GroupBox()
        Me.PreDefGroupPanelDetails = New System.Windows.Forms.Panel()
        Me.lblPredefGuid = New System.Windows.Forms.Label()
        Me.lnklblPreDefChangeDetails = New System.Windows.Forms.LinkLabel()
        Me.lblPreDefDesc = New System.Windows.Forms.Label()
        Me.lblPreDefName = New System.Windows.Forms.Label()
        Me.butPreDefEDIT = New System.Windows.Forms.Button()
        Me.PreDefLstViewNodes = New System.Windows.Forms.ListView()
        Me.colPreDefNodesName = New System.Windows.Forms.ColumnHeader()
        Me.colPreDefNodesType = New System.Windows.Forms.ColumnHeader()
        Me.colPreDefNodesDomain = New System.Windows.Forms.ColumnHeader()
        Me.colPreDefNodesDetail = New System.Windows.Forms.ColumnHeader()
        Me.lblGroupOpenGuid = New System.Windows.Forms.Label()
        Me.PreDefDetailsContextMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.PreDefConDetailsMenuItemEditTargets = New System.Windows.Forms.ToolStripMenuItem()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.MessageLogPanel = New System.Windows.Forms.Panel()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.LogMainPanel = New System.Windows.Forms.Panel()
        Me.LogDetailPanel = New System.Windows.Forms.Panel()
        Me.GroupBoxMessageLogsDetail = New System.Windows.Forms.GroupBox()
        Me.picBoxLogSummary = New System.Windows.Forms.PictureBox()
        Me.butLogResend = New System.Windows.Forms.Button()
        Me.butLogDisplay = New System.Windows.Forms.Button()
        Me.butLogSchedule = New System.Windows.Forms.Button()
        Me.TabLogs = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.txtLogOptions = New System.Windows.Forms.TextBox()
        Me.lstViewLogs = New System.Windows.Forms.ListView()
        Me.rtbLogs = New System.Windows.Forms.RichTextBox()
        Me.lstViewLogNodes = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader()
        Me.colHeadLogDate = New System.Windows.Forms.ColumnHeader()
        Me.colHeadLogTitle = New System.Windows.Forms.ColumnHeader()
        Me.colHeadLogID = New System.Windows.Forms.ColumnHeader()
        Me.lblLogsInfo = New System.Windows.Forms.Label()
        Me.lblLogLoaded = New System.Windows.Forms.Label()
        Me.butTrafficLight = New System.Windows.Forms.ToolStripButton()
        Me.lblLogsNumber = New System.Windows.Forms.Label()
        Me.butLogsFwd = New System.Windows.Forms.Button()
        Me.butLogsBack = New System.Windows.Forms.Button()
        Me.colHeadLogUserComp = New System.Windows.Forms.ColumnHeader()
        Me.GroupBoxSendDisplay = New System.Windows.Forms.GroupBox()
        Me.txtSendOptions = New System.Windows.Forms.TextBox()
        Me.pbDisplaySummary = New System.Windows.Forms.PictureBox()
        Me.HelpStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutEvraFenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.CheckForUpdatesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.picboxAdvDisplayBalloon = New System.Windows.Forms.PictureBox()
        Me.pbDisplaySummaryBalloon = New System.Windows.Forms.PictureBox()
        Me.picBoxLogSummaryBalloon = New System.Windows.Forms.PictureBox()
        Me.NotifyIcon = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.AddADContextMenuShowMembers = New System.Windows.Forms.ToolStripMenuItem()
        Me.butADGroupShowMembers = New System.Windows.Forms.Button()
        Me.butADindividualManual = New System.Windows.Forms.Button()
        Me.CopyToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.InsertPictureToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InsertPictureToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.butImage = New System.Windows.Forms.ToolStripButton()
        Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.panelAD = New System.Windows.Forms.Panel()
        Me.SplitContainerAD = New System.Windows.Forms.SplitContainer()
        Me.adSelectToolstripContainer = New System.Windows.Forms.ToolStripContainer()
        Me.adMainToolStripContainer = New System.Windows.Forms.ToolStripContainer()
        Me.ADSplitContainer = New System.Windows.Forms.SplitContainer()
        Me.adTab = New System.Windows.Forms.TabControl()
        Me.adGroupsTab = New System.Windows.Forms.TabPage()
        Me.butADGroupAdd = New System.Windows.Forms.Button()
        Me.lstViewADUser = New System.Windows.Forms.ListView()
        Me.colGroupName = New System.Windows.Forms.ColumnHeader()
        Me.colGroupDescription = New System.Windows.Forms.ColumnHeader()
        Me.butADUserSearch = New System.Windows.Forms.Button()
        Me.txtADUserSearch = New System.Windows.Forms.TextBox()
        Me.lblADUserSearch = New System.Windows.Forms.Label()
        Me.adSitesTab = New System.Windows.Forms.TabPage()
        Me.adDomainTab = New System.Windows.Forms.TabPage()
        Me.adOUsTab = New System.Windows.Forms.TabPage()
        Me.adCompUserTab = New System.Windows.Forms.TabPage()
        Me.ADTopPanel = New System.Windows.Forms.Panel()
        Me.lnkSwitchMode = New System.Windows.Forms.LinkLabel()
        Me.lblTargetInfo = New System.Windows.Forms.Label()
        Me.lblTargetTitle = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lstViewTargets = New System.Windows.Forms.ListView()
        Me.colName = New System.Windows.Forms.ColumnHeader()
        Me.colType = New System.Windows.Forms.ColumnHeader()
        Me.butADSaveAs = New System.Windows.Forms.Button()
        Me.butRemove = New System.Windows.Forms.Button()
        Me.ImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.lblBottomStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.colDomain = New System.Windows.Forms.ColumnHeader()
        Me.colDetail = New System.Windows.Forms.ColumnHeader()
        Me.AddADContextMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.AddADContextMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemoveADContextMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.RemoveADContextMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.picboxADUserGroups = New System.Windows.Forms.PictureBox()
        Me.picboxADSite = New System.Windows.Forms.PictureBox()
        Me.butSiteSearch = New System.Windows.Forms.Button()
        Me.txtSiteSearch = New System.Windows.Forms.TextBox()
        Me.lblSiteSearch = New System.Windows.Forms.Label()
        Me.butSiteAdd = New System.Windows.Forms.Button()
        Me.lstViewSite = New System.Windows.Forms.ListView()
        Me.colSiteName = New System.Windows.Forms.ColumnHeader()
        Me.colSiteDescription = New System.Windows.Forms.ColumnHeader()
        Me.colSiteSubnets = New System.Windows.Forms.ColumnHeader()
        Me.picboxADDomain = New System.Windows.Forms.PictureBox()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.SaveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveAsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UndoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RedoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.CutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CopyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PasteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.SelectAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FontDialog = New System.Windows.Forms.FontDialog()
        Me.ColorDialog = New System.Windows.Forms.ColorDialog()
        Me.MainContainer = New System.Windows.Forms.ToolStripContainer()
        Me.alertPanel = New System.Windows.Forms.Panel()
        Me.alertTab = New System.Windows.Forms.TabControl()
        Me.alertMessageTab = New System.Windows.Forms.TabPage()
        Me.rtbAlert = New System.Windows.Forms.RichTextBox()
        Me.MessageToolStrip = New System.Windows.Forms.ToolStrip()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.butFont = New System.Windows.Forms.ToolStripButton()
        Me.butColour = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.butBold = New System.Windows.Forms.ToolStripButton()
        Me.butItalic = New System.Windows.Forms.ToolStripButton()
        Me.butUnderline = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.butLeft = New System.Windows.Forms.ToolStripButton()
        Me.butCentre = New System.Windows.Forms.ToolStripButton()
        Me.butRight = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.butBullets = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.alertTargetTab = New System.Windows.Forms.TabPage()
        Me.alertSendTab = New System.Windows.Forms.TabPage()
        Me.MainToolStrip = New System.Windows.Forms.ToolStrip()
        Me.butCreateMessage = New System.Windows.Forms.ToolStripButton()
        Me.butGroupsManage = New System.Windows.Forms.ToolStripButton()
        Me.butLogs = New System.Windows.Forms.ToolStripButton()
        Me.butSchedule = New System.Windows.Forms.ToolStripButton()
        Me.butPreview = New System.Windows.Forms.ToolStripButton()
        Me.BottomStatusStrip = New System.Windows.Forms.StatusStrip()
        Me.ToolStripProgressBar = New System.Windows.Forms.ToolStripProgressBar()
        Me.alertAdvancedTab = New System.Windows.Forms.TabPage()
        Me.butOptions = New System.Windows.Forms.ToolStripButton()
        Me.alertContextMenuStrip = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CutToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.lblADsiteWarning = New System.Windows.Forms.Label()
        Me.lnkADouWarning = New System.Windows.Forms.LinkLabel()
        Me.lnkADSiteWarning = New System.Windows.Forms.LinkLabel()
        Me.lnkADComputerWarning = New System.Windows.Forms.LinkLabel()
        Me.lblADComputerWarning = New System.Windows.Forms.Label()
        Me.colGroupDetail = New System.Windows.Forms.ColumnHeader()
        Me.BackgroundWorkerSendUnicast = New System.ComponentModel.BackgroundWorker()
        Me.chkadvShowAtLogin = New System.Windows.Forms.CheckBox()
        Me.lblAdvDisplayLogin = New System.Windows.Forms.Label()
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.lblAdvExpiresDate = New System.Windows.Forms.Label()
        Me.chkadvCurrentLoginTargets = New System.Windows.Forms.CheckBox()
        Me.chkadvDisplayEveryLogin = New System.Windows.Forms.CheckBox()
        Me.butLogRecall = New System.Windows.Forms.Button()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.PanelDistDetail = New System.Windows.Forms.Panel()
        Me.SplitContainerDistDetail = New System.Windows.Forms.SplitContainer()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabelPassed = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripLabelFailed = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripButtonExportCSV = New System.Windows.Forms.ToolStripButton()
        Me.lstViewDistDetail = New System.Windows.Forms.ListView()
        Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader6 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader7 = New System.Windows.Forms.ColumnHeader()
        Me.lblDistNodesInfo = New System.Windows.Forms.Label()
        Me.MainContainer.BottomToolStripPanel.SuspendLayout()
        Me.MainContainer.ContentPanel.SuspendLayout()
        Me.MainContainer.TopToolStripPanel.SuspendLayout()
        Me.MainContainer.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.MainToolStrip.SuspendLayout()
        Me.BottomStatusStrip.SuspendLayout()
        Me.alertPanel.SuspendLayout()
        Me.alertTab.SuspendLayout()
        Me.alertMessageTab.SuspendLayout()
        Me.MessageToolStrip.SuspendLayout()
        Me.alertTargetTab.SuspendLayout()
        Me.ADSplitContainer.Panel1.SuspendLayout()
        Me.ADSplitContainer.Panel2.SuspendLayout()
        Me.ADSplitContainer.SuspendLayout()
        Me.SplitContainerAD.Panel1.SuspendLayout()
        Me.SplitContainerAD.Panel2.SuspendLayout()
        Me.SplitContainerAD.SuspendLayout()
        Me.ADTopPanel.SuspendLayout()
        Me.panelAD.SuspendLayout()
        Me.adTab.SuspendLayout()
        Me.adGroupsTab.SuspendLayout()
        Me.adSitesTab.SuspendLayout()
        Me.adDomainTab.SuspendLayout()
        Me.adOUsTab.SuspendLayout()
        Me.adCompUserTab.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.alertSendTab.SuspendLayout()
        Me.SendTopPanel.SuspendLayout()
        Me.SplitContainerSend.Panel1.SuspendLayout()
        Me.SplitContainerSend.Panel2.SuspendLayout()
        Me.SplitContainerSend.SuspendLayout()
        Me.SplitContainerSendLEFT.Panel1.SuspendLayout()
        Me.SplitContainerSendLEFT.Panel2.SuspendLayout()
        Me.SplitContainerSendLEFT.SuspendLayout()
        Me.GroupBoxSendMessage.SuspendLayout()
        Me.GroupBoxSendDisplay.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.alertAdvancedTab.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.PredefinedGroupsPanel.SuspendLayout()
        Me.SplitContainerPredefinedGroups.Panel1.SuspendLayout()
        Me.SplitContainerPredefinedGroups.Panel2.SuspendLayout()
        Me.SplitContainerPredefinedGroups.SuspendLayout()
        Me.PreDefGroupBoxDetails.SuspendLayout()
        Me.PreDefGroupPanelDetails.SuspendLayout()
        Me.MessageLogPanel.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.LogMainPanel.SuspendLayout()
        Me.LogDetailPanel.SuspendLayout()
        Me.GroupBoxMessageLogsDetail.SuspendLayout()
        Me.TabLogs.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.PanelDistDetail.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.AddADContextMenuStrip.SuspendLayout()
        Me.RemoveADContextMenuStrip.SuspendLayout()
        Me.PreDefMainContextMenuStrip.SuspendLayout()
        Me.PreDefDetailsContextMenuStrip.SuspendLayout()
        Me.alertContextMenuStrip.SuspendLayout()
        CType(Me.picboxADUserGroups, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picboxADSite, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picboxADDomain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picboxADOUs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picboxADOUsUsers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picboxADOUsPCs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picboxADindividualSearch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picboxAdvDisplay, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picboxAdvDisplayBalloon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbDisplaySummary, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbDisplaySummaryBalloon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picBoxLogSummary, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picBoxLogSummaryBalloon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nUDAdvHours, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nUDAdvMinutes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MainContainer
        '
        '
        'MainContainer.BottomToolStripPanel
        '
        Me.MainContainer.BottomToolStripPanel.Controls.Add(Me.BottomStatusStrip)
        '
        'MainContainer.ContentPanel
        '
        Me.MainContainer.ContentPanel.Controls.Add(Me.alertPanel)
        Me.MainContainer.ContentPanel.Controls.Add(Me.PredefinedGroupsPanel)
        Me.MainContainer.ContentPanel.Controls.Add(Me.MessageLogPanel)
        Me.MainContainer.ContentPanel.Controls.Add(Me.MainToolStrip)
        Me.MainContainer.ContentPanel.Size = New System.Drawing.Size(884, 566)
        Me.MainContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainContainer.Location = New System.Drawing.Point(0, 0)
        Me.MainContainer.Name = "MainContainer"
        Me.MainContainer.Size = New System.Drawing.Size(884, 612)
        Me.MainContainer.TabIndex = 0
        Me.MainContainer.Text = "MainContainer"
        '
        'MainContainer.TopToolStripPanel
        '
        Me.MainContainer.TopToolStripPanel.Controls.Add(Me.MenuStrip1)
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.EditToolStripMenuItem, Me.HelpStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(884, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewToolStripMenuItem, Me.OpenToolStripMenuItem, Me.toolStripSeparator, Me.SaveToolStripMenuItem, Me.SaveAsToolStripMenuItem, Me.toolStripSeparator6, Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Text = "&File"
        '
        'NewToolStripMenuItem
        '
        Me.NewToolStripMenuItem.Name = "NewToolStripMenuItem"
        Me.NewToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.NewToolStripMenuItem.Text = "&New"
        '
        'OpenToolStripMenuItem
        '
        Me.OpenToolStripMenuItem.Name = "OpenToolStripMenuItem"
        Me.OpenToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.OpenToolStripMenuItem.Text = "&Open..."
        '
        'toolStripSeparator
        '
        Me.toolStripSeparator.Name = "toolStripSeparator"
        '
        'SaveToolStripMenuItem
        '
        Me.SaveToolStripMenuItem.Name = "SaveToolStripMenuItem"
        Me.SaveToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.SaveToolStripMenuItem.Text = "&Save"
        '
        'SaveAsToolStripMenuItem
        '
        Me.SaveAsToolStripMenuItem.Name = "SaveAsToolStripMenuItem"
        Me.SaveAsToolStripMenuItem.Text = "Save &As..."
        '
        'toolStripSeparator6
        '
        Me.toolStripSeparator6.Name = "toolStripSeparator6"
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Text = "E&xit"
        '
        'EditToolStripMenuItem
        '
        Me.EditToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UndoToolStripMenuItem, Me.RedoToolStripMenuItem, Me.toolStripSeparator8, Me.CutToolStripMenuItem, Me.CopyToolStripMenuItem, Me.PasteToolStripMenuItem, Me.toolStripSeparator9, Me.SelectAllToolStripMenuItem, Me.ToolStripSeparator3, Me.InsertPictureToolStripMenuItem})
        Me.EditToolStripMenuItem.Name = "EditToolStripMenuItem"
        Me.EditToolStripMenuItem.Text = "&Edit"
        '
        'UndoToolStripMenuItem
        '
        Me.UndoToolStripMenuItem.Name = "UndoToolStripMenuItem"
        Me.UndoToolStripMenuItem.Text = "&Undo"
        '
        'RedoToolStripMenuItem
        '
        Me.RedoToolStripMenuItem.Name = "RedoToolStripMenuItem"
        Me.RedoToolStripMenuItem.Text = "&Redo"
        '
        'toolStripSeparator8
        '
        Me.toolStripSeparator8.Name = "toolStripSeparator8"
        '
        'CutToolStripMenuItem
        '
        Me.CutToolStripMenuItem.Name = "CutToolStripMenuItem"
        Me.CutToolStripMenuItem.Text = "Cu&t"
        '
        'CopyToolStripMenuItem
        '
        Me.CopyToolStripMenuItem.Name = "CopyToolStripMenuItem"
        Me.CopyToolStripMenuItem.Text = "&Copy"
        '
        'PasteToolStripMenuItem
        '
        Me.PasteToolStripMenuItem.Name = "PasteToolStripMenuItem"
        Me.PasteToolStripMenuItem.Text = "&Paste"
        '
        'toolStripSeparator9
        '
        Me.toolStripSeparator9.Name = "toolStripSeparator9"
        '
        'SelectAllToolStripMenuItem
        '
        Me.SelectAllToolStripMenuItem.Name = "SelectAllToolStripMenuItem"
        Me.SelectAllToolStripMenuItem.Text = "Select &All"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        '
        'InsertPictureToolStripMenuItem
        '
        Me.InsertPictureToolStripMenuItem.Name = "InsertPictureToolStripMenuItem"
        Me.InsertPictureToolStripMenuItem.Text = "Insert &Picture..."
        '
        'HelpStripMenuItem
        '
        Me.HelpStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.CheckForUpdatesToolStripMenuItem, Me.ToolStripSeparator1, Me.AboutEvraFenToolStripMenuItem})
        Me.HelpStripMenuItem.Name = "HelpStripMenuItem"
        Me.HelpStripMenuItem.Text = "&Help"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Text = "EvraFen &User Guide"
        '
        'CheckForUpdatesToolStripMenuItem
        '
        Me.CheckForUpdatesToolStripMenuItem.Name = "CheckForUpdatesToolStripMenuItem"
        Me.CheckForUpdatesToolStripMenuItem.Text = "Check for &Updates"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        '
        'AboutEvraFenToolStripMenuItem
        '
        Me.AboutEvraFenToolStripMenuItem.Name = "AboutEvraFenToolStripMenuItem"
        Me.AboutEvraFenToolStripMenuItem.Text = "&About EvraFen"
        '
        'MainToolStrip
        '
        Me.MainToolStrip.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MainToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.butCreateMessage, Me.butGroupsManage, Me.butLogs, Me.butSchedule, Me.butPreview, Me.butOptions, Me.butTrafficLight})
        Me.MainToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.MainToolStrip.Name = "MainToolStrip"
        Me.MainToolStrip.Size = New System.Drawing.Size(884, 25)
        Me.MainToolStrip.TabIndex = 1
        Me.MainToolStrip.Text = "MainToolStrip"
        '
        'butCreateMessage
        '
        Me.butCreateMessage.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.butCreateMessage.Name = "butCreateMessage"
        Me.butCreateMessage.Text = "Create Message"
        '
        'butGroupsManage
        '
        Me.butGroupsManage.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.butGroupsManage.Name = "butGroupsManage"
        Me.butGroupsManage.Text = "Predefined Groups"
        '
        'butLogs
        '
        Me.butLogs.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.butLogs.Name = "butLogs"
        Me.butLogs.Text = "Message Logs"
        '
        'butSchedule
        '
        Me.butSchedule.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.butSchedule.Name = "butSchedule"
        Me.butSchedule.Text = "Schedule"
        '
        'butPreview
        '
        Me.butPreview.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.butPreview.Name = "butPreview"
        Me.butPreview.Text = "Preview"
        '
        'butOptions
        '
        Me.butOptions.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.butOptions.Name = "butOptions"
        Me.butOptions.Text = "Options"
        '
        'butTrafficLight
        '
        Me.butTrafficLight.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.butTrafficLight.Name = "butTrafficLight"
        Me.butTrafficLight.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        '
        'BottomStatusStrip
        '
        Me.BottomStatusStrip.Dock = System.Windows.Forms.DockStyle.None
        Me.BottomStatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.lblBottomStatus, Me.ToolStripProgressBar})
        Me.BottomStatusStrip.Location = New System.Drawing.Point(0, 0)
        Me.BottomStatusStrip.Name = "BottomStatusStrip"
        Me.BottomStatusStrip.Size = New System.Drawing.Size(884, 22)
        Me.BottomStatusStrip.TabIndex = 0
        Me.BottomStatusStrip.Text = "BottomStatusStrip"
        '
        'lblBottomStatus
        '
        Me.lblBottomStatus.Name = "lblBottomStatus"
        Me.lblBottomStatus.Spring = True
        Me.lblBottomStatus.Text = "Ready"
        Me.lblBottomStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStripProgressBar
        '
        Me.ToolStripProgressBar.Name = "ToolStripProgressBar"
        Me.ToolStripProgressBar.Size = New System.Drawing.Size(150, 16)
        '
        'alertPanel
        '
        Me.alertPanel.Controls.Add(Me.alertTab)
        Me.alertPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.alertPanel.Location = New System.Drawing.Point(0, 25)
        Me.alertPanel.Name = "alertPanel"
        Me.alertPanel.Size = New System.Drawing.Size(884, 541)
        Me.alertPanel.TabIndex = 0
        '
        'alertTab
        '
        Me.alertTab.Controls.Add(Me.alertMessageTab)
        Me.alertTab.Controls.Add(Me.alertTargetTab)
        Me.alertTab.Controls.Add(Me.alertSendTab)
        Me.alertTab.Controls.Add(Me.alertAdvancedTab)
        Me.alertTab.Dock = System.Windows.Forms.DockStyle.Fill
        Me.alertTab.Location = New System.Drawing.Point(0, 0)
        Me.alertTab.Name = "alertTab"
        Me.alertTab.SelectedIndex = 0
        Me.alertTab.Size = New System.Drawing.Size(884, 541)
        Me.alertTab.TabIndex = 0
        '
        'alertMessageTab
        '
        Me.alertMessageTab.Controls.Add(Me.rtbAlert)
        Me.alertMessageTab.Controls.Add(Me.rtbFrom)
        Me.alertMessageTab.Controls.Add(Me.rtbFootCarridge)
        Me.alertMessageTab.Controls.Add(Me.MessageToolStrip)
        Me.alertMessageTab.Location = New System.Drawing.Point(4, 22)
        Me.alertMessageTab.Name = "alertMessageTab"
        Me.alertMessageTab.Size = New System.Drawing.Size(876, 515)
        Me.alertMessageTab.TabIndex = 0
        Me.alertMessageTab.Text = "1. Message"
        Me.alertMessageTab.UseVisualStyleBackColor = True
        '
        'rtbAlert
        '
        Me.rtbAlert.ContextMenuStrip = Me.alertContextMenuStrip
        Me.rtbAlert.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rtbAlert.Location = New System.Drawing.Point(0, 25)
        Me.rtbAlert.Name = "rtbAlert"
        Me.rtbAlert.Size = New System.Drawing.Size(876, 490)
        Me.rtbAlert.TabIndex = 1
        Me.rtbAlert.Text = ""
        '
        'rtbFrom
        '
        Me.rtbFrom.Location = New System.Drawing.Point(8, 440)
        Me.rtbFrom.Name = "rtbFrom"
        Me.rtbFrom.Size = New System.Drawing.Size(200, 20)
        Me.rtbFrom.TabIndex = 2
        Me.rtbFrom.Text = ""
        Me.rtbFrom.Visible = False
        '
        'rtbFootCarridge
        '
        Me.rtbFootCarridge.Location = New System.Drawing.Point(8, 466)
        Me.rtbFootCarridge.Name = "rtbFootCarridge"
        Me.rtbFootCarridge.Size = New System.Drawing.Size(200, 20)
        Me.rtbFootCarridge.TabIndex = 3
        Me.rtbFootCarridge.Text = "" & Global.Microsoft.VisualBasic.ChrW(10)
        Me.rtbFootCarridge.Visible = False
        '
        'MessageToolStrip
        '
        Me.MessageToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.butFont, Me.butColour, Me.ToolStripSeparator11, Me.butBold, Me.butItalic, Me.butUnderline, Me.ToolStripSeparator12, Me.butLeft, Me.butCentre, Me.butRight, Me.ToolStripSeparator13, Me.butBullets, Me.ToolStripSeparator15, Me.butImage})
        Me.MessageToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.MessageToolStrip.Name = "MessageToolStrip"
        Me.MessageToolStrip.Size = New System.Drawing.Size(876, 25)
        Me.MessageToolStrip.TabIndex = 0
        Me.MessageToolStrip.Text = "MessageToolStrip"
        '
        'butFont
        '
        Me.butFont.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.butFont.Name = "butFont"
        Me.butFont.Text = "Font..."
        '
        'butColour
        '
        Me.butColour.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.butColour.Name = "butColour"
        Me.butColour.Text = "Colour..."
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        '
        'butBold
        '
        Me.butBold.CheckOnClick = True
        Me.butBold.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.butBold.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.butBold.Name = "butBold"
        Me.butBold.Text = "B"
        Me.butBold.ToolTipText = "Bold"
        '
        'butItalic
        '
        Me.butItalic.CheckOnClick = True
        Me.butItalic.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.butItalic.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.butItalic.Name = "butItalic"
        Me.butItalic.Text = "I"
        Me.butItalic.ToolTipText = "Italic"
        '
        'butUnderline
        '
        Me.butUnderline.CheckOnClick = True
        Me.butUnderline.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.butUnderline.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.butUnderline.Name = "butUnderline"
        Me.butUnderline.Text = "U"
        Me.butUnderline.ToolTipText = "Underline"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        '
        'butLeft
        '
        Me.butLeft.CheckOnClick = True
        Me.butLeft.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.butLeft.Name = "butLeft"
        Me.butLeft.Text = "Left"
        Me.butLeft.ToolTipText = "Align Left"
        '
        'butCentre
        '
        Me.butCentre.CheckOnClick = True
        Me.butCentre.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.butCentre.Name = "butCentre"
        Me.butCentre.Text = "Centre"
        Me.butCentre.ToolTipText = "Align Centre"
        '
        'butRight
        '
        Me.butRight.CheckOnClick = True
        Me.butRight.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.butRight.Name = "butRight"
        Me.butRight.Text = "Right"
        Me.butRight.ToolTipText = "Align Right"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        '
        'butBullets
        '
        Me.butBullets.CheckOnClick = True
        Me.butBullets.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.butBullets.Name = "butBullets"
        Me.butBullets.Text = "Bullets"
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        '
        'butImage
        '
        Me.butImage.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.butImage.Name = "butImage"
        Me.butImage.Text = "Insert Picture..."
        '
        'alertTargetTab
        '
        Me.alertTargetTab.Controls.Add(Me.ADSplitContainer)
        Me.alertTargetTab.Location = New System.Drawing.Point(4, 22)
        Me.alertTargetTab.Name = "alertTargetTab"
        Me.alertTargetTab.Size = New System.Drawing.Size(876, 515)
        Me.alertTargetTab.TabIndex = 1
        Me.alertTargetTab.Text = "2. Select Target(s)"
        Me.alertTargetTab.UseVisualStyleBackColor = True
        '
        'ADSplitContainer
        '
        Me.ADSplitContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ADSplitContainer.Location = New System.Drawing.Point(0, 0)
        Me.ADSplitContainer.Name = "ADSplitContainer"
        '
        'ADSplitContainer.Panel1
        '
        Me.ADSplitContainer.Panel1.Controls.Add(Me.SplitContainerAD)
        '
        'ADSplitContainer.Panel2
        '
        Me.ADSplitContainer.Panel2.Controls.Add(Me.GroupBox1)
        Me.ADSplitContainer.Size = New System.Drawing.Size(876, 515)
        Me.ADSplitContainer.SplitterDistance = 540
        Me.ADSplitContainer.TabIndex = 0
        '
        'SplitContainerAD
        '
        Me.SplitContainerAD.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerAD.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainerAD.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerAD.Name = "SplitContainerAD"
        Me.SplitContainerAD.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainerAD.Panel1
        '
        Me.SplitContainerAD.Panel1.Controls.Add(Me.ADTopPanel)
        '
        'SplitContainerAD.Panel2
        '
        Me.SplitContainerAD.Panel2.Controls.Add(Me.panelAD)
        Me.SplitContainerAD.Size = New System.Drawing.Size(540, 515)
        Me.SplitContainerAD.SplitterDistance = 100
        Me.SplitContainerAD.TabIndex = 0
        '
        'ADTopPanel
        '
        Me.ADTopPanel.Controls.Add(Me.lblTargetTitle)
        Me.ADTopPanel.Controls.Add(Me.lnkSwitchMode)
        Me.ADTopPanel.Controls.Add(Me.lblTargetInfo)
        Me.ADTopPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ADTopPanel.Location = New System.Drawing.Point(0, 0)
        Me.ADTopPanel.Name = "ADTopPanel"
        Me.ADTopPanel.Size = New System.Drawing.Size(540, 100)
        Me.ADTopPanel.TabIndex = 0
        '
        'lblTargetTitle
        '
        Me.lblTargetTitle.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTargetTitle.Location = New System.Drawing.Point(6, 6)
        Me.lblTargetTitle.Name = "lblTargetTitle"
        Me.lblTargetTitle.Size = New System.Drawing.Size(528, 18)
        Me.lblTargetTitle.TabIndex = 0
        Me.lblTargetTitle.Text = "Selecting Targets"
        '
        'lnkSwitchMode
        '
        Me.lnkSwitchMode.AutoSize = True
        Me.lnkSwitchMode.Location = New System.Drawing.Point(6, 80)
        Me.lnkSwitchMode.Name = "lnkSwitchMode"
        Me.lnkSwitchMode.TabIndex = 1
        Me.lnkSwitchMode.TabStop = True
        Me.lnkSwitchMode.Text = "Switch to Predefined Groups"
        '
        'lblTargetInfo
        '
        Me.lblTargetInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTargetInfo.ForeColor = System.Drawing.Color.DimGray
        Me.lblTargetInfo.Location = New System.Drawing.Point(6, 26)
        Me.lblTargetInfo.Name = "lblTargetInfo"
        Me.lblTargetInfo.Size = New System.Drawing.Size(528, 52)
        Me.lblTargetInfo.TabIndex = 2
        '
        'panelAD
        '
        Me.panelAD.Controls.Add(Me.adTab)
        Me.panelAD.Controls.Add(Me.lstViewGroups)
        Me.panelAD.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelAD.Location = New System.Drawing.Point(0, 0)
        Me.panelAD.Name = "panelAD"
        Me.panelAD.Size = New System.Drawing.Size(540, 411)
        Me.panelAD.TabIndex = 0
        '
        'lstViewGroups
        '
        Me.lstViewGroups.CheckBoxes = True
        Me.lstViewGroups.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colheadGroupName, Me.colHeadGroupDescription, Me.colHeadGroupGuid})
        Me.lstViewGroups.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstViewGroups.FullRowSelect = True
        Me.lstViewGroups.HideSelection = False
        Me.lstViewGroups.Location = New System.Drawing.Point(0, 0)
        Me.lstViewGroups.Name = "lstViewGroups"
        Me.lstViewGroups.Size = New System.Drawing.Size(540, 411)
        Me.lstViewGroups.SmallImageList = Me.ImageList
        Me.lstViewGroups.TabIndex = 1
        Me.lstViewGroups.UseCompatibleStateImageBehavior = False
        Me.lstViewGroups.View = System.Windows.Forms.View.Details
        Me.lstViewGroups.Visible = False
        '
        'colheadGroupName
        '
        Me.colheadGroupName.Text = "Predefined Group"
        Me.colheadGroupName.Width = 180
        '
        'colHeadGroupDescription
        '
        Me.colHeadGroupDescription.Text = "Description"
        Me.colHeadGroupDescription.Width = 250
        '
        'colHeadGroupGuid
        '
        Me.colHeadGroupGuid.Text = "GUID"
        Me.colHeadGroupGuid.Width = 90
        '
        'adTab
        '
        Me.adTab.Controls.Add(Me.adGroupsTab)
        Me.adTab.Controls.Add(Me.adSitesTab)
        Me.adTab.Controls.Add(Me.adDomainTab)
        Me.adTab.Controls.Add(Me.adOUsTab)
        Me.adTab.Controls.Add(Me.adCompUserTab)
        Me.adTab.Dock = System.Windows.Forms.DockStyle.Fill
        Me.adTab.Location = New System.Drawing.Point(0, 0)
        Me.adTab.Name = "adTab"
        Me.adTab.SelectedIndex = 0
        Me.adTab.Size = New System.Drawing.Size(540, 411)
        Me.adTab.TabIndex = 0
        '
        'adGroupsTab
        '
        Me.adGroupsTab.Controls.Add(Me.picboxADUserGroups)
        Me.adGroupsTab.Controls.Add(Me.lblADusers)
        Me.adGroupsTab.Controls.Add(Me.lblADUserSearch)
        Me.adGroupsTab.Controls.Add(Me.txtADUserSearch)
        Me.adGroupsTab.Controls.Add(Me.butADUserSearch)
        Me.adGroupsTab.Controls.Add(Me.lstViewADUser)
        Me.adGroupsTab.Controls.Add(Me.butADGroupShowMembers)
        Me.adGroupsTab.Controls.Add(Me.butADGroupAdd)
        Me.adGroupsTab.Location = New System.Drawing.Point(4, 22)
        Me.adGroupsTab.Name = "adGroupsTab"
        Me.adGroupsTab.Size = New System.Drawing.Size(532, 385)
        Me.adGroupsTab.TabIndex = 0
        Me.adGroupsTab.Text = "Groups"
        Me.adGroupsTab.UseVisualStyleBackColor = True
        '
        'picboxADUserGroups
        '
        Me.picboxADUserGroups.Location = New System.Drawing.Point(6, 6)
        Me.picboxADUserGroups.Name = "picboxADUserGroups"
        Me.picboxADUserGroups.Size = New System.Drawing.Size(32, 32)
        Me.picboxADUserGroups.TabIndex = 0
        Me.picboxADUserGroups.TabStop = False
        '
        'lblADusers
        '
        Me.lblADusers.AutoSize = True
        Me.lblADusers.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblADusers.Location = New System.Drawing.Point(44, 14)
        Me.lblADusers.Name = "lblADusers"
        Me.lblADusers.TabIndex = 1
        Me.lblADusers.Text = "Groups"
        '
        'lblADUserSearch
        '
        Me.lblADUserSearch.AutoSize = True
        Me.lblADUserSearch.Location = New System.Drawing.Point(6, 47)
        Me.lblADUserSearch.Name = "lblADUserSearch"
        Me.lblADUserSearch.TabIndex = 2
        Me.lblADUserSearch.Text = "Group Name:"
        '
        'txtADUserSearch
        '
        Me.txtADUserSearch.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtADUserSearch.Location = New System.Drawing.Point(96, 44)
        Me.txtADUserSearch.Name = "txtADUserSearch"
        Me.txtADUserSearch.Size = New System.Drawing.Size(343, 20)
        Me.txtADUserSearch.TabIndex = 3
        '
        'butADUserSearch
        '
        Me.butADUserSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butADUserSearch.Location = New System.Drawing.Point(451, 42)
        Me.butADUserSearch.Name = "butADUserSearch"
        Me.butADUserSearch.Size = New System.Drawing.Size(75, 23)
        Me.butADUserSearch.TabIndex = 4
        Me.butADUserSearch.Text = "Find"
        Me.butADUserSearch.UseVisualStyleBackColor = True
        '
        'lstViewADUser
        '
        Me.lstViewADUser.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstViewADUser.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colGroupName, Me.colGroupDescription, Me.colGroupDomain, Me.colGroupDetail})
        Me.lstViewADUser.ContextMenuStrip = Me.AddADContextMenuStrip
        Me.lstViewADUser.FullRowSelect = True
        Me.lstViewADUser.HideSelection = False
        Me.lstViewADUser.Location = New System.Drawing.Point(6, 72)
        Me.lstViewADUser.Name = "lstViewADUser"
        Me.lstViewADUser.Size = New System.Drawing.Size(520, 275)
        Me.lstViewADUser.SmallImageList = Me.ImageList
        Me.lstViewADUser.TabIndex = 5
        Me.lstViewADUser.UseCompatibleStateImageBehavior = False
        Me.lstViewADUser.View = System.Windows.Forms.View.Details
        '
        'colGroupName
        '
        Me.colGroupName.Text = "Group Name"
        Me.colGroupName.Width = 160
        '
        'colGroupDescription
        '
        Me.colGroupDescription.Text = "Description"
        Me.colGroupDescription.Width = 160
        '
        'colGroupDomain
        '
        Me.colGroupDomain.Text = "Domain"
        Me.colGroupDomain.Width = 100
        '
        'colGroupDetail
        '
        Me.colGroupDetail.Text = "Location"
        Me.colGroupDetail.Width = 250
        '
        'butADGroupShowMembers
        '
        Me.butADGroupShowMembers.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.butADGroupShowMembers.Enabled = False
        Me.butADGroupShowMembers.Location = New System.Drawing.Point(6, 354)
        Me.butADGroupShowMembers.Name = "butADGroupShowMembers"
        Me.butADGroupShowMembers.Size = New System.Drawing.Size(130, 25)
        Me.butADGroupShowMembers.TabIndex = 6
        Me.butADGroupShowMembers.Text = "Show Members..."
        Me.butADGroupShowMembers.UseVisualStyleBackColor = True
        '
        'butADGroupAdd
        '
        Me.butADGroupAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butADGroupAdd.Location = New System.Drawing.Point(406, 354)
        Me.butADGroupAdd.Name = "butADGroupAdd"
        Me.butADGroupAdd.Size = New System.Drawing.Size(120, 25)
        Me.butADGroupAdd.TabIndex = 7
        Me.butADGroupAdd.Text = "Add Group >"
        Me.butADGroupAdd.UseVisualStyleBackColor = True
        '
        'adSitesTab
        '
        Me.adSitesTab.Controls.Add(Me.picboxADSite)
        Me.adSitesTab.Controls.Add(Me.lblADsite)
        Me.adSitesTab.Controls.Add(Me.lblSiteSearch)
        Me.adSitesTab.Controls.Add(Me.txtSiteSearch)
        Me.adSitesTab.Controls.Add(Me.butSiteSearch)
        Me.adSitesTab.Controls.Add(Me.lstViewSite)
        Me.adSitesTab.Controls.Add(Me.lblADsiteWarning)
        Me.adSitesTab.Controls.Add(Me.lnkADSiteWarning)
        Me.adSitesTab.Controls.Add(Me.butSiteManual)
        Me.adSitesTab.Controls.Add(Me.butSiteAdd)
        Me.adSitesTab.Location = New System.Drawing.Point(4, 22)
        Me.adSitesTab.Name = "adSitesTab"
        Me.adSitesTab.Size = New System.Drawing.Size(532, 385)
        Me.adSitesTab.TabIndex = 1
        Me.adSitesTab.Text = "Sites"
        Me.adSitesTab.UseVisualStyleBackColor = True
        '
        'picboxADSite
        '
        Me.picboxADSite.Location = New System.Drawing.Point(6, 6)
        Me.picboxADSite.Name = "picboxADSite"
        Me.picboxADSite.Size = New System.Drawing.Size(32, 32)
        Me.picboxADSite.TabIndex = 0
        Me.picboxADSite.TabStop = False
        '
        'lblADsite
        '
        Me.lblADsite.AutoSize = True
        Me.lblADsite.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblADsite.Location = New System.Drawing.Point(44, 14)
        Me.lblADsite.Name = "lblADsite"
        Me.lblADsite.TabIndex = 1
        Me.lblADsite.Text = "Sites"
        '
        'lblSiteSearch
        '
        Me.lblSiteSearch.AutoSize = True
        Me.lblSiteSearch.Location = New System.Drawing.Point(6, 47)
        Me.lblSiteSearch.Name = "lblSiteSearch"
        Me.lblSiteSearch.TabIndex = 2
        Me.lblSiteSearch.Text = "Site Name:"
        '
        'txtSiteSearch
        '
        Me.txtSiteSearch.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSiteSearch.Location = New System.Drawing.Point(96, 44)
        Me.txtSiteSearch.Name = "txtSiteSearch"
        Me.txtSiteSearch.Size = New System.Drawing.Size(343, 20)
        Me.txtSiteSearch.TabIndex = 3
        '
        'butSiteSearch
        '
        Me.butSiteSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butSiteSearch.Location = New System.Drawing.Point(451, 42)
        Me.butSiteSearch.Name = "butSiteSearch"
        Me.butSiteSearch.Size = New System.Drawing.Size(75, 23)
        Me.butSiteSearch.TabIndex = 4
        Me.butSiteSearch.Text = "Find"
        Me.butSiteSearch.UseVisualStyleBackColor = True
        '
        'lstViewSite
        '
        Me.lstViewSite.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstViewSite.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colSiteName, Me.colSiteDescription, Me.colSiteSubnets})
        Me.lstViewSite.ContextMenuStrip = Me.AddADContextMenuStrip
        Me.lstViewSite.FullRowSelect = True
        Me.lstViewSite.HideSelection = False
        Me.lstViewSite.Location = New System.Drawing.Point(6, 72)
        Me.lstViewSite.Name = "lstViewSite"
        Me.lstViewSite.Size = New System.Drawing.Size(520, 275)
        Me.lstViewSite.SmallImageList = Me.ImageList
        Me.lstViewSite.TabIndex = 5
        Me.lstViewSite.UseCompatibleStateImageBehavior = False
        Me.lstViewSite.View = System.Windows.Forms.View.Details
        '
        'colSiteName
        '
        Me.colSiteName.Text = "Site Name"
        Me.colSiteName.Width = 160
        '
        'colSiteDescription
        '
        Me.colSiteDescription.Text = "Description"
        Me.colSiteDescription.Width = 180
        '
        'colSiteSubnets
        '
        Me.colSiteSubnets.Text = "Subnets"
        Me.colSiteSubnets.Width = 170
        '
        'lblADsiteWarning
        '
        Me.lblADsiteWarning.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblADsiteWarning.ForeColor = System.Drawing.Color.Red
        Me.lblADsiteWarning.Location = New System.Drawing.Point(6, 72)
        Me.lblADsiteWarning.Name = "lblADsiteWarning"
        Me.lblADsiteWarning.Size = New System.Drawing.Size(520, 45)
        Me.lblADsiteWarning.TabIndex = 6
        Me.lblADsiteWarning.Visible = False
        '
        'lnkADSiteWarning
        '
        Me.lnkADSiteWarning.AutoSize = True
        Me.lnkADSiteWarning.Location = New System.Drawing.Point(6, 120)
        Me.lnkADSiteWarning.Name = "lnkADSiteWarning"
        Me.lnkADSiteWarning.TabIndex = 7
        Me.lnkADSiteWarning.TabStop = True
        Me.lnkADSiteWarning.Text = "Message Delivery Modes explained..."
        Me.lnkADSiteWarning.Visible = False
        '
        'butSiteManual
        '
        Me.butSiteManual.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.butSiteManual.Location = New System.Drawing.Point(6, 354)
        Me.butSiteManual.Name = "butSiteManual"
        Me.butSiteManual.Size = New System.Drawing.Size(130, 25)
        Me.butSiteManual.TabIndex = 8
        Me.butSiteManual.Text = "Add Site Manually..."
        Me.butSiteManual.UseVisualStyleBackColor = True
        '
        'butSiteAdd
        '
        Me.butSiteAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butSiteAdd.Location = New System.Drawing.Point(406, 354)
        Me.butSiteAdd.Name = "butSiteAdd"
        Me.butSiteAdd.Size = New System.Drawing.Size(120, 25)
        Me.butSiteAdd.TabIndex = 9
        Me.butSiteAdd.Text = "Add Site >"
        Me.butSiteAdd.UseVisualStyleBackColor = True
        '
        'adDomainTab
        '
        Me.adDomainTab.Controls.Add(Me.picboxADDomain)
        Me.adDomainTab.Controls.Add(Me.lblADdomain)
        Me.adDomainTab.Controls.Add(Me.lblDomainSearch)
        Me.adDomainTab.Controls.Add(Me.txtDomainSearch)
        Me.adDomainTab.Controls.Add(Me.butDomainSearch)
        Me.adDomainTab.Controls.Add(Me.lstViewDomain)
        Me.adDomainTab.Controls.Add(Me.butDomainAdd)
        Me.adDomainTab.Location = New System.Drawing.Point(4, 22)
        Me.adDomainTab.Name = "adDomainTab"
        Me.adDomainTab.Size = New System.Drawing.Size(532, 385)
        Me.adDomainTab.TabIndex = 2
        Me.adDomainTab.Text = "Domains"
        Me.adDomainTab.UseVisualStyleBackColor = True
        '
        'picboxADDomain
        '
        Me.picboxADDomain.Location = New System.Drawing.Point(6, 6)
        Me.picboxADDomain.Name = "picboxADDomain"
        Me.picboxADDomain.Size = New System.Drawing.Size(32, 32)
        Me.picboxADDomain.TabIndex = 0
        Me.picboxADDomain.TabStop = False
        '
        'lblADdomain
        '
        Me.lblADdomain.AutoSize = True
        Me.lblADdomain.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblADdomain.Location = New System.Drawing.Point(44, 14)
        Me.lblADdomain.Name = "lblADdomain"
        Me.lblADdomain.TabIndex = 1
        Me.lblADdomain.Text = "Domains"
        '
        'lblDomainSearch
        '
        Me.lblDomainSearch.AutoSize = True
        Me.lblDomainSearch.Location = New System.Drawing.Point(6, 47)
        Me.lblDomainSearch.Name = "lblDomainSearch"
        Me.lblDomainSearch.TabIndex = 2
        Me.lblDomainSearch.Text = "Domain Name:"
        '
        'txtDomainSearch
        '
        Me.txtDomainSearch.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDomainSearch.Location = New System.Drawing.Point(96, 44)
        Me.txtDomainSearch.Name = "txtDomainSearch"
        Me.txtDomainSearch.Size = New System.Drawing.Size(343, 20)
        Me.txtDomainSearch.TabIndex = 3
        '
        'butDomainSearch
        '
        Me.butDomainSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butDomainSearch.Location = New System.Drawing.Point(451, 42)
        Me.butDomainSearch.Name = "butDomainSearch"
        Me.butDomainSearch.Size = New System.Drawing.Size(75, 23)
        Me.butDomainSearch.TabIndex = 4
        Me.butDomainSearch.Text = "Find"
        Me.butDomainSearch.UseVisualStyleBackColor = True
        '
        'lstViewDomain
        '
        Me.lstViewDomain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstViewDomain.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colDomainName, Me.colDomainFQDN})
        Me.lstViewDomain.ContextMenuStrip = Me.AddADContextMenuStrip
        Me.lstViewDomain.FullRowSelect = True
        Me.lstViewDomain.HideSelection = False
        Me.lstViewDomain.Location = New System.Drawing.Point(6, 72)
        Me.lstViewDomain.Name = "lstViewDomain"
        Me.lstViewDomain.Size = New System.Drawing.Size(520, 275)
        Me.lstViewDomain.SmallImageList = Me.ImageList
        Me.lstViewDomain.TabIndex = 5
        Me.lstViewDomain.UseCompatibleStateImageBehavior = False
        Me.lstViewDomain.View = System.Windows.Forms.View.Details
        '
        'colDomainName
        '
        Me.colDomainName.Text = "Domain Name"
        Me.colDomainName.Width = 200
        '
        'colDomainFQDN
        '
        Me.colDomainFQDN.Text = "DNS Name"
        Me.colDomainFQDN.Width = 280
        '
        'butDomainAdd
        '
        Me.butDomainAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butDomainAdd.Location = New System.Drawing.Point(406, 354)
        Me.butDomainAdd.Name = "butDomainAdd"
        Me.butDomainAdd.Size = New System.Drawing.Size(120, 25)
        Me.butDomainAdd.TabIndex = 6
        Me.butDomainAdd.Text = "Add Domain >"
        Me.butDomainAdd.UseVisualStyleBackColor = True
        '
        'adOUsTab
        '
        Me.adOUsTab.Controls.Add(Me.picboxADOUs)
        Me.adOUsTab.Controls.Add(Me.lblADou)
        Me.adOUsTab.Controls.Add(Me.butOUrefresh)
        Me.adOUsTab.Controls.Add(Me.lblADOUnotes)
        Me.adOUsTab.Controls.Add(Me.TreeViewOUs)
        Me.adOUsTab.Controls.Add(Me.picboxADOUsUsers)
        Me.adOUsTab.Controls.Add(Me.lblADOUSelectedUsers)
        Me.adOUsTab.Controls.Add(Me.lnkADouWarning)
        Me.adOUsTab.Controls.Add(Me.picboxADOUsPCs)
        Me.adOUsTab.Controls.Add(Me.lblADOUSelectedPCs)
        Me.adOUsTab.Controls.Add(Me.butOUsAdd)
        Me.adOUsTab.Location = New System.Drawing.Point(4, 22)
        Me.adOUsTab.Name = "adOUsTab"
        Me.adOUsTab.Size = New System.Drawing.Size(532, 385)
        Me.adOUsTab.TabIndex = 3
        Me.adOUsTab.Text = "Organizational Units"
        Me.adOUsTab.UseVisualStyleBackColor = True
        '
        'picboxADOUs
        '
        Me.picboxADOUs.Location = New System.Drawing.Point(6, 6)
        Me.picboxADOUs.Name = "picboxADOUs"
        Me.picboxADOUs.Size = New System.Drawing.Size(32, 32)
        Me.picboxADOUs.TabIndex = 0
        Me.picboxADOUs.TabStop = False
        '
        'lblADou
        '
        Me.lblADou.AutoSize = True
        Me.lblADou.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblADou.Location = New System.Drawing.Point(44, 14)
        Me.lblADou.Name = "lblADou"
        Me.lblADou.TabIndex = 1
        Me.lblADou.Text = "Organizational Units"
        '
        'butOUrefresh
        '
        Me.butOUrefresh.Location = New System.Drawing.Point(6, 42)
        Me.butOUrefresh.Name = "butOUrefresh"
        Me.butOUrefresh.Size = New System.Drawing.Size(130, 23)
        Me.butOUrefresh.TabIndex = 2
        Me.butOUrefresh.Text = "Load/Refresh OUs"
        Me.butOUrefresh.UseVisualStyleBackColor = True
        '
        'lblADOUnotes
        '
        Me.lblADOUnotes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblADOUnotes.ForeColor = System.Drawing.Color.DimGray
        Me.lblADOUnotes.Location = New System.Drawing.Point(142, 42)
        Me.lblADOUnotes.Name = "lblADOUnotes"
        Me.lblADOUnotes.Size = New System.Drawing.Size(384, 28)
        Me.lblADOUnotes.TabIndex = 3
        Me.lblADOUnotes.Text = "Click Load/Refresh OUs to list the Organizational Units of the domain, then tick the Users or Computers to target."
        '
        'TreeViewOUs
        '
        Me.TreeViewOUs.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TreeViewOUs.CheckBoxes = True
        Me.TreeViewOUs.HideSelection = False
        Me.TreeViewOUs.ImageIndex = 0
        Me.TreeViewOUs.ImageList = Me.ImageListOU
        Me.TreeViewOUs.Location = New System.Drawing.Point(6, 72)
        Me.TreeViewOUs.Name = "TreeViewOUs"
        Me.TreeViewOUs.SelectedImageIndex = 0
        Me.TreeViewOUs.Size = New System.Drawing.Size(520, 252)
        Me.TreeViewOUs.TabIndex = 4
        '
        'picboxADOUsUsers
        '
        Me.picboxADOUsUsers.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.picboxADOUsUsers.Location = New System.Drawing.Point(6, 330)
        Me.picboxADOUsUsers.Name = "picboxADOUsUsers"
        Me.picboxADOUsUsers.Size = New System.Drawing.Size(16, 16)
        Me.picboxADOUsUsers.TabIndex = 5
        Me.picboxADOUsUsers.TabStop = False
        '
        'lblADOUSelectedUsers
        '
        Me.lblADOUSelectedUsers.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblADOUSelectedUsers.AutoSize = True
        Me.lblADOUSelectedUsers.Location = New System.Drawing.Point(26, 331)
        Me.lblADOUSelectedUsers.Name = "lblADOUSelectedUsers"
        Me.lblADOUSelectedUsers.TabIndex = 6
        Me.lblADOUSelectedUsers.Text = "0 - Users"
        '
        'lnkADouWarning
        '
        Me.lnkADouWarning.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lnkADouWarning.AutoSize = True
        Me.lnkADouWarning.Location = New System.Drawing.Point(150, 357)
        Me.lnkADouWarning.Name = "lnkADouWarning"
        Me.lnkADouWarning.TabIndex = 7
        Me.lnkADouWarning.TabStop = True
        Me.lnkADouWarning.Text = "Message Delivery Modes explained..."
        Me.lnkADouWarning.Visible = False
        '
        'picboxADOUsPCs
        '
        Me.picboxADOUsPCs.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.picboxADOUsPCs.Location = New System.Drawing.Point(6, 356)
        Me.picboxADOUsPCs.Name = "picboxADOUsPCs"
        Me.picboxADOUsPCs.Size = New System.Drawing.Size(16, 16)
        Me.picboxADOUsPCs.TabIndex = 8
        Me.picboxADOUsPCs.TabStop = False
        '
        'lblADOUSelectedPCs
        '
        Me.lblADOUSelectedPCs.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblADOUSelectedPCs.AutoSize = True
        Me.lblADOUSelectedPCs.Location = New System.Drawing.Point(26, 357)
        Me.lblADOUSelectedPCs.Name = "lblADOUSelectedPCs"
        Me.lblADOUSelectedPCs.TabIndex = 9
        Me.lblADOUSelectedPCs.Text = "0 - Computers"
        '
        'butOUsAdd
        '
        Me.butOUsAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butOUsAdd.Enabled = False
        Me.butOUsAdd.Location = New System.Drawing.Point(406, 354)
        Me.butOUsAdd.Name = "butOUsAdd"
        Me.butOUsAdd.Size = New System.Drawing.Size(120, 25)
        Me.butOUsAdd.TabIndex = 10
        Me.butOUsAdd.Text = "Add Selected >"
        Me.butOUsAdd.UseVisualStyleBackColor = True
        '
        'adCompUserTab
        '
        Me.adCompUserTab.Controls.Add(Me.picboxADindividualSearch)
        Me.adCompUserTab.Controls.Add(Me.lblADindividual)
        Me.adCompUserTab.Controls.Add(Me.lblADindTYPEsearch)
        Me.adCompUserTab.Controls.Add(Me.cmbADindSearch)
        Me.adCompUserTab.Controls.Add(Me.lblADindNAMEsearch)
        Me.adCompUserTab.Controls.Add(Me.txtADindNameSearch)
        Me.adCompUserTab.Controls.Add(Me.butADindSearch)
        Me.adCompUserTab.Controls.Add(Me.lblADindCOMPUTERsearch)
        Me.adCompUserTab.Controls.Add(Me.lstViewADindividual)
        Me.adCompUserTab.Controls.Add(Me.lblADComputerWarning)
        Me.adCompUserTab.Controls.Add(Me.lnkADComputerWarning)
        Me.adCompUserTab.Controls.Add(Me.butADindividualManual)
        Me.adCompUserTab.Controls.Add(Me.butADindividualAdd)
        Me.adCompUserTab.Location = New System.Drawing.Point(4, 22)
        Me.adCompUserTab.Name = "adCompUserTab"
        Me.adCompUserTab.Size = New System.Drawing.Size(532, 385)
        Me.adCompUserTab.TabIndex = 4
        Me.adCompUserTab.Text = "Computer/User"
        Me.adCompUserTab.UseVisualStyleBackColor = True
        '
        'picboxADindividualSearch
        '
        Me.picboxADindividualSearch.Location = New System.Drawing.Point(6, 6)
        Me.picboxADindividualSearch.Name = "picboxADindividualSearch"
        Me.picboxADindividualSearch.Size = New System.Drawing.Size(32, 32)
        Me.picboxADindividualSearch.TabIndex = 0
        Me.picboxADindividualSearch.TabStop = False
        '
        'lblADindividual
        '
        Me.lblADindividual.AutoSize = True
        Me.lblADindividual.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblADindividual.Location = New System.Drawing.Point(44, 14)
        Me.lblADindividual.Name = "lblADindividual"
        Me.lblADindividual.TabIndex = 1
        Me.lblADindividual.Text = "Computer/User"
        '
        'lblADindTYPEsearch
        '
        Me.lblADindTYPEsearch.AutoSize = True
        Me.lblADindTYPEsearch.Location = New System.Drawing.Point(6, 47)
        Me.lblADindTYPEsearch.Name = "lblADindTYPEsearch"
        Me.lblADindTYPEsearch.TabIndex = 2
        Me.lblADindTYPEsearch.Text = "Search For:"
        '
        'cmbADindSearch
        '
        Me.cmbADindSearch.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbADindSearch.Items.AddRange(New Object() {"Computers", "Users (Search via Name)", "Users (Search via Username)"})
        Me.cmbADindSearch.Location = New System.Drawing.Point(80, 44)
        Me.cmbADindSearch.Name = "cmbADindSearch"
        Me.cmbADindSearch.SelectedIndex = 0
        Me.cmbADindSearch.Size = New System.Drawing.Size(175, 21)
        Me.cmbADindSearch.TabIndex = 3
        '
        'lblADindNAMEsearch
        '
        Me.lblADindNAMEsearch.AutoSize = True
        Me.lblADindNAMEsearch.Location = New System.Drawing.Point(263, 47)
        Me.lblADindNAMEsearch.Name = "lblADindNAMEsearch"
        Me.lblADindNAMEsearch.TabIndex = 4
        Me.lblADindNAMEsearch.Text = "Name:"
        '
        'txtADindNameSearch
        '
        Me.txtADindNameSearch.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtADindNameSearch.Location = New System.Drawing.Point(306, 44)
        Me.txtADindNameSearch.Name = "txtADindNameSearch"
        Me.txtADindNameSearch.Size = New System.Drawing.Size(139, 20)
        Me.txtADindNameSearch.TabIndex = 5
        '
        'butADindSearch
        '
        Me.butADindSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butADindSearch.Location = New System.Drawing.Point(451, 42)
        Me.butADindSearch.Name = "butADindSearch"
        Me.butADindSearch.Size = New System.Drawing.Size(75, 23)
        Me.butADindSearch.TabIndex = 6
        Me.butADindSearch.Text = "Find"
        Me.butADindSearch.UseVisualStyleBackColor = True
        '
        'lblADindCOMPUTERsearch
        '
        Me.lblADindCOMPUTERsearch.AutoSize = True
        Me.lblADindCOMPUTERsearch.ForeColor = System.Drawing.Color.DimGray
        Me.lblADindCOMPUTERsearch.Location = New System.Drawing.Point(6, 70)
        Me.lblADindCOMPUTERsearch.Name = "lblADindCOMPUTERsearch"
        Me.lblADindCOMPUTERsearch.TabIndex = 7
        Me.lblADindCOMPUTERsearch.Text = "Leave the Name box empty and click Find to list all."
        '
        'lstViewADindividual
        '
        Me.lstViewADindividual.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstViewADindividual.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colIndName, Me.colIndDescription, Me.colIndDomain, Me.colIndSAM})
        Me.lstViewADindividual.ContextMenuStrip = Me.AddADContextMenuStrip
        Me.lstViewADindividual.FullRowSelect = True
        Me.lstViewADindividual.HideSelection = False
        Me.lstViewADindividual.Location = New System.Drawing.Point(6, 88)
        Me.lstViewADindividual.Name = "lstViewADindividual"
        Me.lstViewADindividual.Size = New System.Drawing.Size(520, 220)
        Me.lstViewADindividual.SmallImageList = Me.ImageList
        Me.lstViewADindividual.TabIndex = 8
        Me.lstViewADindividual.UseCompatibleStateImageBehavior = False
        Me.lstViewADindividual.View = System.Windows.Forms.View.Details
        '
        'colIndName
        '
        Me.colIndName.Text = "Name"
        Me.colIndName.Width = 150
        '
        'colIndDescription
        '
        Me.colIndDescription.Text = "Description"
        Me.colIndDescription.Width = 160
        '
        'colIndDomain
        '
        Me.colIndDomain.Text = "Domain"
        Me.colIndDomain.Width = 100
        '
        'colIndSAM
        '
        Me.colIndSAM.Text = "Username"
        Me.colIndSAM.Width = 100
        '
        'lblADComputerWarning
        '
        Me.lblADComputerWarning.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblADComputerWarning.AutoSize = True
        Me.lblADComputerWarning.ForeColor = System.Drawing.Color.Red
        Me.lblADComputerWarning.Location = New System.Drawing.Point(6, 313)
        Me.lblADComputerWarning.Name = "lblADComputerWarning"
        Me.lblADComputerWarning.TabIndex = 9
        Me.lblADComputerWarning.Text = "* Users not available due to the Message Delivery Mode"
        Me.lblADComputerWarning.Visible = False
        '
        'lnkADComputerWarning
        '
        Me.lnkADComputerWarning.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lnkADComputerWarning.AutoSize = True
        Me.lnkADComputerWarning.Location = New System.Drawing.Point(6, 331)
        Me.lnkADComputerWarning.Name = "lnkADComputerWarning"
        Me.lnkADComputerWarning.TabIndex = 10
        Me.lnkADComputerWarning.TabStop = True
        Me.lnkADComputerWarning.Text = "Message Delivery Modes explained..."
        Me.lnkADComputerWarning.Visible = False
        '
        'butADindividualManual
        '
        Me.butADindividualManual.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.butADindividualManual.Location = New System.Drawing.Point(6, 354)
        Me.butADindividualManual.Name = "butADindividualManual"
        Me.butADindividualManual.Size = New System.Drawing.Size(180, 25)
        Me.butADindividualManual.TabIndex = 11
        Me.butADindividualManual.Text = "Add Computer/User Manually"
        Me.butADindividualManual.UseVisualStyleBackColor = True
        '
        'butADindividualAdd
        '
        Me.butADindividualAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butADindividualAdd.Location = New System.Drawing.Point(406, 354)
        Me.butADindividualAdd.Name = "butADindividualAdd"
        Me.butADindividualAdd.Size = New System.Drawing.Size(120, 25)
        Me.butADindividualAdd.TabIndex = 12
        Me.butADindividualAdd.Text = "Add >"
        Me.butADindividualAdd.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lstViewTargets)
        Me.GroupBox1.Controls.Add(Me.butRemove)
        Me.GroupBox1.Controls.Add(Me.butADSaveAs)
        Me.GroupBox1.Controls.Add(Me.butSaveTarget)
        Me.GroupBox1.Controls.Add(Me.lblGroupOpenGuid)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(332, 515)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Selected Targets"
        '
        'lstViewTargets
        '
        Me.lstViewTargets.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstViewTargets.BackColor = System.Drawing.Color.White
        Me.lstViewTargets.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colName, Me.colType, Me.colDomain, Me.colDetail})
        Me.lstViewTargets.ContextMenuStrip = Me.RemoveADContextMenuStrip
        Me.lstViewTargets.FullRowSelect = True
        Me.lstViewTargets.HideSelection = False
        Me.lstViewTargets.Location = New System.Drawing.Point(6, 19)
        Me.lstViewTargets.Name = "lstViewTargets"
        Me.lstViewTargets.Size = New System.Drawing.Size(320, 455)
        Me.lstViewTargets.SmallImageList = Me.ImageList
        Me.lstViewTargets.TabIndex = 0
        Me.lstViewTargets.UseCompatibleStateImageBehavior = False
        Me.lstViewTargets.View = System.Windows.Forms.View.Details
        '
        'colName
        '
        Me.colName.Text = "Name"
        Me.colName.Width = 120
        '
        'colType
        '
        Me.colType.Text = "Type"
        Me.colType.Width = 80
        '
        'colDomain
        '
        Me.colDomain.Text = "Domain"
        Me.colDomain.Width = 90
        '
        'colDetail
        '
        Me.colDetail.Text = "Detail"
        Me.colDetail.Width = 200
        '
        'butRemove
        '
        Me.butRemove.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.butRemove.Location = New System.Drawing.Point(6, 482)
        Me.butRemove.Name = "butRemove"
        Me.butRemove.Size = New System.Drawing.Size(75, 25)
        Me.butRemove.TabIndex = 1
        Me.butRemove.Text = "< Remove"
        Me.butRemove.UseVisualStyleBackColor = True
        '
        'butADSaveAs
        '
        Me.butADSaveAs.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.butADSaveAs.Location = New System.Drawing.Point(87, 482)
        Me.butADSaveAs.Name = "butADSaveAs"
        Me.butADSaveAs.Size = New System.Drawing.Size(80, 25)
        Me.butADSaveAs.TabIndex = 2
        Me.butADSaveAs.Text = "Save As..."
        Me.butADSaveAs.UseVisualStyleBackColor = True
        '
        'butSaveTarget
        '
        Me.butSaveTarget.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.butSaveTarget.Enabled = False
        Me.butSaveTarget.Location = New System.Drawing.Point(173, 482)
        Me.butSaveTarget.Name = "butSaveTarget"
        Me.butSaveTarget.Size = New System.Drawing.Size(75, 25)
        Me.butSaveTarget.TabIndex = 3
        Me.butSaveTarget.Text = "Save"
        Me.butSaveTarget.UseVisualStyleBackColor = True
        '
        'lblGroupOpenGuid
        '
        Me.lblGroupOpenGuid.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblGroupOpenGuid.Location = New System.Drawing.Point(254, 487)
        Me.lblGroupOpenGuid.Name = "lblGroupOpenGuid"
        Me.lblGroupOpenGuid.Size = New System.Drawing.Size(10, 15)
        Me.lblGroupOpenGuid.TabIndex = 4
        Me.lblGroupOpenGuid.Visible = False
        '
        'alertSendTab
        '
        Me.alertSendTab.Controls.Add(Me.SplitContainerSend)
        Me.alertSendTab.Controls.Add(Me.SendTopPanel)
        Me.alertSendTab.Location = New System.Drawing.Point(4, 22)
        Me.alertSendTab.Name = "alertSendTab"
        Me.alertSendTab.Size = New System.Drawing.Size(876, 515)
        Me.alertSendTab.TabIndex = 2
        Me.alertSendTab.Text = "3. Send"
        Me.alertSendTab.UseVisualStyleBackColor = True
        '
        'SendTopPanel
        '
        Me.SendTopPanel.Controls.Add(Me.lblSendTopTitle)
        Me.SendTopPanel.Controls.Add(Me.lblSendTopSummary)
        Me.SendTopPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.SendTopPanel.Location = New System.Drawing.Point(0, 0)
        Me.SendTopPanel.Name = "SendTopPanel"
        Me.SendTopPanel.Size = New System.Drawing.Size(876, 44)
        Me.SendTopPanel.TabIndex = 0
        '
        'lblSendTopTitle
        '
        Me.lblSendTopTitle.AutoSize = True
        Me.lblSendTopTitle.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSendTopTitle.Location = New System.Drawing.Point(6, 4)
        Me.lblSendTopTitle.Name = "lblSendTopTitle"
        Me.lblSendTopTitle.TabIndex = 0
        Me.lblSendTopTitle.Text = "Send Message"
        '
        'lblSendTopSummary
        '
        Me.lblSendTopSummary.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSendTopSummary.ForeColor = System.Drawing.Color.DimGray
        Me.lblSendTopSummary.Location = New System.Drawing.Point(6, 24)
        Me.lblSendTopSummary.Name = "lblSendTopSummary"
        Me.lblSendTopSummary.Size = New System.Drawing.Size(864, 18)
        Me.lblSendTopSummary.TabIndex = 1
        Me.lblSendTopSummary.Text = "Check the summary of the Message, its Display Options and Targets below, then click Send Message."
        '
        'SplitContainerSend
        '
        Me.SplitContainerSend.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerSend.Location = New System.Drawing.Point(0, 44)
        Me.SplitContainerSend.Name = "SplitContainerSend"
        '
        'SplitContainerSend.Panel1
        '
        Me.SplitContainerSend.Panel1.Controls.Add(Me.SplitContainerSendLEFT)
        '
        'SplitContainerSend.Panel2
        '
        Me.SplitContainerSend.Panel2.Controls.Add(Me.GroupBox4)
        Me.SplitContainerSend.Size = New System.Drawing.Size(876, 471)
        Me.SplitContainerSend.SplitterDistance = 480
        Me.SplitContainerSend.TabIndex = 1
        '
        'SplitContainerSendLEFT
        '
        Me.SplitContainerSendLEFT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerSendLEFT.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainerSendLEFT.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerSendLEFT.Name = "SplitContainerSendLEFT"
        Me.SplitContainerSendLEFT.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainerSendLEFT.Panel1
        '
        Me.SplitContainerSendLEFT.Panel1.Controls.Add(Me.GroupBoxSendMessage)
        '
        'SplitContainerSendLEFT.Panel2
        '
        Me.SplitContainerSendLEFT.Panel2.Controls.Add(Me.GroupBoxSendDisplay)
        Me.SplitContainerSendLEFT.Size = New System.Drawing.Size(480, 471)
        Me.SplitContainerSendLEFT.SplitterDistance = 300
        Me.SplitContainerSendLEFT.TabIndex = 0
        '
        'GroupBoxSendMessage
        '
        Me.GroupBoxSendMessage.Controls.Add(Me.rtbMessageSummary)
        Me.GroupBoxSendMessage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBoxSendMessage.Location = New System.Drawing.Point(0, 0)
        Me.GroupBoxSendMessage.Name = "GroupBoxSendMessage"
        Me.GroupBoxSendMessage.Size = New System.Drawing.Size(480, 300)
        Me.GroupBoxSendMessage.TabIndex = 0
        Me.GroupBoxSendMessage.TabStop = False
        Me.GroupBoxSendMessage.Text = "Message Title:"
        '
        'rtbMessageSummary
        '
        Me.rtbMessageSummary.BackColor = System.Drawing.Color.White
        Me.rtbMessageSummary.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rtbMessageSummary.Location = New System.Drawing.Point(3, 16)
        Me.rtbMessageSummary.Name = "rtbMessageSummary"
        Me.rtbMessageSummary.Size = New System.Drawing.Size(474, 281)
        Me.rtbMessageSummary.TabIndex = 0
        Me.rtbMessageSummary.Text = ""
        '
        'GroupBoxSendDisplay
        '
        Me.GroupBoxSendDisplay.Controls.Add(Me.pbDisplaySummary)
        Me.GroupBoxSendDisplay.Controls.Add(Me.pbDisplaySummaryBalloon)
        Me.GroupBoxSendDisplay.Controls.Add(Me.txtSendOptions)
        Me.GroupBoxSendDisplay.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBoxSendDisplay.Location = New System.Drawing.Point(0, 0)
        Me.GroupBoxSendDisplay.Name = "GroupBoxSendDisplay"
        Me.GroupBoxSendDisplay.Size = New System.Drawing.Size(480, 167)
        Me.GroupBoxSendDisplay.TabIndex = 0
        Me.GroupBoxSendDisplay.TabStop = False
        Me.GroupBoxSendDisplay.Text = "Display Options"
        '
        'pbDisplaySummary
        '
        Me.pbDisplaySummary.BackColor = System.Drawing.Color.SteelBlue
        Me.pbDisplaySummary.Location = New System.Drawing.Point(8, 20)
        Me.pbDisplaySummary.Name = "pbDisplaySummary"
        Me.pbDisplaySummary.Size = New System.Drawing.Size(133, 107)
        Me.pbDisplaySummary.TabIndex = 0
        Me.pbDisplaySummary.TabStop = False
        '
        'pbDisplaySummaryBalloon
        '
        Me.pbDisplaySummaryBalloon.BackColor = System.Drawing.Color.SteelBlue
        Me.pbDisplaySummaryBalloon.Location = New System.Drawing.Point(8, 20)
        Me.pbDisplaySummaryBalloon.Name = "pbDisplaySummaryBalloon"
        Me.pbDisplaySummaryBalloon.Size = New System.Drawing.Size(133, 107)
        Me.pbDisplaySummaryBalloon.TabIndex = 1
        Me.pbDisplaySummaryBalloon.TabStop = False
        Me.pbDisplaySummaryBalloon.Visible = False
        '
        'txtSendOptions
        '
        Me.txtSendOptions.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSendOptions.BackColor = System.Drawing.Color.White
        Me.txtSendOptions.Location = New System.Drawing.Point(148, 20)
        Me.txtSendOptions.Multiline = True
        Me.txtSendOptions.Name = "txtSendOptions"
        Me.txtSendOptions.ReadOnly = True
        Me.txtSendOptions.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtSendOptions.Size = New System.Drawing.Size(324, 139)
        Me.txtSendOptions.TabIndex = 2
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.ListViewSendTargets)
        Me.GroupBox4.Controls.Add(Me.butSendPreview)
        Me.GroupBox4.Controls.Add(Me.butSendSEND)
        Me.GroupBox4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox4.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(392, 471)
        Me.GroupBox4.TabIndex = 0
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Selected Targets"
        '
        'ListViewSendTargets
        '
        Me.ListViewSendTargets.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListViewSendTargets.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colSendName, Me.colSendType, Me.colSendDomain, Me.colSendDetail})
        Me.ListViewSendTargets.FullRowSelect = True
        Me.ListViewSendTargets.Location = New System.Drawing.Point(6, 19)
        Me.ListViewSendTargets.Name = "ListViewSendTargets"
        Me.ListViewSendTargets.Size = New System.Drawing.Size(380, 408)
        Me.ListViewSendTargets.SmallImageList = Me.ImageList
        Me.ListViewSendTargets.TabIndex = 0
        Me.ListViewSendTargets.UseCompatibleStateImageBehavior = False
        Me.ListViewSendTargets.View = System.Windows.Forms.View.Details
        '
        'colSendName
        '
        Me.colSendName.Text = "Name"
        Me.colSendName.Width = 120
        '
        'colSendType
        '
        Me.colSendType.Text = "Type"
        Me.colSendType.Width = 80
        '
        'colSendDomain
        '
        Me.colSendDomain.Text = "Domain"
        Me.colSendDomain.Width = 90
        '
        'colSendDetail
        '
        Me.colSendDetail.Text = "Detail"
        Me.colSendDetail.Width = 200
        '
        'butSendPreview
        '
        Me.butSendPreview.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.butSendPreview.Location = New System.Drawing.Point(6, 435)
        Me.butSendPreview.Name = "butSendPreview"
        Me.butSendPreview.Size = New System.Drawing.Size(90, 28)
        Me.butSendPreview.TabIndex = 1
        Me.butSendPreview.Text = "Preview"
        Me.butSendPreview.UseVisualStyleBackColor = True
        '
        'butSendSEND
        '
        Me.butSendSEND.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butSendSEND.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.butSendSEND.Location = New System.Drawing.Point(266, 435)
        Me.butSendSEND.Name = "butSendSEND"
        Me.butSendSEND.Size = New System.Drawing.Size(120, 28)
        Me.butSendSEND.TabIndex = 2
        Me.butSendSEND.Text = "Send Message"
        Me.butSendSEND.UseVisualStyleBackColor = True
        '
        'alertAdvancedTab
        '
        Me.alertAdvancedTab.AutoScroll = True
        Me.alertAdvancedTab.Controls.Add(Me.GroupBox2)
        Me.alertAdvancedTab.Controls.Add(Me.GroupBox3)
        Me.alertAdvancedTab.Location = New System.Drawing.Point(4, 22)
        Me.alertAdvancedTab.Name = "alertAdvancedTab"
        Me.alertAdvancedTab.Size = New System.Drawing.Size(876, 515)
        Me.alertAdvancedTab.TabIndex = 3
        Me.alertAdvancedTab.Text = "Advanced"
        Me.alertAdvancedTab.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.picboxAdvDisplay)
        Me.GroupBox2.Controls.Add(Me.picboxAdvDisplayBalloon)
        Me.GroupBox2.Controls.Add(Me.lblAdvStyle)
        Me.GroupBox2.Controls.Add(Me.cmbBoxAdvStyle)
        Me.GroupBox2.Controls.Add(Me.lblAdvAppearance)
        Me.GroupBox2.Controls.Add(Me.cmbBoxAdvAppearance)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(372, 375)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Display Style"
        '
        'picboxAdvDisplay
        '
        Me.picboxAdvDisplay.BackColor = System.Drawing.Color.SteelBlue
        Me.picboxAdvDisplay.Location = New System.Drawing.Point(11, 80)
        Me.picboxAdvDisplay.Name = "picboxAdvDisplay"
        Me.picboxAdvDisplay.Size = New System.Drawing.Size(350, 280)
        Me.picboxAdvDisplay.TabIndex = 4
        Me.picboxAdvDisplay.TabStop = False
        '
        'picboxAdvDisplayBalloon
        '
        Me.picboxAdvDisplayBalloon.BackColor = System.Drawing.Color.SteelBlue
        Me.picboxAdvDisplayBalloon.Location = New System.Drawing.Point(11, 80)
        Me.picboxAdvDisplayBalloon.Name = "picboxAdvDisplayBalloon"
        Me.picboxAdvDisplayBalloon.Size = New System.Drawing.Size(350, 280)
        Me.picboxAdvDisplayBalloon.TabIndex = 5
        Me.picboxAdvDisplayBalloon.TabStop = False
        Me.picboxAdvDisplayBalloon.Visible = False
        '
        'lblAdvStyle
        '
        Me.lblAdvStyle.AutoSize = True
        Me.lblAdvStyle.Location = New System.Drawing.Point(11, 25)
        Me.lblAdvStyle.Name = "lblAdvStyle"
        Me.lblAdvStyle.TabIndex = 0
        Me.lblAdvStyle.Text = "Style:"
        '
        'cmbBoxAdvStyle
        '
        Me.cmbBoxAdvStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBoxAdvStyle.Items.AddRange(New Object() {"Centre Screen", "Fullscreen", "Banner", "Minimised", "Custom", "Balloon"})
        Me.cmbBoxAdvStyle.Location = New System.Drawing.Point(95, 22)
        Me.cmbBoxAdvStyle.Name = "cmbBoxAdvStyle"
        Me.cmbBoxAdvStyle.SelectedIndex = 0
        Me.cmbBoxAdvStyle.Size = New System.Drawing.Size(170, 21)
        Me.cmbBoxAdvStyle.TabIndex = 1
        '
        'lblAdvAppearance
        '
        Me.lblAdvAppearance.AutoSize = True
        Me.lblAdvAppearance.Location = New System.Drawing.Point(11, 52)
        Me.lblAdvAppearance.Name = "lblAdvAppearance"
        Me.lblAdvAppearance.TabIndex = 2
        Me.lblAdvAppearance.Text = "Appearance:"
        '
        'cmbBoxAdvAppearance
        '
        Me.cmbBoxAdvAppearance.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBoxAdvAppearance.Items.AddRange(New Object() {"Instant", "Slide from Left", "Slide from Right", "Slide from Top", "Slide from Bottom", "Fade In"})
        Me.cmbBoxAdvAppearance.Location = New System.Drawing.Point(95, 49)
        Me.cmbBoxAdvAppearance.Name = "cmbBoxAdvAppearance"
        Me.cmbBoxAdvAppearance.SelectedIndex = 0
        Me.cmbBoxAdvAppearance.Size = New System.Drawing.Size(170, 21)
        Me.cmbBoxAdvAppearance.TabIndex = 3
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.Controls.Add(Me.lblAdvTitle)
        Me.GroupBox3.Controls.Add(Me.txtAdvTitle)
        Me.GroupBox3.Controls.Add(Me.ChkAdvFrom)
        Me.GroupBox3.Controls.Add(Me.txtAdvFrom)
        Me.GroupBox3.Controls.Add(Me.ChkAdvSound)
        Me.GroupBox3.Controls.Add(Me.ChkAdvOnTop)
        Me.GroupBox3.Controls.Add(Me.ChkAdvOverride)
        Me.GroupBox3.Controls.Add(Me.ChkAdvAutoClose)
        Me.GroupBox3.Controls.Add(Me.nUDAdvHours)
        Me.GroupBox3.Controls.Add(Me.lblAdvHours)
        Me.GroupBox3.Controls.Add(Me.nUDAdvMinutes)
        Me.GroupBox3.Controls.Add(Me.lblAdvMinutes)
        Me.GroupBox3.Controls.Add(Me.lblAdvAutoClose)
        Me.GroupBox3.Controls.Add(Me.chkadvShowAtLogin)
        Me.GroupBox3.Controls.Add(Me.lblAdvDisplayLogin)
        Me.GroupBox3.Controls.Add(Me.lblAdvExpiresDate)
        Me.GroupBox3.Controls.Add(Me.DateTimePicker1)
        Me.GroupBox3.Controls.Add(Me.chkadvCurrentLoginTargets)
        Me.GroupBox3.Controls.Add(Me.chkadvDisplayEveryLogin)
        Me.GroupBox3.Location = New System.Drawing.Point(384, 6)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(486, 375)
        Me.GroupBox3.TabIndex = 1
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Message Options"
        '
        'lblAdvTitle
        '
        Me.lblAdvTitle.AutoSize = True
        Me.lblAdvTitle.Location = New System.Drawing.Point(11, 25)
        Me.lblAdvTitle.Name = "lblAdvTitle"
        Me.lblAdvTitle.TabIndex = 0
        Me.lblAdvTitle.Text = "Message Title:"
        '
        'txtAdvTitle
        '
        Me.txtAdvTitle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAdvTitle.DataBindings.Add(New System.Windows.Forms.Binding("Text", Global.EvraFen.My.MySettings.Default, "AdvTitle", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.txtAdvTitle.Location = New System.Drawing.Point(110, 22)
        Me.txtAdvTitle.Name = "txtAdvTitle"
        Me.txtAdvTitle.Size = New System.Drawing.Size(366, 20)
        Me.txtAdvTitle.TabIndex = 1
        Me.txtAdvTitle.Text = Global.EvraFen.My.MySettings.Default.AdvTitle
        '
        'ChkAdvFrom
        '
        Me.ChkAdvFrom.AutoSize = True
        Me.ChkAdvFrom.Location = New System.Drawing.Point(11, 50)
        Me.ChkAdvFrom.Name = "ChkAdvFrom"
        Me.ChkAdvFrom.TabIndex = 2
        Me.ChkAdvFrom.Text = "From:"
        Me.ChkAdvFrom.UseVisualStyleBackColor = True
        '
        'txtAdvFrom
        '
        Me.txtAdvFrom.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtAdvFrom.Enabled = False
        Me.txtAdvFrom.Location = New System.Drawing.Point(110, 48)
        Me.txtAdvFrom.Name = "txtAdvFrom"
        Me.txtAdvFrom.Size = New System.Drawing.Size(366, 20)
        Me.txtAdvFrom.TabIndex = 3
        '
        'ChkAdvSound
        '
        Me.ChkAdvSound.AutoSize = True
        Me.ChkAdvSound.Location = New System.Drawing.Point(11, 78)
        Me.ChkAdvSound.Name = "ChkAdvSound"
        Me.ChkAdvSound.TabIndex = 4
        Me.ChkAdvSound.Text = "Play Sound on Displaying Message"
        Me.ChkAdvSound.UseVisualStyleBackColor = True
        '
        'ChkAdvOnTop
        '
        Me.ChkAdvOnTop.AutoSize = True
        Me.ChkAdvOnTop.Location = New System.Drawing.Point(11, 101)
        Me.ChkAdvOnTop.Name = "ChkAdvOnTop"
        Me.ChkAdvOnTop.TabIndex = 5
        Me.ChkAdvOnTop.Text = "Appear Over Other Programs"
        Me.ChkAdvOnTop.UseVisualStyleBackColor = True
        '
        'ChkAdvOverride
        '
        Me.ChkAdvOverride.AutoSize = True
        Me.ChkAdvOverride.Location = New System.Drawing.Point(11, 124)
        Me.ChkAdvOverride.Name = "ChkAdvOverride"
        Me.ChkAdvOverride.TabIndex = 6
        Me.ChkAdvOverride.Text = "Appear As Urgent Message"
        Me.ChkAdvOverride.UseVisualStyleBackColor = True
        '
        'ChkAdvAutoClose
        '
        Me.ChkAdvAutoClose.AutoSize = True
        Me.ChkAdvAutoClose.Location = New System.Drawing.Point(11, 150)
        Me.ChkAdvAutoClose.Name = "ChkAdvAutoClose"
        Me.ChkAdvAutoClose.TabIndex = 7
        Me.ChkAdvAutoClose.Text = "Auto Close Message After:"
        Me.ChkAdvAutoClose.UseVisualStyleBackColor = True
        '
        'nUDAdvHours
        '
        Me.nUDAdvHours.Enabled = False
        Me.nUDAdvHours.Location = New System.Drawing.Point(30, 174)
        Me.nUDAdvHours.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.nUDAdvHours.Name = "nUDAdvHours"
        Me.nUDAdvHours.Size = New System.Drawing.Size(50, 20)
        Me.nUDAdvHours.TabIndex = 8
        '
        'lblAdvHours
        '
        Me.lblAdvHours.AutoSize = True
        Me.lblAdvHours.Enabled = False
        Me.lblAdvHours.Location = New System.Drawing.Point(84, 177)
        Me.lblAdvHours.Name = "lblAdvHours"
        Me.lblAdvHours.TabIndex = 9
        Me.lblAdvHours.Text = "Hours"
        '
        'nUDAdvMinutes
        '
        Me.nUDAdvMinutes.Enabled = False
        Me.nUDAdvMinutes.Location = New System.Drawing.Point(140, 174)
        Me.nUDAdvMinutes.Maximum = New Decimal(New Integer() {59, 0, 0, 0})
        Me.nUDAdvMinutes.Name = "nUDAdvMinutes"
        Me.nUDAdvMinutes.Size = New System.Drawing.Size(50, 20)
        Me.nUDAdvMinutes.TabIndex = 10
        '
        'lblAdvMinutes
        '
        Me.lblAdvMinutes.AutoSize = True
        Me.lblAdvMinutes.Enabled = False
        Me.lblAdvMinutes.Location = New System.Drawing.Point(194, 177)
        Me.lblAdvMinutes.Name = "lblAdvMinutes"
        Me.lblAdvMinutes.TabIndex = 11
        Me.lblAdvMinutes.Text = "Minutes"
        '
        'lblAdvAutoClose
        '
        Me.lblAdvAutoClose.AutoSize = True
        Me.lblAdvAutoClose.ForeColor = System.Drawing.Color.DimGray
        Me.lblAdvAutoClose.Location = New System.Drawing.Point(30, 198)
        Me.lblAdvAutoClose.Name = "lblAdvAutoClose"
        Me.lblAdvAutoClose.TabIndex = 12
        Me.lblAdvAutoClose.Text = "(User Must Close the Message)"
        '
        'chkadvShowAtLogin
        '
        Me.chkadvShowAtLogin.AutoSize = True
        Me.chkadvShowAtLogin.Location = New System.Drawing.Point(11, 224)
        Me.chkadvShowAtLogin.Name = "chkadvShowAtLogin"
        Me.chkadvShowAtLogin.TabIndex = 13
        Me.chkadvShowAtLogin.Text = "Display Message at Login"
        Me.chkadvShowAtLogin.UseVisualStyleBackColor = True
        '
        'lblAdvDisplayLogin
        '
        Me.lblAdvDisplayLogin.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblAdvDisplayLogin.ForeColor = System.Drawing.Color.DimGray
        Me.lblAdvDisplayLogin.Location = New System.Drawing.Point(30, 247)
        Me.lblAdvDisplayLogin.Name = "lblAdvDisplayLogin"
        Me.lblAdvDisplayLogin.Size = New System.Drawing.Size(446, 45)
        Me.lblAdvDisplayLogin.TabIndex = 14
        '
        'lblAdvExpiresDate
        '
        Me.lblAdvExpiresDate.AutoSize = True
        Me.lblAdvExpiresDate.Enabled = False
        Me.lblAdvExpiresDate.Location = New System.Drawing.Point(30, 298)
        Me.lblAdvExpiresDate.Name = "lblAdvExpiresDate"
        Me.lblAdvExpiresDate.TabIndex = 15
        Me.lblAdvExpiresDate.Text = "Message Expires:"
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.CustomFormat = "dd MMMM yyyy   HH:mm"
        Me.DateTimePicker1.Enabled = False
        Me.DateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePicker1.Location = New System.Drawing.Point(130, 294)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Size = New System.Drawing.Size(200, 20)
        Me.DateTimePicker1.TabIndex = 16
        '
        'chkadvCurrentLoginTargets
        '
        Me.chkadvCurrentLoginTargets.AutoSize = True
        Me.chkadvCurrentLoginTargets.Enabled = False
        Me.chkadvCurrentLoginTargets.Location = New System.Drawing.Point(30, 322)
        Me.chkadvCurrentLoginTargets.Name = "chkadvCurrentLoginTargets"
        Me.chkadvCurrentLoginTargets.TabIndex = 17
        Me.chkadvCurrentLoginTargets.Text = "Also Display to Targets who are Currently Logged On"
        Me.chkadvCurrentLoginTargets.UseVisualStyleBackColor = True
        '
        'chkadvDisplayEveryLogin
        '
        Me.chkadvDisplayEveryLogin.AutoSize = True
        Me.chkadvDisplayEveryLogin.Enabled = False
        Me.chkadvDisplayEveryLogin.Location = New System.Drawing.Point(30, 345)
        Me.chkadvDisplayEveryLogin.Name = "chkadvDisplayEveryLogin"
        Me.chkadvDisplayEveryLogin.TabIndex = 18
        Me.chkadvDisplayEveryLogin.Text = "Display at Every Login (until the Message Expires)"
        Me.chkadvDisplayEveryLogin.UseVisualStyleBackColor = True
        '
        'PredefinedGroupsPanel
        '
        Me.PredefinedGroupsPanel.Controls.Add(Me.SplitContainerPredefinedGroups)
        Me.PredefinedGroupsPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PredefinedGroupsPanel.Location = New System.Drawing.Point(0, 25)
        Me.PredefinedGroupsPanel.Name = "PredefinedGroupsPanel"
        Me.PredefinedGroupsPanel.Size = New System.Drawing.Size(884, 541)
        Me.PredefinedGroupsPanel.TabIndex = 1
        Me.PredefinedGroupsPanel.Visible = False
        '
        'SplitContainerPredefinedGroups
        '
        Me.SplitContainerPredefinedGroups.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerPredefinedGroups.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerPredefinedGroups.Name = "SplitContainerPredefinedGroups"
        '
        'SplitContainerPredefinedGroups.Panel1
        '
        Me.SplitContainerPredefinedGroups.Panel1.Controls.Add(Me.PreDefLstViewGroups)
        Me.SplitContainerPredefinedGroups.Panel1.Controls.Add(Me.butPredefADD)
        Me.SplitContainerPredefinedGroups.Panel1.Controls.Add(Me.butPredefDelete)
        '
        'SplitContainerPredefinedGroups.Panel2
        '
        Me.SplitContainerPredefinedGroups.Panel2.Controls.Add(Me.PreDefGroupBoxDetails)
        Me.SplitContainerPredefinedGroups.Size = New System.Drawing.Size(884, 541)
        Me.SplitContainerPredefinedGroups.SplitterDistance = 400
        Me.SplitContainerPredefinedGroups.TabIndex = 0
        '
        'PreDefLstViewGroups
        '
        Me.PreDefLstViewGroups.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PreDefLstViewGroups.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colPreDefName, Me.colPreDefDesc, Me.colPreDefGUID})
        Me.PreDefLstViewGroups.ContextMenuStrip = Me.PreDefMainContextMenuStrip
        Me.PreDefLstViewGroups.FullRowSelect = True
        Me.PreDefLstViewGroups.HideSelection = False
        Me.PreDefLstViewGroups.Location = New System.Drawing.Point(3, 3)
        Me.PreDefLstViewGroups.Name = "PreDefLstViewGroups"
        Me.PreDefLstViewGroups.Size = New System.Drawing.Size(394, 500)
        Me.PreDefLstViewGroups.SmallImageList = Me.ImageList
        Me.PreDefLstViewGroups.TabIndex = 0
        Me.PreDefLstViewGroups.UseCompatibleStateImageBehavior = False
        Me.PreDefLstViewGroups.View = System.Windows.Forms.View.Details
        '
        'colPreDefName
        '
        Me.colPreDefName.Text = "Predefined Group"
        Me.colPreDefName.Width = 150
        '
        'colPreDefDesc
        '
        Me.colPreDefDesc.Text = "Description"
        Me.colPreDefDesc.Width = 180
        '
        'colPreDefGUID
        '
        Me.colPreDefGUID.Text = "GUID"
        Me.colPreDefGUID.Width = 60
        '
        'butPredefADD
        '
        Me.butPredefADD.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.butPredefADD.Location = New System.Drawing.Point(3, 510)
        Me.butPredefADD.Name = "butPredefADD"
        Me.butPredefADD.Size = New System.Drawing.Size(110, 25)
        Me.butPredefADD.TabIndex = 1
        Me.butPredefADD.Text = "Create Group..."
        Me.butPredefADD.UseVisualStyleBackColor = True
        '
        'butPredefDelete
        '
        Me.butPredefDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.butPredefDelete.Enabled = False
        Me.butPredefDelete.Location = New System.Drawing.Point(119, 510)
        Me.butPredefDelete.Name = "butPredefDelete"
        Me.butPredefDelete.Size = New System.Drawing.Size(110, 25)
        Me.butPredefDelete.TabIndex = 2
        Me.butPredefDelete.Text = "Delete Group"
        Me.butPredefDelete.UseVisualStyleBackColor = True
        '
        'PreDefGroupBoxDetails
        '
        Me.PreDefGroupBoxDetails.Controls.Add(Me.PreDefLstViewNodes)
        Me.PreDefGroupBoxDetails.Controls.Add(Me.PreDefGroupPanelDetails)
        Me.PreDefGroupBoxDetails.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PreDefGroupBoxDetails.Location = New System.Drawing.Point(0, 0)
        Me.PreDefGroupBoxDetails.Name = "PreDefGroupBoxDetails"
        Me.PreDefGroupBoxDetails.Size = New System.Drawing.Size(480, 541)
        Me.PreDefGroupBoxDetails.TabIndex = 0
        Me.PreDefGroupBoxDetails.TabStop = False
        Me.PreDefGroupBoxDetails.Text = "Group Details"
        '
        'PreDefGroupPanelDetails
        '
        Me.PreDefGroupPanelDetails.Controls.Add(Me.lblPreDefName)
        Me.PreDefGroupPanelDetails.Controls.Add(Me.butPreDefEDIT)
        Me.PreDefGroupPanelDetails.Controls.Add(Me.lblPreDefDesc)
        Me.PreDefGroupPanelDetails.Controls.Add(Me.lblPredefGuid)
        Me.PreDefGroupPanelDetails.Controls.Add(Me.lnklblPreDefChangeDetails)
        Me.PreDefGroupPanelDetails.Dock = System.Windows.Forms.DockStyle.Top
        Me.PreDefGroupPanelDetails.Location = New System.Drawing.Point(3, 16)
        Me.PreDefGroupPanelDetails.Name = "PreDefGroupPanelDetails"
        Me.PreDefGroupPanelDetails.Size = New System.Drawing.Size(474, 98)
        Me.PreDefGroupPanelDetails.TabIndex = 0
        '
        'lblPreDefName
        '
        Me.lblPreDefName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblPreDefName.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPreDefName.Location = New System.Drawing.Point(6, 6)
        Me.lblPreDefName.Name = "lblPreDefName"
        Me.lblPreDefName.Size = New System.Drawing.Size(350, 18)
        Me.lblPreDefName.TabIndex = 0
        '
        'butPreDefEDIT
        '
        Me.butPreDefEDIT.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butPreDefEDIT.Enabled = False
        Me.butPreDefEDIT.Location = New System.Drawing.Point(362, 4)
        Me.butPreDefEDIT.Name = "butPreDefEDIT"
        Me.butPreDefEDIT.Size = New System.Drawing.Size(106, 25)
        Me.butPreDefEDIT.TabIndex = 1
        Me.butPreDefEDIT.Text = "Edit Targets..."
        Me.butPreDefEDIT.UseVisualStyleBackColor = True
        '
        'lblPreDefDesc
        '
        Me.lblPreDefDesc.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblPreDefDesc.Location = New System.Drawing.Point(6, 32)
        Me.lblPreDefDesc.Name = "lblPreDefDesc"
        Me.lblPreDefDesc.Size = New System.Drawing.Size(462, 30)
        Me.lblPreDefDesc.TabIndex = 2
        Me.lblPreDefDesc.Text = "Double Click a Group on the left to View Details..."
        '
        'lblPredefGuid
        '
        Me.lblPredefGuid.AutoSize = True
        Me.lblPredefGuid.ForeColor = System.Drawing.Color.Gray
        Me.lblPredefGuid.Location = New System.Drawing.Point(6, 64)
        Me.lblPredefGuid.Name = "lblPredefGuid"
        Me.lblPredefGuid.TabIndex = 3
        '
        'lnklblPreDefChangeDetails
        '
        Me.lnklblPreDefChangeDetails.AutoSize = True
        Me.lnklblPreDefChangeDetails.Location = New System.Drawing.Point(6, 80)
        Me.lnklblPreDefChangeDetails.Name = "lnklblPreDefChangeDetails"
        Me.lnklblPreDefChangeDetails.TabIndex = 4
        Me.lnklblPreDefChangeDetails.TabStop = True
        Me.lnklblPreDefChangeDetails.Text = "Change Name/Description..."
        Me.lnklblPreDefChangeDetails.Visible = False
        '
        'PreDefLstViewNodes
        '
        Me.PreDefLstViewNodes.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colPreDefNodesName, Me.colPreDefNodesType, Me.colPreDefNodesDomain, Me.colPreDefNodesDetail})
        Me.PreDefLstViewNodes.ContextMenuStrip = Me.PreDefDetailsContextMenuStrip
        Me.PreDefLstViewNodes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PreDefLstViewNodes.FullRowSelect = True
        Me.PreDefLstViewNodes.HideSelection = False
        Me.PreDefLstViewNodes.Location = New System.Drawing.Point(3, 114)
        Me.PreDefLstViewNodes.Name = "PreDefLstViewNodes"
        Me.PreDefLstViewNodes.Size = New System.Drawing.Size(474, 424)
        Me.PreDefLstViewNodes.SmallImageList = Me.ImageList
        Me.PreDefLstViewNodes.TabIndex = 1
        Me.PreDefLstViewNodes.UseCompatibleStateImageBehavior = False
        Me.PreDefLstViewNodes.View = System.Windows.Forms.View.Details
        '
        'colPreDefNodesName
        '
        Me.colPreDefNodesName.Text = "Name"
        Me.colPreDefNodesName.Width = 120
        '
        'colPreDefNodesType
        '
        Me.colPreDefNodesType.Text = "Type"
        Me.colPreDefNodesType.Width = 90
        '
        'colPreDefNodesDomain
        '
        Me.colPreDefNodesDomain.Text = "Domain"
        Me.colPreDefNodesDomain.Width = 90
        '
        'colPreDefNodesDetail
        '
        Me.colPreDefNodesDetail.Text = "Detail"
        Me.colPreDefNodesDetail.Width = 200
        '
        'MessageLogPanel
        '
        Me.MessageLogPanel.Controls.Add(Me.SplitContainer1)
        Me.MessageLogPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MessageLogPanel.Location = New System.Drawing.Point(0, 25)
        Me.MessageLogPanel.Name = "MessageLogPanel"
        Me.MessageLogPanel.Size = New System.Drawing.Size(884, 541)
        Me.MessageLogPanel.TabIndex = 2
        Me.MessageLogPanel.Visible = False
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.LogMainPanel)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.LogDetailPanel)
        Me.SplitContainer1.Size = New System.Drawing.Size(884, 541)
        Me.SplitContainer1.SplitterDistance = 400
        Me.SplitContainer1.TabIndex = 0
        '
        'LogMainPanel
        '
        Me.LogMainPanel.Controls.Add(Me.lstViewLogs)
        Me.LogMainPanel.Controls.Add(Me.butLogsBack)
        Me.LogMainPanel.Controls.Add(Me.lblLogsNumber)
        Me.LogMainPanel.Controls.Add(Me.butLogsFwd)
        Me.LogMainPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LogMainPanel.Location = New System.Drawing.Point(0, 0)
        Me.LogMainPanel.Name = "LogMainPanel"
        Me.LogMainPanel.Size = New System.Drawing.Size(400, 541)
        Me.LogMainPanel.TabIndex = 0
        '
        'lstViewLogs
        '
        Me.lstViewLogs.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstViewLogs.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colHeadLogDate, Me.colHeadLogTitle, Me.colHeadLogUserComp, Me.colHeadLogID})
        Me.lstViewLogs.FullRowSelect = True
        Me.lstViewLogs.HideSelection = False
        Me.lstViewLogs.Location = New System.Drawing.Point(3, 3)
        Me.lstViewLogs.Name = "lstViewLogs"
        Me.lstViewLogs.Size = New System.Drawing.Size(394, 500)
        Me.lstViewLogs.SmallImageList = Me.ImageList
        Me.lstViewLogs.TabIndex = 0
        Me.lstViewLogs.UseCompatibleStateImageBehavior = False
        Me.lstViewLogs.View = System.Windows.Forms.View.Details
        '
        'colHeadLogDate
        '
        Me.colHeadLogDate.Text = "Date/Time Sent"
        Me.colHeadLogDate.Width = 120
        '
        'colHeadLogTitle
        '
        Me.colHeadLogTitle.Text = "Title"
        Me.colHeadLogTitle.Width = 130
        '
        'colHeadLogUserComp
        '
        Me.colHeadLogUserComp.Text = "From (User / Computer)"
        Me.colHeadLogUserComp.Width = 140
        '
        'colHeadLogID
        '
        Me.colHeadLogID.Text = "ID"
        Me.colHeadLogID.Width = 60
        '
        'butLogsBack
        '
        Me.butLogsBack.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.butLogsBack.Enabled = False
        Me.butLogsBack.Location = New System.Drawing.Point(3, 510)
        Me.butLogsBack.Name = "butLogsBack"
        Me.butLogsBack.Size = New System.Drawing.Size(70, 25)
        Me.butLogsBack.TabIndex = 1
        Me.butLogsBack.Text = "< Back"
        Me.butLogsBack.UseVisualStyleBackColor = True
        '
        'lblLogsNumber
        '
        Me.lblLogsNumber.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblLogsNumber.Location = New System.Drawing.Point(79, 514)
        Me.lblLogsNumber.Name = "lblLogsNumber"
        Me.lblLogsNumber.Size = New System.Drawing.Size(242, 18)
        Me.lblLogsNumber.TabIndex = 2
        Me.lblLogsNumber.Text = "Displaying (0 - 0) of 0 logs"
        Me.lblLogsNumber.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'butLogsFwd
        '
        Me.butLogsFwd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butLogsFwd.Enabled = False
        Me.butLogsFwd.Location = New System.Drawing.Point(327, 510)
        Me.butLogsFwd.Name = "butLogsFwd"
        Me.butLogsFwd.Size = New System.Drawing.Size(70, 25)
        Me.butLogsFwd.TabIndex = 3
        Me.butLogsFwd.Text = "Next >"
        Me.butLogsFwd.UseVisualStyleBackColor = True
        '
        'LogDetailPanel
        '
        Me.LogDetailPanel.Controls.Add(Me.GroupBoxMessageLogsDetail)
        Me.LogDetailPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LogDetailPanel.Location = New System.Drawing.Point(0, 0)
        Me.LogDetailPanel.Name = "LogDetailPanel"
        Me.LogDetailPanel.Size = New System.Drawing.Size(480, 541)
        Me.LogDetailPanel.TabIndex = 0
        '
        'GroupBoxMessageLogsDetail
        '
        Me.GroupBoxMessageLogsDetail.Controls.Add(Me.picBoxLogSummary)
        Me.GroupBoxMessageLogsDetail.Controls.Add(Me.picBoxLogSummaryBalloon)
        Me.GroupBoxMessageLogsDetail.Controls.Add(Me.txtLogOptions)
        Me.GroupBoxMessageLogsDetail.Controls.Add(Me.butLogDisplay)
        Me.GroupBoxMessageLogsDetail.Controls.Add(Me.butLogResend)
        Me.GroupBoxMessageLogsDetail.Controls.Add(Me.butLogRecall)
        Me.GroupBoxMessageLogsDetail.Controls.Add(Me.butLogSchedule)
        Me.GroupBoxMessageLogsDetail.Controls.Add(Me.lblLogLoaded)
        Me.GroupBoxMessageLogsDetail.Controls.Add(Me.TabLogs)
        Me.GroupBoxMessageLogsDetail.Controls.Add(Me.lblLogsInfo)
        Me.GroupBoxMessageLogsDetail.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBoxMessageLogsDetail.Location = New System.Drawing.Point(0, 0)
        Me.GroupBoxMessageLogsDetail.Name = "GroupBoxMessageLogsDetail"
        Me.GroupBoxMessageLogsDetail.Size = New System.Drawing.Size(480, 541)
        Me.GroupBoxMessageLogsDetail.TabIndex = 0
        Me.GroupBoxMessageLogsDetail.TabStop = False
        Me.GroupBoxMessageLogsDetail.Text = "Message Log Detail"
        '
        'picBoxLogSummary
        '
        Me.picBoxLogSummary.BackColor = System.Drawing.Color.SteelBlue
        Me.picBoxLogSummary.Location = New System.Drawing.Point(8, 20)
        Me.picBoxLogSummary.Name = "picBoxLogSummary"
        Me.picBoxLogSummary.Size = New System.Drawing.Size(133, 107)
        Me.picBoxLogSummary.TabIndex = 0
        Me.picBoxLogSummary.TabStop = False
        '
        'picBoxLogSummaryBalloon
        '
        Me.picBoxLogSummaryBalloon.BackColor = System.Drawing.Color.SteelBlue
        Me.picBoxLogSummaryBalloon.Location = New System.Drawing.Point(8, 20)
        Me.picBoxLogSummaryBalloon.Name = "picBoxLogSummaryBalloon"
        Me.picBoxLogSummaryBalloon.Size = New System.Drawing.Size(133, 107)
        Me.picBoxLogSummaryBalloon.TabIndex = 1
        Me.picBoxLogSummaryBalloon.TabStop = False
        Me.picBoxLogSummaryBalloon.Visible = False
        '
        'txtLogOptions
        '
        Me.txtLogOptions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLogOptions.BackColor = System.Drawing.Color.White
        Me.txtLogOptions.Location = New System.Drawing.Point(148, 20)
        Me.txtLogOptions.Multiline = True
        Me.txtLogOptions.Name = "txtLogOptions"
        Me.txtLogOptions.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtLogOptions.Size = New System.Drawing.Size(324, 107)
        Me.txtLogOptions.TabIndex = 2
        '
        'butLogDisplay
        '
        Me.butLogDisplay.Enabled = False
        Me.butLogDisplay.Location = New System.Drawing.Point(8, 133)
        Me.butLogDisplay.Name = "butLogDisplay"
        Me.butLogDisplay.Size = New System.Drawing.Size(80, 25)
        Me.butLogDisplay.TabIndex = 3
        Me.butLogDisplay.Text = "Display"
        Me.butLogDisplay.UseVisualStyleBackColor = True
        '
        'butLogResend
        '
        Me.butLogResend.Enabled = False
        Me.butLogResend.Location = New System.Drawing.Point(94, 133)
        Me.butLogResend.Name = "butLogResend"
        Me.butLogResend.Size = New System.Drawing.Size(80, 25)
        Me.butLogResend.TabIndex = 4
        Me.butLogResend.Text = "Resend"
        Me.butLogResend.UseVisualStyleBackColor = True
        '
        'butLogRecall
        '
        Me.butLogRecall.Enabled = False
        Me.butLogRecall.Location = New System.Drawing.Point(180, 133)
        Me.butLogRecall.Name = "butLogRecall"
        Me.butLogRecall.Size = New System.Drawing.Size(80, 25)
        Me.butLogRecall.TabIndex = 5
        Me.butLogRecall.Text = "Re-call"
        Me.butLogRecall.UseVisualStyleBackColor = True
        '
        'butLogSchedule
        '
        Me.butLogSchedule.Enabled = False
        Me.butLogSchedule.Location = New System.Drawing.Point(266, 133)
        Me.butLogSchedule.Name = "butLogSchedule"
        Me.butLogSchedule.Size = New System.Drawing.Size(80, 25)
        Me.butLogSchedule.TabIndex = 6
        Me.butLogSchedule.Text = "Schedule"
        Me.butLogSchedule.UseVisualStyleBackColor = True
        '
        'lblLogLoaded
        '
        Me.lblLogLoaded.Location = New System.Drawing.Point(352, 138)
        Me.lblLogLoaded.Name = "lblLogLoaded"
        Me.lblLogLoaded.Size = New System.Drawing.Size(10, 15)
        Me.lblLogLoaded.TabIndex = 7
        Me.lblLogLoaded.Visible = False
        '
        'TabLogs
        '
        Me.TabLogs.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabLogs.Controls.Add(Me.TabPage1)
        Me.TabLogs.Controls.Add(Me.TabPage2)
        Me.TabLogs.Controls.Add(Me.TabPage3)
        Me.TabLogs.Location = New System.Drawing.Point(8, 164)
        Me.TabLogs.Name = "TabLogs"
        Me.TabLogs.SelectedIndex = 0
        Me.TabLogs.Size = New System.Drawing.Size(464, 369)
        Me.TabLogs.TabIndex = 8
        Me.TabLogs.Visible = False
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.rtbLogs)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(456, 343)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Message"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'rtbLogs
        '
        Me.rtbLogs.BackColor = System.Drawing.Color.White
        Me.rtbLogs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rtbLogs.Location = New System.Drawing.Point(0, 0)
        Me.rtbLogs.Name = "rtbLogs"
        Me.rtbLogs.Size = New System.Drawing.Size(456, 343)
        Me.rtbLogs.TabIndex = 0
        Me.rtbLogs.Text = ""
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.lstViewLogNodes)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(456, 343)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Targets"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'lstViewLogNodes
        '
        Me.lstViewLogNodes.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4})
        Me.lstViewLogNodes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstViewLogNodes.FullRowSelect = True
        Me.lstViewLogNodes.Location = New System.Drawing.Point(0, 0)
        Me.lstViewLogNodes.Name = "lstViewLogNodes"
        Me.lstViewLogNodes.Size = New System.Drawing.Size(456, 343)
        Me.lstViewLogNodes.SmallImageList = Me.ImageList
        Me.lstViewLogNodes.TabIndex = 0
        Me.lstViewLogNodes.UseCompatibleStateImageBehavior = False
        Me.lstViewLogNodes.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Name"
        Me.ColumnHeader1.Width = 120
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Type"
        Me.ColumnHeader2.Width = 90
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Domain"
        Me.ColumnHeader3.Width = 90
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Detail"
        Me.ColumnHeader4.Width = 200
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.PanelDistDetail)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(456, 343)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Distribution Detail"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'PanelDistDetail
        '
        Me.PanelDistDetail.Controls.Add(Me.lstViewDistDetail)
        Me.PanelDistDetail.Controls.Add(Me.lblDistNodesInfo)
        Me.PanelDistDetail.Controls.Add(Me.ToolStrip1)
        Me.PanelDistDetail.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelDistDetail.Location = New System.Drawing.Point(0, 0)
        Me.PanelDistDetail.Name = "PanelDistDetail"
        Me.PanelDistDetail.Size = New System.Drawing.Size(456, 343)
        Me.PanelDistDetail.TabIndex = 0
        '
        'lstViewDistDetail
        '
        Me.lstViewDistDetail.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader5, Me.ColumnHeader6, Me.ColumnHeader7})
        Me.lstViewDistDetail.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstViewDistDetail.FullRowSelect = True
        Me.lstViewDistDetail.Location = New System.Drawing.Point(0, 25)
        Me.lstViewDistDetail.Name = "lstViewDistDetail"
        Me.lstViewDistDetail.Size = New System.Drawing.Size(456, 318)
        Me.lstViewDistDetail.SmallImageList = Me.ImageList
        Me.lstViewDistDetail.TabIndex = 0
        Me.lstViewDistDetail.UseCompatibleStateImageBehavior = False
        Me.lstViewDistDetail.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Name"
        Me.ColumnHeader5.Width = 120
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "Result"
        Me.ColumnHeader6.Width = 70
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "Detail"
        Me.ColumnHeader7.Width = 400
        '
        'lblDistNodesInfo
        '
        Me.lblDistNodesInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblDistNodesInfo.Location = New System.Drawing.Point(0, 25)
        Me.lblDistNodesInfo.Name = "lblDistNodesInfo"
        Me.lblDistNodesInfo.Size = New System.Drawing.Size(456, 318)
        Me.lblDistNodesInfo.TabIndex = 1
        Me.lblDistNodesInfo.Visible = False
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabelPassed, Me.ToolStripLabelFailed, Me.ToolStripButtonExportCSV})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(456, 25)
        Me.ToolStrip1.TabIndex = 2
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripLabelPassed
        '
        Me.ToolStripLabelPassed.ForeColor = System.Drawing.Color.Green
        Me.ToolStripLabelPassed.Name = "ToolStripLabelPassed"
        Me.ToolStripLabelPassed.Text = "Passed: 0"
        '
        'ToolStripLabelFailed
        '
        Me.ToolStripLabelFailed.ForeColor = System.Drawing.Color.Red
        Me.ToolStripLabelFailed.Name = "ToolStripLabelFailed"
        Me.ToolStripLabelFailed.Text = "Failed: 0"
        '
        'ToolStripButtonExportCSV
        '
        Me.ToolStripButtonExportCSV.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.ToolStripButtonExportCSV.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButtonExportCSV.Name = "ToolStripButtonExportCSV"
        Me.ToolStripButtonExportCSV.Text = "Export to CSV..."
        '
        'lblLogsInfo
        '
        Me.lblLogsInfo.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblLogsInfo.ForeColor = System.Drawing.Color.DimGray
        Me.lblLogsInfo.Location = New System.Drawing.Point(8, 164)
        Me.lblLogsInfo.Name = "lblLogsInfo"
        Me.lblLogsInfo.Size = New System.Drawing.Size(464, 369)
        Me.lblLogsInfo.TabIndex = 9
        Me.lblLogsInfo.Text = "Double Click a Message Log on the left to View its Details."
        Me.lblLogsInfo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ImageList
        '
        Me.ImageList.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ImageList.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList.Images.Add(New System.Drawing.Bitmap(16, 16)) '0 Group
        Me.ImageList.Images.Add(New System.Drawing.Bitmap(16, 16)) '1 Site
        Me.ImageList.Images.Add(New System.Drawing.Bitmap(16, 16)) '2 Domain
        Me.ImageList.Images.Add(New System.Drawing.Bitmap(16, 16)) '3 Organizational Unit
        Me.ImageList.Images.Add(New System.Drawing.Bitmap(16, 16)) '4 Computer
        Me.ImageList.Images.Add(New System.Drawing.Bitmap(16, 16)) '5 User
        Me.ImageList.Images.Add(New System.Drawing.Bitmap(16, 16)) '6 Predefined Group
        Me.ImageList.Images.Add(New System.Drawing.Bitmap(16, 16)) '7 Message Log
        Me.ImageList.Images.Add(New System.Drawing.Bitmap(16, 16)) '8 Distribution Passed
        Me.ImageList.Images.Add(New System.Drawing.Bitmap(16, 16)) '9 Distribution Failed
        '
        'ImageListOU
        '
        Me.ImageListOU.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ImageListOU.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageListOU.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageListOU.Images.Add(New System.Drawing.Bitmap(16, 16)) '0 Domain
        Me.ImageListOU.Images.Add(New System.Drawing.Bitmap(16, 16)) '1 Organizational Unit
        Me.ImageListOU.Images.Add(New System.Drawing.Bitmap(16, 16)) '2 Container
        Me.ImageListOU.Images.Add(New System.Drawing.Bitmap(16, 16)) '3 Users
        Me.ImageListOU.Images.Add(New System.Drawing.Bitmap(16, 16)) '4 Computers
        '
        'ImageListSummary
        '
        Me.ImageListSummary.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.ImageListSummary.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageListSummary.TransparentColor = System.Drawing.Color.Transparent
        '
        'AddADContextMenuStrip
        '
        Me.AddADContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AddADContextMenu, Me.AddADContextMenuShowMembers})
        Me.AddADContextMenuStrip.Name = "AddADContextMenuStrip"
        '
        'AddADContextMenu
        '
        Me.AddADContextMenu.Name = "AddADContextMenu"
        Me.AddADContextMenu.Text = "Add to Selected Targets"
        '
        'AddADContextMenuShowMembers
        '
        Me.AddADContextMenuShowMembers.Name = "AddADContextMenuShowMembers"
        Me.AddADContextMenuShowMembers.Text = "Show Group Members..."
        '
        'RemoveADContextMenuStrip
        '
        Me.RemoveADContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RemoveADContextMenu})
        Me.RemoveADContextMenuStrip.Name = "RemoveADContextMenuStrip"
        '
        'RemoveADContextMenu
        '
        Me.RemoveADContextMenu.Name = "RemoveADContextMenu"
        Me.RemoveADContextMenu.Text = "Remove from Selected Targets"
        '
        'PreDefMainContextMenuStrip
        '
        Me.PreDefMainContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PreDefConName, Me.PreDefConCreate, Me.PreDefConEditDetails, Me.PreDefConEditNodes, Me.ToolStripSeparator4, Me.PreDefConDelete})
        Me.PreDefMainContextMenuStrip.Name = "PreDefMainContextMenuStrip"
        '
        'PreDefConName
        '
        Me.PreDefConName.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PreDefConName.Name = "PreDefConName"
        Me.PreDefConName.Visible = False
        '
        'PreDefConCreate
        '
        Me.PreDefConCreate.Name = "PreDefConCreate"
        Me.PreDefConCreate.Text = "Create Predefined Group..."
        '
        'PreDefConEditDetails
        '
        Me.PreDefConEditDetails.Name = "PreDefConEditDetails"
        Me.PreDefConEditDetails.Text = "Edit Name/Description..."
        '
        'PreDefConEditNodes
        '
        Me.PreDefConEditNodes.Name = "PreDefConEditNodes"
        Me.PreDefConEditNodes.Text = "Edit Targets..."
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        '
        'PreDefConDelete
        '
        Me.PreDefConDelete.Name = "PreDefConDelete"
        Me.PreDefConDelete.Text = "Delete Predefined Group"
        '
        'PreDefDetailsContextMenuStrip
        '
        Me.PreDefDetailsContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PreDefConDetailsMenuItemEditTargets})
        Me.PreDefDetailsContextMenuStrip.Name = "PreDefDetailsContextMenuStrip"
        '
        'PreDefConDetailsMenuItemEditTargets
        '
        Me.PreDefConDetailsMenuItemEditTargets.Name = "PreDefConDetailsMenuItemEditTargets"
        Me.PreDefConDetailsMenuItemEditTargets.Text = "Edit Targets..."
        '
        'alertContextMenuStrip
        '
        Me.alertContextMenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CutToolStripMenuItem1, Me.CopyToolStripMenuItem1, Me.PasteToolStripMenuItem1, Me.ToolStripSeparator2, Me.InsertPictureToolStripMenuItem1})
        Me.alertContextMenuStrip.Name = "alertContextMenuStrip"
        '
        'CutToolStripMenuItem1
        '
        Me.CutToolStripMenuItem1.Name = "CutToolStripMenuItem1"
        Me.CutToolStripMenuItem1.Text = "Cu&t"
        '
        'CopyToolStripMenuItem1
        '
        Me.CopyToolStripMenuItem1.Name = "CopyToolStripMenuItem1"
        Me.CopyToolStripMenuItem1.Text = "&Copy"
        '
        'PasteToolStripMenuItem1
        '
        Me.PasteToolStripMenuItem1.Name = "PasteToolStripMenuItem1"
        Me.PasteToolStripMenuItem1.Text = "&Paste"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        '
        'InsertPictureToolStripMenuItem1
        '
        Me.InsertPictureToolStripMenuItem1.Name = "InsertPictureToolStripMenuItem1"
        Me.InsertPictureToolStripMenuItem1.Text = "Insert &Picture..."
        '
        'OpenFileDialog
        '
        Me.OpenFileDialog.FileName = ""
        '
        'NotifyIcon
        '
        Me.NotifyIcon.Icon = System.Drawing.SystemIcons.Application
        Me.NotifyIcon.Text = "EvraFen"
        '
        'BackgroundWorkerSendMulticast
        '
        Me.BackgroundWorkerSendMulticast.WorkerReportsProgress = True
        Me.BackgroundWorkerSendMulticast.WorkerSupportsCancellation = True
        '
        'BackgroundWorkerSendUnicast
        '
        Me.BackgroundWorkerSendUnicast.WorkerReportsProgress = True
        Me.BackgroundWorkerSendUnicast.WorkerSupportsCancellation = True
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(884, 612)
        Me.Controls.Add(Me.MainContainer)
        Me.Icon = System.Drawing.SystemIcons.Application
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MinimumSize = New System.Drawing.Size(800, 550)
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "EvraFen"
        Me.MainContainer.BottomToolStripPanel.ResumeLayout(False)
        Me.MainContainer.BottomToolStripPanel.PerformLayout()
        Me.MainContainer.ContentPanel.ResumeLayout(False)
        Me.MainContainer.TopToolStripPanel.ResumeLayout(False)
        Me.MainContainer.TopToolStripPanel.PerformLayout()
        Me.MainContainer.ResumeLayout(False)
        Me.MainContainer.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.MainToolStrip.ResumeLayout(False)
        Me.MainToolStrip.PerformLayout()
        Me.BottomStatusStrip.ResumeLayout(False)
        Me.BottomStatusStrip.PerformLayout()
        Me.alertPanel.ResumeLayout(False)
        Me.alertTab.ResumeLayout(False)
        Me.alertMessageTab.ResumeLayout(False)
        Me.alertMessageTab.PerformLayout()
        Me.MessageToolStrip.ResumeLayout(False)
        Me.MessageToolStrip.PerformLayout()
        Me.alertTargetTab.ResumeLayout(False)
        Me.ADSplitContainer.Panel1.ResumeLayout(False)
        Me.ADSplitContainer.Panel2.ResumeLayout(False)
        Me.ADSplitContainer.ResumeLayout(False)
        Me.SplitContainerAD.Panel1.ResumeLayout(False)
        Me.SplitContainerAD.Panel2.ResumeLayout(False)
        Me.SplitContainerAD.ResumeLayout(False)
        Me.ADTopPanel.ResumeLayout(False)
        Me.panelAD.ResumeLayout(False)
        Me.adTab.ResumeLayout(False)
        Me.adGroupsTab.ResumeLayout(False)
        Me.adGroupsTab.PerformLayout()
        Me.adSitesTab.ResumeLayout(False)
        Me.adSitesTab.PerformLayout()
        Me.adDomainTab.ResumeLayout(False)
        Me.adDomainTab.PerformLayout()
        Me.adOUsTab.ResumeLayout(False)
        Me.adOUsTab.PerformLayout()
        Me.adCompUserTab.ResumeLayout(False)
        Me.adCompUserTab.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.alertSendTab.ResumeLayout(False)
        Me.SendTopPanel.ResumeLayout(False)
        Me.SendTopPanel.PerformLayout()
        Me.SplitContainerSend.Panel1.ResumeLayout(False)
        Me.SplitContainerSend.Panel2.ResumeLayout(False)
        Me.SplitContainerSend.ResumeLayout(False)
        Me.SplitContainerSendLEFT.Panel1.ResumeLayout(False)
        Me.SplitContainerSendLEFT.Panel2.ResumeLayout(False)
        Me.SplitContainerSendLEFT.ResumeLayout(False)
        Me.GroupBoxSendMessage.ResumeLayout(False)
        Me.GroupBoxSendDisplay.ResumeLayout(False)
        Me.GroupBoxSendDisplay.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.alertAdvancedTab.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.PredefinedGroupsPanel.ResumeLayout(False)
        Me.SplitContainerPredefinedGroups.Panel1.ResumeLayout(False)
        Me.SplitContainerPredefinedGroups.Panel2.ResumeLayout(False)
        Me.SplitContainerPredefinedGroups.ResumeLayout(False)
        Me.PreDefGroupBoxDetails.ResumeLayout(False)
        Me.PreDefGroupPanelDetails.ResumeLayout(False)
        Me.PreDefGroupPanelDetails.PerformLayout()
        Me.MessageLogPanel.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.LogMainPanel.ResumeLayout(False)
        Me.LogDetailPanel.ResumeLayout(False)
        Me.GroupBoxMessageLogsDetail.ResumeLayout(False)
        Me.GroupBoxMessageLogsDetail.PerformLayout()
        Me.TabLogs.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.PanelDistDetail.ResumeLayout(False)
        Me.PanelDistDetail.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.AddADContextMenuStrip.ResumeLayout(False)
        Me.RemoveADContextMenuStrip.ResumeLayout(False)
        Me.PreDefMainContextMenuStrip.ResumeLayout(False)
        Me.PreDefDetailsContextMenuStrip.ResumeLayout(False)
        Me.alertContextMenuStrip.ResumeLayout(False)
        CType(Me.picboxADUserGroups, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picboxADSite, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picboxADDomain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picboxADOUs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picboxADOUsUsers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picboxADOUsPCs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picboxADindividualSearch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picboxAdvDisplay, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picboxAdvDisplayBalloon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbDisplaySummary, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbDisplaySummaryBalloon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picBoxLogSummary, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picBoxLogSummaryBalloon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nUDAdvHours, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nUDAdvMinutes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
