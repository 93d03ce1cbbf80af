Imports NTFSFix

Public Class StartPageTests
    <Fact>
    Public Sub ProgramStartsOnTheStartPageWithItsVersion()
        ' start:=False skips the agreement checkbox and Start, so the form stays on the start
        ' page.
        Using form As frmNTFSFix = Wizard.Open(start:=False)
            ' The expected text comes from the informational version attribute, and the label puts
            ' no space after the colon.
            Dim version As String = GetType(frmNTFSFix).Assembly.GetCustomAttributes(GetType(Reflection.AssemblyInformationalVersionAttribute), False)(0).InformationalVersion
            Assert.True(form.Visible)
            Assert.True(form.pnlWizStart.Visible)
            Assert.False(form.pnlWiz1.Visible Or form.pnlWiz2.Visible Or form.pnlWiz3.Visible)
            Assert.Equal("NTFSFix", form.Text)
            Assert.Equal("Version:" & version, form.lblVersion.Text)
        End Using
    End Sub

    <Fact>
    Public Sub StartWithoutAgreeingWarnsAndStays()
        ' No answer is given, so each box gets OK.
        Using form As frmNTFSFix = Wizard.Open(start:=False), boxes As New MessageBoxes
            form.bttnStart.PerformClick()
            Assert.Equal({"You must check the confirmation checkbox to continue"}, boxes.Messages)
            Assert.True(form.pnlWizStart.Visible)
            Assert.False(form.pnlWiz1.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub AddModeOpensAnEmptyList()
        Using form As frmNTFSFix = Wizard.Open()
            Assert.True(form.pnlWiz1.Visible)
            Assert.False(form.pnlWizStart.Visible)
            ' The title names the mode that was chosen on the start page.
            Assert.Equal("NTFSFix (Add Mode!)", form.Text)
            Assert.Empty(form.tvTrustees.Nodes)
        End Using
    End Sub

    <Fact>
    Public Sub ReplaceModeListsTheDefaultsOfAMachineWithNoDomain()
        Using form As frmNTFSFix = Wizard.Open(replace:=True)
            Dim user As String = Security.Principal.WindowsIdentity.GetCurrent.Name
            Assert.Equal("NTFSFix (Replace Mode!)", form.Text)
            ' Two spaces separate name and permission; Administrators is listed bare, while SYSTEM
            ' keeps its NT AUTHORITY prefix.
            Assert.Equal({user & "  (Full Control)", "%foldername%  (Full Control)", "Administrators  (Full Control)", "NT AUTHORITY\SYSTEM  (Full Control)"}, Wizard.Trustees(form))
            ' The current user's node uses image 7, and %foldername%'s node uses image 1.
            Assert.Equal(7, form.tvTrustees.Nodes(0).ImageIndex)
            Assert.Equal(1, form.tvTrustees.Nodes(1).ImageIndex)
        End Using
    End Sub
End Class
