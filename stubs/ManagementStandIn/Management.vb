' Stand-in for the parts of System.Management (WMI) that CreateEventlogSource calls, where WMI
' cannot be had (Mono's System.Management throws NotImplementedException). Only Win32_Share's
' Create does work: it records the share as a file named after it in the share table, the folder
' $CES_SHARE_TABLE (by default <temp folder>/ces-shares) that stubs/net keeps too.
Namespace System.Management
    Public Class ConnectionOptions
    End Class

    Public Class ObjectGetOptions
    End Class

    Public Class InvokeMethodOptions
    End Class

    Public Class ManagementScope
        Public Sub New(ByVal path As String, ByVal options As ConnectionOptions)
        End Sub
    End Class

    Public Class ManagementPath
        Friend ReadOnly ClassName As String

        Public Sub New(ByVal path As String)
            ClassName = path
        End Sub
    End Class

    Public Class PropertyData
        Public Property Value As Object
    End Class

    Public Class ManagementBaseObject
        Private ReadOnly oValues As New Dictionary(Of String, Object)

        Default Public Property Item(ByVal propertyName As String) As Object
            Get
                Dim oValue As Object = Nothing
                oValues.TryGetValue(propertyName, oValue)
                Return oValue
            End Get
            Set(ByVal value As Object)
                oValues(propertyName) = value
            End Set
        End Property

        Public ReadOnly Property Properties(ByVal propertyName As String) As PropertyData
            Get
                Return New PropertyData With {.Value = Me(propertyName)}
            End Get
        End Property
    End Class

    Public Class ManagementObject
        Inherits ManagementBaseObject
    End Class

    Public Class ManagementClass
        Inherits ManagementObject

        Private ReadOnly sClassName As String

        Public Sub New(ByVal path As String)
            sClassName = path
        End Sub

        Public Sub New(ByVal scope As ManagementScope, ByVal path As ManagementPath, ByVal options As ObjectGetOptions)
            sClassName = path.ClassName
        End Sub

        Public Function GetMethodParameters(ByVal methodName As String) As ManagementBaseObject
            Return New ManagementBaseObject()
        End Function

        Public Function CreateInstance() As ManagementObject
            Return New ManagementObject()
        End Function

        Public Function InvokeMethod(ByVal methodName As String, ByVal inParameters As ManagementBaseObject, _
                                     ByVal options As InvokeMethodOptions) As ManagementBaseObject
            If sClassName <> "Win32_Share" OrElse methodName <> "Create" Then
                Throw New NotImplementedException(sClassName & "." & methodName)
            End If
            Dim oResult As New ManagementBaseObject()
            oResult("ReturnValue") = CreateShare(inParameters)
            Return oResult
        End Function

        ' Win32_Share.Create: 24 where the folder does not exist, 22 where the name is shared
        ' already, else 0 with the share recorded: its path, description and each ACE of Access.
        Private Shared Function CreateShare(ByVal inParameters As ManagementBaseObject) As UInteger
            Dim sFolderPath As String = CStr(inParameters("Path"))
            Dim sTable As String = Environment.GetEnvironmentVariable("CES_SHARE_TABLE")
            If String.IsNullOrEmpty(sTable) Then sTable = Path.Combine(Path.GetTempPath(), "ces-shares")
            Dim sFile As String = Path.Combine(sTable, CStr(inParameters("Name")))

            If Not Directory.Exists(sFolderPath) Then Return 24
            Directory.CreateDirectory(sTable)
            Try
                ' CreateNew makes the file only where none is, so a name is shared once.
                Using oWriter As New StreamWriter(New FileStream(sFile, FileMode.CreateNew))
                    oWriter.WriteLine("Path=" & sFolderPath)
                    oWriter.WriteLine("Description=" & CStr(inParameters("Description")))
                    If inParameters("Access") IsNot Nothing Then
                        For Each oAce As ManagementBaseObject In inParameters("Access")("DACL")
                            Dim oTrustee As ManagementBaseObject = oAce("Trustee")
                            Dim sDomain As String = CStr(oTrustee("Domain"))
                            oWriter.WriteLine("ACE=" & If(String.IsNullOrEmpty(sDomain), "", sDomain & "\") & CStr(oTrustee("Name")) _
                                              & "," & CLng(oAce("AccessMask")) & "," & If(CInt(oAce("AceType")) = 0, "Allow", "Deny"))
                        Next
                    End If
                End Using
            Catch ex As IOException When File.Exists(sFile)
                Return 22
            End Try
            Return 0
        End Function
    End Class
End Namespace
