Namespace Global.ntfsPermissions
    ''' <summary>
    ''' Sets the access list of a folder by running Windows' icacls.exe on it. Every entry is an
    ''' allow entry that the folder's subfolders and files inherit.
    ''' </summary>
    Public Class NTFS
        Public Enum NTFSPerms
            FULL_CONTROL
            MODIFY
            READ_EXECUTE
            LIST_CONTENTS
            Read
            WRITE
            Read_Write
        End Enum

        Public Structure AccessList
            Public userName As String
            Public perm As NTFSPerms
        End Structure

        ''' <summary>
        ''' Add mode (replace False) adds the entries and keeps what the folder had. Replace mode
        ''' first resets the folder to its inherited entries, then drops those and grants the list,
        ''' so the folder ends with exactly the list. Throws with what icacls printed when it fails.
        ''' </summary>
        Public Shared Sub SetPermissions(ByVal path As String, ByVal list() As AccessList, ByVal replace As Boolean)
            Dim grants As String = ""
            For Each entry As AccessList In list
                grants = grants & " """ & entry.userName & ":" & getRights(entry.perm) & """"
            Next
            If replace Then
                runIcacls("""" & path & """ /reset")
                runIcacls("""" & path & """ /inheritance:r /grant:r" & grants)
            Else
                runIcacls("""" & path & """ /grant" & grants)
            End If
        End Sub

        ''' <summary>
        ''' (OI)(CI) lets files and subfolders inherit the entry; List Folder Contents is (CI) alone,
        ''' this folder and subfolders only. Read + Write is read and write as icacls's specific rights.
        ''' </summary>
        Private Shared Function getRights(ByVal perm As NTFSPerms) As String
            Select Case perm
                Case NTFSPerms.FULL_CONTROL
                    Return "(OI)(CI)F"
                Case NTFSPerms.MODIFY
                    Return "(OI)(CI)M"
                Case NTFSPerms.READ_EXECUTE
                    Return "(OI)(CI)RX"
                Case NTFSPerms.LIST_CONTENTS
                    Return "(CI)RX"
                Case NTFSPerms.Read
                    Return "(OI)(CI)R"
                Case NTFSPerms.WRITE
                    Return "(OI)(CI)W"
                Case Else
                    Return "(OI)(CI)(RD,RA,REA,WD,AD,WA,WEA,RC,S)"
            End Select
        End Function

        Private Shared Sub runIcacls(ByVal arguments As String)
            Dim psi As New System.Diagnostics.ProcessStartInfo("icacls.exe", arguments)
            psi.UseShellExecute = False
            psi.CreateNoWindow = True
            psi.RedirectStandardOutput = True
            psi.RedirectStandardError = True
            Using icacls As System.Diagnostics.Process = System.Diagnostics.Process.Start(psi)
                Dim output As String = icacls.StandardOutput.ReadToEnd() & icacls.StandardError.ReadToEnd()
                icacls.WaitForExit()
                If icacls.ExitCode <> 0 Then
                    Throw New Exception(output.Trim())
                End If
            End Using
        End Sub
    End Class
End Namespace
