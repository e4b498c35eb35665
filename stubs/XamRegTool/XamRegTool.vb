' 代替品（スタブ）：メーカー製 XamRegTool.exe の代わり。
' 引数のファイル（Shift_JIS、３行：SOFTWARE 以下のキー、値の名前、新しい値）を読み、
' HKEY_LOCAL_MACHINE\SOFTWARE\<キー> の値を書き換える。成功で 0、失敗で 1 を返す。
Public Class XamRegTool

    Shared Function Main(ByVal args() As String) As Integer
        Try
            Dim arrAll() As String = System.IO.File.ReadAllLines(args(0), System.Text.Encoding.GetEncoding("Shift_JIS"))
            Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\SOFTWARE\" & arrAll(0), arrAll(1), arrAll(2))
            Return 0

        Catch ex As Exception
            Console.Error.WriteLine("XamRegTool：" & ex.Message)
            Return 1
        End Try
    End Function

End Class
