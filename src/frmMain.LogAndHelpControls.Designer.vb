Partial Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "
    Friend WithEvents lblPreDefName As System.Windows.Forms.Label
    Friend WithEvents butPreDefEDIT As System.Windows.Forms.Button
    Friend WithEvents PreDefLstViewNodes As System.Windows.Forms.ListView
    Friend WithEvents colPreDefNodesName As System.Windows.Forms.ColumnHeader
    Friend WithEvents colPreDefNodesType As System.Windows.Forms.ColumnHeader
    Friend WithEvents colPreDefNodesDomain As System.Windows.Forms.ColumnHeader
    Friend WithEvents colPreDefNodesDetail As System.Windows.Forms.ColumnHeader
    Friend WithEvents lblGroupOpenGuid As System.Windows.Forms.Label
    Friend WithEvents PreDefDetailsContextMenuStrip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents PreDefConDetailsMenuItemEditTargets As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents MessageLogPanel As System.Windows.Forms.Panel
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents LogMainPanel As System.Windows.Forms.Panel
    Friend WithEvents LogDetailPanel As System.Windows.Forms.Panel
    Friend WithEvents GroupBoxMessageLogsDetail As System.Windows.Forms.GroupBox
    Friend WithEvents picBoxLogSummary As System.Windows.Forms.PictureBox
    Friend WithEvents butLogResend As System.Windows.Forms.Button
    Friend WithEvents butLogDisplay As System.Windows.Forms.Button
    Friend WithEvents butLogSchedule As System.Windows.Forms.Button
    Friend WithEvents TabLogs As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents txtLogOptions As System.Windows.Forms.TextBox
    Friend WithEvents lstViewLogs As System.Windows.Forms.ListView
    Friend WithEvents rtbLogs As System.Windows.Forms.RichTextBox
    Friend WithEvents lstViewLogNodes As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents colHeadLogDate As System.Windows.Forms.ColumnHeader
    Friend WithEvents colHeadLogTitle As System.Windows.Forms.ColumnHeader
    Friend WithEvents colHeadLogID As System.Windows.Forms.ColumnHeader
    Friend WithEvents lblLogsInfo As System.Windows.Forms.Label
    Friend WithEvents lblLogLoaded As System.Windows.Forms.Label
    Friend WithEvents butTrafficLight As System.Windows.Forms.ToolStripButton
    Friend WithEvents lblLogsNumber As System.Windows.Forms.Label
    Friend WithEvents butLogsFwd As System.Windows.Forms.Button
    Friend WithEvents butLogsBack As System.Windows.Forms.Button
    Friend WithEvents colHeadLogUserComp As System.Windows.Forms.ColumnHeader
    Friend WithEvents GroupBoxSendDisplay As System.Windows.Forms.GroupBox
    Friend WithEvents txtSendOptions As System.Windows.Forms.TextBox
    Friend WithEvents pbDisplaySummary As System.Windows.Forms.PictureBox
    Friend WithEvents HelpStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutEvraFenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CheckForUpdatesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents picboxAdvDisplayBalloon As System.Windows.Forms.PictureBox
    Friend WithEvents pbDisplaySummaryBalloon As System.Windows.Forms.PictureBox
    Friend WithEvents picBoxLogSummaryBalloon As System.Windows.Forms.PictureBox
    Friend WithEvents NotifyIcon As System.Windows.Forms.NotifyIcon
    Friend WithEvents AddADContextMenuShowMembers As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents butADGroupShowMembers As System.Windows.Forms.Button
    Friend WithEvents butADindividualManual As System.Windows.Forms.Button

#End Region

End Class
