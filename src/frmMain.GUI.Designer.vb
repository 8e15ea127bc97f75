Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator As System.Windows.Forms.ToolStripSeparator

    Friend WithEvents SaveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveAsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator6 As System.Windows.Forms.ToolStripSeparator

    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EditToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UndoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RedoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents CutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CopyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PasteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SelectAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FontDialog As System.Windows.Forms.FontDialog
    Friend WithEvents ColorDialog As System.Windows.Forms.ColorDialog
    Friend WithEvents MainContainer As System.Windows.Forms.ToolStripContainer
    Friend WithEvents alertPanel As System.Windows.Forms.Panel
    Friend WithEvents alertTab As System.Windows.Forms.TabControl
    Friend WithEvents alertMessageTab As System.Windows.Forms.TabPage
    Friend WithEvents rtbAlert As System.Windows.Forms.RichTextBox
    Friend WithEvents MessageToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripSeparator16 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents butFont As System.Windows.Forms.ToolStripButton
    Friend WithEvents butColour As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents butBold As System.Windows.Forms.ToolStripButton
    Friend WithEvents butItalic As System.Windows.Forms.ToolStripButton
    Friend WithEvents butUnderline As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents butLeft As System.Windows.Forms.ToolStripButton
    Friend WithEvents butCentre As System.Windows.Forms.ToolStripButton
    Friend WithEvents butRight As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents butBullets As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents alertTargetTab As System.Windows.Forms.TabPage
    Friend WithEvents alertSendTab As System.Windows.Forms.TabPage
    Friend WithEvents MainToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents butCreateMessage As System.Windows.Forms.ToolStripButton
    Friend WithEvents butGroupsManage As System.Windows.Forms.ToolStripButton
    Friend WithEvents butLogs As System.Windows.Forms.ToolStripButton
    Friend WithEvents butSchedule As System.Windows.Forms.ToolStripButton
    Friend WithEvents butPreview As System.Windows.Forms.ToolStripButton
    Friend WithEvents BottomStatusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripProgressBar As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents alertAdvancedTab As System.Windows.Forms.TabPage
    Friend WithEvents butOptions As System.Windows.Forms.ToolStripButton
    Friend WithEvents alertContextMenuStrip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CutToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
End Class
