''' <summary>
''' The window's jobs, through its buttons.
''' </summary>
Public Class WindowTests
    Public Sub New()
        ' Runs before each test and clears the Excel options key in the test process's registry,
        ' so slot counting starts at OPEN; False means no exception where the key is already
        ' missing.
        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree(ExcelOptions, False)
    End Sub

    <Fact>
    Public Sub EventlogCreateMakesTheSourceOrShowsTheErrorPicture()
        Dim sName As String = "ces." & Guid.NewGuid().ToString("N")
        Using oForm As frm_main = ShownForm()
            oForm.txt_app.Text = sName
            oForm.Button1.PerformClick()
            ' The source must exist in the test process's event log, and the error picture stays
            ' hidden.
            Assert.True(EventLog.SourceExists(sName))
            Assert.False(oForm.pic_eventerror.Visible)

            ' An empty name must fail and show the error picture.
            oForm.txt_app.Text = ""
            oForm.Button1.PerformClick()
            Assert.True(oForm.pic_eventerror.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub SecurityMakesTheFolderAndThePictureFollowsTheRights()
        Dim sName As String = Path.GetFileName(NewFolder())
        Try
            Using oForm As frm_main = ShownForm()
                oForm.txt_appdatafolder.Text = sName
                oForm.Button2.PerformClick()
                Assert.True(Directory.Exists(AppDataPath(sName)))
                ' Directory rights are Windows only: under Mono they fail after the folder is made.
                Assert.Equal(IsMono, oForm.pic_securityerror.Visible)

                ' The picture is set opposite to the expected outcome, so the next assert passes
                ' only if Button3 itself sets it.
                oForm.pic_securityerror.Visible = Not IsMono
                oForm.Button3.PerformClick()
                Assert.Equal(IsMono, oForm.pic_securityerror.Visible)
            End Using
        Finally
            Directory.Delete(AppDataPath(sName), True)
        End Try
    End Sub

    <Fact>
    Public Sub ExcelCreateWritesOpen()
        Using oForm As frm_main = ShownForm()
            oForm.TextBox1.Text = "ces.Window"
            oForm.Button4.PerformClick()
            ' The value written is /A followed by the add-in name in double quotes.
            Assert.Equal("/A ""ces.Window""", New cls_NGSRegistry().QueryValue(HKCU, ExcelOptions, "OPEN", ""))
            Assert.False(oForm.PictureBox1.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub ExcelCreateTakesSlotsUpToOpen100Only()
        Dim oReg As New cls_NGSRegistry()
        oReg.CreateValue(HKCU, ExcelOptions, "OPEN", "taken")
        ' OPEN and OPEN1 to OPEN99 make 100 taken slots, so the first free one is OPEN100.
        For i As Integer = 1 To 99
            oReg.CreateValue(HKCU, ExcelOptions, "OPEN" & i, "taken")
        Next
        Using oForm As frm_main = ShownForm()
            oForm.TextBox1.Text = "ces.Last"
            oForm.Button4.PerformClick()
            Assert.Equal("/A ""ces.Last""", oReg.QueryValue(HKCU, ExcelOptions, "OPEN100", ""))

            ' With OPEN100 taken too, no slot is left: OPEN101 must stay unset and OPEN100 must
            ' keep "ces.Last".
            oForm.TextBox1.Text = "ces.None"
            oForm.Button4.PerformClick()
            Assert.Equal("", oReg.QueryValue(HKCU, ExcelOptions, "OPEN101", ""))
            Assert.Equal("/A ""ces.Last""", oReg.QueryValue(HKCU, ExcelOptions, "OPEN100", ""))
        End Using
    End Sub
End Class
