''' <summary>
''' The rules the jobs rest on.
''' </summary>
Public Class RuleTests
    <Fact>
    Public Sub SwitchesMatchInAnyCaseAndOnlyApplicationAndAppDataFolderAddUp()
        Dim sRoot As String = NewFolder()
        ' The file name of a fresh temporary folder serves as a unique name for a folder under the
        ' common application data folder.
        Dim sFirst As String = Path.GetFileName(NewFolder())
        Dim sSecond As String = Path.GetFileName(NewFolder())
        Try
            ' Each switch is given twice, once in lower case and once in mixed case: both
            ' applications and both folders must be acted on, but only the last add-in name and
            ' share name may count.
            Assert.True(RunProgram(sRoot, "/application:ces.A", "/Application:ces.B",
                                   "/appdatafolder:" & sFirst, "/AppDataFolder:" & sSecond,
                                   "/exceladdinname:ces.First", "/ExcelAddinName:ces.Last",
                                   "/sharefolder:ab", "/sharename:ces.S1", "/ShareName:ces.S2"))
            Dim sLog As String = LogText(sRoot)
            Assert.Contains("CreatedEvenlog for Application: ces.A", sLog)
            Assert.Contains("CreatedEvenlog for Application: ces.B", sLog)
            Assert.True(Directory.Exists(AppDataPath(sFirst)))
            Assert.True(Directory.Exists(AppDataPath(sSecond)))
            ' The log carries the later share name and not the earlier one, so the second
            ' /ShareName replaced the first.
            Assert.Contains("Source: ces.S2", sLog)
            Assert.DoesNotContain("Source: ces.S1", sLog)
            Dim sValues As String = ExcelOptionsXml(sRoot)
            Assert.Contains("ces.Last", sValues)
            Assert.DoesNotContain("ces.First", sValues)
        Finally
            ' These folders lie under the common application data folder, outside sRoot, so they
            ' are removed here.
            Directory.Delete(AppDataPath(sFirst), True)
            Directory.Delete(AppDataPath(sSecond), True)
        End Try
    End Sub

    <Fact>
    Public Sub QueryValueGivesTheDefaultWhereKeyOrValueIsMissing()
        Dim oReg As New cls_NGSRegistry()
        ' A new GUID key per run keeps runs apart; the first query falls to the missing-key
        ' branch, and the one for OPEN1 falls to the missing-value default.
        Dim sKey As String = "Software\ces-test\" & Guid.NewGuid().ToString("N")
        Assert.Equal("none", oReg.QueryValue(HKCU, sKey, "OPEN", "none"))
        Assert.True(oReg.CreateValue(HKCU, sKey, "OPEN", "set"))
        Assert.Equal("none", oReg.QueryValue(HKCU, sKey, "OPEN1", "none"))
        Assert.Equal("set", oReg.QueryValue(HKCU, sKey, "OPEN", "none"))
    End Sub
End Class
