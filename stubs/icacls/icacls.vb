''' <summary>
''' A plain stand-in for Windows' icacls.exe on this machine, not Windows' program. It keeps each
''' folder's access list in a store of its own, one file per folder under the user's local
''' application data (~/.local/share/icacls under Mono), and knows only the calls NTFSFix makes:
'''   icacls folder                    prints the list, one account:(flags)rights line each
'''   icacls folder /grant entries     adds allow entries (account:(flags)rights)
'''   icacls folder /inheritance:r /grant:r entries
'''                                    drops the inherited entries and the accounts' own entries,
'''                                    then grants
'''   icacls folder /reset             drops the explicit entries and inherits again
''' A folder inherits the (OI) and (CI) entries of its parent's list unless /inheritance:r was
''' given. Accounts are this machine's (/etc/passwd, /etc/group) and the built-in Administrators
''' and SYSTEM.
''' </summary>
Module icacls
    Dim store As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "icacls")
    Const noInheritance As String = "/inheritance:r"
    Const rightsPattern As String = "^((\((OI|CI|IO|NP)\))*)(F|M|RX|R|W|D|N|\(((DE|RC|WDAC|WO|S|AS|MA|GR|GW|GE|GA|RD|WD|AD|REA|WEA|X|DC|RA|WA),?)+\))$"

    Function Main(ByVal args() As String) As Integer
        If args.Length = 0 Then
            Console.Error.WriteLine("Invalid parameter")
            Return 87
        End If
        Dim folder As String = fullName(args(0))
        If Not Directory.Exists(folder) Then
            Console.Error.WriteLine(args(0) & ": The system cannot find the file specified.")
            Return 2
        End If
        Dim saved As List(Of String) = readStore(folder)
        If args.Length = 1 Then
            saved.Remove(noInheritance)
            For Each entry As String In saved.Concat(inherited(folder))
                Console.WriteLine(entry)
            Next
            Return 0
        End If

        ' All switches and accounts are checked before anything changes.
        Dim grants As New List(Of String)
        Dim replaceGrants, removeInheritance, reset As Boolean
        Dim switchName As String = ""
        For i As Integer = 1 To args.Length - 1
            If args(i).StartsWith("/") Then
                switchName = args(i).ToLower()
                Select Case switchName
                    Case "/grant"
                    Case "/grant:r"
                        replaceGrants = True
                    Case noInheritance
                        removeInheritance = True
                    Case "/reset"
                        reset = True
                    Case Else
                        Console.Error.WriteLine("Invalid parameter """ & args(i) & """")
                        Return 87
                End Select
            ElseIf switchName.StartsWith("/grant") AndAlso args(i).Contains(":") Then
                Dim colon As Integer = args(i).LastIndexOf(":")
                Dim account As String = resolve(args(i).Substring(0, colon))
                Dim rights As Text.RegularExpressions.Match = Text.RegularExpressions.Regex.Match(args(i).Substring(colon + 1).ToUpper(), rightsPattern)
                If account Is Nothing Then
                    Console.Error.WriteLine("No mapping between account names and security IDs was done.")
                    Return 1332
                ElseIf Not rights.Success Then
                    Console.Error.WriteLine("Invalid parameter """ & args(i) & """")
                    Return 87
                End If
                Dim mask As String = rights.Groups(4).Value
                grants.Add(account & ":" & rights.Groups(1).Value & If(mask.StartsWith("("), mask, "(" & mask & ")"))
            Else
                Console.Error.WriteLine("Invalid parameter """ & args(i) & """")
                Return 87
            End If
        Next

        If reset Then
            saved.Clear()
        End If
        If removeInheritance AndAlso Not saved.Contains(noInheritance) Then
            saved.Add(noInheritance)
        End If
        If replaceGrants Then
            For Each grant As String In grants
                Dim account As String = grant.Substring(0, grant.LastIndexOf(":") + 1)
                saved.RemoveAll(Function(entry) entry.StartsWith(account, StringComparison.OrdinalIgnoreCase))
            Next
        End If
        For Each grant As String In grants
            If Not saved.Contains(grant) Then
                saved.Add(grant)
            End If
        Next
        Directory.CreateDirectory(store)
        File.WriteAllLines(storeFile(folder), saved)
        Console.WriteLine("processed file: " & args(0))
        Return 0
    End Function

    ''' <summary>
    ''' Windows takes \ as a separator as well as /.
    ''' </summary>
    Function fullName(ByVal folder As String) As String
        folder = Path.GetFullPath(folder.Replace("\"c, Path.DirectorySeparatorChar))
        Return If(folder.Length > 1, folder.TrimEnd(Path.DirectorySeparatorChar), folder)
    End Function

    Function storeFile(ByVal folder As String) As String
        Return Path.Combine(store, Uri.EscapeDataString(folder))
    End Function

    Function readStore(ByVal folder As String) As List(Of String)
        If File.Exists(storeFile(folder)) Then
            Return New List(Of String)(File.ReadAllLines(storeFile(folder)))
        End If
        Return New List(Of String)
    End Function

    ''' <summary>
    ''' The parent's inheritable entries, marked (I), unless inheritance was removed here.
    ''' </summary>
    Function inherited(ByVal folder As String) As List(Of String)
        Dim entries As New List(Of String)
        Dim parent As String = Path.GetDirectoryName(folder)
        If parent Is Nothing OrElse readStore(folder).Contains(noInheritance) Then
            Return entries
        End If
        Dim parentEntries As List(Of String) = readStore(parent)
        parentEntries.Remove(noInheritance)
        For Each entry As String In parentEntries.Concat(inherited(parent))
            Dim colon As Integer = entry.LastIndexOf(":")
            Dim flags As String = entry.Substring(colon + 1).Replace("(I)", "")
            If flags.Contains("(OI)") OrElse flags.Contains("(CI)") Then
                entries.Add(entry.Substring(0, colon + 1) & "(I)" & flags)
            End If
        Next
        Return entries
    End Function

    ''' <summary>
    ''' The account's name on this machine, or Nothing. A DOMAIN\ prefix is passed over.
    ''' </summary>
    Function resolve(ByVal account As String) As String
        Dim name As String = account.Substring(account.LastIndexOf("\") + 1)
        If name.Equals("Administrators", StringComparison.OrdinalIgnoreCase) Then
            Return "BUILTIN\Administrators"
        ElseIf name.Equals("SYSTEM", StringComparison.OrdinalIgnoreCase) Then
            Return "NT AUTHORITY\SYSTEM"
        End If
        For Each accounts As String In {"/etc/passwd", "/etc/group"}
            For Each line As String In File.ReadAllLines(accounts)
                Dim known As String = line.Split(":"c)(0)
                If known.Equals(name, StringComparison.OrdinalIgnoreCase) Then
                    Return known
                End If
            Next
        Next
        Return Nothing
    End Function
End Module
