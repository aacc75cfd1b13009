' The tests share one window at a time and one registry.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each started program keeps its registry (HOME) and event log (MONO_EVENTLOG_TYPE) in a
''' temporary folder; the test process gets its own, and the share table (CES_SHARE_TABLE) and
''' stubs/ on PATH, from the README's test command, so that no test touches the machine's own.
''' </summary>
Friend Module Sandbox
    Friend ReadOnly IsMono As Boolean = Type.GetType("Mono.Runtime") IsNot Nothing
    Friend ReadOnly ExcelOptions As String = "Software\Microsoft\Office\14.0\Excel\Options"
    Friend ReadOnly HKCU As cls_NGSRegistry.ERegistryPossibleRoots = cls_NGSRegistry.ERegistryPossibleRoots.HKEY_CURRENT_USER

    Friend Function NewFolder() As String
        Dim sPath As String = Path.Combine(Path.GetTempPath(), "ces-test-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(sPath)
        Return sPath
    End Function

    Friend Function ShownForm() As frm_main
        Dim oForm As New frm_main()
        oForm.Show()
        Return oForm
    End Function

    ''' <summary>
    ''' Starts the built program with HOME and the event log under sRoot; True when it closed by itself.
    ''' </summary>
    Friend Function RunProgram(ByVal sRoot As String, ParamArray args As String()) As Boolean
        Dim sArgs As String = """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "CreateEventlogSource.exe") & """"
        For Each sArg As String In args
            sArgs &= " """ & sArg & """"
        Next
        Dim oStart As New ProcessStartInfo("mono", sArgs)
        oStart.UseShellExecute = False
        oStart.EnvironmentVariables("HOME") = sRoot
        oStart.EnvironmentVariables("MONO_EVENTLOG_TYPE") = "local:" & Path.Combine(sRoot, "log")
        Using oProcess As Process = Process.Start(oStart)
            If oProcess.WaitForExit(60000) Then Return True
            oProcess.Kill()
            Return False
        End Using
    End Function

    ' All entries the program wrote under sRoot, one file an entry.
    Friend Function LogText(ByVal sRoot As String) As String
        Dim sFolder As String = Path.Combine(sRoot, "log", "Application")
        If Not Directory.Exists(sFolder) Then Return ""
        Return String.Join(vbLf, Directory.GetFiles(sFolder, "*.log").Select(Function(f) File.ReadAllText(f)))
    End Function

    ' The Excel options values the program wrote under sRoot.
    Friend Function ExcelOptionsXml(ByVal sRoot As String) As String
        Return File.ReadAllText(Path.Combine(sRoot, ".mono", "registry", "CurrentUser", ExcelOptions.ToLower().Replace("\", "/"), "values.xml"))
    End Function

    ' The share recorded under sName in the share table of the stand-ins in stubs/, or "".
    Friend Function ShareRecord(ByVal sName As String) As String
        Dim sFile As String = Path.Combine(Environment.GetEnvironmentVariable("CES_SHARE_TABLE"), sName)
        Return If(File.Exists(sFile), File.ReadAllText(sFile), "")
    End Function

    Friend Function AppDataPath(ByVal sName As String) As String
        Return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), sName)
    End Function
End Module
