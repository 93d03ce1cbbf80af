<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Opens the wizard as the program does, and makes the folders and reads the access lists that
''' the tests need.
''' </summary>
Module Wizard
    Function Open(Optional ByVal replace As Boolean = False, Optional ByVal start As Boolean = True) As NTFSFix.frmNTFSFix
        Dim form As New NTFSFix.frmNTFSFix
        form.Show()
        form.optReplace.Checked = replace
        If start Then
            form.chkAgree.Checked = True
            form.bttnStart.PerformClick()
        End If
        Return form
    End Function

    Function Trustees(ByVal form As NTFSFix.frmNTFSFix) As String()
        Return form.tvTrustees.Nodes.Cast(Of TreeNode).Select(Function(node) node.Text).ToArray()
    End Function

    Function MakeRoot(ParamArray ByVal folders() As String) As String
        Dim root As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        For Each folder As String In folders
            Directory.CreateDirectory(Path.Combine(root, folder))
        Next
        Directory.CreateDirectory(root)
        Return root
    End Function

    ''' <summary>
    ''' Runs icacls.exe from PATH, as SetPermissions does, and returns the lines it printed.
    ''' </summary>
    Function Icacls(ByVal arguments As String) As String()
        Dim psi As New Diagnostics.ProcessStartInfo("icacls.exe", arguments)
        psi.UseShellExecute = False
        psi.RedirectStandardOutput = True
        Using run As Diagnostics.Process = Diagnostics.Process.Start(psi)
            Dim output As String = run.StandardOutput.ReadToEnd()
            run.WaitForExit()
            Return output.Split({vbLf}, StringSplitOptions.RemoveEmptyEntries)
        End Using
    End Function
End Module

''' <summary>
''' Answers each message box that opens while it lives with the button of the given text (a box
''' without that button gets its first one), and keeps the boxes' messages.
''' </summary>
Class MessageBoxes
    Implements IDisposable

    Public ReadOnly Messages As New List(Of String)
    Private ReadOnly answer As String
    Private answered As Form
    Private WithEvents timer As New Timer With {.Interval = 20}

    Sub New(Optional ByVal answer As String = "OK")
        Me.answer = answer
        timer.Start()
    End Sub

    Private Sub timer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles timer.Tick
        For Each box As Form In Application.OpenForms.Cast(Of Form).ToArray()
            If box.GetType().Name = "MessageBoxForm" AndAlso box.Visible AndAlso box IsNot answered Then
                answered = box
                Messages.Add(box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(box))
                Dim buttons As Button() = box.Controls.OfType(Of Button).ToArray()
                Dim chosen As Button = buttons.FirstOrDefault(Function(button) button.Text.Replace("&", "") = answer)
                Call If(chosen, buttons(0)).PerformClick()
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        timer.Dispose()
    End Sub
End Class
