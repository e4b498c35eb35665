''' <summary>
''' These tests write each subject's InstallDir with SetInstallDirs before a frmMenu is created and
''' shown, then check which on and off buttons are visible. Where a click raises a modal error box,
''' a MessageBoxCloser created with the form closes it, so the click returns and the recorded
''' captions can be asserted.
''' </summary>
Public Class frmMenuTests

    Private Shared Function ShowMenu() As frmMenu
        Dim frm As New frmMenu
        frm.Show()
        Return frm
    End Function

    <Fact>
    Public Sub Start_ShowsOnButtonsOfInstalledSubjectsOnly()
        SetInstallDirs("Mathematics", "/opt/xam/math", "Chemistry", "/opt/xam/chem")
        ' SetInstallDirs has just created this key, so the delete cannot fail, and a subject with
        ' no key at all must also show only its off button.
        Microsoft.Win32.Registry.LocalMachine.DeleteSubKeyTree("SOFTWARE\LANRILOR\XAM2014\Earth")

        Using frm As frmMenu = ShowMenu()
            Dim arrCode() As String = {"E", "M", "P", "C", "B", "J", "H", "W", "G", "V", "T", "Z"}
            For Each sCode As String In arrCode
                Dim bInstalled As Boolean = (sCode = "M" OrElse sCode = "C")
                Assert.Equal(bInstalled, frm.Controls("btn_" & sCode & "_on").Visible)
                Assert.Equal(Not bInstalled, frm.Controls("btn_" & sCode & "_off").Visible)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub MissingProgram_ClearsInstallDirWithRegToolAndTurnsButtonOff()
        SetInstallDirs("Chemistry", System.IO.Path.GetTempPath() & "no_such_dir")
        ' The menu starts the tool from Application.StartupPath, which is the test host's folder
        ' here: the built stand-in is put there for this test only.
        Dim sRegTool As String = System.IO.Path.Combine(Application.StartupPath, "XamRegTool.exe")
        ' Passing True overwrites a copy left behind by an earlier failed run instead of throwing.
        System.IO.File.Copy(System.IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "XamRegTool.exe"), sRegTool, True)

        Using frm As frmMenu = ShowMenu(), closer As New MessageBoxCloser
            Try
                frm.btn_C_on.PerformClick()
            Finally
                ' This is in Finally so the copied tool is removed even if the click throws.
                System.IO.File.Delete(sRegTool)
            End Try

            ' Exactly one caption is expected, so the missing folder must raise a single error box
            ' and nothing else.
            Assert.Equal({"エラー"}, closer.Captions)
            Assert.False(frm.btn_C_on.Visible)
            Assert.True(frm.btn_C_off.Visible)
            Assert.Equal("", StoredInstallDir("Chemistry"))
        End Using
    End Sub

    <Fact>
    Public Sub Manuals_ReportMissingFiles()
        Using frm As frmMenu = ShowMenu(), closer As New MessageBoxCloser
            frm.btnAtFirst.PerformClick()
            frm.btnPDFManual.PerformClick()

            ' One error box is expected for each button, so two captions in click order.
            Assert.Equal({"エラー", "エラー"}, closer.Captions)
        End Using
    End Sub

End Class
