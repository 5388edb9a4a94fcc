' Starts the program as the README does, through stubs/start.sh, each test with its own registry store.
Public Class StartTests
    Implements IDisposable

    ''' <summary>
    ''' Random directory under the temp folder, one per test instance; Start points the program's
    ''' registry here and Dispose deletes it.
    ''' </summary>
    Private ReadOnly Store As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
    ''' <summary>
    ''' Process ids that Dispose kills: each one Start launches, plus every one OthersWithStore
    ''' finds.
    ''' </summary>
    Private ReadOnly Started As New List(Of Integer)

    Private ReadOnly Property ValuesFile As String
        Get
            Return Path.Combine(Store, "LocalMachine/software/microsoft/internet explorer/main/featurecontrol/feature_browser_emulation/values.xml")
        End Get
    End Property

    Private Function Start() As Process
        Dim Root As String = AppDomain.CurrentDomain.BaseDirectory
        ' Walks up the parent directories until one holds stubs/start.sh. The trailing slash is
        ' trimmed so that "/a/b/bin/" becomes "/a/b/bin", giving the parent "/a/b" rather than the
        ' same directory.
        Do Until File.Exists(Path.Combine(Root, "stubs/start.sh"))
            Root = Path.GetDirectoryName(Root.TrimEnd("/"c))
        Loop
        ' Quotes the script path so a path containing spaces stays one argument.
        Dim Info As New ProcessStartInfo("/bin/sh", """" & Path.Combine(Root, "stubs/start.sh") & """")
        ' EnvironmentVariables only reach the child when shell execute is off.
        Info.UseShellExecute = False
        Info.EnvironmentVariables("MONO_REGISTRY_PATH") = Store
        Dim Program As Process = Process.Start(Info)
        Started.Add(Program.Id)
        Return Program
    End Function

    ' Ids of the running processes, other than those listed, whose environment names this test's store.
    Private Function OthersWithStore(ParamArray Skip As Integer()) As List(Of Integer)
        Dim Found As New List(Of Integer)
        For Each Dir As String In Directory.GetDirectories("/proc")
            Dim Id As Integer
            If Not Integer.TryParse(Path.GetFileName(Dir), Id) OrElse Skip.Contains(Id) Then Continue For
            Try
                ' Each environ file holds NUL-separated NAME=value entries. A process that exits
                ' or can't be read throws, and the catch skips it.
                If File.ReadAllText(Path.Combine(Dir, "environ")).Split(ChrW(0)).Contains("MONO_REGISTRY_PATH=" & Store) Then Found.Add(Id)
            Catch
            End Try
        Next
        Started.AddRange(Found)
        Return Found
    End Function

    <Theory>
    <InlineData(True)>
    <InlineData(False)>
    Public Sub FirstStartWritesTheValueAndRestartsOnce(KeyExists As Boolean)
        ' True creates the key's directories with no values.xml, so the test covers both a missing
        ' key and a key missing the value.
        If KeyExists Then Directory.CreateDirectory(Path.GetDirectoryName(ValuesFile))
        Dim First As Process = Start()
        Assert.True(First.WaitForExit(60000), "the first instance did not exit")
        Dim Value = XElement.Load(ValuesFile).Elements("value").Single(Function(v) v.@name = "tweetdeckviewer.exe")
        Assert.Equal("int", Value.@type)
        Assert.Equal("10000", Value.Value)
        Threading.Thread.Sleep(5000)
        ' Exactly one other process with this store must be running after the pause: the single
        ' restart.
        Assert.Equal(1, OthersWithStore(First.Id).Count)
    End Sub

    <Fact>
    Public Sub LaterStartKeepsRunning()
        Directory.CreateDirectory(Path.GetDirectoryName(ValuesFile))
        File.WriteAllText(ValuesFile, "<values><value name=""tweetdeckviewer.exe"" type=""int"">10000</value></values>")
        Dim Program As Process = Start()
        ' If the program is still running after ten seconds, it did not exit to restart.
        Assert.False(Program.WaitForExit(10000), "the program exited")
        Assert.Empty(OthersWithStore(Program.Id))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each Id As Integer In Started
            Try
                ' Processes that already exited throw here; those errors are ignored.
                Process.GetProcessById(Id).Kill()
            Catch
            End Try
        Next
        Directory.Delete(Store, True)
    End Sub
End Class
