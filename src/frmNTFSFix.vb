' Runs a wizard that builds a list of trustees with NTFS permission levels, picks the immediate
' subfolders of a root folder and then applies that list to each subfolder through
' ntfsPermissions.NTFS.SetPermissions. The panels are shown in order: pnlWizStart, then pnlWiz1
' (trustees in tvTrustees), then pnlWiz2 (folders in lvFolders), then pnlWiz3 (full paths in
' tvSelection with a status per folder). A trustee may contain %foldername%, which
' resetPermissions replaces with each folder's own name, so one list can give every folder to a
' matching account. optReplace chooses between Replace and Add mode. In Replace mode the current
' Windows user is seeded first and kept at full control. The domain name looked up on Load decides
' which default trustees are seeded.
Option Strict Off

Imports ntfsPermissions.NTFS
Imports System.DirectoryServices
Public Class frmNTFSFix
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Entry point that runs the message loop with a new form until it closes.
    ''' </summary>
    Shared Sub Main()
        Application.Run(New frmNTFSFix)
    End Sub

    ''' <summary>
    ''' Builds the trustee right-click menu, where each permission item calls a saveX handler that
    ''' passes one fixed NTFSPerms value to saveChanges. It also builds the folder-list menu with
    ''' Exclude Folders. It is called once from Load; a second call would append duplicate items to
    ''' both menus.
    ''' </summary>
    Private Sub configureContextMenu()
        'Create and add the menu items to the context menu, specifing also the click event handlers   
        Dim miRemove As New MenuItem("Delete")
        AddHandler miRemove.Click, AddressOf Me.removeTrustee

        'permissions change menu
        Dim miChangePerms As New MenuItem("Change Access")

        'Create and add the submenus to the menu item, specifing also the click event handlers
        Dim miFullControl As New MenuItem("Full Control")
        AddHandler miFullControl.Click, AddressOf Me.saveFC
        Dim miModify As New MenuItem("Modify")
        AddHandler miModify.Click, AddressOf Me.saveM

        Dim miReadExecute As New MenuItem("ReadExecute")
        AddHandler miReadExecute.Click, AddressOf Me.saveRE

        Dim miListFolderContents As New MenuItem("List Folder Contents")
        AddHandler miListFolderContents.Click, AddressOf Me.saveLC

        Dim miRead As New MenuItem("Read")
        AddHandler miRead.Click, AddressOf Me.saveR

        Dim miWrite As New MenuItem("Write")
        AddHandler miWrite.Click, AddressOf Me.saveW

        Dim miReadWrite As New MenuItem("Read + Write")
        AddHandler miReadWrite.Click, AddressOf Me.saveRW

        miChangePerms.MenuItems.Add(miFullControl)
        miChangePerms.MenuItems.Add(miModify)
        miChangePerms.MenuItems.Add(miReadExecute)
        miChangePerms.MenuItems.Add(miListFolderContents)
        miChangePerms.MenuItems.Add(miReadWrite)
        miChangePerms.MenuItems.Add(miRead)
        miChangePerms.MenuItems.Add(miWrite)


        'Add the menu items to the context menu
        mnuTrustee.MenuItems.Add(miChangePerms)
        mnuTrustee.MenuItems.Add(miRemove)

        'Add dropdown menu for Folder Pane
        'Create and add the menu items to the context menu, specifing also the click event handlers   
        Dim miExclude As New MenuItem("Exclude Folders")
        AddHandler miExclude.Click, AddressOf Me.excludeFolders

        mnuFolders.MenuItems.Add(miExclude)
    End Sub
    ''' <summary>
    ''' Removes the selected folders from lvFolders only, so fillSelection leaves them out of the
    ''' run. Nothing on disk changes, and any later refill of lvFolders brings them back.
    ''' </summary>
    Private Sub excludeFolders(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Me.Cursor = Cursors.WaitCursor
            Dim lv As ListViewItem
            For Each lv In lvFolders.SelectedItems
                lvFolders.Items.Remove(lv)
            Next
            lvFolders.SelectedItems.Clear()
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' The saveX handlers differ only in the permission value they pass to saveChanges.
    ''' </summary>
    Private Sub saveFC(ByVal sender As System.Object, ByVal e As System.EventArgs)
        saveChanges(NTFSPerms.FULL_CONTROL)
    End Sub

    Private Sub saveM(ByVal sender As System.Object, ByVal e As System.EventArgs)
        saveChanges(NTFSPerms.MODIFY)
    End Sub

    Private Sub saveR(ByVal sender As System.Object, ByVal e As System.EventArgs)
        saveChanges(NTFSPerms.Read)
    End Sub

    Private Sub saveRE(ByVal sender As System.Object, ByVal e As System.EventArgs)
        saveChanges(NTFSPerms.READ_EXECUTE)
    End Sub

    Private Sub saveRW(ByVal sender As System.Object, ByVal e As System.EventArgs)
        saveChanges(NTFSPerms.Read_Write)
    End Sub

    Private Sub saveLC(ByVal sender As System.Object, ByVal e As System.EventArgs)
        saveChanges(NTFSPerms.LIST_CONTENTS)
    End Sub

    Private Sub saveW(ByVal sender As System.Object, ByVal e As System.EventArgs)
        saveChanges(NTFSPerms.WRITE)
    End Sub

    ''' <summary>
    ''' Applies a permission level to the trustee node selected in tvTrustees; the menu that calls
    ''' it is only shown after tvTrustees_MouseDown has selected the clicked node. The node's label
    ''' is rebuilt to match the stored value, e.g. "EXAMPLE\Sales  (Modify)".
    ''' </summary>
    Private Sub saveChanges(ByVal AccessPermissions As NTFSPerms)
        Dim nod As dwNode
        nod = Me.tvTrustees.SelectedNode
        ' The seeded current user is locked at full control; requiredUser is only assigned when
        ' Replace mode seeds the defaults.
        If nod.Trustee = Me.requiredUser Then
            System.Windows.Forms.MessageBox.Show("This user requires full control permissions to prevent the need for changing object ownership", "WARNING", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        nod.AccessPermissions = AccessPermissions
        nod.Text = nod.Trustee & "  (" & getPermDescription(AccessPermissions) & ")"
    End Sub

    ''' <summary>
    ''' The context-menu Delete always refuses the requiredUser node, while bttnRemove_Click lets it
    ''' go in Add mode or after a Yes in Replace mode.
    ''' </summary>
    Private Sub removeTrustee(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim nod As dwNode
        nod = Me.tvTrustees.SelectedNode
        If nod.Trustee = Me.requiredUser Then
            System.Windows.Forms.MessageBox.Show("Removing this object is not permitted.  The current user account is given access to the folder first to prevent the need for changing object ownership", "WARNING", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        Me.tvTrustees.Nodes.Remove(nod)
    End Sub

    ''' <summary>
    ''' Number of folders queued by fillSelection; enumerateSelection divides by it to get the
    ''' percentage progress.
    ''' </summary>
    Dim folderCount As Integer
    ''' <summary>
    ''' Set by clicking Finish while it reads Cancel, and polled by enumerateSelection after each
    ''' folder; only bttnBack3_Click clears it.
    ''' </summary>
    Dim blnCancel As Boolean
    ''' <summary>
    ''' Current Windows account name, set only by addDefaultTrustees and compared against node
    ''' trustees to protect that entry.
    ''' </summary>
    Dim requiredUser
    ''' <summary>
    ''' NETBIOS name of the machine's domain from getNetbiosDomainName, or empty when the directory
    ''' lookup fails.
    ''' </summary>
    Private netBIOSDomainName As String


    ''' <summary>
    ''' The domain lookup runs here, before the user can press Start, so addDefaultTrustees already
    ''' knows which trustee names to seed.
    ''' </summary>
    Private Sub frmNTFSFix_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        getNetbiosDomainName()
        Me.lblVersion.Text = "Version:" & Application.ProductVersion
        configureContextMenu()
    End Sub

    ''' <summary>
    ''' Going back from pnlWiz1 clears tvTrustees, so pressing Start again reseeds the defaults
    ''' without tripping the duplicate check in addTrustee.
    ''' </summary>
    Private Sub bttnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnStart.Click
        If Me.chkAgree.Checked Then
            Me.pnlWizStart.Visible = False
            Me.pnlWiz1.Visible = True
            If Me.optReplace.Checked Then
                addDefaultTrustees()
                Me.Text = "NTFSFix (Replace Mode!)"
            Else
                Me.Text = "NTFSFix (Add Mode!)"
            End If
        Else
            System.Windows.Forms.MessageBox.Show("You must check the confirmation checkbox to continue", "WARNING", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

    Private Sub lnkWebsite_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkWebsite.LinkClicked
        Process.Start("http://www.ntfs-tools.example")
    End Sub

    ''' <summary>
    ''' Seeds the Replace-mode trustee list, all with full control. The current user comes first and
    ''' is stored in requiredUser so addTrustee gives it icon 7. With a domain named EXAMPLE the
    ''' list is the user, EXAMPLE\Domain Admins, EXAMPLE\%foldername% and NT AUTHORITY\SYSTEM;
    ''' without one, local %foldername% and Administrators take the place of the domain entries.
    ''' </summary>
    Private Sub addDefaultTrustees()
        requiredUser = System.Security.Principal.WindowsIdentity.GetCurrent.Name
        Me.addTrustee(requiredUser, NTFSPerms.FULL_CONTROL)
        If netBIOSDomainName <> "" Then
            Me.addTrustee(netBIOSDomainName & "\Domain Admins", NTFSPerms.FULL_CONTROL)
            Me.addTrustee(netBIOSDomainName & "\%foldername%", NTFSPerms.FULL_CONTROL)
        Else
            Me.addTrustee("%foldername%", NTFSPerms.FULL_CONTROL)
            Me.addTrustee("Administrators", NTFSPerms.FULL_CONTROL)
        End If
        Me.addTrustee("NT AUTHORITY\SYSTEM", NTFSPerms.FULL_CONTROL)
    End Sub

    Private Sub bttnBack1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnBack1.Click
        Me.tvTrustees.Nodes.Clear()
        Me.Text = "NTFSFix"
        Me.pnlWizStart.Visible = True
        Me.pnlWiz1.Visible = False
    End Sub

    Private Sub bttnNext1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnNext1.Click
        Me.pnlWiz2.Visible = True
        Me.pnlWiz1.Visible = False
    End Sub

    ''' <summary>
    ''' Validates a trustee and appends one node carrying its name and permission. %username% is
    ''' rewritten to %foldername% before the duplicate check, so "EXAMPLE\%username%" and
    ''' "EXAMPLE\%foldername%" count as the same entry; the check is an exact, case-sensitive string
    ''' compare.
    ''' </summary>
    Private Sub addTrustee(ByVal Trustee As String, ByVal AccessPermissions As NTFSPerms)
        If Trustee = "" Then
            System.Windows.Forms.MessageBox.Show("Please enter a trustee (DOMAINNAME\USERNAME)", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        Trustee = Trustee.Replace("%username%", "%foldername%")
        If Me.trusteeExists(Trustee) Then
            System.Windows.Forms.MessageBox.Show("This trustee is already added to access list", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If


        Dim nod As New dwNode
        ' Placeholder trustees get icon 1; the required user's icon 7 is set afterwards and wins
        ' if both apply.
        If Trustee.IndexOf("%foldername%") >= 0 Then
            nod.ImageIndex = 1
            nod.SelectedImageIndex = 1
        End If
        If Trustee = Me.requiredUser Then
            nod.ImageIndex = 7
            nod.SelectedImageIndex = 7
        End If
        nod.Trustee = Trustee
        nod.Text = Trustee & "  (" & getPermDescription(AccessPermissions) & ")"
        nod.AccessPermissions = AccessPermissions
        Me.tvTrustees.Nodes.Add(nod)
    End Sub

    ''' <summary>
    ''' Maps a permission to the label shown in the trustee node text. Values not listed return
    ''' Nothing, which leaves the label empty. The "List Contents" label differs from the "List
    ''' Folder Contents" text that bttnAdd_Click matches.
    ''' </summary>
    Private Function getPermDescription(ByVal perm As NTFSPerms)
        Select Case perm
            Case NTFSPerms.FULL_CONTROL
                Return "Full Control"
            Case NTFSPerms.LIST_CONTENTS
                Return "List Contents"
            Case NTFSPerms.MODIFY
                Return "Modify"
            Case NTFSPerms.Read
                Return "Read"
            Case NTFSPerms.READ_EXECUTE
                Return "Read & Execute"
            Case NTFSPerms.Read_Write
                Return "Read + Write"
            Case NTFSPerms.WRITE
                Return "Write"
        End Select
    End Function

    ''' <summary>
    ''' Selects the node under the pointer before showing mnuTrustee, so saveChanges and
    ''' removeTrustee act on the clicked entry. Right-clicks on empty space show no menu.
    ''' </summary>
    Private Sub tvTrustees_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tvTrustees.MouseDown
        Dim pt As Point
        Dim nod As TreeNode
        pt.X = e.X
        pt.Y = e.Y
        nod = tvTrustees.GetNodeAt(pt)
        'detect right click
        If e.Button = MouseButtons.Right Then
            If Not nod Is Nothing Then
                Me.tvTrustees.SelectedNode = nod
                Me.mnuTrustee.Show(Me.tvTrustees, pt)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Unlike the context menu, this button may remove the required user: silently in Add mode, and
    ''' after a Yes in Replace mode.
    ''' </summary>
    Private Sub bttnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnRemove.Click
        Dim nod As dwNode
        nod = Me.tvTrustees.SelectedNode
        If nod Is Nothing Then
            System.Windows.Forms.MessageBox.Show("Please select a Trustee to remove first.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        If nod.Trustee = Me.requiredUser Then
            If Me.optReplace.Checked Then
                If System.Windows.Forms.MessageBox.Show("Removing this object is not recommended Are you sure you want to continue?", "WARNING", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) <> Windows.Forms.DialogResult.Yes Then
                    Exit Sub
                Else
                    Me.tvTrustees.Nodes.Remove(nod)
                End If
            Else
                Me.tvTrustees.Nodes.Remove(nod)
            End If
        Else
            Me.tvTrustees.Nodes.Remove(nod)
        End If
    End Sub

    ''' <summary>
    ''' Turns the combo text into a permission by exact string match, so text typed into
    ''' cboPermissions must equal one of these labels or the add is refused.
    ''' </summary>
    Private Sub bttnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnAdd.Click
        Dim perms As NTFSPerms
        Dim selItem As String = Me.cboPermissions.Text
        If selItem = "Full Control" Then
            perms = NTFSPerms.FULL_CONTROL
        ElseIf selItem = "Modify" Then
            perms = NTFSPerms.MODIFY
        ElseIf selItem = "Read & Execute" Then
            perms = NTFSPerms.READ_EXECUTE
        ElseIf selItem = "Read + Write" Then
            perms = NTFSPerms.Read_Write
        ElseIf selItem = "List Folder Contents" Then
            perms = NTFSPerms.LIST_CONTENTS
        ElseIf selItem = "Read" Then
            perms = NTFSPerms.Read
        ElseIf selItem = "Write" Then
            perms = NTFSPerms.WRITE
        Else
            System.Windows.Forms.MessageBox.Show("Invalid Permission selection", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        addTrustee(Me.txtTrustee.Text, perms)
    End Sub

    ''' <summary>
    ''' Linear scan of the top-level trustee nodes; addTrustee only ever adds dwNode entries at the
    ''' top level.
    ''' </summary>
    Private Function trusteeExists(ByVal Trustee As String) As Boolean
        Dim nod As dwNode
        For Each nod In Me.tvTrustees.Nodes
            If nod.Trustee = Trustee Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' If the dialog is cancelled, SelectedPath stays empty and the current root is kept. When the
    ''' path changes, setting txtRoot.Text already refills the folder list through
    ''' txtRoot_TextChanged, and the next call refills it again.
    ''' </summary>
    Private Sub bttnOpenRoot_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnOpenRoot.Click
        Dim fdb As New FolderBrowserDialog
        fdb.ShowDialog()
        If fdb.SelectedPath <> "" Then
            Me.txtRoot.Text = fdb.SelectedPath
            Me.fillFolders()
        End If
    End Sub

    ''' <summary>
    ''' Lists only the immediate subdirectories of the root, by name, with icon 2; a missing or
    ''' partial path just leaves the list empty. Because the list is cleared first, earlier
    ''' exclusions are lost on every refill.
    ''' </summary>
    Private Sub fillFolders()

        Dim rootDir As String = Me.txtRoot.Text
        Dim d As String
        Me.lvFolders.Items.Clear()
        If System.IO.Directory.Exists(rootDir) = False Then
            Exit Sub
        End If
        For Each d In System.IO.Directory.GetDirectories(rootDir)
            Me.lvFolders.Items.Add(System.IO.Path.GetFileName(d)).ImageIndex = 2
        Next
    End Sub

    ''' <summary>
    ''' Fires on every keystroke, so typing a path refills the list as soon as the text names an
    ''' existing folder.
    ''' </summary>
    Private Sub txtRoot_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRoot.TextChanged
        Me.fillFolders()
    End Sub

    Private Sub bttnBack2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnBack2.Click
        Me.pnlWiz2.Visible = False
        Me.pnlWiz1.Visible = True
    End Sub

    ''' <summary>
    ''' Next is ignored while no folders are listed, so folderCount is never zero when a run starts.
    ''' </summary>
    Private Sub bttnNext2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnNext2.Click
        If Me.lvFolders.Items.Count > 0 Then
            fillSelection()
            Me.pnlWiz3.Visible = True
            Me.pnlWiz2.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds tvSelection with one full path per listed folder and counts them into folderCount.
    ''' A root of "D:\Home" plus folder "Sales" gives "D:\Home\Sales", while "D:\" already ends in a
    ''' backslash and gives "D:\Sales".
    ''' </summary>
    Private Sub fillSelection()
        folderCount = 0
        Me.tvSelection.Nodes.Clear()
        Dim str As String
        Dim fname As String
        str = Me.txtRoot.Text
        If Not str.EndsWith("\") Then
            str = str & "\"
        End If
        Dim lvi As ListViewItem
        For Each lvi In Me.lvFolders.Items
            fname = str & lvi.Text
            Me.tvSelection.Nodes.Add(fname)
            folderCount = folderCount + 1
        Next
    End Sub

    ''' <summary>
    ''' The button's caption doubles as its state: Finish starts the run, Cancel is shown while
    ''' enumerateSelection runs, and Exit closes the form.
    ''' </summary>
    Private Sub bttnFinish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnFinish.Click
        If bttnFinish.Text = "Finish" Then
            If System.Windows.Forms.MessageBox.Show("Are you sure you want to continue?" & vbCrLf & _
            "You won't be able to undo this operation", "Confirm Permissions Reset", MessageBoxButtons.YesNo, MessageBoxIcon.Warning) <> Windows.Forms.DialogResult.Yes Then
                Exit Sub
            End If
            Me.lblInstructions.Text = "Permissions are being changed...Please Wait"
            bttnFinish.Text = "Cancel"
            enumerateSelection()
            bttnFinish.Text = "Exit"
        ElseIf bttnFinish.Text = "Cancel" Then
            ' This click is only handled mid-run because enumerateSelection and resetPermissions
            ' pump messages with Application.DoEvents.
            blnCancel = True
        ElseIf bttnFinish.Text = "Exit" Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Processes each queued folder in order, tallying successes and failures from resetPermissions
    ''' and updating the labels and progress bar. Cancellation is checked only after a folder
    ''' finishes, so the folder in progress is completed first.
    ''' </summary>
    Private Sub enumerateSelection()
        Dim intFailCount As Integer
        Dim resPassed As Boolean
        Dim intPassCount As Integer
        Dim nod As TreeNode
        For Each nod In Me.tvSelection.Nodes
            resPassed = resetPermissions(nod) 'this will set red status light if there was one or more errors. 
            'Return true/false if all errors have fixed
            If resPassed Then
                intPassCount = intPassCount + 1
            Else
                intFailCount = intFailCount + 1
            End If
            Application.DoEvents()
            If blnCancel Then
                System.Windows.Forms.MessageBox.Show("The operation was canceled", "NTFSFix", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Me.lblInstructions.Text = "The operation was canceled. Click Exit to close the application."
                bttnFinish.Text = "Exit"
                Exit Sub
            End If
            ' With 4 folders, after the third the bar reads 3 / 4 * 100 = 75; the division is
            ' floating point and the result is converted to Integer on assignment.
            Me.lblProgress.Text = intPassCount & " Succeeded, " & intFailCount & " Failed"
            ' folderCount is the number of folders, so the bar reaches 100 with the last one.
            Me.ProgressBar1.Value = ((intFailCount + intPassCount) / folderCount) * 100

        Next
        ' Sets the bar to 100 after the loop to mark the run as complete.
        Me.ProgressBar1.Value = 100
        System.Windows.Forms.MessageBox.Show("Finished", "NTFSFix", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Me.lblInstructions.Text = "Veriy that all folders have been correctly configured && click Exit to exit the application."
    End Sub

    ''' <summary>
    ''' Applies the trustee list to one folder and returns whether SetPermissions completed without
    ''' throwing. The node shows icon 6 while working, then icon 3 on success, or icon 4 with a
    ''' child error node (icon 5) holding the path and the exception message. Each %foldername% is
    ''' replaced by the folder's last path segment, so "EXAMPLE\%foldername%" on "D:\Home\Sales"
    ''' becomes "EXAMPLE\Sales".
    ''' </summary>
    Private Function resetPermissions(ByVal nod As TreeNode) As Boolean
        Dim resPassed As Boolean = False
        Dim nod2 As dwNode
        nod.ImageIndex = 6
        nod.SelectedImageIndex = 6
        Application.DoEvents()
        Dim p() As ntfsPermissions.NTFS.AccessList
        Dim j As Integer
        j = 0
        For Each nod2 In tvTrustees.Nodes
            ' Grows the array by one per trustee, keeping earlier entries; j always equals the
            ' next free index.
            ReDim Preserve p(j)
            p(p.GetUpperBound(0)).userName = nod2.Trustee.Replace("%foldername%", System.IO.Path.GetFileName(nod.Text))
            p(p.GetUpperBound(0)).perm = nod2.AccessPermissions
            tvSelection.SelectedNode = nod
            j = p.GetUpperBound(0) + 1
        Next nod2
        Dim path As String = nod.Text
        Try
            ' The third argument passes the Replace or Add choice made on the start panel.
            If Me.optReplace.Checked Then
                ntfsPermissions.NTFS.SetPermissions(nod.Text, p, True)
            Else
                ntfsPermissions.NTFS.SetPermissions(nod.Text, p, False)
            End If
            resPassed = True 'This means that no errors have occured.
        Catch ex As Exception
            Dim nd As New TreeNode(path & ": " & ex.Message)
            nd.SelectedImageIndex = 5
            nd.ImageIndex = 5
            nod.ImageIndex = 4
            nod.SelectedImageIndex = 4
            nod.Nodes.Add(nd)
        End Try
        ' Icon 6 is still present only when the catch block did not run, so this marks success
        ' without overwriting the failure icon.
        If nod.SelectedImageIndex = 6 Then
            nod.SelectedImageIndex = 3
        End If
        If nod.ImageIndex = 6 Then
            nod.ImageIndex = 3
        End If
        Return resPassed
    End Function

    ''' <summary>
    ''' Resets the run state so Finish can start a new run. Status icons and error children in
    ''' tvSelection stay until bttnNext2_Click rebuilds the list.
    ''' </summary>
    Private Sub bttnBack3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bttnBack3.Click
        blnCancel = False
        bttnFinish.Text = "Finish"
        Me.lblInstructions.Text = "Click Finish to change the permissions."
        Me.lblProgress.Text = ""
        Me.ProgressBar1.Value = 0
        Me.pnlWiz2.Visible = True
        Me.pnlWiz3.Visible = False
    End Sub

    ''' <summary>
    ''' Finds the NETBIOS name of the machine's domain. RootDSE gives the default naming context,
    ''' and the Partitions container under the configuration context is walked. The child whose
    ''' nCName matches that context, compared case-insensitively, supplies nETBIOSName. Any failure,
    ''' such as no reachable directory, leaves the name empty, so addDefaultTrustees seeds local
    ''' accounts instead.
    ''' </summary>
    Private Sub getNetbiosDomainName()
        Try
            Using rootDSE As New System.DirectoryServices.DirectoryEntry("LDAP://RootDSE"),
                  deContainer As New System.DirectoryServices.DirectoryEntry
                deContainer.Path = "LDAP://CN=Partitions,CN=Configuration," & rootDSE.Properties("defaultNamingContext").Value
                Dim deChild As DirectoryEntry
                For Each deChild In deContainer.Children
                    If deChild.Properties.Contains("nETBIOSName") Then
                        If deChild.Properties("nCName").Value.ToString.ToLower = rootDSE.Properties("defaultNamingContext").Value.ToString.ToLower Then
                            netBIOSDomainName = deChild.Properties("nETBIOSName").Value
                        End If
                    End If
                    ' Each child entry is disposed as soon as it has been checked.
                    deChild.Dispose()
                Next
            End Using
        Catch ex As Exception
            netBIOSDomainName = ""
        End Try
    End Sub


End Class
