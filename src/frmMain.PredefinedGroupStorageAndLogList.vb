' Manages the form's predefined target groups and message-log browsing. Groups are XML files in a
' folder that SetPredefinedGroupPath resolves to a path ending in a backslash; IsFolderAccessible
' creates and tests that folder, LoadPredefinedGroups parses every file that IsGroupFileValid
' accepts into PredefinedGroup objects, and CreatePredefinedGroup writes new files in the same
' element layout. Checking or unchecking a group row copies its nodes into, or removes them from,
' lstViewTargets, matched by the GUID kept in the row's third column. The log handlers load a
' MessageLog by ID into the detail panes and page through the log list using a "low:high" range
' string.
Imports System.Drawing
Imports System.Windows
Imports System.IO
Imports System.Xml
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " PreDefined Groups "

    ''' <summary>
    ''' Handles both directions of a group checkbox. The row's third column holds the group GUID,
    ''' which is the group's file name without ".xml". The handler reloads every group from storage
    ''' and acts on the first group whose GUID matches. When the row is checked, that group's nodes
    ''' are added to lstViewTargets. When it is unchecked, the matching target rows are removed.
    ''' </summary>
    Private Sub lstViewGroups_ItemChecked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs) Handles lstViewGroups.ItemChecked
        Dim PredefGroups() As PredefinedGroup

        If e.Item.Checked = True Then   'Group was Checked in ListView
            PredefGroups = LoadPredefinedGroups()

            If Not PredefGroups Is Nothing Then

                For Each prePredefinedGroup In PredefGroups
                    If e.Item.SubItems(2).Text.ToString = prePredefinedGroup.GUID.ToString Then
                        Dim bContinue As Boolean = True
                        ' bContinue is reset for each node, so one rejected node does not block
                        ' the nodes after it.
                        For Each NewTargetNode In prePredefinedGroup.Nodes
                            bContinue = True
                            'Insert checks for Message Type vs Target Node
                            If My.Settings.MessageDelivery.ToString = "Unicast" Then 'If Unicast is the delivery mode, this test is required as it is not allowed in AC
                                ' The length test guarantees at least six characters before
                                ' Substring(0, 6). For example, a Detail of "Users:Sales" is
                                ' refused, while a Detail of "Users" (five characters) skips the
                                ' inner test.
                                If NewTargetNode.Type.ToString = "Organizational Unit" And NewTargetNode.Detail.Length > 5 Then
                                    If NewTargetNode.Detail.Substring(0, 6) = "Users:" Then
                                        GeneralError("The Target Node Type 'User " & NewTargetNode.Type.ToString & " - " & NewTargetNode.Name.ToString & "' is not allowed under the current Message Delivery Mode (" & My.Settings.MessageDelivery.ToString & ").  It will not be added to the target list.", "If you want to use this target, change the Message Delivery Mode in the Options screen.")
                                        bContinue = False
                                    End If
                                End If
                                If NewTargetNode.Type.ToString = "Site" Or NewTargetNode.Type.ToString = "User" Then
                                    GeneralError("The Target Node Type '" & NewTargetNode.Type.ToString & " - " & NewTargetNode.Name.ToString & "' is not allowed under the current Message Delivery Mode (" & My.Settings.MessageDelivery.ToString & ").  It will not be added to the target list.", "If you want to use this target, change the Message Delivery Mode in the Options screen.")
                                    bContinue = False
                                End If
                            End If
                            ' The final False argument to PopulateTargetList is passed the same
                            ' way when log nodes are listed below.
                            If bContinue Then PopulateTargetList(NewTargetNode.Name.ToString, NewTargetNode.Type.ToString, NewTargetNode.Domain.ToString, NewTargetNode.Detail.ToString, Me.lstViewTargets, False)
                        Next
                        ' GUIDs come from distinct file names in one folder, so the work is done
                        ' once the match is found.
                        Exit Sub
                    End If
                Next
            End If

        Else    'Group was Unchecked in ListView

            ' gbLoadingGroups is True only while DisplayPredefinedGroups is rebuilding a group
            ' list. Uncheck events raised during that rebuild must not strip targets from the
            ' selection.
            If gbLoadingGroups = False Then
                PredefGroups = LoadPredefinedGroups()

                If Not PredefGroups Is Nothing Then
                    For Each unPredefinedGroup In PredefGroups

                        If e.Item.SubItems(2).Text.ToString = unPredefinedGroup.GUID.ToString Then

                            For Each killTargetNode In unPredefinedGroup.Nodes
                                For Each ListItem As System.Windows.Forms.ListViewItem In Me.lstViewTargets.Items
                                    ' A target row must equal the node on all four columns (Name,
                                    ' Type, Domain, Detail) to be removed.
                                    If ListItem.SubItems(0).Text.ToString = killTargetNode.Name.ToString AndAlso _
                                        ListItem.SubItems(1).Text.ToString = killTargetNode.Type.ToString AndAlso _
                                        ListItem.SubItems(2).Text.ToString = killTargetNode.Domain.ToString AndAlso _
                                        ListItem.SubItems(3).Text.ToString = killTargetNode.Detail.ToString Then

                                        RemoveFromTargetList(ListItem, Me.lstViewTargets)
                                        ' Only the first matching row is removed for each node, so
                                        ' duplicate target rows beyond the first stay in the list.
                                        Exit For
                                    End If
                                Next
                            Next
                            Exit Sub
                        End If
                    Next
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds one group row: the name with image index 6, then the description and GUID as grey
    ''' subitems. Column 2 must keep the GUID, because the check handler and the context-menu
    ''' handlers read SubItems(2) to identify the group.
    ''' </summary>
    Private Sub AddGroupToListView(ByVal TheListView As System.Windows.Forms.ListView, ByVal sName As String, ByVal sDesc As String, ByVal sGUID As String)

        ' Adds a Predefined Group to a ListView Control
        Dim iIndex As Integer
        iIndex = TheListView.Items.Add(sName.ToString, 6).Index
        ' Subitem ForeColor settings only take effect once item-level styling is turned off.
        TheListView.Items(iIndex).UseItemStyleForSubItems = False
        TheListView.Items(iIndex).SubItems.Add(sDesc)
        TheListView.Items(iIndex).SubItems.Add(sGUID)
        TheListView.Items(iIndex).SubItems(1).ForeColor = Color.Gray
        TheListView.Items(iIndex).SubItems(2).ForeColor = Color.Gray

    End Sub

    ''' <summary>
    ''' Returns an array holding every readable group, or Nothing in four cases: storage is not
    ''' "File", the folder fails IsFolderAccessible, no valid files exist, or an exception is
    ''' logged. The work runs in two passes over the *.xml files. The first pass counts valid files
    ''' to size the array exactly. The second pass parses those files. Each accepted file is
    ''' therefore parsed by IsGroupFileValid twice and then loaded a third time.
    ''' </summary>
    Private Function LoadPredefinedGroups() As PredefinedGroup()

        Try

            If My.Settings.GroupDataType = "File" Then    'Groups stored in disk based XML format

                If IsFolderAccessible(Me.gsPredefinedGroupFilePath) Then
                    Dim DirInfo As New System.IO.DirectoryInfo(Me.gsPredefinedGroupFilePath)
                    Dim FileList() As System.IO.FileInfo
                    Dim PredefinedGroupConfigFiles As Integer = 0
                    Dim iGroups As Integer

                    ' Only the top level of the folder is searched. Files whose XML fails
                    ' IsGroupFileValid are silently skipped.
                    FileList = DirInfo.GetFiles("*.xml")

                    'Enumerate through the directory and count number of Predefined groups present
                    If FileList.Length <> Nothing Then
                        ' FileList.Length <> Nothing compares against the Integer default of 0, so
                        ' an empty folder skips the counting loop and the method returns Nothing.
                        For i = FileList.GetLowerBound(0) To FileList.GetUpperBound(0)
                            If IsGroupFileValid(FileList(i).FullName.ToString) Then PredefinedGroupConfigFiles = PredefinedGroupConfigFiles + 1
                        Next
                    End If

                    If PredefinedGroupConfigFiles > 0 Then
                        'Array has to be one smaller as Array starts at 0
                        Dim theGroups(PredefinedGroupConfigFiles - 1) As PredefinedGroup

                        ' The counter is reused and reset here. iGroups, which is implicitly 0, is
                        ' the slot index for the second pass.
                        PredefinedGroupConfigFiles = 0
                        'Enumerate through the directory and pick out the xml backup files
                        For i = FileList.GetLowerBound(0) To FileList.GetUpperBound(0)

                            If IsGroupFileValid(FileList(i).FullName.ToString) Then

                                Dim TheGroupFile As New System.Xml.XmlDocument
                                Dim sGroupName As String
                                Dim sGroupDesc As String
                                Dim sGroupGUID As String
                                ' Members is redimensioned once the Target count is known. If the
                                ' file has zero Target elements, ReDim Members(-1) leaves an empty
                                ' array rather than Nothing.
                                Dim Members(0) As TargetNode
                                Dim iCounter As Integer = 0

                                'Load in one xml file
                                TheGroupFile.XmlResolver = Nothing
                                ' Setting XmlResolver to Nothing stops the document from fetching
                                ' external resources while it loads.
                                TheGroupFile.Load(FileList(i).FullName.ToString)

                                'Obtain Group Name/Desc/GUID from 'PredefinedGroup/...'
                                sGroupName = TheGroupFile.SelectSingleNode("PredefinedGroup/Name/text()").Value.ToString
                                sGroupDesc = TheGroupFile.SelectSingleNode("PredefinedGroup/Description/text()").Value.ToString
                                ' The GUID is the file name minus its four-character ".xml"
                                ' extension. For example, "1a2b.xml" gives "1a2b".
                                ' CreatePredefinedGroup names its files the same way.
                                sGroupGUID = FileList(i).Name.Substring(0, FileList(i).Name.Length - 4)

                                'Count the node elements so that the target arrays for the PREDEFINED GROUP class can be created
                                For Each TargetNode As XmlNode In TheGroupFile.SelectNodes("//Target")
                                    ' "//Target" matches Target elements anywhere in the document,
                                    ' not only under Nodes.
                                    iCounter += 1
                                Next

                                'Redimension the array of targets within 'TargetNodes' class
                                ReDim Members(iCounter - 1)

                                iCounter = 0    'reset iterator variable
                                'Create targets in TargetNodes() of Group Object
                                For Each xNode As XmlNode In TheGroupFile.SelectNodes("//Target")
                                    Dim xElement As XmlElement = xNode
                                    ' Each Target must contain Name, Type, Domain and Detail
                                    ' children. If any one is missing, indexing (0) fails, and the
                                    ' exception is caught below, so the whole load returns
                                    ' Nothing.
                                    Members(iCounter) = New TargetNode(xElement.GetElementsByTagName("Name")(0).InnerText.ToString, xElement.GetElementsByTagName("Type")(0).InnerText.ToString, xElement.GetElementsByTagName("Domain")(0).InnerText.ToString, xElement.GetElementsByTagName("Detail")(0).InnerText.ToString)
                                    iCounter = iCounter + 1
                                Next

                                'Create a PredefinedGroup object
                                theGroups(iGroups) = New PredefinedGroup(sGroupName, sGroupDesc, sGroupGUID, Members, Me.gsPredefinedGroupFilePath + sGroupGUID.ToString + ".xml")
                                iGroups = iGroups + 1

                                'Nullify
                                TheGroupFile = Nothing

                            End If
                        Next
                        DirInfo = Nothing
                        FileList = Nothing
                        'Return an array of PredefinedGroup objects
                        Return theGroups
                    End If

                Else
                    GeneralError("The Group Folder is either not accessible or the user does not have permission to view the folder.  No Predefined Groups will be loaded." & vbCrLf & vbCrLf & Me.gsPredefinedGroupFilePath, "Please make sure the above folder exists and you have permissions to access the folder (Read).")
                End If
            End If

        Catch ex As Exception

            ' Errors are logged rather than raised, so callers only see Nothing and must check for
            ' it.
            LogError(ex, "LoadPredefinedGroups", 101261, "An error occured while loading the Predefined Groups.", False)

        End Try

        Return Nothing

    End Function

    ''' <summary>
    ''' A file is accepted only if it parses as XML and PredefinedGroup/Name and
    ''' PredefinedGroup/Description both have a text child. If either is missing, SelectSingleNode
    ''' returns Nothing, .Value throws, and the method returns False. An empty Name element
    ''' therefore makes the file invalid.
    ''' </summary>
    Private Function IsGroupFileValid(ByVal sFullPath As String) As Boolean
        ' Try to load the File, parse out some info, if it fails, then
        ' the file is not recognised as a valid Predefined Group file
        Try
            Dim TheGroupFile As New System.Xml.XmlDocument
            Dim sGroupName As String
            Dim sGroupDesc As String
            'Load in one xml file
            TheGroupFile.XmlResolver = Nothing
            TheGroupFile.Load(sFullPath)
            'Obtain Group Name/Desc from 'PredefinedGroup/...'
            sGroupName = TheGroupFile.SelectSingleNode("PredefinedGroup/Name/text()").Value.ToString
            sGroupDesc = TheGroupFile.SelectSingleNode("PredefinedGroup/Description/text()").Value.ToString
            Return True 'Group Config load OK, must be OK
        Catch ex As Exception
            Return False 'failed to load
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds a group list from storage. gbLoadingGroups stays True for the whole rebuild so the
    ''' ItemChecked handler ignores unchecks it causes.
    ''' </summary>
    Private Sub DisplayPredefinedGroups(ByVal TheListView As System.Windows.Forms.ListView)

        ' Loads all the predefined groups and then outputs them in the Listview for groups
        gbLoadingGroups = True
        ' The list is cleared before the load, so if the load returns Nothing the list is left
        ' empty.
        TheListView.Items.Clear()
        Dim theGroups() As PredefinedGroup
        theGroups = LoadPredefinedGroups()

        If Not theGroups Is Nothing Then

            For Each obj As PredefinedGroup In theGroups

                AddGroupToListView(TheListView, obj.Name.ToString, obj.Description.ToString, obj.GUID.ToString)

            Next

            TheListView.Refresh()

        End If

        gbLoadingGroups = False

    End Sub

    ''' <summary>
    ''' Only applies in "File" storage mode. The setting value "DEFAULT" is matched in any letter
    ''' case and maps to a Groups folder under the application's startup path.
    ''' </summary>
    Private Sub SetPredefinedGroupPath()

        If My.Settings.GroupDataType = "File" Then
            ' Determine whether to use a custom Group Storage directory, 
            ' or use the Defaulted directory that is local to the application

            If My.Settings.GroupFilePath.ToUpper = "DEFAULT" Then
                Me.gsPredefinedGroupFilePath = Application.StartupPath + "\Groups\"
            Else
                Me.gsPredefinedGroupFilePath = My.Settings.GroupFilePath
            End If

            ' Always needs to end in a left facing slash to make subsequent code easier to enumerate
            If Me.gsPredefinedGroupFilePath.Substring(Me.gsPredefinedGroupFilePath.Length - 1, 1) <> "\" Then
                Me.gsPredefinedGroupFilePath = (Me.gsPredefinedGroupFilePath + "\")
            End If

        End If

    End Sub

    ''' <summary>
    ''' Resolves the message-log folder in the same way as the group folder, using a Logs folder
    ''' under the startup path for "DEFAULT" and adding a trailing "\".
    ''' </summary>
    Private Sub SetMessageLogFilePath()

        If My.Settings.MessageLogType = "File" Then
            ' Determine whether to use a custom Message Log Storage directory, 
            ' or use the Defaulted directory that is local to the application

            If My.Settings.MessageLogPath.ToUpper = "DEFAULT" Then
                Me.gsMessageLogFilePath = Application.StartupPath + "\Logs\"
            Else
                Me.gsMessageLogFilePath = My.Settings.MessageLogPath
            End If

            ' Always needs to end in a left facing slash to make subsequent code easier to enumerate
            If Me.gsMessageLogFilePath.Substring(Me.gsMessageLogFilePath.Length - 1, 1) <> "\" Then
                Me.gsMessageLogFilePath = (Me.gsMessageLogFilePath + "\")
            End If

        End If

    End Sub

    ''' <summary>
    ''' Prompts for a name and description through the frmAddGroup dialog and saves the given list
    ''' as a new group. A cancelled dialog does nothing. A blank name or a blank description is
    ''' reported and nothing is written.
    ''' </summary>
    Private Sub SaveGroupAs(ByVal GroupListView As ListView)

        frmAddGroup.Text = "Create Predefined Group"

        If frmAddGroup.ShowDialog = DialogResult.OK Then
            If frmAddGroup.txtGroupName.Text.ToString <> "" Then
                If frmAddGroup.txtDescription.Text.ToString <> "" Then
                    'Create the Predfined Group
                    CreatePredefinedGroup(frmAddGroup.txtGroupName.Text.ToString, frmAddGroup.txtDescription.Text.ToString, GroupListView, False)
                    ' PreDefResetSaveMode runs only after a creation attempt, not when input is
                    ' rejected.
                    PreDefResetSaveMode()
                Else
                    'Missing Description
                    GeneralError("No Description was provided.  The Predefined Group will not be created.", "A Group must contain a description, please enter a description for this group on the next occasion.")
                End If
            Else
                'Missing Name
                GeneralError("No Group Name was provided.  The Predefined Group will not be created.", "A Name must be supplied when creating a Predefined Group, please enter a name for this group on the next occasion.")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Writes a new group file named with a fresh GUID plus ".xml". Its layout is PredefinedGroup
    ''' containing Name, Description, and Nodes, where Nodes holds Target elements with Name, Type,
    ''' Domain and Detail. That is exactly what LoadPredefinedGroups and IsGroupFileValid read back.
    ''' When bEmpty is True, an empty Nodes element is written.
    ''' </summary>
    Private Sub CreatePredefinedGroup(ByVal sName As String, ByVal sDesc As String, ByVal GroupList As ListView, ByVal bEmpty As Boolean)

        Try

            If My.Settings.GroupDataType = "File" Then    'Groups stored in disk based XML format

                If IsFolderAccessible(Me.gsPredefinedGroupFilePath) Then
                    ' Passing Nothing as the encoding makes XmlTextWriter write UTF-8.
                    Dim writer As New System.Xml.XmlTextWriter(Me.gsPredefinedGroupFilePath + Guid.NewGuid().ToString + ".xml", Nothing)
                    Dim iCount As Integer
                    writer.WriteStartDocument()
                    writer.WriteStartElement("PredefinedGroup")

                    writer.WriteStartElement("Name")
                    writer.WriteString(sName.ToString)
                    writer.WriteEndElement()

                    writer.WriteStartElement("Description")
                    writer.WriteString(sDesc.ToString)
                    writer.WriteEndElement()

                    writer.WriteStartElement("Nodes")
                    If bEmpty = False Then
                        ' The loop count comes from GroupList, while the row text comes from
                        ' lstViewTargets. The shown caller passes lstViewTargets as GroupList, so
                        ' both refer to the same list there.
                        For iCount = 0 To GroupList.Items.Count - 1
                            writer.WriteStartElement("Target")

                            writer.WriteStartElement("Name")
                            writer.WriteString(Me.lstViewTargets.Items(iCount).SubItems(0).Text)
                            writer.WriteEndElement()

                            writer.WriteStartElement("Type")
                            writer.WriteString(Me.lstViewTargets.Items(iCount).SubItems(1).Text)
                            writer.WriteEndElement()

                            writer.WriteStartElement("Domain")
                            writer.WriteString(Me.lstViewTargets.Items(iCount).SubItems(2).Text)
                            writer.WriteEndElement()

                            writer.WriteStartElement("Detail")
                            writer.WriteString(Me.lstViewTargets.Items(iCount).SubItems(3).Text)
                            writer.WriteEndElement()

                            writer.WriteEndElement()
                        Next
                    End If
                    ' This closes Nodes. WriteEndDocument below closes the still-open
                    ' PredefinedGroup root.
                    writer.WriteEndElement()

                    writer.WriteEndDocument()
                    writer.Close()

                    MessageBox.Show("The Predefined Group '" & sName.ToString & "' was created successfully.", "EvraFen - Information", MessageBoxButtons.OK, MessageBoxIcon.Information)

                Else
                    GeneralError("The Group Folder is either not accessible or the user does not have permission to Modify the folder.  The Predefined Group will not be created." & vbCrLf & vbCrLf & Me.gsPredefinedGroupFilePath, "Please make sure the above folder exists and you have permissions to modify the folder (Read/Write/Delete).")
                End If

            End If

        Catch ex As Exception
            ' Failures are logged and no success message is shown. A file that was already opened
            ' by the writer may remain on disk.
            LogError(ex, "CreatePredefinedGroup", 101260, "An error occured while creating the Predefined Group.", False)
        End Try

    End Sub

    ''' <summary>
    ''' Returns True only if the folder exists (it is created when absent) and a "testwrite"
    ''' subfolder can be created and deleted inside it. Any exception, such as a denied create,
    ''' gives False. The "testwrite" name is appended directly to sPath, so sPath needs its trailing
    ''' "\".
    ''' </summary>
    Private Function IsFolderAccessible(ByVal sPath As String) As Boolean

        'Check if folder exists, create if it doesn't
        Try
            If Directory.Exists(sPath) = False Then
                Directory.CreateDirectory(sPath)
            End If

            If My.Computer.FileSystem.DirectoryExists(sPath) = True Then  'Checks if we have read access

                Directory.CreateDirectory(sPath + "testwrite") : Directory.Delete(sPath + "testwrite") 'Checks if we have write access

                Return True
            End If
        Catch ex As Exception

            Return False

        End Try

        Return False

    End Function

    ''' <summary>
    ''' Refuses to save an empty selection, so every saved group built from this button has at least
    ''' one target.
    ''' </summary>
    Private Sub butADSaveAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butADSaveAs.Click
        If Me.lstViewTargets.Items.Count > 0 Then
            SaveGroupAs(Me.lstViewTargets)
        Else
            GeneralError("No Targets exist in the Selected Targets area, nothing to Save As a Predefined Group.", "Please select targets from Active Directory before saving as a Predefined Group.")
        End If
    End Sub

    ''' <summary>
    ''' lblGroupOpenGuid holds the GUID of the group opened for node editing. That group's nodes are
    ''' replaced with the current target list and saved.
    ''' </summary>
    Private Sub butSaveTarget_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butSaveTarget.Click

        Dim predef As PredefinedGroup
        predef = LoadPredefinedGroup(Me.lblGroupOpenGuid.Text.ToString)

        If predef IsNot Nothing Then
            predef.OverWriteNodes(Me.lstViewTargets)
            If predef.SaveChanges() Then MsgBox("The Predefined Group " + predef.Name.ToString + " was updated successfully", MsgBoxStyle.Information, "EvraFen - Information")
        End If
        ' Save mode is reset even when the group could not be loaded or saved.
        PreDefResetSaveMode()

    End Sub

    ''' <summary>
    ''' The context-menu entries reuse the button and double-click handlers, so each menu action
    ''' behaves exactly like its control.
    ''' </summary>
    Private Sub PreDefConName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PreDefConName.Click
        PreDefLstViewGroups_DoubleClick(Me, e)
    End Sub

    Private Sub PreDefConCreate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PreDefConCreate.Click
        butPredefADD_Click(Me, e)
    End Sub

    Private Sub PreDefConEditDetails_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PreDefConEditDetails.Click
        ' Count <> Nothing means a count other than 0. Each selected group is edited in turn,
        ' identified by its GUID column.
        If Me.PreDefLstViewGroups.SelectedItems.Count <> Nothing Then
            Dim ListViewItem As System.Windows.Forms.ListViewItem
            For Each ListViewItem In Me.PreDefLstViewGroups.SelectedItems
                PreDefEditDetails(ListViewItem.SubItems(2).Text.ToString)
            Next
        End If
    End Sub

    Private Sub PreDefConDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PreDefConDelete.Click
        butPredefDelete_Click(Me, e)
    End Sub

    ''' <summary>
    ''' Opens each selected group for node editing by its GUID. With several rows selected,
    ''' PreDefLoadGroupForTargetEdit runs once per row in selection order.
    ''' </summary>
    Private Sub PreDefConEditNodes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PreDefConEditNodes.Click
        If Me.PreDefLstViewGroups.SelectedItems.Count <> Nothing Then
            Dim ListViewItem As System.Windows.Forms.ListViewItem
            For Each ListViewItem In Me.PreDefLstViewGroups.SelectedItems
                PreDefLoadGroupForTargetEdit(ListViewItem.SubItems(2).Text.ToString)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Only forwards to the edit button when at least one node row is selected.
    ''' </summary>
    Private Sub PreDefConDetailsMenuItemEditTargets_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PreDefConDetailsMenuItemEditTargets.Click
        If Me.PreDefLstViewNodes.SelectedItems.Count <> Nothing Then
            butPreDefEDIT_Click(Me, e)
        End If
    End Sub

#End Region

#Region "Message Logs"

    ''' <summary>
    ''' Shows the details of the selected log or logs, loaded by the ID in column 3. Both detail
    ''' lists are cleared once before the loop. If several logs are selected, their node and
    ''' distribution rows accumulate, while the text, preview, options and lblLogLoaded reflect the
    ''' last log that loaded. A log that fails to load is skipped.
    ''' </summary>
    Private Sub lstViewLogs_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstViewLogs.DoubleClick

        Dim lvSelItems As ListViewItem

        ' Determine if an item is selected or not
        If Me.lstViewLogs.SelectedItems.Count <> Nothing Then
            ' reset log details info
            Me.lstViewLogNodes.Items.Clear()
            Me.lstViewDistDetail.Items.Clear()

            For Each lvSelItems In Me.lstViewLogs.SelectedItems
                Dim iPassedCount As Integer
                Dim iFailedCount As Integer
                Dim ctr As Integer
                Dim MsgLog As MessageLog
                MsgLog = LoadMessageLog(lvSelItems.SubItems(3).Text.ToString)

                If MsgLog IsNot Nothing Then
                    Me.GroupBoxMessageLogsDetail.Enabled = True
                    Me.TabLogs.Enabled = True
                    Me.txtLogOptions.Enabled = True
                    Me.butLogDisplay.Enabled = True
                    Me.butLogResend.Enabled = True
                    Me.butLogRecall.Enabled = True
                    Me.TabLogs.Visible = True
                    Me.lblLogsInfo.Visible = False

                    ' The stored RTF is shown as written. The preview picture depends on Style: a
                    ' balloon image, or a mini monitor drawn from WindowView.
                    Me.rtbLogs.Rtf = MsgLog.MessageRTF.ToString

                    If MsgLog.Style = "Balloon" Then
                        Me.picBoxLogSummary.Visible = False
                        Me.picBoxLogSummaryBalloon.Visible = True
                    Else
                        Me.picBoxLogSummary.Visible = True
                        Me.picBoxLogSummaryBalloon.Visible = False
                        UpdateMiniMonitor(MsgLog.WindowView, Me.picBoxLogSummary)
                    End If

                    DisplayLogOptions(MsgLog)

                    ' lblLogLoaded holds the ID that the display button reloads, so it must be set
                    ' for every loaded log.
                    Me.lblLogLoaded.Text = MsgLog.ID.ToString

                    For Each LogNode As TargetNode In MsgLog.Nodes
                        PopulateTargetList(LogNode.Name.ToString, LogNode.Type.ToString, LogNode.Domain.ToString, LogNode.Detail.ToString, Me.lstViewLogNodes, False)
                    Next
                    Me.lstViewLogNodes.Refresh()

                    ' Dynamically change the status label values if data exists 
                    If MsgLog.DistributionDetails.Length > 0 Then
                        Me.lstViewDistDetail.Visible = True
                        Me.ToolStripButtonExportCSV.Enabled = True
                        Me.lblDistNodesInfo.Visible = False

                        iPassedCount = 0
                        iFailedCount = 0
                        For Each LogDistributionDetail As DistNode In MsgLog.DistributionDetails
                            ' Rows are added only for the exact results "Passed" (image 8, green)
                            ' and "Failed" (image 9, red). Any other result is neither listed nor
                            ' counted.
                            If LogDistributionDetail.Result.ToString = "Passed" Then
                                iPassedCount = iPassedCount + 1
                                ctr = Me.lstViewDistDetail.Items.Add(LogDistributionDetail.Name.ToString, 8).Index
                                Me.lstViewDistDetail.Items(ctr).SubItems.Add(LogDistributionDetail.Result.ToString)
                                Me.lstViewDistDetail.Items(ctr).SubItems.Add(LogDistributionDetail.Detail.ToString)
                                Me.lstViewDistDetail.Items(ctr).UseItemStyleForSubItems = False
                                Me.lstViewDistDetail.Items(ctr).SubItems(1).ForeColor = Color.Green
                                Me.lstViewDistDetail.Items(ctr).SubItems(2).ForeColor = Color.Gray
                            End If

                            If LogDistributionDetail.Result.ToString = "Failed" Then
                                iFailedCount = iFailedCount + 1
                                ctr = Me.lstViewDistDetail.Items.Add(LogDistributionDetail.Name.ToString, 9).Index
                                Me.lstViewDistDetail.Items(ctr).SubItems.Add(LogDistributionDetail.Result.ToString)
                                Me.lstViewDistDetail.Items(ctr).SubItems.Add(LogDistributionDetail.Detail.ToString)
                                Me.lstViewDistDetail.Items(ctr).UseItemStyleForSubItems = False
                                Me.lstViewDistDetail.Items(ctr).SubItems(1).ForeColor = Color.Red
                                Me.lstViewDistDetail.Items(ctr).SubItems(2).ForeColor = Color.Gray
                            End If

                        Next

                        Me.ToolStripLabelPassed.Text = "Passed: " & iPassedCount.ToString
                        Me.ToolStripLabelFailed.Text = "Failed: " & iFailedCount.ToString
                        Me.ToolStripLabelFailed.Visible = True
                        Me.ToolStripLabelPassed.Visible = True
                        Me.lstViewDistDetail.Refresh()
                    Else
                        Me.lstViewDistDetail.Visible = False
                        Me.ToolStripButtonExportCSV.Enabled = False
                        Me.ToolStripLabelFailed.Visible = False
                        Me.ToolStripLabelPassed.Visible = False
                        Me.lblDistNodesInfo.Visible = True
                        Me.lblDistNodesInfo.Text = vbCrLf & vbCrLf & "This Log contains no information for Distribution Status.  This information is only available when Message Distributions are sent " & _
                        " in UNICAST Message Delivery Mode.  Message Distributions sent via MULTICAST Message Delivery Mode will not contain Distribution Detail."
                    End If
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Reloads the log named by lblLogLoaded instead of reusing the object from the double-click,
    ''' so the preview reflects what is stored now.
    ''' </summary>
    Private Sub butLogDisplay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butLogDisplay.Click

        Dim myLog As MessageLog
        myLog = LoadMessageLog(Me.lblLogLoaded.Text.ToString)
        If myLog IsNot Nothing Then
            PreviewMessage(myLog)
        End If

    End Sub

    ''' <summary>
    ''' gsLogDisplaying holds the shown range as "low:high". Going back shifts both ends down by
    ''' giLogShowSize, clamping low at 0 and high to at least one page. For example, with a page
    ''' size of 20, "20:40" becomes "0:20", and "10:30" gives -10 and 10, which clamp to "0:20".
    ''' </summary>
    Private Sub butLogsBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butLogsBack.Click

        ' Back button only allows log unit index to go as low as zero
        Dim sLogsSplit() As String = Split(Me.gsLogDisplaying, ":")
        Dim LogsLow As Integer = CType(sLogsSplit(0), Integer) - Me.giLogShowSize
        Dim LogsHigh As Integer = CType(sLogsSplit(1), Integer) - Me.giLogShowSize
        If LogsLow < 0 Then LogsLow = 0
        If LogsHigh <= Me.giLogShowSize Then LogsHigh = Me.giLogShowSize
        Me.gsLogDisplaying = LogsLow.ToString + ":" + LogsHigh.ToString
        LogResetView()
        DisplayMessageLogs(Me.lstViewLogs)

    End Sub

    ''' <summary>
    ''' Going forward shifts both ends up by giLogShowSize with no upper clamp here. For example,
    ''' with a page size of 20, "0:20" becomes "20:40". Any limit for the last page must come from
    ''' DisplayMessageLogs.
    ''' </summary>
    Private Sub butLogsFwd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butLogsFwd.Click

        ' Fwd button increases log set by log unit increment from high and low
        ' with exception handling for the highest log inclusive
        Dim sLogsSplit() As String = Split(Me.gsLogDisplaying, ":")
        Dim LogsLow As Integer = CType(sLogsSplit(0), Integer) + Me.giLogShowSize
        Dim LogsHigh As Integer = CType(sLogsSplit(1), Integer) + Me.giLogShowSize
        Me.gsLogDisplaying = LogsLow.ToString + ":" + LogsHigh.ToString
        LogResetView()
        DisplayMessageLogs(Me.lstViewLogs)

    End Sub

#End Region

End Class
