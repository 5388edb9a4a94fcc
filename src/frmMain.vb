' Makes sure the per-executable browser emulation registry value exists under the local machine
' hive, then shows the site in the embedded WebBrowser. When the value is missing or differs, it
' writes it and restarts the program so that the new mode takes effect. If writing fails, it asks
' the user and relaunches with elevation. In each case the current instance is asked to exit.
Imports Microsoft.Win32

Public Class frmMain

    Private Sub frmMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim RegKey As String = "SOFTWARE\Microsoft\Internet Explorer\Main\FeatureControl\FEATURE_BROWSER_EMULATION"
        ' Opened read-only; this is Nothing when the key does not exist, which is why the calls
        ' below use ?.
        Dim MyRegKey As RegistryKey = Registry.LocalMachine.OpenSubKey(RegKey)

        ' A missing key or value counts as not set, so a first start takes this branch; 10000 selects
        ' IE10 mode for the process with this exact file name.
        If MyRegKey?.GetValue("tweetdeckviewer.exe") <> 10000 Then
            Try
                MyRegKey?.Close()
                ' CreateSubKey opens the key for writing, creating it if needed; under HKLM this
                ' normally needs administrator rights, so a refusal throws into the Catch.
                MyRegKey = Registry.LocalMachine.CreateSubKey(RegKey)
                MyRegKey.SetValue("tweetdeckviewer.exe", 10000, RegistryValueKind.DWord)
                MyRegKey.Close()

                Dim ProcessInfo As New ProcessStartInfo
                ProcessInfo.UseShellExecute = True
                ProcessInfo.WorkingDirectory = Environment.CurrentDirectory
                ProcessInfo.FileName = Application.ExecutablePath

                ' The emulation value takes effect only in a newly started process, so the program
                ' launches a fresh copy of itself.
                Process.Start(ProcessInfo)
                Application.Exit()
            Catch ex As Exception
                MsgBox(".NET WebBrowser 컨트롤의 호환성 보기 관련 문제로 최초 실행시 레지스트리 값 추가가 필요합니다." & vbCr & vbCr & "이 작업을 위해서는 관리자 권한이 필요합니다. 계속하려면 [확인] 버튼을 누르십시오.", MsgBoxStyle.OkOnly & MsgBoxStyle.Information, "어차피 이 다음에 또 물어봄")

                Dim ProcessInfo As New ProcessStartInfo
                ProcessInfo.UseShellExecute = True
                ProcessInfo.WorkingDirectory = Environment.CurrentDirectory
                ProcessInfo.FileName = Application.ExecutablePath
                ' The "runas" verb asks Windows to start the copy elevated, which shows a UAC
                ' prompt; declining it throws into the inner Catch.
                ProcessInfo.Verb = "runas"

                Try
                    Process.Start(ProcessInfo)
                    Application.Exit()
                Catch
                    If MsgBox("오류를 무시하고 실행할 수 있지만 기능을 정상적으로 사용할 수 없을 수도 있습니다.", MsgBoxStyle.Critical, "오류") = 0 Then
                        Application.Exit()
                    End If
                End Try
            End Try
        Else
            MyRegKey.Close()
        End If

        ' The extra headers are passed as one string, separated by CRLF.
        Me.wbMain.Navigate("http://web.tweetdeck.com/", Nothing, Nothing, "User-Agent: Mozilla/5.0 (compatible; MSIE 9.0; Windows NT 6.2; Trident/6.0)" & vbCrLf & "Referer: http://web.tweetdeck.com/")
    End Sub

    Private Sub wbMain_DocumentCompleted(sender As Object, e As WebBrowserDocumentCompletedEventArgs) Handles wbMain.DocumentCompleted
        If e.Url.ToString = "http://web.tweetdeck.com/" Then
        End If
    End Sub

End Class
