<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmQuestion
  Inherits System.Windows.Forms.Form

  'Form overrides dispose to clean up the component list.
  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    If disposing AndAlso components IsNot Nothing Then
      components.Dispose()
    End If
    MyBase.Dispose(disposing)
  End Sub

  'Required by the Windows Form Designer
  Private components As System.ComponentModel.IContainer

  'NOTE: The following procedure is required by the Windows Form Designer
  'It can be modified using the Windows Form Designer.  
  'Do not modify it using the code editor.
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmQuestion))
    Me.lblQuestion = New System.Windows.Forms.Label
    Me.butYes = New System.Windows.Forms.Button
    Me.butNo = New System.Windows.Forms.Button
    Me.chkWarnInFuture = New System.Windows.Forms.CheckBox
    Me.SuspendLayout()
    '
    'lblQuestion
    '
    Me.lblQuestion.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblQuestion.Location = New System.Drawing.Point(25, 19)
    Me.lblQuestion.Name = "lblQuestion"
    Me.lblQuestion.Size = New System.Drawing.Size(391, 132)
    Me.lblQuestion.TabIndex = 0
    Me.lblQuestion.Text = "question"
    '
    'butYes
    '
    Me.butYes.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.butYes.DialogResult = System.Windows.Forms.DialogResult.Yes
    Me.butYes.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.butYes.Location = New System.Drawing.Point(260, 162)
    Me.butYes.Name = "butYes"
    Me.butYes.Size = New System.Drawing.Size(75, 23)
    Me.butYes.TabIndex = 1
    Me.butYes.Text = "Yes"
    Me.butYes.UseVisualStyleBackColor = True
    '
    'butNo
    '
    Me.butNo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.butNo.DialogResult = System.Windows.Forms.DialogResult.No
    Me.butNo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.butNo.Location = New System.Drawing.Point(341, 162)
    Me.butNo.Name = "butNo"
    Me.butNo.Size = New System.Drawing.Size(75, 23)
    Me.butNo.TabIndex = 2
    Me.butNo.Text = "No"
    Me.butNo.UseVisualStyleBackColor = True
    '
    'chkWarnInFuture
    '
    Me.chkWarnInFuture.AutoSize = True
    Me.chkWarnInFuture.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.chkWarnInFuture.Location = New System.Drawing.Point(28, 173)
    Me.chkWarnInFuture.Name = "chkWarnInFuture"
    Me.chkWarnInFuture.Size = New System.Drawing.Size(123, 17)
    Me.chkWarnInFuture.TabIndex = 3
    Me.chkWarnInFuture.Text = "Do not ask me again"
    Me.chkWarnInFuture.UseVisualStyleBackColor = True
    '
    'frmQuestion
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(441, 206)
    Me.Controls.Add(Me.chkWarnInFuture)
    Me.Controls.Add(Me.butNo)
    Me.Controls.Add(Me.butYes)
    Me.Controls.Add(Me.lblQuestion)
    Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.Name = "frmQuestion"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "EvraFen - Question"
    Me.TopMost = True
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents lblQuestion As System.Windows.Forms.Label
  Friend WithEvents butYes As System.Windows.Forms.Button
  Friend WithEvents butNo As System.Windows.Forms.Button
  Friend WithEvents chkWarnInFuture As System.Windows.Forms.CheckBox
End Class
