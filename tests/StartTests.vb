Imports カウントダウン

Public Class StartTests

    ' Starts part.exe as a user does, in a new folder that holds the given ESTART.ini (if any). Once
    ' the program has written ESTART.ini, or the seconds have passed, it tells whether the program
    ' still runs and what ESTART.ini holds, and ends the program.
    Private Shared Function Run(ini As String, seconds As Integer) As (Running As Boolean, Ini As String)
        Dim folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Dim record As String = Path.Combine(folder, "ESTART.ini")
        Directory.CreateDirectory(folder)
        If ini IsNot Nothing Then File.WriteAllText(record, ini)
        Dim program As Process = Process.Start(New ProcessStartInfo("mono", """" & GetType(Form1).Assembly.Location & """") With {
            .WorkingDirectory = folder, .UseShellExecute = False})
        Try
            Dim until As Date = Date.Now.AddSeconds(seconds)
            Do Until (ini Is Nothing AndAlso File.Exists(record)) OrElse Date.Now > until
                Threading.Thread.Sleep(200)
            Loop
            Threading.Thread.Sleep(2000)
            Return (Not program.HasExited, File.ReadAllText(record))
        Finally
            program.Kill()
            Directory.Delete(folder, True)
        End Try
    End Function

    <Fact>
    Public Sub FirstStartWritesTheSetupRecord()
        Dim result = Run(Nothing, 30)
        Assert.True(result.Running)
        Assert.StartsWith("""E START アプリ""" & vbCrLf, result.Ini)
    End Sub

    <Fact>
    Public Sub SecondStartSkipsTheDialog()
        Dim ini As String = """E START アプリ""" & vbCrLf
        Dim result = Run(ini, 6)
        Assert.True(result.Running)
        Assert.Equal(ini, result.Ini)
    End Sub
End Class
