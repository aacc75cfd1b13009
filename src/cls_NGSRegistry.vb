Imports Microsoft.Win32

Public Class cls_NGSRegistry
    Public Enum ERegistryPossibleRoots
        HKEY_CURRENT_USER
    End Enum

    ''' <summary>
    ''' Maps the enum to a base key by a Select, so every root that has no Case gets Nothing; with
    ''' HKEY_CURRENT_USER as the enum's one member, that member gives Registry.CurrentUser.
    ''' </summary>
    Private Function RootKey(ByVal eRoot As ERegistryPossibleRoots) As RegistryKey
        Select Case eRoot
            Case ERegistryPossibleRoots.HKEY_CURRENT_USER
                Return Registry.CurrentUser
        End Select
        Return Nothing
    End Function

    ''' <summary>
    ''' Reads a value; gives sDefault where the key or the value is missing.
    ''' </summary>
    Public Function QueryValue(ByVal eRoot As ERegistryPossibleRoots, ByVal sKeyPath As String, _
                               ByVal sValueName As String, ByVal sDefault As String) As String
        ' OpenSubKey opens the key read-only and gives Nothing where the path is missing, which
        ' the next line turns into sDefault; Using closes the handle on either return.
        Using oKey As RegistryKey = RootKey(eRoot).OpenSubKey(sKeyPath)
            If oKey Is Nothing Then Return sDefault
            ' GetValue's second argument covers a value missing from a key that exists, so "OPEN1"
            ' under a key holding only "OPEN" gives sDefault.
            Return oKey.GetValue(sValueName, sDefault).ToString
        End Using
    End Function

    ''' <summary>
    ''' Writes a value, creating the key where it is missing.
    ''' </summary>
    Public Function CreateValue(ByVal eRoot As ERegistryPossibleRoots, ByVal sKeyPath As String, _
                                ByVal sValueName As String, ByVal sValue As String) As Boolean
        Try
            ' CreateSubKey opens the key for writing and makes any missing keys along sKeyPath.
            Using oKey As RegistryKey = RootKey(eRoot).CreateSubKey(sKeyPath)
                oKey.SetValue(sValueName, sValue)
            End Using
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
End Class
