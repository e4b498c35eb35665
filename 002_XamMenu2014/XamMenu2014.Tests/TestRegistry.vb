' 試験用の補助：Mono のマシン側レジストリーを試験専用のフォルダーに向け、
' モーダルのメッセージボックスを閉じてその表題を記録する。
Friend Module TestRegistry

    Private ReadOnly sRoot As String = CreateRoot()

    ''' <summary>
    ''' A subject's InstallDir as stored on disk. Mono keeps keys it has opened cached in the
    ''' process, so a value another process wrote is read from its file.
    ''' </summary>
    Friend Function StoredInstallDir(ByVal sSubject As String) As String
        Dim doc As New System.Xml.XmlDocument
        doc.Load(System.IO.Path.Combine(sRoot, "machine", "LocalMachine", "software", "lanrilor", "xam2014", sSubject.ToLower(), "values.xml"))
        Return doc.SelectSingleNode("/values/value[@name='InstallDir']").InnerText
    End Function

    Private Function CreateRoot() As String
        Dim sPath As String = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "XamMenu2014.Tests." & Guid.NewGuid().ToString("N"))
        Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", System.IO.Path.Combine(sPath, "machine"))
        Return sPath
    End Function

    ''' <summary>
    ''' Clears every subject's InstallDir, then sets the given subjects' folders. Each key is
    ''' flushed and closed at once, so that Mono's delayed write cannot later overwrite what
    ''' another process (XamRegTool) wrote.
    ''' </summary>
    Friend Sub SetInstallDirs(ByVal ParamArray arrSubjectDir() As String)
        For Each sSubject As String In {"English", "Mathematics", "Physics", "Chemistry", "Biology", "Japanese", "History", "WorldHistory", "Geography", "Civics", "Earth", "General"}
            Dim index As Integer = Array.IndexOf(arrSubjectDir, sSubject)
            Using key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("SOFTWARE\LANRILOR\XAM2014\" & sSubject)
                key.SetValue("InstallDir", If(index < 0, "", arrSubjectDir(index + 1)))
                key.Flush()
            End Using
        Next
    End Sub

End Module

Friend Class MessageBoxCloser
    Implements IDisposable

    Private WithEvents tmrClose As New Timer With {.Interval = 50}
    Friend ReadOnly Captions As New List(Of String)

    Friend Sub New()
        tmrClose.Start()
    End Sub

    Private Sub tmrClose_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrClose.Tick
        For Each frm As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If frm.Modal Then
                Captions.Add(frm.Text)
                frm.Close()
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        tmrClose.Dispose()
    End Sub

End Class
