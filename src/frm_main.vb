' Prepares a machine for an application, either unattended from command-line switches or by hand
' through the form's buttons. On load, ProcessCommandArgs fills the gl_ fields from the switches.
' The load handler then registers event log sources, creates folders under the common application
' data folder and grants them Modify rights, registers an Excel add-in in the current user's
' registry, and shares a folder. Each result is written to the event log through WriteToEventLog.
' The buttons run the same helpers with textbox values and show an error picture when a helper
' returns False. The buttons also rely on gl_sPathAllUserApplication, which only the load handler
' sets.
Imports System.IO
Imports System.Security.AccessControl
Imports System.Security
Imports Microsoft.Win32
Imports System.Threading
Imports System.Diagnostics

Public Class frm_main
    ''' <summary>
    ''' Gets one entry per /APPLICATION: switch, and each entry is registered as an event source. A
    ''' non-empty list also makes the form close itself after loading.
    ''' </summary>
    Dim gl_commandApplication As New ArrayList
    ''' <summary>
    ''' Gets one entry per /APPDATAFOLDER: switch. Each entry is a folder name relative to the
    ''' common application data folder.
    ''' </summary>
    Dim gl_commandAppDataFolder As New ArrayList
    ''' <summary>
    ''' Set only in frm_main_Load, and read there and by Button2 and Button3.
    ''' </summary>
    Dim gl_sPathAllUserApplication As String
    ''' <summary>
    ''' These four values are set by single-value switches, so a repeated switch keeps its last
    ''' value. An empty string means the step was not requested.
    ''' </summary>
    Dim gl_sEXCELADDINNAME As String = ""
    Dim gl_sEXCELADDINPATH As String = ""
    Dim gl_sShareFolderPath As String = ""
    Dim gl_sShareName As String = ""

    ''' <summary>
    ''' Used only by fkt_addExcelAddin, for reads and writes under HKEY_CURRENT_USER.
    ''' </summary>
    Dim clsReg As New cls_NGSRegistry

    ''' <summary>
    ''' The steps run in a fixed order: parse, event sources, folders, add-in, share, close. A
    ''' failing step never stops the later ones, and the results only go to the event log.
    ''' </summary>
    Private Sub frm_main_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim bEventlogOk As Boolean = False
        Dim bSecurityOk As Boolean = False
        Dim sApplicaton As String
        Dim bExcelAddOk As Boolean
        Dim bShareFolder As Boolean
        Dim bShareFolder2 As Boolean
        Dim sAppDataFolder As String
        Dim sPath As String
        '/APPLICATION:
        '/APPDATAFOLDER
        'cmd-Parameter abfragen
        ProcessCommandArgs(Environment.GetCommandLineArgs)
        '-------------------------------------
        '   Application eventlog quelle erstellen
        '-------------------------------------
        For Each sApplicaton In gl_commandApplication
            ' WriteToEventLog registers the source before writing, so logging this message is what
            ' creates the source for each application. A failure here is ignored.
            WriteToEventLog("CreatedEvenlog for Application: " & sApplicaton, sApplicaton)
        Next
        '-------------------------------------
        '   Appdatafolder + security       
        '-------------------------------------
        gl_sPathAllUserApplication = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)
        For Each sAppDataFolder In gl_commandAppDataFolder
            ' For example, "/APPDATAFOLDER:MyApp" gives the common application data path followed
            ' by \MyApp\. SetUserRights then creates that folder if needed.
            sPath = gl_sPathAllUserApplication & "\" & sAppDataFolder & "\"
            bSecurityOk = SetUserRights(sPath)
            If bSecurityOk Then
                WriteToEventLog("Set User Right to: " & sPath, sAppDataFolder)
            Else
                WriteToEventLog("Error in: Set User Right to: " & sPath, sAppDataFolder)
            End If
        Next
        '-------------------------------------
        '   ExcelAddIN ins Add Registry db
        '-------------------------------------
        If gl_sEXCELADDINNAME.Length > 0 Then
            ' A non-empty add-in name is enough to run this step, even when no /EXCELADDINPATH:
            ' switch was given.
            bExcelAddOk = fkt_addExcelAddin(gl_sEXCELADDINPATH, gl_sEXCELADDINNAME)
        End If

        '----------------------------------
        '   Share erstellen und Rechte vergeben
        '----------------------------------
        If gl_sShareFolderPath.Length > 3 And gl_sShareName.Length > 1 Then
            bShareFolder = fkt_shareFolder(gl_sShareFolderPath, gl_sShareName)
            WriteToEventLog("Set first " & bShareFolder.ToString & "/ Set second " & bShareFolder2.ToString & _
                            " Share Folder: >" & gl_sShareFolderPath & "<  Share Name: >" & gl_sShareName & "<", gl_sShareName)
        ElseIf gl_sShareFolderPath.Length > 0 Or gl_sShareName.Length > 0 Then
            WriteToEventLog("Share Folder Error: Check Parameter >" & gl_sShareFolderPath & "<  Share Name: >" & gl_sShareName & "<", gl_sShareName)
        End If
        '---------------------------------
        '   Program Close
        '---------------------------------
        If gl_commandApplication.Count > 0 Or gl_sShareFolderPath.Length > 0 Then
            Me.Close()
            Application.Exit()
        End If

    End Sub


    ''' <summary>
    ''' Matches each argument against the known switch prefixes and stores the text after the colon,
    ''' trimmed. Returns False when the array is Nothing or the loop throws, and True otherwise.
    ''' frm_main_Load ignores the result.
    ''' </summary>
    Friend Function ProcessCommandArgs(cmdArgs As String()) As Boolean
        Dim i As Integer
        Dim iErrStep As Integer = 10
        Dim ex As Exception
        Dim bresult As Boolean
        Try
            iErrStep = 20
            If IsNothing(cmdArgs) = True Then
                iErrStep = 30
                bresult = False
            Else
                iErrStep = 50
                Try
                    iErrStep = 60

                    ' Element 0 of Environment.GetCommandLineArgs is the program path, which
                    ' matches no switch and is skipped.
                    For i = 0 To UBound(cmdArgs)

                        ' The prefix is checked on the trimmed upper-case argument, so switches
                        ' match in any case.
                        If Mid(Trim(cmdArgs(i).ToUpper), 1, 13) = "/APPLICATION:" Then
                            ' Mid is 1-based, so 14 starts just past the 13-character prefix. For
                            ' example, "/Application:MyApp" adds "MyApp".
                            gl_commandApplication.Add(Trim(Mid(cmdArgs(i), 14)))
                        ElseIf Mid(Trim(cmdArgs(i).ToUpper), 1, 15) = "/APPDATAFOLDER:" Then
                            gl_commandAppDataFolder.Add(Trim(Mid(cmdArgs(i), 16)))
                        ElseIf Mid(Trim(cmdArgs(i).ToUpper), 1, 16) = "/EXCELADDINNAME:" Then
                            gl_sEXCELADDINNAME = Trim(Mid(cmdArgs(i), 17))
                        ElseIf Mid(Trim(cmdArgs(i).ToUpper), 1, 16) = "/EXCELADDINPATH:" Then
                            gl_sEXCELADDINPATH = Trim(Mid(cmdArgs(i), 17))
                        ElseIf Mid(Trim(cmdArgs(i).ToUpper), 1, 13) = "/SHAREFOLDER:" Then
                            gl_sShareFolderPath = Trim(Mid(cmdArgs(i), 14))
                        ElseIf Mid(Trim(cmdArgs(i).ToUpper), 1, 11) = "/SHARENAME:" Then
                            gl_sShareName = Trim(Mid(cmdArgs(i), 12))

                        End If
                        iErrStep = 110
                    Next
                    iErrStep = 120
                    bresult = True
                Catch ex
                    iErrStep = 150
                    bresult = False
                Finally
                End Try
            End If
        Finally
        End Try

        ' bresult stays False when cmdArgs is Nothing, because only the loop path sets it to True.
        Return bresult
    End Function

    ''' <summary>
    ''' Writes an entry to the event log.
    ''' </summary>
    ''' <param name="entry">The text to log.</param>
    ''' <param name="appName">The name of the application that is logging the entry.</param>
    ''' <param name="eventType">The type of event that is being reported.</param>
    ''' <param name="logName">
    ''' The name of the log to write to. Default is "Application" as seen in the
    ''' Event Viewer.
    ''' </param>
    Public Function WriteToEventLog(ByVal entry As String, _
                                    Optional ByVal appName As String = "CompanyName", _
                                    Optional ByVal eventType As EventLogEntryType = EventLogEntryType.Information, _
                                    Optional ByVal logName As String = "Application") As Boolean
        ' Opens no handle to a specific log; the object only gets its source assigned below.
        Dim objEventLog As New EventLog
        Dim bReturn As Boolean

        Try
            'Register the App as an Event Source
            If Not EventLog.SourceExists(appName) Then
                EventLog.CreateEventSource(appName, logName)
            End If
            objEventLog.Source = appName
            'WriteEntry is overloaded; this is one
            'of the simpler versions.
            objEventLog.WriteEntry(entry, eventType)
            bReturn = True
        Catch Ex As Exception
            bReturn = False
        Finally
        End Try
        Return (bReturn)
    End Function


    ''' <summary>
    ''' Registers the textbox value as an event source. An empty textbox makes the call fail, which
    ''' shows the error picture.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim bRet As Boolean
        bRet = WriteToEventLog("CreatedEvenlog for Application: " & txt_app.Text, txt_app.Text)
        If bRet Then
            pic_eventerror.Visible = False
        Else
            pic_eventerror.Visible = True
        End If
    End Sub


    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim bRet As Boolean
        Dim sPath As String

        ' Relies on frm_main_Load having set gl_sPathAllUserApplication. An empty textbox gives
        ' the common application data folder itself.
        sPath = gl_sPathAllUserApplication & "\" & txt_appdatafolder.Text & "\"

        bRet = SetUserRights(sPath)
        If bRet Then
            pic_securityerror.Visible = False
        Else
            pic_securityerror.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' Creates the folder when missing, then grants Modify to Everyone and to Users, with
    ''' inheritance to subfolders and files. Returns False on any exception.
    ''' </summary>
    Public Function SetUserRights(ByVal sFolderName As String) As Boolean
        Dim myDir As DirectoryInfo
        Dim myDirSecurity As DirectorySecurity
        Try
            '---------------------------------
            '   Ordner anlegen
            '---------------------------------
            If Not Directory.Exists(sFolderName) Then IO.Directory.CreateDirectory(sFolderName)

            ' CreateDirectory can fail without this check being reached, because an exception goes
            ' to Catch. This line covers the folder still not existing afterwards.
            If Not Directory.Exists(sFolderName) Then Return False

            myDir = New DirectoryInfo(sFolderName)
            ' The same DirectorySecurity object receives both rules. Each SetAccessControl writes
            ' it back, so the second write carries the Everyone rule and the Users rule together.
            myDirSecurity = myDir.GetAccessControl
            '---------------------------------
            '   Rechte vergeben
            '---------------------------------
            ' Add the FileSystemAccessRule to the security settings. 
            myDirSecurity.AddAccessRule(New FileSystemAccessRule( _
             "Everyone", FileSystemRights.Modify, _
             InheritanceFlags.ContainerInherit Or _
             InheritanceFlags.ObjectInherit, _
             PropagationFlags.None, _
             AccessControlType.Allow))

            ' Set the new access settings. 
            myDir.SetAccessControl(myDirSecurity)
            '---------------------------------
            '   Rechte vergeben
            '---------------------------------
            ' Add the FileSystemAccessRule to the security settings. 
            myDirSecurity.AddAccessRule(New FileSystemAccessRule( _
             "Users", FileSystemRights.Modify, _
             InheritanceFlags.ContainerInherit Or _
             InheritanceFlags.ObjectInherit, _
             PropagationFlags.None, _
             AccessControlType.Allow))

            ' Set the new access settings. 
            myDir.SetAccessControl(myDirSecurity)

            ' Reaching this line means both writes succeeded, so the result is just whether the
            ' folder still exists.
            Return Directory.Exists(sFolderName)
        Catch ex As Exception
            Return False
        Finally
        End Try
    End Function
    ''' <summary>
    ''' Unlike SetUserRights, this never creates the folder, so a missing folder throws and gives
    ''' False. SetAccessRuleProtection(True, True) stops inheritance from the parent and keeps the
    ''' currently inherited rules as explicit ones.
    ''' </summary>
    Public Function AddDirectorySecurity(ByVal FileName As String, ByVal Account As String, ByVal Rights As FileSystemRights, ByVal ControlType As AccessControlType) As Boolean
        Try
            ' Create a new DirectoryInfo object.
            Dim dInfo As New DirectoryInfo(FileName)

            ' Get a DirectorySecurity object that represents the 
            ' current security settings.
            Dim dSecurity As DirectorySecurity = dInfo.GetAccessControl()

            ' Add the FileSystemAccessRule to the security settings. 
            dSecurity.AddAccessRule(New FileSystemAccessRule(Account, _
             Rights, _
             InheritanceFlags.ContainerInherit Or _
             InheritanceFlags.ObjectInherit, _
             PropagationFlags.None, _
             ControlType))

            ' Set the new access settings.
            dSecurity.SetAccessRuleProtection(True, True)

            ' Set the new access settings. 
            dInfo.SetAccessControl(dSecurity)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Dim bRet As Boolean
        Dim sPath As String

        sPath = gl_sPathAllUserApplication & "\" & txt_appdatafolder.Text & "\"

        ' Grants only Write, not Modify, to everyone, and the folder must already exist.
        bRet = AddDirectorySecurity(sPath, "everyone", System.Security.AccessControl.FileSystemRights.Write, System.Security.AccessControl.AccessControlType.Allow)
        If bRet Then
            pic_securityerror.Visible = False
        Else
            pic_securityerror.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' Registers the add-in for Excel 14.0 by writing an OPEN-type value under HKEY_CURRENT_USER
    ''' Excel Options. Returns False on any exception.
    ''' </summary>
    Private Function fkt_addExcelAddin(ByVal sEXCELADDINPATH As String, ByVal sEXCELADDINname As String) As Boolean
        Dim iErrstep As Integer
        Dim sPath As String
        Dim sExcelVersionNumber As String
        Dim sProgname As String
        Dim iRegVal As Integer
        Dim bResult As Boolean = False
        Try
            '----------------------------------
            '   Excel addin eintragen fuer excel 2010
            '----------------------------------
            sExcelVersionNumber = "14"
            iErrstep = 140
            sPath = "Software\Microsoft\Office\" & sExcelVersionNumber & ".0\Excel\Options"
            iErrstep = 150
            ' Chr(34) is a double quote, so a name MyAddin gives /A "MyAddin" as the value data.
            sProgname = "/A " & Chr(34) & sEXCELADDINname & Chr(34)

            iErrstep = 160
            ' When OPEN is missing or empty, the Else branch writes OPEN directly.
            If clsReg.QueryValue(cls_NGSRegistry.ERegistryPossibleRoots.HKEY_CURRENT_USER, sPath _
                                 , "OPEN", "").Length > 0 Then

                iErrstep = 170
                ' The first entry is OPEN, further ones OPEN1, OPEN2 and so on; the first free
                ' slot is taken. Existing entries with the same name are not looked for, so each
                ' run takes another slot. If OPEN1 to OPEN100 are all taken, nothing is written
                ' and False is returned.
                For iRegVal = 1 To 100
                    iErrstep = 180
                    ' For example, with OPEN and OPEN1 set and OPEN2 empty, the loop writes OPEN2
                    ' and stops.
                    If clsReg.QueryValue(cls_NGSRegistry.ERegistryPossibleRoots.HKEY_CURRENT_USER, sPath _
                     , "OPEN" & iRegVal.ToString, "").Length = 0 Then


                        iErrstep = 190
                        If clsReg.CreateValue(cls_NGSRegistry.ERegistryPossibleRoots.HKEY_CURRENT_USER, sPath, "OPEN" & iRegVal.ToString,
                                              sProgname) Then
                            iErrstep = 200
                            bResult = True
                        Else
                            iErrstep = 210
                        End If
                        iErrstep = 220
                        Exit For
                    End If
                    iErrstep = 240
                Next
                iErrstep = 250
            Else
                iErrstep = 260
                bResult = clsReg.CreateValue(cls_NGSRegistry.ERegistryPossibleRoots.HKEY_CURRENT_USER, sPath, "OPEN", sProgname)
                iErrstep = 270
            End If

            ' True only where CreateValue wrote the value.
            Return bResult
        Catch ex As Exception
            Return False
        Finally
        End Try

    End Function

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        ' Passes an empty path. The picture shows when registration fails.
        PictureBox1.Visible = Not fkt_addExcelAddin("", TextBox1.Text)
    End Sub


    ''' <summary>
    ''' Shares the folder through the SharedFolder class, with one rule giving Everyone FullControl
    ''' allow. Returns False on bad input, a failing status, or any exception.
    ''' </summary>
    Public Function fkt_shareFolder2(ByVal sFolderPath As String, ByVal sShareName As String) As Boolean
        Dim oSharedFolder As SharedFolder
        Dim permission As SharePermissionEntry
        Dim rules As List(Of SharePermissionEntry)
        Dim api_status As SharedFolder.NET_API_STATUS
        Try
            ' Uses the same length limits as fkt_shareFolder and frm_main_Load.
            If sFolderPath.Length <= 3 Or sShareName.Length <= 1 Then
                Return False
            End If

            oSharedFolder = New SharedFolder()

            ' if the user and password are null, the current user is used (must have admin priviliges).

            rules = New List(Of SharePermissionEntry)
            permission = New SharePermissionEntry()
            permission.DomainName = Nothing
            permission.UserOrGroupName = "Everyone"
            permission.Permission = SharedFolder.SharePermissions.FullControl
            permission.AllowOrDeny = True
            rules.Add(permission)

            ' The share name is passed twice, followed by the folder path, the one-rule list and
            ' Nothing.
            api_status = SharedFolder.ShareExistingFolder(sShareName, sShareName, sFolderPath, rules, Nothing)
            ' Any status greater than Success counts as failure.
            If api_status > SharedFolder.NET_API_STATUS.Success Then
                Return False
            End If

            Return True
        Catch ex As Exception
            Return False
        Finally
        End Try
    End Function
    ''' <summary>
    ''' Tries two ways to share the folder: the net share command, then WMI Win32_Share.Create.
    ''' Returns True when either succeeds, and False on bad input or any exception.
    ''' </summary>
    Public Function fkt_shareFolder(ByVal sFolderPath As String, ByVal sShareName As String) As Boolean
        Dim sCmd As String
        Dim oManagementClass As Management.ManagementClass
        Dim InParam As Management.ManagementBaseObject
        Dim sPath As String
        Dim bNetShared As Boolean = False
        Try
            If sFolderPath.Length <= 3 Or sShareName.Length <= 1 Then
                Return False
            End If
            '---------------------------------
            '   Verzeichnis freigeben
            '---------------------------------
            sPath = Chr(34) & sFolderPath & Chr(34)
            ' For name Data and path D:\Data, this builds: share Data="D:\Data"
            ' /GRANT:everyone,FULL /unlimited.
            sCmd = "share " & sShareName & "=" & sPath & " /GRANT:everyone,FULL /unlimited"
            ' A quote, space or slash in the name, or a quote in the path, would split the command
            ' line, so net is skipped then and only WMI decides.
            If sShareName.IndexOfAny(New Char() {Chr(34), " "c, "/"c}) < 0 AndAlso sFolderPath.IndexOf(Chr(34)) < 0 Then
                ' net share is waited for, so it does not race the WMI call below; where it made
                ' the share, Create finds the name taken, and the share still counts as made.
                Using oNet As Process = Process.Start(New ProcessStartInfo("net", sCmd) With {.UseShellExecute = False, .CreateNoWindow = True})
                    oNet.WaitForExit()
                    bNetShared = (oNet.ExitCode = 0)
                End Using
            End If


            ' Type 0 together with Name, Path and Description are the only inputs set, so no
            ' permissions are given through this call.
            oManagementClass = New Management.ManagementClass("Win32_Share")
            InParam = oManagementClass.GetMethodParameters("Create")

            InParam("Description") = sShareName
            InParam("Name") = sShareName
            InParam("Path") = sFolderPath
            ' Type 0 is a disk drive share.
            InParam("Type") = 0

            ' Not applies to the whole comparison. So False is returned only when Create does not
            ' report success and net share did not exit with 0 either.
            If Not oManagementClass.InvokeMethod _
            ("Create", InParam, Nothing).Properties("ReturnValue").Value = SharedFolder.NET_API_STATUS.Success AndAlso Not bNetShared Then
                Return False
            End If
            Return True
        Catch ex As Exception
            Return False
        Finally
        End Try
    End Function
    ''' <summary>
    ''' Opens a file with its associated program, or with a given program. Any error is shown in a
    ''' message box and gives False.
    ''' </summary>
    Public Function OpenDocument(ByVal DocumentFile As String, _
    Optional ByVal ProgramFile As String = "") As Boolean
        Try
            ' In Visual Basic, a string compared to Nothing with = equals the empty string, so the
            ' default "" takes this branch.
            If ProgramFile = Nothing Then
                Process.Start(DocumentFile)
            Else
                Dim ProcessStart As New ProcessStartInfo
                With ProcessStart
                    If ProgramFile <> Nothing Then .FileName = ProgramFile
                    ' Quoting keeps a document path that contains spaces as a single argument.
                    .Arguments = Chr(34) & DocumentFile & Chr(34)
                    .Verb = "open"
                End With
                Process.Start(ProcessStart)
            End If
            Return True
        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        End Try
    End Function

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        ' Uses the net share and WMI route. The picture shows when both ways fail.
        PictureBox2.Visible = Not fkt_shareFolder(txt_folderPath.Text, txt_Sharename.Text)
    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        ' Uses the SharedFolder route with the same textbox inputs and the same error picture.
        PictureBox2.Visible = Not fkt_shareFolder2(txt_folderPath.Text, txt_Sharename.Text)
    End Sub
End Class
