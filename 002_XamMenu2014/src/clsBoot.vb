''' <summary>
''' Runs the menu as a single instance: a global named mutex is tried without waiting, and only the
''' process that gets it runs the menu form's message loop, then releases and closes the mutex.
''' </summary>
Public Class clsBoot

    Private Shared mutexObject As System.Threading.Mutex
    <STAThread()> _
    Shared Sub main()

        ' Direct Startup への対応
        ' Command$ の代替
        Dim cmdl() As String = System.Environment.GetCommandLineArgs()

        ' 複数起動防止の為の Mutex オブジェクトの設定
        Dim mutexName As String = "Global\Xam2014Menu"
        Try
            mutexObject = New System.Threading.Mutex(False, mutexName)
        Catch ex As System.ApplicationException
            MsgBox("Xam2014起動メニューは２つ同時には起動できません。", MsgBoxStyle.Critical, "エラー")
            Exit Sub
        End Try

        ' A zero timeout returns at once; False means another process already owns the mutex.
        If (mutexObject.WaitOne(0, False)) Then
            Dim mobjFrmProg As New frmMenu

            ' Element 0 is the program path, so only exactly one user argument reaches Tag.
            If cmdl.GetUpperBound(0) = 1 Then
                ' コマンドラインパラメータは１つのみ有効とし、先頭の空文字を除外
                mobjFrmProg.Tag = Trim(cmdl(UBound(cmdl, 1)))
            End If
            mobjFrmProg.Visible = False
            System.Windows.Forms.Application.EnableVisualStyles()
            ' 実行し、操作が終了するまで待機
            System.Windows.Forms.Application.Run(mobjFrmProg)
            mobjFrmProg.Close()
            mobjFrmProg = Nothing
            mutexObject.ReleaseMutex()
        Else
            MsgBox("Xam2014起動メニューは２つ同時には起動できません。", MsgBoxStyle.Critical, "エラー")
            Exit Sub
        End If
        ' Mutex の解放処理
        mutexObject.Close()
    End Sub

End Class
