''' <summary>
''' The command-line jobs, through the built program as a process.
''' </summary>
Public Class SwitchTests
    <Fact>
    Public Sub ApplicationWritesAnEntryForEachNameAndCloses()
        Dim sRoot As String = NewFolder()
        ' Each /APPLICATION switch must write its own entry, and the log entry's source is the
        ' application name.
        Assert.True(RunProgram(sRoot, "/APPLICATION:ces.A", "/APPLICATION:ces.B"))
        Dim sLog As String = LogText(sRoot)
        Assert.Contains("Source: ces.A", sLog)
        Assert.Contains("CreatedEvenlog for Application: ces.A", sLog)
        Assert.Contains("CreatedEvenlog for Application: ces.B", sLog)
    End Sub

    <Fact>
    Public Sub AppDataFolderMakesTheFolderAndLogsIt()
        Dim sRoot As String = NewFolder()
        Dim sName As String = Path.GetFileName(NewFolder())
        Try
            ' /APPLICATION: makes the program close itself.
            Assert.True(RunProgram(sRoot, "/APPLICATION:ces.A", "/APPDATAFOLDER:" & sName))
            Assert.True(Directory.Exists(AppDataPath(sName)))
            Assert.Contains("Source: " & sName, LogText(sRoot))
            ' The log must also carry the rights step for the new folder.
            Assert.Contains("Set User Right to: ", LogText(sRoot))
        Finally
            ' The folder lies under the common application data folder, outside sRoot, so it is
            ' removed here.
            Directory.Delete(AppDataPath(sName), True)
        End Try
    End Sub

    <Fact>
    Public Sub ExcelAddinNameTakesOpenThenOpen1()
        Dim sRoot As String = NewFolder()
        Assert.True(RunProgram(sRoot, "/APPLICATION:ces.A", "/EXCELADDINNAME:ces.First"))
        ' Both runs share sRoot and so one registry under HOME: the second finds OPEN taken and
        ' must write OPEN1.
        Assert.True(RunProgram(sRoot, "/APPLICATION:ces.A", "/EXCELADDINNAME:ces.Second"))
        Dim sValues As String = ExcelOptionsXml(sRoot)
        ' values.xml puts a line break between the name and type attributes, and escapes the
        ' quotes around the add-in name as &quot;.
        Assert.Contains("<value name=""OPEN""" & vbLf & "type=""string"">/A &quot;ces.First&quot;</value>", sValues)
        Assert.Contains("<value name=""OPEN1""" & vbLf & "type=""string"">/A &quot;ces.Second&quot;</value>", sValues)
    End Sub
End Class
