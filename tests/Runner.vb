''' <summary>
''' Starts the built IXRETRA.exe under mono with its own IXRETRA.exe.config, as the calling program
''' does, and reads back the result file it writes.
''' </summary>
Public Module Runner
    Public ReadOnly RepoRoot As String = FindRepoRoot()
    ''' <summary>Nothing listens here: a setting pointed at it finds a closed port.</summary>
    Public Const ClosedUrl As String = "http://127.0.0.1:9/"

    Private Function FindRepoRoot() As String
        Dim dir As String = AppContext.BaseDirectory
        Do Until File.Exists(Path.Combine(dir, "src", "IXRETRA.vbproj"))
            dir = Path.GetDirectoryName(dir.TrimEnd(Path.DirectorySeparatorChar))
        Loop
        Return dir
    End Function

    ''' <summary>The exe of the same configuration (Debug, Release) as this test assembly.</summary>
    Private Function BuiltExe() As String
        Dim configuration As String = Path.GetFileName(Path.GetDirectoryName(AppContext.BaseDirectory.TrimEnd(Path.DirectorySeparatorChar)))
        Return Path.Combine(RepoRoot, "src", "bin", configuration, "net48", "IXRETRA.exe")
    End Function

    ''' <summary>
    ''' The settings of stubs/IXRETRA.exe.config, which point at the stand-in; settings overrides
    ''' some of them by name. stubsOnPath puts stubs/ (its vbnc) on PATH, as the README's start
    ''' command does.
    ''' </summary>
    Public Function Run(args As String(), Optional settings As Dictionary(Of String, String) = Nothing, Optional stubsOnPath As Boolean = True) As Dictionary(Of String, String)
        Dim work As String = Directory.CreateTempSubdirectory("ixretra").FullName
        Try
            Dim exe As String = Path.Combine(work, "IXRETRA.exe")
            File.Copy(BuiltExe(), exe)
            Dim config As String = File.ReadAllText(Path.Combine(RepoRoot, "stubs", "IXRETRA.exe.config"))
            For Each kv In If(settings, New Dictionary(Of String, String))
                config = Regex.Replace(config, "(<setting name=""" & kv.Key & """[^>]*>\s*<value>)[^<]*", "${1}" & kv.Value)
            Next
            File.WriteAllText(exe & ".config", config)
            Dim resultFile As String = Path.Combine(work, "result.txt")
            Dim psi As New ProcessStartInfo("mono") With {.WorkingDirectory = work, .UseShellExecute = False}
            Dim searchPath = Environment.GetEnvironmentVariable("PATH").Split(":"c).Where(Function(d) Not File.Exists(Path.Combine(d, "vbnc")))
            If stubsOnPath Then searchPath = searchPath.Prepend(Path.Combine(RepoRoot, "stubs"))
            psi.Environment("PATH") = String.Join(":", searchPath)
            psi.ArgumentList.Add(exe)
            ' First, since parsing stops at the first argument that fails.
            psi.ArgumentList.Add("/PATHFILE=" & resultFile)
            For Each a In args
                psi.ArgumentList.Add(a)
            Next
            Using p As Process = Process.Start(psi)
                If Not p.WaitForExit(120000) Then p.Kill(True)
            End Using
            Return ReadResult(resultFile)
        Finally
            Directory.Delete(work, True)
        End Try
    End Function

    Private Function ReadResult(resultFile As String) As Dictionary(Of String, String)
        Dim lines As String() = File.ReadAllLines(resultFile)
        Assert.Equal("[NTSWLSresult-1.0]", lines(0))
        Dim result As New Dictionary(Of String, String)
        For Each line In lines.Skip(1)
            Dim m As Match = Regex.Match(line, "^""([^""]+)"" ?=""(.*)""$")
            Assert.True(m.Success, line)
            result(m.Groups(1).Value) = m.Groups(2).Value
        Next
        Return result
    End Function
End Module

''' <summary>
''' Runs stubs/start, the licensing services' stand-in, for the tests, unless it already answers.
''' </summary>
Public Class StandIn
    Implements IDisposable
    Private ReadOnly started As Process

    Public Sub New()
        If Answers() Then Return
        started = Process.Start("bash", Path.Combine(RepoRoot, "stubs", "start"))
        Dim deadline As Date = Date.Now.AddSeconds(60)
        Do Until Answers()
            If started.HasExited OrElse Date.Now > deadline Then Throw New InvalidOperationException("stubs/start did not answer")
            Threading.Thread.Sleep(500)
        Loop
    End Sub

    Private Shared Function Answers() As Boolean
        Using client As New Net.Http.HttpClient()
            Try
                Return client.GetAsync("http://127.0.0.1:8731/WebCribisService/WebCribisService.asmx?WSDL").Result.IsSuccessStatusCode
            Catch ex As Exception
                Return False
            End Try
        End Using
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If started Is Nothing Then Return
        ' TERM lets stubs/start stop both servers.
        Process.Start("kill", "-TERM " & started.Id).WaitForExit()
        started.WaitForExit(30000)
    End Sub
End Class

<CollectionDefinition("stand-in")>
Public Class StandInCollection
    Implements ICollectionFixture(Of StandIn)
End Class
