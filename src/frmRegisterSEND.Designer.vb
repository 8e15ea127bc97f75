<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRegisterSEND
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRegisterSEND))
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.lblGenInfo = New System.Windows.Forms.Label()
        Me.txtTermixID = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.butEnterCode = New System.Windows.Forms.Button()
        Me.butBuyCode = New System.Windows.Forms.Button()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.InitialImage = Nothing
        Me.PictureBox1.Location = New System.Drawing.Point(12, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(48, 48)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'lblGenInfo
        '
        Me.lblGenInfo.Location = New System.Drawing.Point(67, 12)
        Me.lblGenInfo.Name = "lblGenInfo"
        Me.lblGenInfo.Size = New System.Drawing.Size(319, 71)
        Me.lblGenInfo.TabIndex = 1
        Me.lblGenInfo.Text = "General Information..."
        '
        'txtTermixID
        '
        Me.txtTermixID.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTermixID.ForeColor = System.Drawing.Color.Gray
        Me.txtTermixID.Location = New System.Drawing.Point(75, 86)
        Me.txtTermixID.Name = "txtTermixID"
        Me.txtTermixID.Size = New System.Drawing.Size(266, 26)
        Me.txtTermixID.TabIndex = 2
        Me.txtTermixID.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 94)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(57, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Termix ID:"
        '
        'butEnterCode
        '
        Me.butEnterCode.Location = New System.Drawing.Point(238, 144)
        Me.butEnterCode.Name = "butEnterCode"
        Me.butEnterCode.Size = New System.Drawing.Size(148, 31)
        Me.butEnterCode.TabIndex = 0
        Me.butEnterCode.Text = "Enter Activation Code"
        Me.butEnterCode.UseVisualStyleBackColor = True
        '
        'butBuyCode
        '
        Me.butBuyCode.Location = New System.Drawing.Point(12, 144)
        Me.butBuyCode.Name = "butBuyCode"
        Me.butBuyCode.Size = New System.Drawing.Size(148, 31)
        Me.butBuyCode.TabIndex = 1
        Me.butBuyCode.Text = "Buy Activation Code"
        Me.butBuyCode.UseVisualStyleBackColor = True
        '
        'frmRegisterSEND
        '
        Me.AcceptButton = Me.butEnterCode
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(398, 187)
        Me.Controls.Add(Me.butBuyCode)
        Me.Controls.Add(Me.butEnterCode)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtTermixID)
        Me.Controls.Add(Me.lblGenInfo)
        Me.Controls.Add(Me.PictureBox1)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmRegisterSEND"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "EvraFen - Activation"
        Me.TopMost = True
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblGenInfo As System.Windows.Forms.Label
    Friend WithEvents txtTermixID As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents butEnterCode As System.Windows.Forms.Button
    Friend WithEvents butBuyCode As System.Windows.Forms.Button
End Class
