<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNetwork
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmNetwork))
        Me.lstViewSegments = New System.Windows.Forms.ListView
        Me.colNum = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.colSegment = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.colSize = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.progressBar = New System.Windows.Forms.ProgressBar
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.txtXML = New System.Windows.Forms.TextBox
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.txtDebug = New System.Windows.Forms.TextBox
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lstViewSegments
        '
        Me.lstViewSegments.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colNum, Me.colSegment, Me.colSize})
        Me.lstViewSegments.FullRowSelect = True
        Me.lstViewSegments.GridLines = True
        Me.lstViewSegments.Location = New System.Drawing.Point(346, 140)
        Me.lstViewSegments.Name = "lstViewSegments"
        Me.lstViewSegments.Size = New System.Drawing.Size(313, 178)
        Me.lstViewSegments.SmallImageList = Me.ImageList
        Me.lstViewSegments.TabIndex = 4
        Me.lstViewSegments.UseCompatibleStateImageBehavior = False
        Me.lstViewSegments.View = System.Windows.Forms.View.Details
        '
        'colNum
        '
        Me.colNum.Text = ""
        Me.colNum.Width = 42
        '
        'colSegment
        '
        Me.colSegment.Text = "Segment"
        Me.colSegment.Width = 74
        '
        'colSize
        '
        Me.colSize.Text = "Size"
        Me.colSize.Width = 172
        '
        'ImageList
        '
        Me.ImageList.ImageStream = CType(resources.GetObject("ImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList.Images.SetKeyName(0, "packet.bmp")
        '
        'progressBar
        '
        Me.progressBar.Location = New System.Drawing.Point(13, 333)
        Me.progressBar.Name = "progressBar"
        Me.progressBar.Size = New System.Drawing.Size(646, 23)
        Me.progressBar.TabIndex = 6
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(12, 12)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(325, 306)
        Me.TabControl1.TabIndex = 7
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.txtXML)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(317, 280)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Original Package"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'txtXML
        '
        Me.txtXML.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtXML.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtXML.Location = New System.Drawing.Point(3, 3)
        Me.txtXML.Multiline = True
        Me.txtXML.Name = "txtXML"
        Me.txtXML.ReadOnly = True
        Me.txtXML.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtXML.Size = New System.Drawing.Size(311, 274)
        Me.txtXML.TabIndex = 1
        '
        'TabPage2
        '
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(317, 280)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Encrypted Package"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'txtDebug
        '
        Me.txtDebug.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDebug.Location = New System.Drawing.Point(346, 34)
        Me.txtDebug.Multiline = True
        Me.txtDebug.Name = "txtDebug"
        Me.txtDebug.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtDebug.Size = New System.Drawing.Size(313, 100)
        Me.txtDebug.TabIndex = 8
        '
        'frmNetwork
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(671, 368)
        Me.Controls.Add(Me.txtDebug)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.progressBar)
        Me.Controls.Add(Me.lstViewSegments)
        Me.Name = "frmNetwork"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Distribution Debug"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lstViewSegments As System.Windows.Forms.ListView
    Friend WithEvents colNum As System.Windows.Forms.ColumnHeader
    Friend WithEvents colSegment As System.Windows.Forms.ColumnHeader
    Friend WithEvents colSize As System.Windows.Forms.ColumnHeader
    Friend WithEvents progressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents ImageList As System.Windows.Forms.ImageList
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents txtXML As System.Windows.Forms.TextBox
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents txtDebug As System.Windows.Forms.TextBox
End Class
