<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddUserComputer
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
    Me.Label1 = New System.Windows.Forms.Label
    Me.lblType = New System.Windows.Forms.Label
    Me.cmbType = New System.Windows.Forms.ComboBox
    Me.lblName = New System.Windows.Forms.Label
    Me.txtName = New System.Windows.Forms.TextBox
    Me.Label2 = New System.Windows.Forms.Label
    Me.txtUsername = New System.Windows.Forms.TextBox
    Me.butOK = New System.Windows.Forms.Button
    Me.butCancel = New System.Windows.Forms.Button
    Me.SuspendLayout()
    '
    'Label1
    '
    Me.Label1.Location = New System.Drawing.Point(15, 12)
    Me.Label1.Size = New System.Drawing.Size(325, 30)
    Me.Label1.Text = "To Add a User/Computer Manually, simply fill in the details below."
    Me.Label1.Name = "Label1"
    '
    'lblType
    '
    Me.lblType.Location = New System.Drawing.Point(15, 52)
    Me.lblType.Size = New System.Drawing.Size(80, 15)
    Me.lblType.Text = "Type:"
    Me.lblType.Name = "lblType"
    '
    'cmbType
    '
    Me.cmbType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cmbType.FormattingEnabled = True
    Me.cmbType.Items.AddRange(New Object() {"Computer", "User"})
    Me.cmbType.Location = New System.Drawing.Point(100, 49)
    Me.cmbType.Size = New System.Drawing.Size(240, 21)
    Me.cmbType.Name = "cmbType"
    '
    'lblName
    '
    Me.lblName.Location = New System.Drawing.Point(15, 85)
    Me.lblName.Size = New System.Drawing.Size(80, 15)
    Me.lblName.Text = "Name:"
    Me.lblName.Name = "lblName"
    '
    'txtName
    '
    Me.txtName.Location = New System.Drawing.Point(100, 82)
    Me.txtName.Size = New System.Drawing.Size(240, 21)
    Me.txtName.Name = "txtName"
    '
    'Label2
    '
    Me.Label2.Location = New System.Drawing.Point(15, 118)
    Me.Label2.Size = New System.Drawing.Size(80, 15)
    Me.Label2.Text = "Username:"
    Me.Label2.Name = "Label2"
    '
    'txtUsername
    '
    Me.txtUsername.Location = New System.Drawing.Point(100, 115)
    Me.txtUsername.Size = New System.Drawing.Size(240, 21)
    Me.txtUsername.Name = "txtUsername"
    '
    'butOK
    '
    Me.butOK.DialogResult = System.Windows.Forms.DialogResult.OK
    Me.butOK.Location = New System.Drawing.Point(184, 180)
    Me.butOK.Size = New System.Drawing.Size(75, 23)
    Me.butOK.Text = "OK"
    Me.butOK.UseVisualStyleBackColor = True
    Me.butOK.Name = "butOK"
    '
    'butCancel
    '
    Me.butCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.butCancel.Location = New System.Drawing.Point(265, 180)
    Me.butCancel.Size = New System.Drawing.Size(75, 23)
    Me.butCancel.Text = "Cancel"
    Me.butCancel.UseVisualStyleBackColor = True
    Me.butCancel.Name = "butCancel"
    '
    'frmAddUserComputer
    '
    Me.AcceptButton = Me.butOK
    Me.CancelButton = Me.butCancel
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(360, 220)
    Me.Controls.Add(Me.butCancel)
    Me.Controls.Add(Me.butOK)
    Me.Controls.Add(Me.txtUsername)
    Me.Controls.Add(Me.Label2)
    Me.Controls.Add(Me.txtName)
    Me.Controls.Add(Me.lblName)
    Me.Controls.Add(Me.cmbType)
    Me.Controls.Add(Me.lblType)
    Me.Controls.Add(Me.Label1)
    Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "frmAddUserComputer"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    Me.Text = "Add User/Computer Manually"
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents lblType As System.Windows.Forms.Label
  Friend WithEvents cmbType As System.Windows.Forms.ComboBox
  Friend WithEvents lblName As System.Windows.Forms.Label
  Friend WithEvents txtName As System.Windows.Forms.TextBox
  Friend WithEvents Label2 As System.Windows.Forms.Label
  Friend WithEvents txtUsername As System.Windows.Forms.TextBox
  Friend WithEvents butOK As System.Windows.Forms.Button
  Friend WithEvents butCancel As System.Windows.Forms.Button
End Class
