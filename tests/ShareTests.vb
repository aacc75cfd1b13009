''' <summary>
''' Sharing a folder, through the stand-ins for net share and WMI in stubs/.
''' </summary>
Public Class ShareTests
    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test gets its own folder and share name.
    ''' </summary>
    Private ReadOnly sFolder As String = NewFolder()
    ''' <summary>
    ''' A GUID name has not yet been recorded in the share table, where a recorded name makes a
    ''' second Create return 22.
    ''' </summary>
    Private ReadOnly sName As String = "ces" & Guid.NewGuid().ToString("N")

    <Fact>
    Public Sub ShareFolderSwitchRecordsTheShareLogsItAndCloses()
        Dim sRoot As String = NewFolder()
        ' True only when the program exited by itself within the 60 seconds RunProgram waits.
        Assert.True(RunProgram(sRoot, "/SHAREFOLDER:" & sFolder, "/SHARENAME:" & sName))
        Assert.Contains("Path=" & sFolder, ShareRecord(sName))
        Assert.Contains("Source: " & sName, LogText(sRoot))
        Assert.Contains("Share Folder: >" & sFolder & "<", LogText(sRoot))
        ' net share runs to its end first and makes the share with its grant; Create then finds
        ' the name taken, and the share still counts as made.
        Assert.Contains("Grant=everyone,FULL", ShareRecord(sName))
        Assert.Contains("Set first True", LogText(sRoot))
    End Sub

    <Fact>
    Public Sub ShareFolderSwitchWithAOneLetterNameLogsTheParameterError()
        Dim sRoot As String = NewFolder()
        ' The one-letter name "Q" must be logged as a parameter error, with nothing recorded under
        ' it.
        Assert.True(RunProgram(sRoot, "/SHAREFOLDER:" & sFolder, "/SHARENAME:Q"))
        Assert.Contains("Source: Q", LogText(sRoot))
        Assert.Contains("Share Folder Error: Check Parameter >" & sFolder & "<", LogText(sRoot))
        Assert.Equal("", ShareRecord("Q"))
    End Sub

    <Fact>
    Public Sub Create1RecordsTheShare()
        Using oForm As frm_main = ShownForm()
            oForm.txt_folderPath.Text = sFolder
            oForm.txt_Sharename.Text = sName
            ' Button5 takes its folder and name from the two text boxes and must leave a record
            ' whose Path line is the folder.
            oForm.Button5.PerformClick()
            Assert.Contains("Path=" & sFolder, ShareRecord(sName))
        End Using
    End Sub

    <Fact>
    Public Sub Create2GrantsEveryoneFullControl()
        Using oForm As frm_main = ShownForm()
            oForm.txt_folderPath.Text = sFolder
            oForm.txt_Sharename.Text = sName
            ' The picture is shown first, so the False below proves the click hid it.
            oForm.PictureBox2.Visible = True
            oForm.Button6.PerformClick()
            Assert.False(oForm.PictureBox2.Visible)
            Assert.Contains("Path=" & sFolder, ShareRecord(sName))
            ' 2032127 is &H1F01FF, SharePermissions.FullControl, written in decimal; "Allow" comes
            ' from AceType 0, and no domain prefix appears before Everyone.
            Assert.Contains("ACE=Everyone,2032127,Allow", ShareRecord(sName))
        End Using
    End Sub

    <Fact>
    Public Sub Create2RefusesAMissingFolderAndANameSharedAlready()
        Using oForm As frm_main = ShownForm()
            ' A folder that does not exist makes Create return 24, so the error picture shows and
            ' nothing is recorded.
            oForm.txt_folderPath.Text = Path.Combine(sFolder, "missing")
            oForm.txt_Sharename.Text = sName
            oForm.Button6.PerformClick()
            Assert.True(oForm.PictureBox2.Visible)
            Assert.Equal("", ShareRecord(sName))

            oForm.txt_folderPath.Text = sFolder
            ' The existing folder under the same name succeeds; a second folder under that name
            ' then gets 22, and the record keeps the first path because CreateNew leaves the file
            ' unchanged.
            oForm.Button6.PerformClick()
            Assert.False(oForm.PictureBox2.Visible)
            oForm.txt_folderPath.Text = NewFolder()
            oForm.Button6.PerformClick()
            Assert.True(oForm.PictureBox2.Visible)
            Assert.Contains("Path=" & sFolder, ShareRecord(sName))
        End Using
    End Sub
End Class
