Imports カウントダウン

Public Class StartTests

    ' part.exe as a user starts it, in a folder of its own; the caller ends it.
    Private Shared Function Start(folder As String) As Process
        Return Process.Start(New ProcessStartInfo("mono", """" & GetType(Form1).Assembly.Location & """") With {
            .WorkingDirectory = folder, .UseShellExecute = False})
    End Function

    Private Shared Function NewFolder() As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(folder)
        Return folder
    End Function

    <Fact>
    Public Sub FirstStartWritesTheSetupRecord()
        Dim folder As String = NewFolder()
        Dim ini As String = Path.Combine(folder, "ESTART.ini")
        Dim program As Process = Start(folder)
        Try
            Dim until As Date = Date.Now.AddSeconds(30)
            Do Until File.Exists(ini) OrElse Date.Now > until
                Threading.Thread.Sleep(200)
            Loop
            Threading.Thread.Sleep(2000)
            Assert.False(program.HasExited)
            Assert.Equal("""E START アプリ""", File.ReadAllLines(ini)(0))
        Finally
            program.Kill()
            Directory.Delete(folder, True)
        End Try
    End Sub

    <Fact>
    Public Sub SecondStartSkipsTheDialog()
        Dim folder As String = NewFolder()
        Dim ini As String = Path.Combine(folder, "ESTART.ini")
        File.WriteAllText(ini, """E START アプリ""" & vbCrLf)
        Dim program As Process = Start(folder)
        Try
            Threading.Thread.Sleep(8000)
            Assert.False(program.HasExited)
            Assert.Equal("""E START アプリ""" & vbCrLf, File.ReadAllText(ini))
        Finally
            program.Kill()
            Directory.Delete(folder, True)
        End Try
    End Sub
End Class
