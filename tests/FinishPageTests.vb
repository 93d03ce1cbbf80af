Imports NTFSFix

Public Class FinishPageTests
    ''' <summary>
    ''' The current account's name, which replace mode puts first in the trustee list, so each
    ''' expected access list starts with it.
    ''' </summary>
    Private ReadOnly user As String = Security.Principal.WindowsIdentity.GetCurrent.Name

    ''' <summary>
    ''' Typing the root fills the folder list with its subfolders, and Next carries them into the
    ''' finish page's tree as full paths.
    ''' </summary>
    Private Sub ChooseFolders(ByVal form As frmNTFSFix, ByVal root As String)
        form.bttnNext1.PerformClick()
        form.txtRoot.Text = root
        form.bttnNext2.PerformClick()
    End Sub

    ''' <summary>
    ''' Matches on the last part of the node's path; Single throws when no node or more than one
    ''' node matches.
    ''' </summary>
    Private Function Folder(ByVal form As frmNTFSFix, ByVal name As String) As TreeNode
        Return form.tvSelection.Nodes.Cast(Of TreeNode).Single(Function(node) Path.GetFileName(node.Text) = name)
    End Function

    <Fact>
    Public Sub ReplaceGivesEachFolderExactlyTheListAndMarksTheFailures()
        ' The test expects daemon and nobody to be accounts here and no-such-account not, so only
        ' that folder's %foldername% grant fails.
        Dim root As String = Wizard.MakeRoot("daemon", "nobody", "no-such-account")
        ' Replace mode runs /reset, then /inheritance:r /grant:r, so neither this inherited entry
        ' nor the explicit one below may survive in a subfolder.
        Wizard.Icacls("""" & root & """ /grant bin:(OI)(CI)R")
        Wizard.Icacls("""" & Path.Combine(root, "daemon") & """ /grant games:(OI)(CI)R")
        Dim progress As New List(Of Integer)
        ' Yes answers the form's confirmations, while the timer samples the progress bar during
        ' the run.
        Using form As frmNTFSFix = Wizard.Open(replace:=True), boxes As New MessageBoxes("Yes"), watch As New Timer With {.Interval = 10}
            ChooseFolders(form, root)
            AddHandler watch.Tick, Sub() progress.Add(form.ProgressBar1.Value)
            watch.Start()
            form.bttnFinish.PerformClick()
            watch.Stop()
            ' Image 3 marks a folder that succeeded and 4 one that failed; the failure's child
            ' node (image 5) carries the account and icacls's text.
            Assert.Equal({3, 3, 4}, {"daemon", "nobody", "no-such-account"}.Select(Function(name) Folder(form, name).ImageIndex))
            Dim failure As TreeNode = Folder(form, "no-such-account").Nodes(0)
            Assert.Equal(5, failure.ImageIndex)
            Assert.EndsWith("no-such-account: No mapping between account names and security IDs was done.", failure.Text)
            Assert.Equal("2 Succeeded, 1 Failed", form.lblProgress.Text)
            ' Each of three folders adds a third: 2/3 of 100 is 66.7, shown as 67, so the value is
            ' rounded. Distinct drops repeated samples.
            Assert.Equal({0, 33, 67, 100}, progress.Distinct())
            Assert.Equal("Finished", boxes.Messages.Last())
            For Each name As String In {"daemon", "nobody"}
                ' Full Control goes to icacls as (OI)(CI)F and is listed back as (OI)(CI)(F).
                Assert.Equal({user & ":(OI)(CI)(F)", name & ":(OI)(CI)(F)", "BUILTIN\Administrators:(OI)(CI)(F)", "NT AUTHORITY\SYSTEM:(OI)(CI)(F)"}, Wizard.Icacls("""" & Path.Combine(root, name) & """"))
            Next
            ' Once a run has ended, the finish button closes the form.
            form.bttnFinish.PerformClick()
            Assert.True(form.IsDisposed)
        End Using
    End Sub

    <Fact>
    Public Sub AddKeepsWhatAFolderHad()
        Dim root As String = Wizard.MakeRoot("daemon")
        Wizard.Icacls("""" & Path.Combine(root, "daemon") & """ /grant games:(OI)(CI)R")
        Using form As frmNTFSFix = Wizard.Open(), boxes As New MessageBoxes("Yes")
            form.txtTrustee.Text = "%foldername%"
            ' List Folder Contents is (CI)RX, which covers this folder and its subfolders only.
            form.cboPermissions.Text = "List Folder Contents"
            form.bttnAdd.PerformClick()
            ChooseFolders(form, root)
            form.bttnFinish.PerformClick()
            ' Add mode keeps the earlier entry and puts the new one after it.
            Assert.Equal({"games:(OI)(CI)(R)", "daemon:(CI)(RX)"}, Wizard.Icacls("""" & Path.Combine(root, "daemon") & """"))
        End Using
    End Sub

    <Fact>
    Public Sub CancelStopsAfterTheCurrentFolderAndBackResetsTheRun()
        Dim root As String = Wizard.MakeRoot("daemon", "nobody", "bin")
        Using form As frmNTFSFix = Wizard.Open(), boxes As New MessageBoxes("Yes"), cancel As New Timer With {.Interval = 10}
            form.txtTrustee.Text = "%foldername%"
            form.bttnAdd.PerformClick()
            ChooseFolders(form, root)
            ' Acts only while a run is under way, which the button shows by reading Cancel, and
            ' stops itself so that it cancels once.
            AddHandler cancel.Tick, Sub()
                                        If form.bttnFinish.Text = "Cancel" Then
                                            cancel.Stop()
                                            form.bttnFinish.PerformClick()
                                        End If
                                    End Sub
            cancel.Start()
            form.bttnFinish.PerformClick()
            ' Only the folder that was in progress when Cancel was clicked gets finished.
            Assert.Equal(1, form.tvSelection.Nodes.Cast(Of TreeNode).Count(Function(node) node.ImageIndex = 3))
            Assert.Equal("The operation was canceled", boxes.Messages.Last())
            Assert.Equal("The operation was canceled. Click Exit to close the application.", form.lblInstructions.Text)
            Assert.Equal("Exit", form.bttnFinish.Text)

            ' Back must undo the run's state, so that the next run starts from zero.
            form.bttnBack3.PerformClick()
            Assert.True(form.pnlWiz2.Visible)
            Assert.False(form.pnlWiz3.Visible)
            Assert.Equal("Finish", form.bttnFinish.Text)
            Assert.Equal("", form.lblProgress.Text)
            Assert.Equal(0, form.ProgressBar1.Value)
            form.bttnNext2.PerformClick()
            form.bttnFinish.PerformClick()
            ' All three folders are processed again, including the one finished before the cancel.
            Assert.Equal("3 Succeeded, 0 Failed", form.lblProgress.Text)
        End Using
    End Sub
End Class
