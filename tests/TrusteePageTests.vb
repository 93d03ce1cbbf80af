Imports NTFSFix

Public Class TrusteePageTests
    Private ReadOnly user As String = Security.Principal.WindowsIdentity.GetCurrent.Name

    <Fact>
    Public Sub AddPutsTheNameWithItsPermission()
        Using form As frmNTFSFix = Wizard.Open()
            form.txtTrustee.Text = "DOMAIN\alice"
            form.cboPermissions.Text = "Modify"
            form.bttnAdd.PerformClick()
            Assert.Equal({"DOMAIN\alice  (Modify)"}, Wizard.Trustees(form))
            ' The node is a dwNode that holds its permission as an NTFSPerms value, ready for
            ' SetPermissions.
            Assert.Equal(ntfsPermissions.NTFS.NTFSPerms.MODIFY, CType(form.tvTrustees.Nodes(0), dwNode).AccessPermissions)
        End Using
    End Sub

    <Fact>
    Public Sub AddRefusesAnEmptyNameAPermissionOutsideTheListAndADuplicate()
        Using form As frmNTFSFix = Wizard.Open(), boxes As New MessageBoxes
            ' In order: no name, a permission outside the list, a valid add, then %username%,
            ' which the test expects to be refused as already added beside %foldername%.
            form.bttnAdd.PerformClick()
            form.txtTrustee.Text = "%foldername%"
            form.cboPermissions.Text = "Everything"
            form.bttnAdd.PerformClick()
            form.cboPermissions.Text = "Read"
            form.bttnAdd.PerformClick()
            form.txtTrustee.Text = "%username%"
            form.bttnAdd.PerformClick()
            Assert.Equal({"Please enter a trustee (DOMAINNAME\USERNAME)", "Invalid Permission selection", "This trustee is already added to access list"}, boxes.Messages)
            Assert.Equal({"%foldername%  (Read)"}, Wizard.Trustees(form))
        End Using
    End Sub

    <Fact>
    Public Sub ChangeAccessSetsThePermissionButNotForTheCurrentUserInReplaceMode()
        Using form As frmNTFSFix = Wizard.Open(replace:=True), boxes As New MessageBoxes
            ' The first trustee menu item holds one submenu item per permission; Read + Write is
            ' picked by its text.
            Dim changeAccess As MenuItem = form.mnuTrustee.MenuItems(0)
            form.tvTrustees.SelectedNode = form.tvTrustees.Nodes(2)
            changeAccess.MenuItems.Cast(Of MenuItem).First(Function(item) item.Text = "Read + Write").PerformClick()
            form.tvTrustees.SelectedNode = form.tvTrustees.Nodes(0)
            ' In replace mode, changing the current user's permission is refused with a message,
            ' so that node keeps Full Control.
            changeAccess.MenuItems(1).PerformClick()
            Assert.Equal("Administrators  (Read + Write)", form.tvTrustees.Nodes(2).Text)
            Assert.Equal(ntfsPermissions.NTFS.NTFSPerms.Read_Write, CType(form.tvTrustees.Nodes(2), dwNode).AccessPermissions)
            Assert.Equal(user & "  (Full Control)", form.tvTrustees.Nodes(0).Text)
            Assert.Equal({"This user requires full control permissions to prevent the need for changing object ownership"}, boxes.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub DeleteRemovesATrusteeButNeverTheCurrentUser()
        Using form As frmNTFSFix = Wizard.Open(replace:=True), boxes As New MessageBoxes
            form.tvTrustees.SelectedNode = form.tvTrustees.Nodes(2)
            ' The second trustee menu item deletes the selected node; Administrators goes without
            ' a prompt, as the single message shows.
            form.mnuTrustee.MenuItems(1).PerformClick()
            form.tvTrustees.SelectedNode = form.tvTrustees.Nodes(0)
            ' For the current user, delete refuses outright instead of asking.
            form.mnuTrustee.MenuItems(1).PerformClick()
            Assert.Equal({user & "  (Full Control)", "%foldername%  (Full Control)", "NT AUTHORITY\SYSTEM  (Full Control)"}, Wizard.Trustees(form))
            Assert.Single(boxes.Messages)
            Assert.StartsWith("Removing this object is not permitted.", boxes.Messages(0))
        End Using
    End Sub

    <Fact>
    Public Sub RemoveNeedsASelection()
        Using form As frmNTFSFix = Wizard.Open(), boxes As New MessageBoxes
            form.bttnRemove.PerformClick()
            Assert.Equal({"Please select a Trustee to remove first."}, boxes.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub RemoveAsksBeforeItRemovesTheCurrentUserInReplaceMode()
        Using form As frmNTFSFix = Wizard.Open(replace:=True)
            form.tvTrustees.SelectedNode = form.tvTrustees.Nodes(3)
            ' SYSTEM is removed without any message box.
            form.bttnRemove.PerformClick()
            Using boxes As New MessageBoxes("No")
                form.tvTrustees.SelectedNode = form.tvTrustees.Nodes(0)
                ' Remove asks here instead of refusing, and No keeps the node.
                form.bttnRemove.PerformClick()
                Assert.Equal(3, form.tvTrustees.Nodes.Count)
                Assert.Equal({"Removing this object is not recommended Are you sure you want to continue?"}, boxes.Messages)
            End Using
            Using boxes As New MessageBoxes("Yes")
                ' The current user is still selected, so Yes removes that node, leaving the two
                ' defaults between it and SYSTEM.
                form.bttnRemove.PerformClick()
                Assert.Equal({"%foldername%  (Full Control)", "Administrators  (Full Control)"}, Wizard.Trustees(form))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub BackClearsTheListAndNextOpensTheFolderPage()
        Using form As frmNTFSFix = Wizard.Open(replace:=True)
            ' Back empties the list and resets the title.
            form.bttnBack1.PerformClick()
            Assert.Empty(form.tvTrustees.Nodes)
            Assert.Equal("NTFSFix", form.Text)
            Assert.True(form.pnlWizStart.Visible)
            Assert.False(form.pnlWiz1.Visible)
            ' Start fills the four replace defaults in again, because the replace option is still
            ' checked.
            form.bttnStart.PerformClick()
            Assert.Equal(4, form.tvTrustees.Nodes.Count)
            form.bttnNext1.PerformClick()
            Assert.True(form.pnlWiz2.Visible)
            Assert.False(form.pnlWiz1.Visible)
        End Using
    End Sub
End Class
