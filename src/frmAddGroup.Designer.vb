<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddGroup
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

  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Me.lblGroupName = New System.Windows.Forms.Label
    Me.txtGroupName = New System.Windows.Forms.TextBox
    Me.lblDescription = New System.Windows.Forms.Label
    Me.txtDescription = New System.Windows.Forms.TextBox
    Me.butOK = New System.Windows.Forms.Button
    Me.butCancel = New System.Windows.Forms.Button
    Me.SuspendLayout()
    '
    'lblGroupName
    '
    Me.lblGroupName.Location = New System.Drawing.Point(15, 18)
    Me.lblGroupName.Size = New System.Drawing.Size(320, 15)
    Me.lblGroupName.Text = "Group Name:"
    Me.lblGroupName.Name = "lblGroupName"
    '
    'txtGroupName
    '
    Me.txtGroupName.Location = New System.Drawing.Point(15, 36)
    Me.txtGroupName.Size = New System.Drawing.Size(325, 21)
    Me.txtGroupName.Name = "txtGroupName"
    '
    'lblDescription
    '
    Me.lblDescription.Location = New System.Drawing.Point(15, 68)
    Me.lblDescription.Size = New System.Drawing.Size(320, 15)
    Me.lblDescription.Text = "Description:"
    Me.lblDescription.Name = "lblDescription"
    '
    'txtDescription
    '
    Me.txtDescription.Multiline = True
    Me.txtDescription.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
    Me.txtDescription.Location = New System.Drawing.Point(15, 86)
    Me.txtDescription.Size = New System.Drawing.Size(325, 45)
    Me.txtDescription.Name = "txtDescription"
    '
    'butOK
    '
    Me.butOK.DialogResult = System.Windows.Forms.DialogResult.OK
    Me.butOK.Location = New System.Drawing.Point(184, 150)
    Me.butOK.Size = New System.Drawing.Size(75, 23)
    Me.butOK.Text = "OK"
    Me.butOK.UseVisualStyleBackColor = True
    Me.butOK.Name = "butOK"
    '
    'butCancel
    '
    Me.butCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.butCancel.Location = New System.Drawing.Point(265, 150)
    Me.butCancel.Size = New System.Drawing.Size(75, 23)
    Me.butCancel.Text = "Cancel"
    Me.butCancel.UseVisualStyleBackColor = True
    Me.butCancel.Name = "butCancel"
    '
    'frmAddGroup
    '
    Me.AcceptButton = Me.butOK
    Me.CancelButton = Me.butCancel
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(360, 190)
    Me.Controls.Add(Me.butCancel)
    Me.Controls.Add(Me.butOK)
    Me.Controls.Add(Me.txtDescription)
    Me.Controls.Add(Me.lblDescription)
    Me.Controls.Add(Me.txtGroupName)
    Me.Controls.Add(Me.lblGroupName)
    Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "frmAddGroup"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    Me.Text = "Create Predefined Group"
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents lblGroupName As System.Windows.Forms.Label
  Friend WithEvents txtGroupName As System.Windows.Forms.TextBox
  Friend WithEvents lblDescription As System.Windows.Forms.Label
  Friend WithEvents txtDescription As System.Windows.Forms.TextBox
  Friend WithEvents butOK As System.Windows.Forms.Button
  Friend WithEvents butCancel As System.Windows.Forms.Button
End Class
