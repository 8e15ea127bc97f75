<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddSite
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
    Me.lblName = New System.Windows.Forms.Label
    Me.txtName = New System.Windows.Forms.TextBox
    Me.lblSubnets = New System.Windows.Forms.Label
    Me.txtSubnets = New System.Windows.Forms.TextBox
    Me.butOK = New System.Windows.Forms.Button
    Me.butCancel = New System.Windows.Forms.Button
    Me.SuspendLayout()
    '
    'lblName
    '
    Me.lblName.Location = New System.Drawing.Point(15, 18)
    Me.lblName.Size = New System.Drawing.Size(320, 15)
    Me.lblName.Text = "Site Name:"
    Me.lblName.Name = "lblName"
    '
    'txtName
    '
    Me.txtName.Location = New System.Drawing.Point(15, 36)
    Me.txtName.Size = New System.Drawing.Size(325, 21)
    Me.txtName.Name = "txtName"
    '
    'lblSubnets
    '
    Me.lblSubnets.Location = New System.Drawing.Point(15, 68)
    Me.lblSubnets.Size = New System.Drawing.Size(320, 15)
    Me.lblSubnets.Text = "Subnets (for example 10.0.0.0/24):"
    Me.lblSubnets.Name = "lblSubnets"
    '
    'txtSubnets
    '
    Me.txtSubnets.Multiline = True
    Me.txtSubnets.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
    Me.txtSubnets.Location = New System.Drawing.Point(15, 86)
    Me.txtSubnets.Size = New System.Drawing.Size(325, 55)
    Me.txtSubnets.Name = "txtSubnets"
    '
    'butOK
    '
    Me.butOK.DialogResult = System.Windows.Forms.DialogResult.OK
    Me.butOK.Location = New System.Drawing.Point(184, 160)
    Me.butOK.Size = New System.Drawing.Size(75, 23)
    Me.butOK.Text = "OK"
    Me.butOK.UseVisualStyleBackColor = True
    Me.butOK.Name = "butOK"
    '
    'butCancel
    '
    Me.butCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.butCancel.Location = New System.Drawing.Point(265, 160)
    Me.butCancel.Size = New System.Drawing.Size(75, 23)
    Me.butCancel.Text = "Cancel"
    Me.butCancel.UseVisualStyleBackColor = True
    Me.butCancel.Name = "butCancel"
    '
    'frmAddSite
    '
    Me.AcceptButton = Me.butOK
    Me.CancelButton = Me.butCancel
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(360, 200)
    Me.Controls.Add(Me.butCancel)
    Me.Controls.Add(Me.butOK)
    Me.Controls.Add(Me.txtSubnets)
    Me.Controls.Add(Me.lblSubnets)
    Me.Controls.Add(Me.txtName)
    Me.Controls.Add(Me.lblName)
    Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "frmAddSite"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    Me.Text = "EvraFen - Add Site"
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents lblName As System.Windows.Forms.Label
  Friend WithEvents txtName As System.Windows.Forms.TextBox
  Friend WithEvents lblSubnets As System.Windows.Forms.Label
  Friend WithEvents txtSubnets As System.Windows.Forms.TextBox
  Friend WithEvents butOK As System.Windows.Forms.Button
  Friend WithEvents butCancel As System.Windows.Forms.Button
End Class
