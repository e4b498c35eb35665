''' <summary>
''' Shows a launcher menu for twelve subjects, makes each subject's on or off button visible
''' depending on whether an install folder is recorded in the registry, and starts the chosen
''' subject's program. On load it detects the Windows version, then fills the shared typSubject
''' array from fixed per-index tables and ReadRegistry, after which EnableButton toggles that
''' index's buttons. A subject click passes its index to ExecXam; if the program cannot be started,
''' DeleteRegistry clears the InstallDir value through an external tool and EnableButton switches
''' that subject off. The subject index 0 to 11 is the common key across the name tables, the button
''' cases and the click handlers, so all of them must keep the same order.
''' </summary>
Public Class frmMenu
    '定数宣言
    Private Const XAM_YEAR As String = "14" 'Xamの年度
    ''' <summary>
    ''' Sizes typSubject and the three name tables in frmMenu_Load; adding a subject means extending
    ''' those tables, the EnableButton cases and a click handler together.
    ''' </summary>
    Private Const SUBJECT_MAX As Integer = 12
    ''' <summary>
    ''' Key under HKEY_LOCAL_MACHINE and HKEY_CURRENT_USER; each subject reads its own subkey named
    ''' by its English name.
    ''' </summary>
    Private Const REG_PATH As String = "SOFTWARE\LANRILOR\XAM2014"
    ''' <summary>
    ''' Appended directly to Application.StartupPath, so the leading backslash supplies the path
    ''' separator.
    ''' </summary>
    Private Const REG_TOOL As String = "\XamRegTool.exe"
    'レジストリ項目
    Private Structure SUBJECT
        Dim sSubjectCode As String  '教科コード
        Dim sSubjectNameEN As String '教科名（英）
        Dim sSubjectNameJP As String '教科名（日）
        Dim sInstallDir As String     'インストールフォルダー
        Dim sTempDir As String     '一時フォルダー
        Dim sTempDrive As String    '一時フォルダーのドライブ
        Dim sWpApp As String        'WpApp名
        Dim sInstallFlag As String  'インストールフラグ
    End Structure
    ''' <summary>
    ''' One entry per subject index, filled in frmMenu_Load and read or changed by EnableButton,
    ''' ExecXam and DeleteRegistry.
    ''' </summary>
    Private typSubject(SUBJECT_MAX - 1) As SUBJECT
    Private pv_sInstallDirMain As String

    Enum WindowsPlatformID
        WINDOWS_95 = -1
        WINDOWS_98 = -2
        WINDOWS_ME = -3
        WINDOWS_NT4 = -4
        WINDOWS_2000 = -5
        WINDOWS_SERVER2003 = -6
        WINDOWS_SERVER2008 = -7
        OTHER = 0
        WINDOWS_XP = 1
        WINDOWS_VISTA = 2
        WINDOWS_7 = 3
        WINDOWS_8 = 4
    End Enum
    ''' <summary>
    ''' Set once in frmMenu_Load; DeleteRegistry uses it to decide whether the registry tool is
    ''' started with elevation.
    ''' </summary>
    Public pb_enumWindowsPlatformID As WindowsPlatformID

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        ' End follows Close so that the whole program terminates at once instead of waiting for
        ' any other open forms.
        Me.Close()
        End

    End Sub

    Private Sub frmMenu_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer
        Dim sSubjectCode() As String = New String(SUBJECT_MAX - 1) {"E", "M", "P", "C", "B", "J", "H", "W", "G", "V", "T", "Z"}
        Dim sSubjectNameJP() As String = New String(SUBJECT_MAX - 1) {"英語", "数学", "物理", "化学", "生物", "国語", "日本史", "世界史", "地理", "公民", "地学", "総合"}
        Dim sSubjectNameEN() As String = New String(SUBJECT_MAX - 1) {"English", "Mathematics", "Physics", "Chemistry", "Biology", "Japanese", "History", "WorldHistory", "Geography", "Civics", "Earth", "General"}


        Try
            'OS情報取得
            Dim osInfo As System.OperatingSystem = System.Environment.OSVersion

            Me.pb_enumWindowsPlatformID = frmMenu.WindowsPlatformID.OTHER
            ' Versions that match no case, including any later major version, leave the value at
            ' OTHER, so DeleteRegistry still requests elevation for them.
            Select Case osInfo.Platform
                Case PlatformID.Win32Windows
                    If osInfo.Version.Major = 4 Then
                        Select Case osInfo.Version.Minor
                            Case 0
                                Me.pb_enumWindowsPlatformID = frmMenu.WindowsPlatformID.WINDOWS_95
                            Case 10
                                Me.pb_enumWindowsPlatformID = frmMenu.WindowsPlatformID.WINDOWS_98
                            Case 90
                                Me.pb_enumWindowsPlatformID = frmMenu.WindowsPlatformID.WINDOWS_ME
                        End Select
                    End If
                Case PlatformID.Win32NT
                    If osInfo.Version.Major = 4 Then
                        Me.pb_enumWindowsPlatformID = frmMenu.WindowsPlatformID.WINDOWS_NT4
                    ElseIf osInfo.Version.Major = 5 Then
                        Select Case osInfo.Version.Minor
                            Case 0
                                Me.pb_enumWindowsPlatformID = frmMenu.WindowsPlatformID.WINDOWS_2000
                            Case 1
                                Me.pb_enumWindowsPlatformID = frmMenu.WindowsPlatformID.WINDOWS_XP
                            Case 2
                                Me.pb_enumWindowsPlatformID = frmMenu.WindowsPlatformID.WINDOWS_SERVER2003
                        End Select
                    ElseIf osInfo.Version.Major = 6 Then
                        Select Case osInfo.Version.Minor
                            Case 0
                                Me.pb_enumWindowsPlatformID = frmMenu.WindowsPlatformID.WINDOWS_VISTA
                            Case 1
                                Me.pb_enumWindowsPlatformID = frmMenu.WindowsPlatformID.WINDOWS_7
                            Case 2
                                Me.pb_enumWindowsPlatformID = frmMenu.WindowsPlatformID.WINDOWS_8
                        End Select
                    End If
            End Select

            ' Each pass fills one entry from the same index of the three tables, reads its
            ' registry values, then shows its on or off button; a read failure ends the program
            ' before any later subject is processed.
            For i = 0 To SUBJECT_MAX - 1
                With typSubject(i)
                    .sSubjectCode = sSubjectCode(i)
                    .sSubjectNameJP = sSubjectNameJP(i)
                    .sSubjectNameEN = sSubjectNameEN(i)
                    ' ReadRegistry returns False only after it has already shown an error message,
                    ' so the program exits without showing the menu.
                    If ReadRegistry(i) = False Then
                        Application.Exit()
                        End
                    End If

                    EnableButton(i)

                End With
            Next i

            'Windows状態：標準
            Me.WindowState = FormWindowState.Normal

            '画面位置：スクリーンの中央（開始位置：フォーム）
            Me.StartPosition = FormStartPosition.CenterScreen
            '最上位に表示（操作可能にする）
            Me.Show()

            '--dummyにフォーカスをセットし、全てのOFFボタンが青くならないようにする
            Me.ActiveControl = txtDummy

        Catch ex As Exception
            ' Err.Number and Err.Description reflect the caught exception, so the message names
            ' the method and the underlying error.
            MessageBox.Show("frmMenu:frmMenu_Load：" & CStr(Err.Number) & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Only an empty or missing InstallDir shows the off button; the folder is not checked for
    ''' existence here, which ExecXam deals with at launch time.
    ''' </summary>
    Private Sub EnableButton(ByVal iSubject As Integer)
        '教科ボタンのenable,disableを設定する

        Try
            Dim bValidSubject As Boolean

            ' A missing registry value reads back as "" in ReadRegistry, so an absent key also
            ' counts as not installed.
            bValidSubject = typSubject(iSubject).sInstallDir <> ""

            ' The case numbers must match the index order of the tables in frmMenu_Load, e.g.
            ' index 2 is "P", so it toggles btn_P_on and btn_P_off.
            Select Case iSubject
                Case 0
                    btn_E_on.Visible = bValidSubject
                    btn_E_off.Visible = Not bValidSubject
                Case 1
                    btn_M_on.Visible = bValidSubject
                    btn_M_off.Visible = Not bValidSubject
                Case 2
                    btn_P_on.Visible = bValidSubject
                    btn_P_off.Visible = Not bValidSubject
                Case 3
                    btn_C_on.Visible = bValidSubject
                    btn_C_off.Visible = Not bValidSubject
                Case 4
                    btn_B_on.Visible = bValidSubject
                    btn_B_off.Visible = Not bValidSubject
                Case 5
                    btn_J_on.Visible = bValidSubject
                    btn_J_off.Visible = Not bValidSubject
                Case 6
                    btn_H_on.Visible = bValidSubject
                    btn_H_off.Visible = Not bValidSubject
                Case 7
                    btn_W_on.Visible = bValidSubject
                    btn_W_off.Visible = Not bValidSubject
                Case 8
                    btn_G_on.Visible = bValidSubject
                    btn_G_off.Visible = Not bValidSubject
                Case 9
                    btn_V_on.Visible = bValidSubject
                    btn_V_off.Visible = Not bValidSubject
                Case 10
                    btn_T_on.Visible = bValidSubject
                    btn_T_off.Visible = Not bValidSubject
                Case 11
                    btn_Z_on.Visible = bValidSubject
                    btn_Z_off.Visible = Not bValidSubject
            End Select

        Catch ex As Exception
            MessageBox.Show("frmMenu:EnableButton：" & CStr(Err.Number) & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Fills the registry-derived fields of one typSubject entry; frmMenu_Load must set
    ''' sSubjectNameEN first, because it forms the subkey name.
    ''' </summary>
    Private Function ReadRegistry(ByVal iSubject As Integer) As Boolean
        'レジストリ読込み
        '   iSubject     : 教科（0:E、1:M、2:P、3:C、4:B、5:J、6:H、7:W、8:G、9:V、10:T、11:Z）
        Dim bRc As Boolean = True

        Try
            With typSubject(iSubject)
                ' For subject 2 the key is HKEY_LOCAL_MACHINE\ plus REG_PATH plus \Physics; the ""
                ' default means a missing value becomes an empty string.
                .sInstallDir = CStr(My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\" & REG_PATH & "\" & .sSubjectNameEN, "InstallDir", ""))
                .sTempDir = CStr(My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\" & REG_PATH & "\" & .sSubjectNameEN, "TempDir", ""))
                ' Takes the first character of the temp folder, e.g. "D:\Temp" gives "D"; an empty
                ' TempDir gives "".
                .sTempDrive = Microsoft.VisualBasic.Left(.sTempDir, 1)
                .sWpApp = CStr(My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\" & REG_PATH & "\" & .sSubjectNameEN, "WpApp", ""))
                ' Unlike the other values this one comes from HKEY_CURRENT_USER, so it can differ
                ' between users on the same machine.
                .sInstallFlag = "" & My.Computer.Registry.GetValue("HKEY_CURRENT_USER\" & REG_PATH & "\" & .sSubjectNameEN, "InstallFlag", "")
            End With

        Catch ex As Exception
            ' Error 91 is swallowed and still counts as success; any other error shows a message
            ' and returns False.
            If Err.Number <> 91 Then
                MessageBox.Show("frmMenu:ReadRegistry：" & CStr(Err.Number) & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                bRc = False
            End If
        End Try

        Return bRc

    End Function


    ''' <summary>
    ''' Clears a subject's InstallDir by handing an external tool a three-line request file: the
    ''' subkey, the value name and the new empty value.
    ''' </summary>
    Private Function DeleteRegistry(ByVal iSubject As Integer) As Boolean
        'レジストリ削除（InstallDir)
        '   iSubject     : 教科（0:E、1:M、2:P、3:C、4:B、5:J、6:H、7:W、8:G、9:V、10:T、11:Z）
        Dim bRc As Boolean = True
        ' GetTempFileName creates the file immediately, before the Try, so the cleanup step below
        ' runs on every path to remove it.
        Dim sTempFileName As String = System.IO.Path.GetTempFileName()     '一時ファイル名
        Dim arrAll(2) As String
        Dim psiCmd As New System.Diagnostics.Process

        ' This subkey is relative and does not use REG_PATH, so the two must be kept consistent by
        ' hand.
        arrAll(0) = "LANRILOR\XAM2014\" & typSubject(iSubject).sSubjectNameEN
        arrAll(1) = "InstallDir"
        arrAll(2) = ""

        'レジストリUPDコマンド実行
        Try
            ' The file is written in Shift_JIS, presumably the encoding the registry tool reads.
            System.IO.File.WriteAllLines(sTempFileName, arrAll, System.Text.Encoding.GetEncoding("Shift_JIS"))

            With psiCmd

                .StartInfo.FileName = Application.StartupPath & REG_TOOL
                ' The path is quoted so that a temp folder containing spaces still reaches the
                ' tool as one argument.
                .StartInfo.Arguments = """" & sTempFileName & """"

                ' The RunAs verb asks Windows to start the tool with administrator rights, which a
                ' write under HKEY_LOCAL_MACHINE needs; on XP the tool is started normally.
                If Me.pb_enumWindowsPlatformID <> frmMenu.WindowsPlatformID.WINDOWS_XP Then
                    .StartInfo.Verb = "RunAs" '管理者として実行
                End If
                .Start()
                .WaitForExit()
                ' The in-memory InstallDir is cleared only when the tool exits with 0, so
                ' EnableButton switches the subject off only after a successful delete.
                If 0 = .ExitCode Then
                    typSubject(iSubject).sInstallDir = ""
                End If
                .Close()
            End With

        Catch ex As Exception
            ' Error 5 is neither reported nor counted as a failure, so the method still returns
            ' True.
            If Err.Number <> 5 Then             '拒否されたらメッセージを出さない
                MessageBox.Show("frmMenu:DeleteRegistry：" & CStr(Err.Number) & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                bRc = False
            Else
                psiCmd.Close()
            End If

        End Try

        '(2)後始末
        Try
            ' Any failure to delete the temp file is ignored, so the return value reflects only
            ' the registry update.
            My.Computer.FileSystem.DeleteFile(sTempFileName)

        Catch ex As Exception
        End Try

        Return bRc

    End Function

    Private Sub btnAtFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAtFirst.Click
        '操作方法ボタンクリック処理
        Try
            'フォーカスを親フォームに移す
            Me.ActiveControl = txtDummy

            ' Lets the focus change be processed before the viewer starts.
            System.Windows.Forms.Application.DoEvents()

            'HTMLファイルを表示する
            Dim strTutorialFile As String = Application.StartupPath & "\HtmlFiles\tutorial\index.htm"

            ' Dir returns "" when no matching file exists, so the check stops the launch before
            ' Process.Start would raise an error.
            If Dir(strTutorialFile, FileAttribute.Normal) = "" Then
                MsgBox("ファイル（index.htm）が見つかりません", MsgBoxStyle.Exclamation, "エラー")
                Exit Sub
            End If

            ' Starting a document path opens it with whatever program Windows associates with .htm
            ' files.
            Diagnostics.Process.Start(strTutorialFile)

        Catch ex As Exception
            MessageBox.Show("frmMenu:btnAtFirst_Click：" & CStr(Err.Number) & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try


    End Sub

    Private Sub btnPDFManual_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPDFManual.Click
        'PDFマニアルボタンクリック処理
        Try
            'フォーカスを親フォームに移す
            Me.ActiveControl = txtDummy

            System.Windows.Forms.Application.DoEvents()

            ' The file name is fixed here and is not built from XAM_YEAR.
            Dim strTutorialFile As String = Application.StartupPath & "\ManualXam14.pdf"

            If Dir(strTutorialFile, FileAttribute.Normal) = "" Then
                MsgBox("PDFマニュアル（ManualXam14.pdf）が見つかりません", MsgBoxStyle.Exclamation, "エラー")
                Exit Sub
            End If

            Diagnostics.Process.Start(strTutorialFile)

        Catch ex As Exception
            MessageBox.Show("frmMenu:btnPDFManual_Click：" & CStr(Err.Number) & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Each subject on button passes its table index to ExecXam; only the on buttons have handlers,
    ''' so off buttons do nothing when clicked.
    ''' </summary>
    Private Sub btn_E_on_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_E_on.Click
        Call ExecXam(0)

    End Sub

    Private Sub btn_M_on_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_M_on.Click
        Call ExecXam(1)
    End Sub

    Private Sub btn_P_on_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_P_on.Click
        Call ExecXam(2)
    End Sub


    Private Sub btn_C_on_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_C_on.Click
        Call ExecXam(3)
    End Sub


    Private Sub btn_B_on_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_B_on.Click
        Call ExecXam(4)
    End Sub


    Private Sub btn_J_on_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_J_on.Click
        Call ExecXam(5)
    End Sub


    Private Sub btn_H_on_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_H_on.Click
        Call ExecXam(6)
    End Sub


    Private Sub btn_W_on_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_W_on.Click
        Call ExecXam(7)
    End Sub

    Private Sub btn_G_on_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_G_on.Click
        Call ExecXam(8)
    End Sub


    Private Sub btn_V_on_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_V_on.Click
        Call ExecXam(9)
    End Sub


    Private Sub btn_T_on_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_T_on.Click
        Call ExecXam(10)
    End Sub


    Private Sub btn_Z_on_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Z_on.Click
        Call ExecXam(11)
    End Sub

    ''' <summary>
    ''' Starts the subject's program and ends the menu; if the start fails, it treats the subject as
    ''' uninstalled and updates the registry and buttons.
    ''' </summary>
    Private Sub ExecXam(ByVal iSubject As Integer)
        '起動ボタンクリック処理
        '   iSubject     : 教科（0:E、1:M、2:P、3:C、4:B、5:J、6:H、7:W、8:G、9:V、10:T、11:Z）
        Dim DummyProcess As System.Diagnostics.Process  'ダミープロセス

        Try
            'フォーカスを親フォームに移す
            Me.ActiveControl = txtDummy

            System.Windows.Forms.Application.DoEvents()

            Try
                ' Adds a backslash only when the folder lacks one, e.g. "C:\Xam\Physics" and
                ' "C:\Xam\Physics\" both give C:\Xam\Physics\Xam14P_S.exe.
                DummyProcess.Start(typSubject(iSubject).sInstallDir & If(Microsoft.VisualBasic.Right(typSubject(iSubject).sInstallDir, 1) = "\", "", "\") & "Xam" & XAM_YEAR & typSubject(iSubject).sSubjectCode & "_S.exe")

                ' The menu closes and the process ends only after a successful start, so it does
                ' not stay open behind the subject program.
                Me.Close()
                End

            Catch ex As Exception
                ' Any exception from the start is reported as a missing program, whatever its
                ' actual cause.
                MsgBox("起動プログラムが見つかりません", MsgBoxStyle.Exclamation, "エラー")

                ' The return value is ignored; if the delete fails, sInstallDir stays set and
                ' EnableButton leaves the on button visible.
                Call DeleteRegistry(iSubject)
                Call EnableButton(iSubject)

            End Try

        Catch ex As Exception
            ' Reached only by errors outside the inner Try, since all start failures are handled
            ' there.
            MessageBox.Show("frmMenu:ExecXam：" & CStr(Err.Number) & vbCrLf & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)


        End Try

    End Sub
End Class
