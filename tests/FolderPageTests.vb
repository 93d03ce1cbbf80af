Imports NTFSFix

Public Class FolderPageTests
    ''' <summary>
    ''' The item texts are bare folder names, not full paths.
    ''' </summary>
    Private Function FolderNames(ByVal form As frmNTFSFix) As String()
        Return form.lvFolders.Items.Cast(Of ListViewItem).Select(Function(item) item.Text).ToArray()
    End Function

    <Fact>
    Public Sub ARootListsItsImmediateSubfoldersByName()
        ' The nested folder and the text file check that only immediate subfolders are listed.
        Dim root As String = Wizard.MakeRoot("alice", "bob", Path.Combine("bob", "deeper"))
        File.WriteAllText(Path.Combine(root, "notes.txt"), "")
        Using form As frmNTFSFix = Wizard.Open()
            ' Setting the root's text refills the list at once, without any button.
            form.txtRoot.Text = root
            ' Sorted because the order of the list isn't asserted.
            Assert.Equal({"alice", "bob"}, FolderNames(form).OrderBy(Function(name) name))
            Assert.Equal(2, form.lvFolders.Items(0).ImageIndex)
            ' A root that doesn't exist empties the list.
            form.txtRoot.Text = Path.Combine(root, "missing")
            Assert.Empty(form.lvFolders.Items)
        End Using
    End Sub

    <Fact>
    Public Sub ExcludeFoldersRemovesTheSelectedItems()
        Using form As frmNTFSFix = Wizard.Open()
            form.bttnNext1.PerformClick()
            form.txtRoot.Text = Wizard.MakeRoot("alice", "bob", "carol")
            form.lvFolders.Items.Cast(Of ListViewItem).First(Function(item) item.Text = "bob").Selected = True
            ' The folder menu's first item drops the selected folders from the list.
            form.mnuFolders.MenuItems(0).PerformClick()
            Assert.Equal({"alice", "carol"}, FolderNames(form).OrderBy(Function(name) name))
        End Using
    End Sub

    <Fact>
    Public Sub NextNeedsFoldersAndListsTheirFullPaths()
        Using form As frmNTFSFix = Wizard.Open()
            form.bttnNext1.PerformClick()
            ' A root with no subfolders keeps Next on the folder page.
            Dim root As String = Wizard.MakeRoot()
            form.txtRoot.Text = root
            form.bttnNext2.PerformClick()
            Assert.True(form.pnlWiz2.Visible)
            Assert.False(form.pnlWiz3.Visible)
            form.txtRoot.Text = Wizard.MakeRoot("alice")
            form.bttnNext2.PerformClick()
            Assert.True(form.pnlWiz3.Visible)
            Assert.False(form.pnlWiz2.Visible)
            ' Root and name are joined with a backslash, whatever the platform's separator.
            Assert.Equal(form.txtRoot.Text & "\alice", form.tvSelection.Nodes(0).Text)
        End Using
    End Sub

    <Fact>
    Public Sub BackReturnsToTheTrusteePage()
        Using form As frmNTFSFix = Wizard.Open()
            form.bttnNext1.PerformClick()
            form.bttnBack2.PerformClick()
            Assert.True(form.pnlWiz1.Visible)
            Assert.False(form.pnlWiz2.Visible)
        End Using
    End Sub
End Class
