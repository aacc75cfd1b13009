''' <summary>
''' One rule of a share's permissions, as SharedFolder.ShareExistingFolder takes it.
''' </summary>
Public Class SharePermissionEntry
    Public Property DomainName As String
    Public Property UserOrGroupName As String
    Public Property Permission As SharedFolder.SharePermissions
    ' True allows, False denies.
    Public Property AllowOrDeny As Boolean
End Class
