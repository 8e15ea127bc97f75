' Partial main-form code that decides at startup whether the program runs registered or as a
' time-limited demo. It also enforces an optional Active Directory group check, loads client
' licence packs, and handles unicast send results, group-member listing, manual target entry,
' delivery-mode switching and CSV export. DoRegistrationChecks sets the shared registration flag
' and days-left count, and calls LoadACEClientLicenses only on the registered path; that method
' fills the shared client-pack array and registered-client count. RunADSecurityChecks requests
' application exit whenever the AD setting is on and authorisation cannot be confirmed. The
' unicast background worker hands back a SendingPipe array, which becomes a pass/fail summary, and
' the shared recall and resend flags are reset once the send finishes.
Imports System
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Runtime.InteropServices
Imports EvraFen.ActiveDirectory
Imports System.DirectoryServices
Imports System.Xml
Imports System.Management

Partial Public Class frmMain
    Inherits Form

    ''' <summary>
    ''' Decides registered versus demo state and updates the UI to match. It fills gsTermixID,
    ''' gbIsRegistered and giDaysLeft, and sets gbDidRegistrationError when anything inside the Try
    ''' throws. An error always ends in the expired-demo state (0 days, unregistered), so a registry
    ''' or decoding failure locks the form rather than granting access.
    ''' </summary>
    Public Sub DoRegistrationChecks()
        Try
            ' The ID is built before any licence check so that the expired-demo path below can
            ' always show it in the registration form.
            gsTermixID = CreateTermixID()

            ' An enterprise licence makes the machine registered outright, and the activation code
            ' is never read. Otherwise only a code that Decodec accepts counts as registered; a
            ' missing (Nothing) code or a rejected code leaves the demo running.
            If gEntLicense.IsLicensed = False Then
                Dim sActivationCode As String
                sActivationCode = IsActivationCodeAvailable()
                If sActivationCode IsNot Nothing Then
                    If Decodec(sActivationCode.ToString()) = True Then
                        gbIsRegistered = True
                    Else
                        gbIsRegistered = False
                    End If
                Else
                    gbIsRegistered = False
                End If
            Else
                gbIsRegistered = True
            End If

            If gbIsRegistered = False Then
                Dim dFirstRunDate As DateTime
                Dim dLastRunDate As DateTime

                ' LoadDateRegistry returning DateTime.MinValue means no first-run date is stored
                ' yet. The current time is then written, so the demo period counts from this run.
                If DateTime.Compare(LoadDateRegistry("FRD"), DateTime.MinValue) = 0 Then
                    WriteDateRegistry("FRD", Now)
                Else
                    dFirstRunDate = LoadDateRegistry("FRD")
                End If
                ' FRD is read again here, after the possible write above, so a first run computes
                ' its remaining days from the freshly stored date rather than from MinValue.
                giDaysLeft = GetDaysRemaining(LoadDateRegistry("FRD"), Now)

                ' LRD is the last-run time. When it is absent it is stored as now and used as now,
                ' so the rollback test below cannot trip on a first run.
                If DateTime.Compare(LoadDateRegistry("LRD"), DateTime.MinValue) = 0 Then
                    WriteDateRegistry("LRD", Now)
                    dLastRunDate = Now
                Else
                    dLastRunDate = LoadDateRegistry("LRD")
                End If

                ' A stored last-run time later than the current time means the clock now reads
                ' earlier than a previous run. Days left is forced to -1, which the clamp below
                ' turns into 0, so the demo reports as expired.
                If DateTime.Compare(dLastRunDate, Now) > 0 Then
                    giDaysLeft = -1
                End If

                ' Clamping to 0 makes every negative result, whether from GetDaysRemaining or the
                ' rollback test, take the expired branch (Case 0) of the Select below.
                If giDaysLeft <= -1 Then
                    giDaysLeft = 0
                End If
            End If

        Catch ex As Exception
            gbDidRegistrationError = True
            LogError(ex, "DoRegistrationChecks", 101271, "An error occured while processing EvraFen Registration", False)
        End Try

        'Make sure the LRD is updated to now, which should be AFTER the last run time, unless it isnt...
        If giDaysLeft > 0 AndAlso gbDidRegistrationError = False Then
            WriteDateRegistry("LRD", Now)
        End If

        ' Runs after the LRD update has already been skipped for the error case. It overrides
        ' whatever the Try computed, so an exception always presents as an expired, unregistered
        ' demo.
        If gbDidRegistrationError = True Then
            giDaysLeft = 0
            gbIsRegistered = False
        End If

        If gbIsRegistered = False Then 'Demo Version
            ' Cases are tested in order, and giDaysLeft is never negative here. For example, 12
            ' days fails Case 0 and Is <= 5 but matches Is <= 15, giving yellow and orange. 3 days
            ' gives red; 20 days gives green.
            Select Case giDaysLeft
                Case 0
                    ' The expired branch disables and dims the main form and opens the
                    ' registration form with the machine ID filled in. Nothing here re-enables the
                    ' main form.
                    frmRegisterSEND.txtTermixID.Text = gsTermixID.ToString()
                    frmRegisterSEND.lblGenInfo.Text = "This Demo Version of EvraFen has expired, you will need to Buy an Activation Code to use EvraFen." & vbCrLf & vbCrLf & "For more information see:  http://www.vendor.example"
                    Me.Enabled = False
                    ' Under Mono this recreates the window: Load runs again and Exit cannot close it.
                    If Environment.OSVersion.Platform <> PlatformID.Unix Then Me.ShowInTaskbar = False
                    ' The form is left visible at 60% opacity instead of hidden, which keeps it
                    ' present behind the registration window on every platform.
                    Me.Opacity = 0.6
                    frmRegisterSEND.Show()
                    frmRegisterSEND.Focus()
                Case Is <= 5
                    butTrafficLight.Image = My.Resources.trafficlight_red
                    butTrafficLight.ForeColor = Color.Red
                    frmOptions.lblRegStatus.ForeColor = Color.Red
                Case Is <= 15
                    butTrafficLight.Image = My.Resources.trafficlight_yellow
                    butTrafficLight.ForeColor = Color.Orange
                    frmOptions.lblRegStatus.ForeColor = Color.Orange
                Case Is >= 16
                    butTrafficLight.Image = My.Resources.trafficlight_green
                    butTrafficLight.ForeColor = Color.Green
                    frmOptions.lblRegStatus.ForeColor = Color.Green
            End Select
            ' Also runs for the expired case, so the button reads for example "0 Day Demo" over
            ' "Remaining" on two lines.
            butTrafficLight.Text = giDaysLeft.ToString() + " Day Demo" + vbCrLf + "Remaining"

        End If

        ' Client licence packs are loaded only when registered; an unregistered demo never calls
        ' LoadACEClientLicenses from here.
        If gbIsRegistered = True Then
            butTrafficLight.Visible = False
            LoadACEClientLicenses()
        End If
    End Sub

    ''' <summary>
    ''' Enforces Active Directory authorisation when the ADsecurity setting is on. Any of three
    ''' failures shows the same error and calls Application.Exit: AD unavailable, the authorised
    ''' group not found, or this computer/user not a member. Application.Exit returns to the caller,
    ''' so code after this method still runs until the message loop ends.
    ''' </summary>
    Private Sub RunADSecurityChecks()
        WriteToDebugLog("Function:  RunADSecurityChecks() Started")

        ' Object GUIDs are gathered whenever AD is reachable, even with the setting off, so later
        ' group-membership checks have them ready.
        If gbIsADavailable = True Then
            GetUserComputerObjectGuids()
        End If

        WriteToDebugLog("My.Settings.ADsecurity = " & My.Settings.ADsecurity.ToString())

        If My.Settings.ADsecurity = True Then
            If gbIsADavailable = False Then 'Is AD Available?
                GeneralError("Active Directory Authorisation is required for EvraFen to run, as this Authorisation was not available EvraFen will now exit.", "Your Active Directory Administrator will need to Authorise this EvraFen Computer/User.")
                Application.Exit()
            Else
                WriteToDebugLog("ActiveDirectory is Available, and Authorisation is REQUIRED")

                ' IsAuthorisedGroupAvailable reports failure with the literal string "FAILED"
                ' rather than Nothing. Any other value is treated as the group's distinguished
                ' name and passed to the membership check.
                Dim sGroupDN As String = IsAuthorisedGroupAvailable()

                WriteToDebugLog("sGroupDN = " & sGroupDN.ToString())
                If sGroupDN.ToString() = "FAILED" Then 'Authorised Group available?
                    WriteToDebugLog("Computer/User Not Authorised to run EvraFen (AD Group Not Found or Other Error!)")
                    GeneralError("Active Directory Authorisation is required for EvraFen to run, as this Authorisation was not available EvraFen will now exit.", "Your Active Directory Administrator will need to Authorise this EvraFen Computer/User.")
                    Application.Exit()
                Else
                    'OK.. the authorised group IS AVAILABLE NOW, BUT AM I IN IT??!!
                    If IsUserComputerInGroup(sGroupDN.ToString()) = True Then
                        WriteToDebugLog("Computer/User is Authorised to run EvraFen")
                    Else
                        WriteToDebugLog("Computer/User Not Authorised to run EvraFen (Computer/User Not in 'EvraFen Authorised' Group!)")
                        GeneralError("Active Directory Authorisation is required for EvraFen to run, as this Authorisation was not available EvraFen will now exit.", "Your Active Directory Administrator will need to Authorise this EvraFen Computer/User.")
                        Application.Exit()
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reads client licence packs from Licenses\ClientsPacks.key under the startup folder and sums
    ''' their quantities into giACEclientsRegistered. Each valid pack is stored as "key:ref" in
    ''' gsClientPacks, in file order from index 0. A missing or malformed file, or a Pack lacking
    ''' either element, throws; the catch then resets the count to 0. Entries already written to
    ''' gsClientPacks stay in place when that happens.
    ''' </summary>
    Public Sub LoadACEClientLicenses()
        Try
            Dim i As Integer
            Dim sKey As String
            Dim sRef As String

            i = 0

            ' The count is reset before reading, so calling this again recomputes it rather than
            ' adding to the previous total.
            giACEclientsRegistered = 0

            Dim xmlDoc As New XmlDocument
            Dim xmlPackNodeList As XmlNodeList
            Dim xmlPack As XmlNode
            Dim xmlPackElement As XmlElement

            xmlDoc.Load(Application.StartupPath & "\Licenses\ClientsPacks.key")

            xmlPackNodeList = xmlDoc.SelectNodes("//ACEClientPacks/Pack")

            For Each xmlPack In xmlPackNodeList
                xmlPackElement = xmlPack

                ' Only the first LicenseKey and first ReferenceNumber inside each Pack are used.
                ' If either element is absent, indexing (0) throws and the whole load falls into
                ' the catch.
                sKey = xmlPackElement.GetElementsByTagName("LicenseKey")(0).InnerText.ToString()
                sRef = xmlPackElement.GetElementsByTagName("ReferenceNumber")(0).InnerText.ToString()

                ' Invalid packs are skipped without advancing i, so stored packs stay contiguous.
                ' Two valid packs worth 10 and 25 clients give a count of 35 in slots 0 and 1.
                If frmOptions.IsClientKeyValid(sRef, sKey) = True Then
                    gsClientPacks(i) = sKey & ":" & sRef
                    giACEclientsRegistered = giACEclientsRegistered + frmOptions.GetACEClientKeyQuantity(sKey)
                    i += 1
                End If
            Next

            ' An enterprise licence replaces the summed count with 99999 regardless of what the
            ' file contained, but only when the file loaded without error.
            If gEntLicense.IsLicensed = True Then
                giACEclientsRegistered = 99999
            End If

            frmOptions.lblACEClientsRegistered.Text = giACEclientsRegistered.ToString()
            ' The check image and green colour are only set here, never cleared, so a later reload
            ' that finds 0 leaves the previous green state on the options form.
            If giACEclientsRegistered > 0 Then
                frmOptions.picBoxACEClientLicense.Image = My.Resources.check
                frmOptions.lblACEClientsRegistered.ForeColor = Color.Green
            End If
        Catch ex As Exception
            LogError(ex, "LoadACEClientLicenses", 101279, "An error occured while Loading ACE Client Licenses", False)
            giACEclientsRegistered = 0
            frmOptions.lblACEClientsRegistered.Text = giACEclientsRegistered.ToString()
        End Try
    End Sub

    Private Sub AboutEvraFenToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AboutEvraFenToolStripMenuItem.Click
        ' Unlicensed copies show help and contact details; enterprise-licensed copies show the
        ' registered company name instead.
        If gEntLicense.IsLicensed = False Then
            MessageBox.Show("EvraFen is a Desktop Messaging System used for sending information across company desktops." & vbCrLf & vbCrLf & "Version: " & My.Application.Info.Version.ToString() & vbCrLf & "Message Syntax: " & gsMessageSyntax.ToString() & vbCrLf & vbCrLf & "For help and ordering information, please see our Online Userguide at www.vendor.example/EvraFen" & vbCrLf & "Or email: support@vendor.example", "EvraFen - About", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            MessageBox.Show("EvraFen is a Desktop Messaging System used for sending information across company desktops." & vbCrLf & vbCrLf & "Version: " & My.Application.Info.Version.ToString() & vbCrLf & "Message Syntax: " & gsMessageSyntax.ToString() & vbCrLf & vbCrLf & "Enterprise License Version" & vbCrLf & "Registered Company: " & gEntLicense.CompanyName.ToString(), "EvraFen - About", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub ToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripMenuItem1.Click
        OpenWebAddress("http://www.vendor.example/EvraFen/UserGuide.pdf")
    End Sub

    Private Sub CheckForUpdatesToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CheckForUpdatesToolStripMenuItem.Click
        OpenWebAddress(gsUpdatesURL.ToString())
    End Sub

    ''' <summary>
    ''' Opens an address in the user's browser. Off Windows, Mono cannot start a bare address, so
    ''' it is handed to xdg-open.
    ''' </summary>
    Public Sub OpenWebAddress(ByVal sURL As String)
        If Environment.OSVersion.Platform = PlatformID.Unix Then
            ' The address is wrapped in double quotes so xdg-open receives it as one argument even
            ' if it contains spaces.
            System.Diagnostics.Process.Start("xdg-open", """" & sURL & """")
        Else
            ' On Windows, Process.Start with a bare address lets the shell open it with the
            ' default browser.
            System.Diagnostics.Process.Start(sURL)
        End If
    End Sub

    Private Sub NotifyIcon_BalloonTipClicked(ByVal sender As Object, ByVal e As System.EventArgs) Handles NotifyIcon.BalloonTipClicked
        ' Both clicking and closing the balloon hide the tray icon, so it is only visible while a
        ' balloon is being shown.
        NotifyIcon.Visible = False
    End Sub

    Private Sub NotifyIcon_BalloonTipClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles NotifyIcon.BalloonTipClosed
        NotifyIcon.Visible = False
    End Sub

    ''' <summary>
    ''' Writes only while the DebugFile setting is on. It appends a timestamped line to "EvraFen
    ''' Debug.log" in the user's Documents folder, creating the file on first write.
    ''' </summary>
    Public Sub WriteToDebugLog(ByVal sDebugLine As String)
        If My.Settings.DebugFile = True Then
            Dim sFileName As String
            sFileName = System.Environment.GetFolderPath(Environment.SpecialFolder.Personal)

            Dim sText As String = "[" & Now.ToShortDateString & " " & Now.ToLongTimeString & "] " & sDebugLine.ToString() & vbCrLf
            ' AppendAllText opens, appends and closes the file on each call, so every line is on
            ' disk immediately.
            System.IO.File.AppendAllText(System.IO.Path.Combine(sFileName, "EvraFen Debug.log"), sText.ToString())
        End If
    End Sub

    ''' <summary>
    ''' Lists the users and computers of every selected AD group in the members form, running each
    ''' query on the UI thread. Column 3 of each selected row holds the group path passed to
    ''' ObjectQuery. Users are queried only in Multicast mode and go into list group 0 with image 1.
    ''' Computers always go into list group 1 with image 0. Members shared by several selected
    ''' groups appear once per group.
    ''' </summary>
    Private Sub butADGroupShowMembers_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles butADGroupShowMembers.Click
        If lstViewADUser.SelectedItems.Count <> 0 Then
            frmShowMembers.lstViewMembers.Items.Clear()
            frmShowMembers.lstViewMembers.BeginUpdate()
            Me.Cursor = Cursors.WaitCursor

            If My.Settings.MessageDelivery = "Multicast" Then
                lblBottomStatus.Text = "Loading Users and Computers from Group"
            Else
                lblBottomStatus.Text = "Loading Computers from Group"
            End If

            ' Refresh repaints the status label and wait cursor before the blocking AD queries
            ' start; without it the new text would not appear until the loop ended.
            Me.Refresh()

            Dim item As ListViewItem
            For Each item In Me.lstViewADUser.SelectedItems
                If My.Settings.MessageDelivery = "Multicast" Then
                    Dim query As New ActiveDirectory.ObjectQuery(item.SubItems(3).Text.ToString(), "person")
                    Dim lItem As String
                    Dim iItem As Integer

                    For Each lItem In query.arrListResults
                        iItem = frmShowMembers.lstViewMembers.Items.Add(lItem.ToString(), 1).Index
                        frmShowMembers.lstViewMembers.Items(iItem).Group = frmShowMembers.lstViewMembers.Groups(0)
                    Next
                End If

                Dim query2 As New ActiveDirectory.ObjectQuery(item.SubItems(3).Text.ToString(), "computer")
                Dim lItem2 As String
                Dim iItem2 As Integer

                For Each lItem2 In query2.arrListResults
                    iItem2 = frmShowMembers.lstViewMembers.Items.Add(lItem2.ToString(), 0).Index
                    frmShowMembers.lstViewMembers.Items(iItem2).Group = frmShowMembers.lstViewMembers.Groups(1)
                Next
            Next

            frmShowMembers.lstViewMembers.EndUpdate()
            Me.Cursor = Cursors.Arrow
            lblBottomStatus.Text = "Ready"

            ' An empty result shows an explanation instead of an empty members window; the form is
            ' shown only when at least one entry was found.
            If frmShowMembers.lstViewMembers.Items.Count = 0 Then
                GeneralError("No Computers or Users could be located in the Group.  This either means the Group is empty, or EvraFen cannot enumerate the members of this group due to how the information is stored in Active Directory.", "EvraFen can still send messages to Users or Computers which belong in these Groups, you just may not be able to list the members here.")
            Else
                frmShowMembers.Show()
            End If
        Else
            GeneralError("No Groups were selected to show Users and Computers", "Select a Group is the List of Domain Groups.")
        End If
    End Sub


    Private Sub AddADContextMenuShowMembers_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AddADContextMenuShowMembers.Click
        ' Reuses the button handler, which ignores the sender and acts on the current selection of
        ' lstViewADUser.
        butADGroupShowMembers_Click(Me, e)
    End Sub

    ''' <summary>
    ''' Adds one target typed into the add dialog, and acts only when the dialog returns OK. A
    ''' computer name is upper-cased and stored with the fixed account text "Computer Account". A
    ''' user needs both a display name and a username; the username is what PopulateTargetList
    ''' receives in the same position. Empty fields produce an error and add nothing.
    ''' </summary>
    Private Sub butADindividualManual_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles butADindividualManual.Click
        If frmAddUserComputer.ShowDialog() = DialogResult.OK Then
            If frmAddUserComputer.cmbType.Text = "Computer" Then
                If frmAddUserComputer.txtName.Text.ToString() <> "" Then
                    Call PopulateTargetList(frmAddUserComputer.txtName.Text.ToUpper(), "Computer", gsCurrentDomain.ToString(), "Computer Account", lstViewTargets, True)
                Else
                    GeneralError("No Computer Name was entered.", "Please enter the HOSTNAME of the computer you are trying to target.")
                End If
            End If

            If frmAddUserComputer.cmbType.Text = "User" Then
                If frmAddUserComputer.txtName.Text.ToString() <> "" Then
                    If frmAddUserComputer.txtUsername.Text.ToString() <> "" Then
                        Call PopulateTargetList(frmAddUserComputer.txtName.Text.ToString(), "User", gsCurrentDomain.ToString(), frmAddUserComputer.txtUsername.Text.ToString(), lstViewTargets, True)
                    Else
                        GeneralError("No UserName was entered for this user.", "The Username must be entered for the user, as EvraFen uses this to display the message to the correct Username (loginname/sAMAccountName).")
                    End If
                Else
                    GeneralError("No Name was entered for the User.", "Please Enter a Name for the User")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Switches the AD targeting UI between unicast and multicast. Only the exact upper-case
    ''' strings "UNICAST" and "MULTICAST" match; any other value changes nothing. Both branches
    ''' clear the OU tree and zero giOUusers and giOUcomputers, so a mode switch discards any OU
    ''' selection. Unicast hides site targeting, disables user selection and forces the add dialog
    ''' to Computer. Multicast reverses this, but leaves the add dialog's type at whatever it last
    ''' held.
    ''' </summary>
    Public Sub ChangeMessageDeliveryMode(ByVal sMode As String)
        If sMode.ToString() = "UNICAST" Then
            picboxADSite.Visible = False
            lblADsite.Visible = False
            lblSiteSearch.Visible = False
            txtSiteSearch.Visible = False
            butSiteSearch.Visible = False
            lstViewSite.Visible = False
            butSiteManual.Visible = False
            butSiteAdd.Visible = False

            lblADsiteWarning.Visible = True
            lblADsiteWarning.Text = "This feature is not available in the current Message Delivery Mode.  To enable this feature you must enable Multicasting as the Message Delivery Mode in the Network area of Options."
            lnkADSiteWarning.Visible = True

            lblADOUSelectedUsers.Enabled = False
            lblADOUSelectedUsers.Text = "Users not available due to the Message Delivery Mode"

            picboxADOUsUsers.Enabled = False

            lnkADouWarning.Visible = True

            TreeViewOUs.Nodes.Clear()
            giOUusers = 0
            giOUcomputers = 0


            lblADOUSelectedPCs.Text = "0 - Computers"

            butOUsAdd.Enabled = False

            ' Setting the search type before disabling the combo means unicast searches can only
            ' ever target computers.
            cmbADindSearch.Text = "Computers"
            cmbADindSearch.Enabled = False

            lblADindTYPEsearch.Enabled = False
            butADindividualManual.Text = "Add Computer Manually"

            lblADComputerWarning.Text = "* Users not available due to the Message Delivery Mode"
            lblADComputerWarning.Visible = True
            lnkADComputerWarning.Visible = True

            lblADindividual.Text = "Computer/User*"
            cmbADindSearch.Text = "Computers"

            'Lets not forget the Add Computer/User Screen
            frmAddUserComputer.cmbType.Enabled = False
            ' The type is fixed to Computer and the combo disabled, so the user branch of
            ' butADindividualManual_Click cannot be reached in unicast mode.
            frmAddUserComputer.cmbType.Text = "Computer"
            frmAddUserComputer.Label2.Enabled = False

            frmAddUserComputer.Text = "Add Computer Manually"
            frmAddUserComputer.Label1.Text = "To Add a Computer Manually, simply fill in the details below."

        End If

        If sMode.ToString() = "MULTICAST" Then
            picboxADSite.Visible = True
            lblADsite.Visible = True
            lblSiteSearch.Visible = True
            txtSiteSearch.Visible = True
            butSiteSearch.Visible = True
            lstViewSite.Visible = True
            butSiteManual.Visible = True
            butSiteAdd.Visible = True

            lblADsiteWarning.Visible = False
            lblADsiteWarning.Text = "This feature is not available in the current Message Delivery Mode.  To enable this feature you must enable Multicasting as the Message Delivery Mode in the Network area of Options."
            lnkADSiteWarning.Visible = False

            lblADOUSelectedUsers.Enabled = True
            lblADOUSelectedUsers.Text = "0 - Users"

            picboxADOUsUsers.Enabled = True

            lnkADouWarning.Visible = False

            TreeViewOUs.Nodes.Clear()
            giOUusers = 0
            giOUcomputers = 0

            lblADOUSelectedPCs.Text = "0 - Computers"

            butOUsAdd.Enabled = False

            cmbADindSearch.Enabled = True
            lblADindTYPEsearch.Enabled = True
            butADindividualManual.Text = "Add Computer/User Manually"

            lblADComputerWarning.Text = "* Users not available due to the Message Delivery Mode"
            lblADComputerWarning.Visible = False
            lnkADComputerWarning.Visible = False

            lblADindividual.Text = "Computer/User"

            'Lets not forget the Add Computer/User Screen
            frmAddUserComputer.cmbType.Enabled = True
            frmAddUserComputer.Label2.Enabled = True

            frmAddUserComputer.Text = "Add User/Computer Manually"
            frmAddUserComputer.Label1.Text = "To Add a User/Computer Manually, simply fill in the details below."
        End If
    End Sub

    Private Sub lnkADSiteWarning_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkADSiteWarning.LinkClicked
        OpenWebAddress(gsMessageDeliveryModeExplained.ToString())
    End Sub
    Private Sub lnkADouWarning_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkADouWarning.LinkClicked
        OpenWebAddress(gsMessageDeliveryModeExplained.ToString())
    End Sub
    Private Sub lnkADComputerWarning_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkADComputerWarning.LinkClicked
        OpenWebAddress(gsMessageDeliveryModeExplained.ToString())
    End Sub

    ''' <summary>
    ''' Mirrors the worker's reported percentage straight onto the send form's progress bar, so
    ''' reported values must stay within that bar's range.
    ''' </summary>
    Private Sub BackgroundWorkerSendUnicast_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles BackgroundWorkerSendUnicast.ProgressChanged
        frmSend.ProgressBarSend.Value = e.ProgressPercentage
    End Sub

    ''' <summary>
    ''' Finishes a unicast send. A cancelled send only closes the progress form and clears recall
    ''' state; nothing is logged and no summary appears. Otherwise the SendingPipe results are
    ''' logged (unless recalling), recall and resend flags are cleared, and an automatic send exits
    ''' the application here. For an interactive send, a pass/fail summary is shown, and a slow send
    ''' without pinging may offer to turn pinging on.
    ''' </summary>
    Private Sub BackgroundWorkerSendUnicast_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorkerSendUnicast.RunWorkerCompleted

        If e.Cancelled = True Then
            frmSend.Close()
            gbRecallMsg = False
            gsRecallMsgGUID = ""
            Return
        End If


        Dim myResults() As SendingPipe
        ' e.Result is assigned without a cast check; the worker must return a SendingPipe array or
        ' this line throws.
        myResults = e.Result

        gTimeUnicastFinish = Now

        If My.Settings.UseMessageLogs = True Then
            ' A recall is not written as a new package file, so only original sends reach the
            ' message log.
            If gbRecallMsg = False Then
                WritePKGFile(True, myResults)
            End If
        End If

        If gbResendMessage = True Then
            ChkAdvFrom.Checked = True
            gbResendMessage = False
        End If

        frmSend.Close()

        gbRecallMsg = False
        gsRecallMsgGUID = ""

        If gbAutoSendMessage = True Then
            Application.Exit()
            Return
        End If

        ' The start time is set elsewhere before the worker runs. Minutes and Seconds are TimeSpan
        ' components rather than totals, so 75 seconds reads "1 minutes 15 seconds".
        Dim TimeTakenToSend As TimeSpan = gTimeUnicastFinish - gTimeUnicastStart

        Dim MsgTime As String = TimeTakenToSend.Minutes.ToString() & " minutes " & TimeTakenToSend.Seconds.ToString() & " seconds "

        frmDistSummary.Text = "Distribution Summary - " & MsgTime.ToString()

        frmDistSummary.lstViewDistSummary.Items.Clear()
        frmDistSummary.lstViewDistSummary.BeginUpdate()

        Dim iPasses As Integer
        Dim iFails As Integer

        iPasses = 0
        iFails = 0

        Dim iIndex As Integer
        Dim result As SendingPipe

        ' Each result is either a pass, with image 0 and fixed explanatory text, or a failure,
        ' with image 1 and the pipe's own ErrorMessage. Passed and Failed therefore always add up
        ' to the number of results.
        For Each result In myResults
            If result.ReceivedMessage = True Then
                iPasses = iPasses + 1

                iIndex = frmDistSummary.lstViewDistSummary.Items.Add(result.Target.ToString(), 0).Index
                frmDistSummary.lstViewDistSummary.Items(iIndex).SubItems.Add("Message Sent Successfully.  The ACE Client on that computer will now check the message for target match processing, and display the message if a target match is found.")
                ' UseItemStyleForSubItems must be False, otherwise the sub-item's grey ForeColor
                ' below would be ignored in favour of the item's style.
                frmDistSummary.lstViewDistSummary.Items(iIndex).UseItemStyleForSubItems = False
                frmDistSummary.lstViewDistSummary.Items(iIndex).SubItems(1).ForeColor = Color.Gray
            Else
                iFails = iFails + 1

                iIndex = frmDistSummary.lstViewDistSummary.Items.Add(result.Target.ToString(), 1).Index
                frmDistSummary.lstViewDistSummary.Items(iIndex).SubItems.Add(result.ErrorMessage.ToString())
                frmDistSummary.lstViewDistSummary.Items(iIndex).UseItemStyleForSubItems = False 'This line changes the color of subitem 1
                frmDistSummary.lstViewDistSummary.Items(iIndex).SubItems(1).ForeColor = Color.Gray
            End If
        Next

        frmDistSummary.lblPassed.Text = "Passed: " & iPasses.ToString()
        frmDistSummary.lblFailed.Text = "Failed: " & iFails.ToString()

        frmDistSummary.lstViewDistSummary.EndUpdate()

        frmDistSummary.Show()

        ' The prompt appears only when the minutes component is at least 1 and both the ping
        ' setting and its warning setting are off. Answering Yes turns pinging on; No leaves both
        ' settings as they were, so the prompt can repeat after later slow sends.
        If TimeTakenToSend.Minutes > 0 And My.Settings.UnicastPingEnable = False And My.Settings.UnicastPingWarning = False Then
            frmQuestion.lblQuestion.Text = "The Message Distribution has taken a long time to complete.  Currently, the below setting is Disabled:" & vbCrLf & vbCrLf & "Ping All Targets" & vbCrLf & vbCrLf & "If this option is Enabled, it can speed up the Message Distribution.  Would you like to enable this setting in future?" & vbCrLf & vbCrLf & "(You can also enable/disable this setting in the Options->Network area)."
            If frmQuestion.ShowDialog() = DialogResult.Yes Then
                My.Settings.UnicastPingEnable = True
            End If
        End If

    End Sub

    Private Sub chkadvCurrentLoginTargets_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkadvCurrentLoginTargets.CheckedChanged
        BuildDisplayLogonSummary()
    End Sub

    Private Sub chkadvDisplayEveryLogin_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkadvDisplayEveryLogin.CheckedChanged
        BuildDisplayLogonSummary()
    End Sub

    ''' <summary>
    ''' Shows one message box per selected row, reading name, result and detail from columns 0, 1
    ''' and 2, which every row must have.
    ''' </summary>
    Private Sub lstViewDistDetail_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles lstViewDistDetail.DoubleClick
        If lstViewDistDetail.SelectedItems.Count <> 0 Then
            Dim item As ListViewItem
            Dim sTarget As String
            Dim sResult As String
            Dim sDetail As String

            For Each item In Me.lstViewDistDetail.SelectedItems
                sTarget = item.Text.ToString()
                sResult = item.SubItems.Item(1).Text.ToString()
                sDetail = item.SubItems.Item(2).Text.ToString()
                MessageBox.Show("Name: " & sTarget.ToString() & vbCrLf & "Result: " & sResult.ToString() & vbCrLf & vbCrLf & "Detail:" & vbCrLf & sDetail.ToString(), "EvraFen - Distribution Detail", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Writes every row of lstViewDistDetail as "name,result,detail" lines. Commas are stripped
    ''' from the detail column only; name and result are written unquoted. For example, the detail
    ''' "Timeout, host down" becomes "Timeout host down". Cancelling the dialog leaves the path
    ''' empty and returns before anything is written.
    ''' </summary>
    Private Sub ToolStripButtonExportCSV_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripButtonExportCSV.Click
        Try
            Dim sPath As String
            sPath = ""

            Dim SaveFileDialog1 As New SaveFileDialog
            With SaveFileDialog1
                .CheckPathExists = True
                .OverwritePrompt = True
                .Filter = "CSV Files (*.csv)|*.csv"
                .DefaultExt = ".csv"
                .Title = "Export to CSV File"
                If .ShowDialog = DialogResult.OK Then
                    sPath = .FileName.ToString()
                End If
            End With

            If sPath = "" Then
                Return
            End If

            ' The dialog has already confirmed overwriting. The old file is deleted because the
            ' appends below would otherwise add rows after its existing content.
            If System.IO.File.Exists(sPath) Then
                System.IO.File.Delete(sPath)
            End If

            Dim item As ListViewItem
            Dim sLine As String

            For Each item In Me.lstViewDistDetail.Items
                sLine = item.Text.ToString() & "," & item.SubItems.Item(1).Text.ToString() & "," & Replace(item.SubItems.Item(2).Text.ToString(), ",", "") & vbCrLf
                ' The file is reopened for each row; a failure midway leaves a partial file and is
                ' reported through LogError instead of the success message.
                System.IO.File.AppendAllText(sPath, sLine.ToString())
            Next

            MessageBox.Show("CSV File Successfully Created", "EvraFen - Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            LogError(ex, "ToolStripButtonExportCSV_Click", 101295, "An error occured creating the CSV export file", False)
        End Try
    End Sub

End Class
