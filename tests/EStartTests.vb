Imports Microsoft.Win32
Imports カウントダウン

''' <summary>
''' xUnit makes a new instance per test, so each test starts without ESTART.ini and ends with the
''' fake SOFTWARE tree removed.
''' </summary>
Public Class EStartTests
    Implements IDisposable

    Private Const Version As String = "SOFTWARE\Microsoft\Windows NT\CurrentVersion"

    ''' <summary>
    ''' This is set in the shared constructor so the path is in place before any registry call in
    ''' this class.
    ''' </summary>
    Shared Sub New()
        ' Mono's HKEY_LOCAL_MACHINE, kept in a folder of the tests' own.
        Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", Path.GetFullPath("registry"))
    End Sub

    Public Sub New()
        File.Delete("ESTART.ini")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The False argument stops this from throwing when no test created the tree.
        Registry.LocalMachine.DeleteSubKeyTree("SOFTWARE", False)
    End Sub

    ' As Windows keeps it: before Windows 10 only CurrentVersion ("6.1") holds the version.
    Private Shared Sub SetWindows(major As Integer, minor As Integer, build As Integer)
        ' Clearing first matters when OsFriendlyNameRule loops: after (10, 1, 22631), the case (7,
        ' 0, 1) would otherwise still see CurrentMajorVersionNumber 10.
        Registry.LocalMachine.DeleteSubKeyTree("SOFTWARE", False)
        Using key As RegistryKey = Registry.LocalMachine.CreateSubKey(Version)
            key.SetValue("CurrentBuild", build.ToString())
            If major < 10 Then
                key.SetValue("CurrentVersion", major & "." & minor)
            Else
                ' From 10 up, the version lives only in the DWord values, so (10, 0, 20000) writes
                ' "6.3", 10, 0 and build "20000".
                key.SetValue("CurrentVersion", "6.3")
                key.SetValue("CurrentMajorVersionNumber", major, RegistryValueKind.DWord)
                key.SetValue("CurrentMinorVersionNumber", minor, RegistryValueKind.DWord)
            End If
        End Using
    End Sub

    Private Shared Function Record() As String()
        Return File.ReadAllLines("ESTART.ini")
    End Function

    <Fact>
    Public Sub WithoutWindowsKeysTheErrorIsRecorded()
        Using dialog As New EStart()
            dialog.Show()
        End Using
        ' Without the Windows keys the OS name field is empty, and the last field differs from the
        ' Windows 7 case below.
        Assert.Equal({"""E START アプリ""", """""", "0", "0", "0", "91"}, Record())
    End Sub

    <Fact>
    Public Sub Windows7IsRecorded()
        SetWindows(6, 1, 7601)
        Using dialog As New EStart()
            dialog.Show()
        End Using
        Assert.Equal({"""E START アプリ""", """Windows 7""", "0", "0", "0", "0"}, Record())
    End Sub

    <Fact>
    Public Sub CancelWritesTheRecordAndCloses()
        Dim dialog As New EStart()
        ' Load closes the dialog here, so キャンセル is clicked on one not shown (PerformClick needs it shown).
        GetType(Button).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(dialog.Controls("Button2"), {EventArgs.Empty})
        ' The handler itself must have closed the dialog and written ESTART.ini; only the first
        ' line is checked.
        Assert.True(dialog.IsDisposed)
        Assert.Equal("""E START アプリ""", Record()(0))
    End Sub

    <Fact>
    Public Sub OsFriendlyNameRule()
        ' 6.x maps by minor, with 6.4 unknown; 10.0 is Windows 10 at build 19045 but Windows 11 at
        ' 20000; any other major or minor gives plain "Windows".
        Dim cases = {
            (5, 1, 2600, "Windows XP"), (6, 0, 6002, "Windows Vista"), (6, 1, 7601, "Windows 7"),
            (6, 2, 9200, "Windows 8"), (6, 3, 9600, "Windows 8.1"), (6, 4, 9600, "Windows"),
            (10, 0, 19045, "Windows 10"), (10, 0, 20000, "Windows 11"), (10, 1, 22631, "Windows"),
            (7, 0, 1, "Windows")}
        For Each c In cases
            SetWindows(c.Item1, c.Item2, c.Item3)
            Assert.Equal(c.Item4, EStart.GetOsFriendlyName())
        Next
    End Sub
End Class
