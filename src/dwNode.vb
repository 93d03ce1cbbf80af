Imports ntfsPermissions.NTFS

''' <summary>
''' Tree view node that also carries permissions, trustee and error text.
''' </summary>
Public Class dwNode
  Inherits System.Windows.Forms.TreeNode

  Public AccessPermissions As NTFSPerms
  Public Trustee As String
  Public ErrorText As String
End Class
