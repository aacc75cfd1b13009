Imports System.Management

''' <summary>
''' Shares an existing folder through WMI's Win32_Share.
''' </summary>
Public Class SharedFolder
    Public Enum SharePermissions As Integer
        ' The share access mask for full control.
        FullControl = &H1F01FF
    End Enum

    ' The codes that Win32_Share.Create returns.
    Public Enum NET_API_STATUS As Integer
        Success = 0
        AccessDenied = 2
        UnknownFailure = 8
        InvalidName = 9
        InvalidLevel = 10
        InvalidParameter = 21
        DuplicateShare = 22
        RedirectedPath = 23
        UnknownDeviceOrDirectory = 24
        NetNameNotFound = 25
    End Enum

    ''' <summary>
    ''' Shares folderPath as shareName with one ACE per rule. Where options is Nothing, the
    ''' current user connects.
    ''' </summary>
    Public Shared Function ShareExistingFolder(ByVal shareName As String, ByVal description As String, _
                                               ByVal folderPath As String, ByVal rules As List(Of SharePermissionEntry), _
                                               ByVal options As ConnectionOptions) As NET_API_STATUS
        Dim oScope As New ManagementScope("\\.\root\cimv2", options)
        Dim oShare As ManagementClass = WmiClass(oScope, "Win32_Share")
        Dim oDacl As New List(Of ManagementObject)
        Dim oAce As ManagementObject
        Dim oTrustee As ManagementObject
        Dim oSecurityDescriptor As ManagementObject
        Dim InParam As ManagementBaseObject

        For Each rule As SharePermissionEntry In rules
            oTrustee = WmiClass(oScope, "Win32_Trustee").CreateInstance()
            oTrustee("Name") = rule.UserOrGroupName
            oTrustee("Domain") = rule.DomainName
            oAce = WmiClass(oScope, "Win32_ACE").CreateInstance()
            oAce("Trustee") = oTrustee
            oAce("AccessMask") = rule.Permission
            ' AceType 0 allows, 1 denies.
            oAce("AceType") = If(rule.AllowOrDeny, 0, 1)
            oDacl.Add(oAce)
        Next

        oSecurityDescriptor = WmiClass(oScope, "Win32_SecurityDescriptor").CreateInstance()
        ' 4: the DACL is present.
        oSecurityDescriptor("ControlFlags") = 4
        oSecurityDescriptor("DACL") = oDacl.ToArray()

        InParam = oShare.GetMethodParameters("Create")
        InParam("Path") = folderPath
        InParam("Name") = shareName
        ' Type 0 is a disk drive share.
        InParam("Type") = 0
        InParam("Description") = description
        InParam("Access") = oSecurityDescriptor

        Return CType(oShare.InvokeMethod("Create", InParam, Nothing).Properties("ReturnValue").Value, NET_API_STATUS)
    End Function

    Private Shared Function WmiClass(ByVal oScope As ManagementScope, ByVal sClassName As String) As ManagementClass
        Return New ManagementClass(oScope, New ManagementPath(sClassName), Nothing)
    End Function
End Class
