<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOptions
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOptions))
        Me.tabOptions = New System.Windows.Forms.TabControl
        Me.tabOptGeneral = New System.Windows.Forms.TabPage
        Me.ChkGenErrorReporting = New System.Windows.Forms.CheckBox
        Me.ChkGenDebugFile = New System.Windows.Forms.CheckBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtGenDomain = New System.Windows.Forms.TextBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.tabOptNetwork = New System.Windows.Forms.TabPage
        Me.lblUNicastPing = New System.Windows.Forms.Label
        Me.chkUnicastPing = New System.Windows.Forms.CheckBox
        Me.txtUnicastPipes = New System.Windows.Forms.TextBox
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.txtUnicastPort = New System.Windows.Forms.TextBox
        Me.lnkOptionsMDM = New System.Windows.Forms.LinkLabel
        Me.Label16 = New System.Windows.Forms.Label
        Me.cmbBoxDelivery = New System.Windows.Forms.ComboBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtUDPport = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtIPAddress = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.PictureBox5 = New System.Windows.Forms.PictureBox
        Me.PictureBox4 = New System.Windows.Forms.PictureBox
        Me.tabOptGroups = New System.Windows.Forms.TabPage
        Me.butBrowsePredefinedPath = New System.Windows.Forms.Button
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.txtPredefinedGroupPath = New System.Windows.Forms.TextBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.PictureBox6 = New System.Windows.Forms.PictureBox
        Me.tabOptLogs = New System.Windows.Forms.TabPage
        Me.chkMessageLogs = New System.Windows.Forms.CheckBox
        Me.butBrowseMessageLogPath = New System.Windows.Forms.Button
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.txtMessageLogPath = New System.Windows.Forms.TextBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.PictureBox7 = New System.Windows.Forms.PictureBox
        Me.tabOptLicenses = New System.Windows.Forms.TabPage
        Me.picboxOptLogo = New System.Windows.Forms.PictureBox
        Me.lnkFurtherInfo = New System.Windows.Forms.LinkLabel
        Me.lnkClients = New System.Windows.Forms.LinkLabel
        Me.butRegisterClients = New System.Windows.Forms.Button
        Me.lnkPurchase = New System.Windows.Forms.LinkLabel
        Me.butActivate = New System.Windows.Forms.Button
        Me.lblACEClientsRegistered = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.lblRegStatus = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.txtTermixID = New System.Windows.Forms.TextBox
        Me.picBoxACEClientLicense = New System.Windows.Forms.PictureBox
        Me.picBoxEvraFenLicense = New System.Windows.Forms.PictureBox
        Me.PictureBox9 = New System.Windows.Forms.PictureBox
        Me.PictureBox8 = New System.Windows.Forms.PictureBox
        Me.butApply = New System.Windows.Forms.Button
        Me.butCancel = New System.Windows.Forms.Button
        Me.butOK = New System.Windows.Forms.Button
        Me.tabOptions.SuspendLayout()
        Me.tabOptGeneral.SuspendLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabOptNetwork.SuspendLayout()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabOptGroups.SuspendLayout()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabOptLogs.SuspendLayout()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabOptLicenses.SuspendLayout()
        CType(Me.picboxOptLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picBoxACEClientLicense, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picBoxEvraFenLicense, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tabOptions
        '
        Me.tabOptions.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabOptions.Controls.Add(Me.tabOptGeneral)
        Me.tabOptions.Controls.Add(Me.tabOptNetwork)
        Me.tabOptions.Controls.Add(Me.tabOptGroups)
        Me.tabOptions.Controls.Add(Me.tabOptLogs)
        Me.tabOptions.Controls.Add(Me.tabOptLicenses)
        Me.tabOptions.ItemSize = New System.Drawing.Size(70, 20)
        Me.tabOptions.Location = New System.Drawing.Point(0, 1)
        Me.tabOptions.Name = "tabOptions"
        Me.tabOptions.Padding = New System.Drawing.Point(12, 3)
        Me.tabOptions.SelectedIndex = 0
        Me.tabOptions.Size = New System.Drawing.Size(471, 400)
        Me.tabOptions.TabIndex = 0
        '
        'tabOptGeneral
        '
        Me.tabOptGeneral.Controls.Add(Me.ChkGenErrorReporting)
        Me.tabOptGeneral.Controls.Add(Me.ChkGenDebugFile)
        Me.tabOptGeneral.Controls.Add(Me.Label7)
        Me.tabOptGeneral.Controls.Add(Me.PictureBox3)
        Me.tabOptGeneral.Controls.Add(Me.Label8)
        Me.tabOptGeneral.Controls.Add(Me.Label3)
        Me.tabOptGeneral.Controls.Add(Me.Label2)
        Me.tabOptGeneral.Controls.Add(Me.txtGenDomain)
        Me.tabOptGeneral.Controls.Add(Me.PictureBox1)
        Me.tabOptGeneral.Controls.Add(Me.Label1)
        Me.tabOptGeneral.Location = New System.Drawing.Point(4, 24)
        Me.tabOptGeneral.Name = "tabOptGeneral"
        Me.tabOptGeneral.Padding = New System.Windows.Forms.Padding(3)
        Me.tabOptGeneral.Size = New System.Drawing.Size(463, 372)
        Me.tabOptGeneral.TabIndex = 0
        Me.tabOptGeneral.Text = "General"
        Me.tabOptGeneral.UseVisualStyleBackColor = True
        '
        'ChkGenErrorReporting
        '
        Me.ChkGenErrorReporting.AutoSize = True
        Me.ChkGenErrorReporting.Location = New System.Drawing.Point(123, 209)
        Me.ChkGenErrorReporting.Name = "ChkGenErrorReporting"
        Me.ChkGenErrorReporting.Size = New System.Drawing.Size(267, 17)
        Me.ChkGenErrorReporting.TabIndex = 16
        Me.ChkGenErrorReporting.Text = "Allow Error Reporting to Talnono Design Studios"
        Me.ChkGenErrorReporting.UseVisualStyleBackColor = True
        '
        'ChkGenDebugFile
        '
        Me.ChkGenDebugFile.AutoSize = True
        Me.ChkGenDebugFile.Location = New System.Drawing.Point(123, 185)
        Me.ChkGenDebugFile.Name = "ChkGenDebugFile"
        Me.ChkGenDebugFile.Size = New System.Drawing.Size(111, 17)
        Me.ChkGenDebugFile.TabIndex = 15
        Me.ChkGenDebugFile.Text = "Enable Debug File"
        Me.ChkGenDebugFile.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(92, 159)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(274, 18)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "Error logging options for troubleshooting faults"
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(20, 159)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox3.TabIndex = 11
        Me.PictureBox3.TabStop = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(17, 139)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(102, 13)
        Me.Label8.TabIndex = 10
        Me.Label8.Text = "Troubleshooting:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(91, 74)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(46, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Domain:"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(89, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(274, 28)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "The domain EvraFen is using for data"
        '
        'txtGenDomain
        '
        Me.txtGenDomain.Location = New System.Drawing.Point(143, 71)
        Me.txtGenDomain.Name = "txtGenDomain"
        Me.txtGenDomain.Size = New System.Drawing.Size(220, 21)
        Me.txtGenDomain.TabIndex = 2
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(17, 40)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 1
        Me.PictureBox1.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(14, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(99, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Current Domain:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'tabOptNetwork
        '
        Me.tabOptNetwork.Controls.Add(Me.lblUNicastPing)
        Me.tabOptNetwork.Controls.Add(Me.chkUnicastPing)
        Me.tabOptNetwork.Controls.Add(Me.txtUnicastPipes)
        Me.tabOptNetwork.Controls.Add(Me.Label24)
        Me.tabOptNetwork.Controls.Add(Me.Label23)
        Me.tabOptNetwork.Controls.Add(Me.txtUnicastPort)
        Me.tabOptNetwork.Controls.Add(Me.lnkOptionsMDM)
        Me.tabOptNetwork.Controls.Add(Me.Label16)
        Me.tabOptNetwork.Controls.Add(Me.cmbBoxDelivery)
        Me.tabOptNetwork.Controls.Add(Me.Label14)
        Me.tabOptNetwork.Controls.Add(Me.Label15)
        Me.tabOptNetwork.Controls.Add(Me.Label13)
        Me.tabOptNetwork.Controls.Add(Me.Label12)
        Me.tabOptNetwork.Controls.Add(Me.Label9)
        Me.tabOptNetwork.Controls.Add(Me.txtUDPport)
        Me.tabOptNetwork.Controls.Add(Me.Label4)
        Me.tabOptNetwork.Controls.Add(Me.txtIPAddress)
        Me.tabOptNetwork.Controls.Add(Me.Label10)
        Me.tabOptNetwork.Controls.Add(Me.PictureBox5)
        Me.tabOptNetwork.Controls.Add(Me.PictureBox4)
        Me.tabOptNetwork.Location = New System.Drawing.Point(4, 24)
        Me.tabOptNetwork.Name = "tabOptNetwork"
        Me.tabOptNetwork.Padding = New System.Windows.Forms.Padding(3)
        Me.tabOptNetwork.Size = New System.Drawing.Size(463, 372)
        Me.tabOptNetwork.TabIndex = 1
        Me.tabOptNetwork.Text = "Network"
        Me.tabOptNetwork.UseVisualStyleBackColor = True
        '
        'lblUNicastPing
        '
        Me.lblUNicastPing.AutoSize = True
        Me.lblUNicastPing.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUNicastPing.Location = New System.Drawing.Point(296, 206)
        Me.lblUNicastPing.Name = "lblUNicastPing"
        Me.lblUNicastPing.Size = New System.Drawing.Size(146, 12)
        Me.lblUNicastPing.TabIndex = 29
        Me.lblUNicastPing.Text = "Can speed up message delivery"
        '
        'chkUnicastPing
        '
        Me.chkUnicastPing.AutoSize = True
        Me.chkUnicastPing.Location = New System.Drawing.Point(287, 186)
        Me.chkUnicastPing.Name = "chkUnicastPing"
        Me.chkUnicastPing.Size = New System.Drawing.Size(107, 17)
        Me.chkUnicastPing.TabIndex = 28
        Me.chkUnicastPing.Text = "Ping Each Target"
        Me.chkUnicastPing.UseVisualStyleBackColor = True
        '
        'txtUnicastPipes
        '
        Me.txtUnicastPipes.Enabled = False
        Me.txtUnicastPipes.Location = New System.Drawing.Point(172, 226)
        Me.txtUnicastPipes.Name = "txtUnicastPipes"
        Me.txtUnicastPipes.Size = New System.Drawing.Size(69, 21)
        Me.txtUnicastPipes.TabIndex = 27
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(92, 229)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(74, 13)
        Me.Label24.TabIndex = 26
        Me.Label24.Text = "Unicast Pipes:"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(75, 189)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(91, 13)
        Me.Label23.TabIndex = 25
        Me.Label23.Text = "Unicast TCP Port:"
        '
        'txtUnicastPort
        '
        Me.txtUnicastPort.Enabled = False
        Me.txtUnicastPort.Location = New System.Drawing.Point(172, 186)
        Me.txtUnicastPort.Name = "txtUnicastPort"
        Me.txtUnicastPort.Size = New System.Drawing.Size(69, 21)
        Me.txtUnicastPort.TabIndex = 24
        '
        'lnkOptionsMDM
        '
        Me.lnkOptionsMDM.AutoSize = True
        Me.lnkOptionsMDM.Location = New System.Drawing.Point(343, 136)
        Me.lnkOptionsMDM.Name = "lnkOptionsMDM"
        Me.lnkOptionsMDM.Size = New System.Drawing.Size(73, 13)
        Me.lnkOptionsMDM.TabIndex = 23
        Me.lnkOptionsMDM.TabStop = True
        Me.lnkOptionsMDM.Text = "Learn more..."
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(69, 97)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(357, 22)
        Me.Label16.TabIndex = 22
        Me.Label16.Text = "Choose the method EvraFen will use to deliver your messages."
        '
        'cmbBoxDelivery
        '
        Me.cmbBoxDelivery.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBoxDelivery.FormattingEnabled = True
        Me.cmbBoxDelivery.Items.AddRange(New Object() {"Multicast", "Unicast"})
        Me.cmbBoxDelivery.Location = New System.Drawing.Point(174, 133)
        Me.cmbBoxDelivery.Name = "cmbBoxDelivery"
        Me.cmbBoxDelivery.Size = New System.Drawing.Size(152, 21)
        Me.cmbBoxDelivery.TabIndex = 21
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(105, 136)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(61, 13)
        Me.Label14.TabIndex = 20
        Me.Label14.Text = "Deliver via:"
        '
        'Label15
        '
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.Location = New System.Drawing.Point(9, 67)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(263, 17)
        Me.Label15.TabIndex = 17
        Me.Label15.Text = "Message Delivery Mode:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(72, 21)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(359, 55)
        Me.Label13.TabIndex = 16
        Me.Label13.Text = "The below settings are provided for information only.  They are Read Only and cann" & _
            "ot be amended while EvraFen is running.  Please see the User Guide for ways to" & _
            " change these settings."
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.ForeColor = System.Drawing.Color.Red
        Me.Label12.Location = New System.Drawing.Point(14, 21)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(51, 13)
        Me.Label12.TabIndex = 15
        Me.Label12.Text = "Warning:"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(67, 310)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(99, 13)
        Me.Label9.TabIndex = 12
        Me.Label9.Text = "Multicast UDP Port:"
        '
        'txtUDPport
        '
        Me.txtUDPport.Enabled = False
        Me.txtUDPport.Location = New System.Drawing.Point(172, 307)
        Me.txtUDPport.Name = "txtUDPport"
        Me.txtUDPport.Size = New System.Drawing.Size(152, 21)
        Me.txtUDPport.TabIndex = 10
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(58, 268)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(108, 13)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Multicast IP Address:"
        '
        'txtIPAddress
        '
        Me.txtIPAddress.Enabled = False
        Me.txtIPAddress.Location = New System.Drawing.Point(172, 265)
        Me.txtIPAddress.Name = "txtIPAddress"
        Me.txtIPAddress.Size = New System.Drawing.Size(152, 21)
        Me.txtIPAddress.TabIndex = 7
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(9, 162)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(57, 13)
        Me.Label10.TabIndex = 5
        Me.Label10.Text = "Settings:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'PictureBox5
        '
        Me.PictureBox5.Image = CType(resources.GetObject("PictureBox5.Image"), System.Drawing.Image)
        Me.PictureBox5.Location = New System.Drawing.Point(12, 87)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox5.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox5.TabIndex = 18
        Me.PictureBox5.TabStop = False
        '
        'PictureBox4
        '
        Me.PictureBox4.Image = CType(resources.GetObject("PictureBox4.Image"), System.Drawing.Image)
        Me.PictureBox4.Location = New System.Drawing.Point(12, 182)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox4.TabIndex = 6
        Me.PictureBox4.TabStop = False
        '
        'tabOptGroups
        '
        Me.tabOptGroups.Controls.Add(Me.butBrowsePredefinedPath)
        Me.tabOptGroups.Controls.Add(Me.Label19)
        Me.tabOptGroups.Controls.Add(Me.Label17)
        Me.tabOptGroups.Controls.Add(Me.txtPredefinedGroupPath)
        Me.tabOptGroups.Controls.Add(Me.Label18)
        Me.tabOptGroups.Controls.Add(Me.PictureBox6)
        Me.tabOptGroups.Location = New System.Drawing.Point(4, 24)
        Me.tabOptGroups.Name = "tabOptGroups"
        Me.tabOptGroups.Padding = New System.Windows.Forms.Padding(3)
        Me.tabOptGroups.Size = New System.Drawing.Size(463, 372)
        Me.tabOptGroups.TabIndex = 2
        Me.tabOptGroups.Text = "Predefined Groups"
        Me.tabOptGroups.UseVisualStyleBackColor = True
        '
        'butBrowsePredefinedPath
        '
        Me.butBrowsePredefinedPath.Location = New System.Drawing.Point(379, 90)
        Me.butBrowsePredefinedPath.Name = "butBrowsePredefinedPath"
        Me.butBrowsePredefinedPath.Size = New System.Drawing.Size(29, 21)
        Me.butBrowsePredefinedPath.TabIndex = 15
        Me.butBrowsePredefinedPath.Text = "..."
        Me.butBrowsePredefinedPath.UseVisualStyleBackColor = True
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(67, 49)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(362, 22)
        Me.Label19.TabIndex = 14
        Me.Label19.Text = "This is the path to the Predefined Group Files."
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(77, 93)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(33, 13)
        Me.Label17.TabIndex = 13
        Me.Label17.Text = "Path:"
        '
        'txtPredefinedGroupPath
        '
        Me.txtPredefinedGroupPath.Location = New System.Drawing.Point(116, 90)
        Me.txtPredefinedGroupPath.Name = "txtPredefinedGroupPath"
        Me.txtPredefinedGroupPath.Size = New System.Drawing.Size(257, 21)
        Me.txtPredefinedGroupPath.TabIndex = 12
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.Location = New System.Drawing.Point(14, 19)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(137, 13)
        Me.Label18.TabIndex = 10
        Me.Label18.Text = "Predefined Group Path:"
        '
        'PictureBox6
        '
        Me.PictureBox6.Image = CType(resources.GetObject("PictureBox6.Image"), System.Drawing.Image)
        Me.PictureBox6.Location = New System.Drawing.Point(17, 39)
        Me.PictureBox6.Name = "PictureBox6"
        Me.PictureBox6.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox6.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox6.TabIndex = 11
        Me.PictureBox6.TabStop = False
        '
        'tabOptLogs
        '
        Me.tabOptLogs.Controls.Add(Me.chkMessageLogs)
        Me.tabOptLogs.Controls.Add(Me.butBrowseMessageLogPath)
        Me.tabOptLogs.Controls.Add(Me.Label20)
        Me.tabOptLogs.Controls.Add(Me.Label21)
        Me.tabOptLogs.Controls.Add(Me.txtMessageLogPath)
        Me.tabOptLogs.Controls.Add(Me.Label22)
        Me.tabOptLogs.Controls.Add(Me.PictureBox7)
        Me.tabOptLogs.Location = New System.Drawing.Point(4, 24)
        Me.tabOptLogs.Name = "tabOptLogs"
        Me.tabOptLogs.Padding = New System.Windows.Forms.Padding(3)
        Me.tabOptLogs.Size = New System.Drawing.Size(463, 372)
        Me.tabOptLogs.TabIndex = 3
        Me.tabOptLogs.Text = "Message Logs"
        Me.tabOptLogs.UseVisualStyleBackColor = True
        '
        'chkMessageLogs
        '
        Me.chkMessageLogs.AutoSize = True
        Me.chkMessageLogs.Location = New System.Drawing.Point(117, 135)
        Me.chkMessageLogs.Name = "chkMessageLogs"
        Me.chkMessageLogs.Size = New System.Drawing.Size(128, 17)
        Me.chkMessageLogs.TabIndex = 22
        Me.chkMessageLogs.Text = "Enable Message Logs"
        Me.chkMessageLogs.UseVisualStyleBackColor = True
        '
        'butBrowseMessageLogPath
        '
        Me.butBrowseMessageLogPath.Location = New System.Drawing.Point(380, 89)
        Me.butBrowseMessageLogPath.Name = "butBrowseMessageLogPath"
        Me.butBrowseMessageLogPath.Size = New System.Drawing.Size(28, 21)
        Me.butBrowseMessageLogPath.TabIndex = 21
        Me.butBrowseMessageLogPath.Text = "..."
        Me.butBrowseMessageLogPath.UseVisualStyleBackColor = True
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(68, 48)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(362, 22)
        Me.Label20.TabIndex = 20
        Me.Label20.Text = "This is the path to the Message Log Files."
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(78, 92)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(33, 13)
        Me.Label21.TabIndex = 19
        Me.Label21.Text = "Path:"
        '
        'txtMessageLogPath
        '
        Me.txtMessageLogPath.Location = New System.Drawing.Point(117, 89)
        Me.txtMessageLogPath.Name = "txtMessageLogPath"
        Me.txtMessageLogPath.Size = New System.Drawing.Size(257, 21)
        Me.txtMessageLogPath.TabIndex = 18
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.Location = New System.Drawing.Point(15, 18)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(112, 13)
        Me.Label22.TabIndex = 16
        Me.Label22.Text = "Message Log Path:"
        '
        'PictureBox7
        '
        Me.PictureBox7.Image = CType(resources.GetObject("PictureBox7.Image"), System.Drawing.Image)
        Me.PictureBox7.Location = New System.Drawing.Point(18, 38)
        Me.PictureBox7.Name = "PictureBox7"
        Me.PictureBox7.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox7.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox7.TabIndex = 17
        Me.PictureBox7.TabStop = False
        '
        'tabOptLicenses
        '
        Me.tabOptLicenses.Controls.Add(Me.picboxOptLogo)
        Me.tabOptLicenses.Controls.Add(Me.lnkFurtherInfo)
        Me.tabOptLicenses.Controls.Add(Me.lnkClients)
        Me.tabOptLicenses.Controls.Add(Me.butRegisterClients)
        Me.tabOptLicenses.Controls.Add(Me.lnkPurchase)
        Me.tabOptLicenses.Controls.Add(Me.butActivate)
        Me.tabOptLicenses.Controls.Add(Me.lblACEClientsRegistered)
        Me.tabOptLicenses.Controls.Add(Me.Label27)
        Me.tabOptLicenses.Controls.Add(Me.Label28)
        Me.tabOptLicenses.Controls.Add(Me.lblRegStatus)
        Me.tabOptLicenses.Controls.Add(Me.Label26)
        Me.tabOptLicenses.Controls.Add(Me.Label25)
        Me.tabOptLicenses.Controls.Add(Me.Label11)
        Me.tabOptLicenses.Controls.Add(Me.txtTermixID)
        Me.tabOptLicenses.Controls.Add(Me.picBoxACEClientLicense)
        Me.tabOptLicenses.Controls.Add(Me.picBoxEvraFenLicense)
        Me.tabOptLicenses.Controls.Add(Me.PictureBox9)
        Me.tabOptLicenses.Controls.Add(Me.PictureBox8)
        Me.tabOptLicenses.Location = New System.Drawing.Point(4, 24)
        Me.tabOptLicenses.Name = "tabOptLicenses"
        Me.tabOptLicenses.Size = New System.Drawing.Size(463, 372)
        Me.tabOptLicenses.TabIndex = 4
        Me.tabOptLicenses.Text = "Licenses / Registration"
        Me.tabOptLicenses.UseVisualStyleBackColor = True
        '
        'picboxOptLogo
        '
        Me.picboxOptLogo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picboxOptLogo.Location = New System.Drawing.Point(124, 3)
        Me.picboxOptLogo.Name = "picboxOptLogo"
        Me.picboxOptLogo.Size = New System.Drawing.Size(336, 42)
        Me.picboxOptLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picboxOptLogo.TabIndex = 22
        Me.picboxOptLogo.TabStop = False
        '
        'lnkFurtherInfo
        '
        Me.lnkFurtherInfo.AutoSize = True
        Me.lnkFurtherInfo.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkFurtherInfo.Location = New System.Drawing.Point(100, 21)
        Me.lnkFurtherInfo.Name = "lnkFurtherInfo"
        Me.lnkFurtherInfo.Size = New System.Drawing.Size(268, 16)
        Me.lnkFurtherInfo.TabIndex = 21
        Me.lnkFurtherInfo.TabStop = True
        Me.lnkFurtherInfo.Text = "Click to Learn about Licensing and Purchasing"
        Me.lnkFurtherInfo.VisitedLinkColor = System.Drawing.Color.Blue
        '
        'lnkClients
        '
        Me.lnkClients.AutoSize = True
        Me.lnkClients.Location = New System.Drawing.Point(189, 272)
        Me.lnkClients.Name = "lnkClients"
        Me.lnkClients.Size = New System.Drawing.Size(146, 13)
        Me.lnkClients.TabIndex = 19
        Me.lnkClients.TabStop = True
        Me.lnkClients.Text = "Buy ACE Client License Packs"
        Me.lnkClients.VisitedLinkColor = System.Drawing.Color.Blue
        '
        'butRegisterClients
        '
        Me.butRegisterClients.Location = New System.Drawing.Point(192, 297)
        Me.butRegisterClients.Name = "butRegisterClients"
        Me.butRegisterClients.Size = New System.Drawing.Size(133, 26)
        Me.butRegisterClients.TabIndex = 18
        Me.butRegisterClients.Text = "Register Client Pack"
        Me.butRegisterClients.UseVisualStyleBackColor = True
        '
        'lnkPurchase
        '
        Me.lnkPurchase.AutoSize = True
        Me.lnkPurchase.Location = New System.Drawing.Point(189, 108)
        Me.lnkPurchase.Name = "lnkPurchase"
        Me.lnkPurchase.Size = New System.Drawing.Size(104, 13)
        Me.lnkPurchase.TabIndex = 15
        Me.lnkPurchase.TabStop = True
        Me.lnkPurchase.Text = "Buy Activation Code"
        Me.lnkPurchase.VisitedLinkColor = System.Drawing.Color.Blue
        '
        'butActivate
        '
        Me.butActivate.Location = New System.Drawing.Point(192, 165)
        Me.butActivate.Name = "butActivate"
        Me.butActivate.Size = New System.Drawing.Size(133, 26)
        Me.butActivate.TabIndex = 14
        Me.butActivate.Text = "Register License"
        Me.butActivate.UseVisualStyleBackColor = True
        '
        'lblACEClientsRegistered
        '
        Me.lblACEClientsRegistered.AutoSize = True
        Me.lblACEClientsRegistered.Location = New System.Drawing.Point(189, 250)
        Me.lblACEClientsRegistered.Name = "lblACEClientsRegistered"
        Me.lblACEClientsRegistered.Size = New System.Drawing.Size(13, 13)
        Me.lblACEClientsRegistered.TabIndex = 13
        Me.lblACEClientsRegistered.Text = "0"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label27.Location = New System.Drawing.Point(55, 221)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(124, 13)
        Me.Label27.TabIndex = 12
        Me.Label27.Text = "ACE Clients Licensed:"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(100, 250)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(87, 13)
        Me.Label28.TabIndex = 11
        Me.Label28.Text = "Clients Licensed:"
        '
        'lblRegStatus
        '
        Me.lblRegStatus.AutoSize = True
        Me.lblRegStatus.Location = New System.Drawing.Point(189, 86)
        Me.lblRegStatus.Name = "lblRegStatus"
        Me.lblRegStatus.Size = New System.Drawing.Size(44, 13)
        Me.lblRegStatus.TabIndex = 7
        Me.lblRegStatus.Text = "Label27"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(55, 62)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(127, 13)
        Me.Label26.TabIndex = 6
        Me.Label26.Text = "EvraFen License:"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(100, 87)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(42, 13)
        Me.Label25.TabIndex = 5
        Me.Label25.Text = "Status:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(100, 140)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(57, 13)
        Me.Label11.TabIndex = 2
        Me.Label11.Text = "Termix ID:"
        '
        'txtTermixID
        '
        Me.txtTermixID.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTermixID.ForeColor = System.Drawing.Color.Gray
        Me.txtTermixID.Location = New System.Drawing.Point(192, 133)
        Me.txtTermixID.Name = "txtTermixID"
        Me.txtTermixID.Size = New System.Drawing.Size(248, 26)
        Me.txtTermixID.TabIndex = 0
        Me.txtTermixID.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'picBoxACEClientLicense
        '
        Me.picBoxACEClientLicense.Location = New System.Drawing.Point(17, 212)
        Me.picBoxACEClientLicense.Name = "picBoxACEClientLicense"
        Me.picBoxACEClientLicense.Size = New System.Drawing.Size(32, 32)
        Me.picBoxACEClientLicense.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picBoxACEClientLicense.TabIndex = 17
        Me.picBoxACEClientLicense.TabStop = False
        '
        'picBoxEvraFenLicense
        '
        Me.picBoxEvraFenLicense.Location = New System.Drawing.Point(17, 52)
        Me.picBoxEvraFenLicense.Name = "picBoxEvraFenLicense"
        Me.picBoxEvraFenLicense.Size = New System.Drawing.Size(32, 32)
        Me.picBoxEvraFenLicense.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picBoxEvraFenLicense.TabIndex = 16
        Me.picBoxEvraFenLicense.TabStop = False
        '
        'PictureBox9
        '
        Me.PictureBox9.Image = CType(resources.GetObject("PictureBox9.Image"), System.Drawing.Image)
        Me.PictureBox9.Location = New System.Drawing.Point(30, 263)
        Me.PictureBox9.Name = "PictureBox9"
        Me.PictureBox9.Size = New System.Drawing.Size(48, 48)
        Me.PictureBox9.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox9.TabIndex = 8
        Me.PictureBox9.TabStop = False
        '
        'PictureBox8
        '
        Me.PictureBox8.Image = CType(resources.GetObject("PictureBox8.Image"), System.Drawing.Image)
        Me.PictureBox8.Location = New System.Drawing.Point(30, 99)
        Me.PictureBox8.Name = "PictureBox8"
        Me.PictureBox8.Size = New System.Drawing.Size(48, 48)
        Me.PictureBox8.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox8.TabIndex = 1
        Me.PictureBox8.TabStop = False
        '
        'butApply
        '
        Me.butApply.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butApply.Location = New System.Drawing.Point(383, 408)
        Me.butApply.Name = "butApply"
        Me.butApply.Size = New System.Drawing.Size(75, 23)
        Me.butApply.TabIndex = 1
        Me.butApply.Text = "Apply"
        Me.butApply.UseVisualStyleBackColor = True
        '
        'butCancel
        '
        Me.butCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butCancel.Location = New System.Drawing.Point(302, 408)
        Me.butCancel.Name = "butCancel"
        Me.butCancel.Size = New System.Drawing.Size(75, 23)
        Me.butCancel.TabIndex = 2
        Me.butCancel.Text = "Cancel"
        Me.butCancel.UseVisualStyleBackColor = True
        '
        'butOK
        '
        Me.butOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.butOK.Location = New System.Drawing.Point(221, 408)
        Me.butOK.Name = "butOK"
        Me.butOK.Size = New System.Drawing.Size(75, 23)
        Me.butOK.TabIndex = 3
        Me.butOK.Text = "OK"
        Me.butOK.UseVisualStyleBackColor = True
        '
        'frmOptions
        '
        Me.AcceptButton = Me.butOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(470, 442)
        Me.Controls.Add(Me.butOK)
        Me.Controls.Add(Me.butCancel)
        Me.Controls.Add(Me.butApply)
        Me.Controls.Add(Me.tabOptions)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmOptions"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Options"
        Me.tabOptions.ResumeLayout(False)
        Me.tabOptGeneral.ResumeLayout(False)
        Me.tabOptGeneral.PerformLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabOptNetwork.ResumeLayout(False)
        Me.tabOptNetwork.PerformLayout()
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabOptGroups.ResumeLayout(False)
        Me.tabOptGroups.PerformLayout()
        CType(Me.PictureBox6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabOptLogs.ResumeLayout(False)
        Me.tabOptLogs.PerformLayout()
        CType(Me.PictureBox7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabOptLicenses.ResumeLayout(False)
        Me.tabOptLicenses.PerformLayout()
        CType(Me.picboxOptLogo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picBoxACEClientLicense, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picBoxEvraFenLicense, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tabOptions As System.Windows.Forms.TabControl
    Friend WithEvents tabOptGeneral As System.Windows.Forms.TabPage
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tabOptNetwork As System.Windows.Forms.TabPage
    Friend WithEvents tabOptGroups As System.Windows.Forms.TabPage
    Friend WithEvents tabOptLogs As System.Windows.Forms.TabPage
    Friend WithEvents tabOptLicenses As System.Windows.Forms.TabPage
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtGenDomain As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents butApply As System.Windows.Forms.Button
    Friend WithEvents butCancel As System.Windows.Forms.Button
    Friend WithEvents butOK As System.Windows.Forms.Button
    Friend WithEvents ChkGenErrorReporting As System.Windows.Forms.CheckBox
    Friend WithEvents ChkGenDebugFile As System.Windows.Forms.CheckBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtIPAddress As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtUDPport As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents cmbBoxDelivery As System.Windows.Forms.ComboBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents butBrowsePredefinedPath As System.Windows.Forms.Button
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtPredefinedGroupPath As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox6 As System.Windows.Forms.PictureBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents chkMessageLogs As System.Windows.Forms.CheckBox
    Friend WithEvents butBrowseMessageLogPath As System.Windows.Forms.Button
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents txtMessageLogPath As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox7 As System.Windows.Forms.PictureBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents txtTermixID As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox8 As System.Windows.Forms.PictureBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents lblRegStatus As System.Windows.Forms.Label
    Friend WithEvents lblACEClientsRegistered As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents PictureBox9 As System.Windows.Forms.PictureBox
    Friend WithEvents butActivate As System.Windows.Forms.Button
    Friend WithEvents lnkPurchase As System.Windows.Forms.LinkLabel
    Friend WithEvents picBoxACEClientLicense As System.Windows.Forms.PictureBox
    Friend WithEvents picBoxEvraFenLicense As System.Windows.Forms.PictureBox
    Friend WithEvents lnkClients As System.Windows.Forms.LinkLabel
    Friend WithEvents butRegisterClients As System.Windows.Forms.Button
    Friend WithEvents lnkFurtherInfo As System.Windows.Forms.LinkLabel
    Friend WithEvents picboxOptLogo As System.Windows.Forms.PictureBox
    Friend WithEvents lnkOptionsMDM As System.Windows.Forms.LinkLabel
    Friend WithEvents txtUnicastPipes As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents txtUnicastPort As System.Windows.Forms.TextBox
    Friend WithEvents lblUNicastPing As System.Windows.Forms.Label
    Friend WithEvents chkUnicastPing As System.Windows.Forms.CheckBox
End Class
