Imports カウントダウン

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each test gets a new, shown Form1 whose ESTART.ini already holds the setup line; because the
''' tests share files in the working folder, the assembly attribute runs them one at a time.
''' </summary>
Public Class Form1Tests
    Implements IDisposable

    Private ReadOnly form As Form1

    Public Sub New()
        ' A second start: the setup dialog is skipped.
        File.WriteAllText("ESTART.ini", """E START アプリ""" & vbCrLf)
        ' Deleted so the focus test waits for a record written during that test, and so only
        ' EachTickCountsOne runs with a.wav present.
        File.Delete("記録.txt")
        File.Delete("a.wav")
        form = New Form1()
        form.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Dispose()
    End Sub

    Private Function Find(name As String) As Control
        ' Only direct children of the form are found; a missing name gives Nothing, and Click then
        ' fails.
        Return form.Controls(name)
    End Function

    Private Sub Click(name As String)
        CType(Find(name), Button).PerformClick()
    End Sub

    ''' <summary>
    ''' Timer ticks arrive only through the message loop, so waits that expect ticks must pump it
    ''' rather than just sleep.
    ''' </summary>
    Private Shared Sub Pump(seconds As Double)
        Dim until As Date = Date.Now.AddSeconds(seconds)
        Do While Date.Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        Loop
    End Sub

    ' An END TIME the given seconds ahead; near midnight it waits for the new day first.
    Private Shared Function Ahead(seconds As Integer) As String
        ' With 10 seconds it waits past 23:59:45 (86385 s), so the returned time never wraps to
        ' just after 00:00:00, which Auto refuses as past.
        Do While Date.Now.TimeOfDay.TotalSeconds > 86400 - seconds - 5
            Threading.Thread.Sleep(1000)
        Loop
        Return Date.Now.AddSeconds(seconds).ToString("HH:mm:ss")
    End Function

    <Fact>
    Public Sub ClickCountsDown()
        Assert.Equal("ここをクリックでスタート！", Find("Button1").Text)
        Click("Button1")
        Assert.Equal("あと 107", Find("Button1").Text)
        Assert.Equal("現在　1", Find("Label2").Text)
    End Sub

    <Fact>
    Public Sub NewNumberRestartsTheCount()
        Click("Button1")
        Click("Button1")
        Find("TextBox1").Text = "5"
        ' A changed number restarts the round: the count goes back to 1, and 5 − 1 = 4 remain.
        Click("Button1")
        Assert.Equal("あと 4", Find("Button1").Text)
        Assert.Equal("現在　1", Find("Label2").Text)
    End Sub

    <Fact>
    Public Sub LastClickFinishes()
        Dim shown As String = Nothing
        ' The finishing message box blocks the second click in its own loop; these ticks still run
        ' there, read the box's msgbox_text and close it so the click returns.
        Dim closer As New Timer With {.Interval = 200}
        AddHandler closer.Tick, Sub()
                                    For Each box As Form In Application.OpenForms
                                        If box IsNot form Then
                                            shown = box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(box)
                                            box.Close()
                                            Exit For
                                        End If
                                    Next
                                End Sub
        ' With 2, the first click counts 1 and the second reaches the number and finishes.
        Find("TextBox1").Text = "2"
        Click("Button1")
        closer.Start()
        Click("Button1")
        Assert.Equal("終わりました。", shown)
        Assert.Equal("ここをクリックでスタート！", Find("Button1").Text)
        Assert.Equal("", Find("Label2").Text)
        Click("Button1")
        closer.Dispose()
        Assert.Equal("あと 1", Find("Button1").Text)
    End Sub

    <Fact>
    Public Sub AutoStartsAndStops()
        Find("TextBox1").Text = "50"
        ' Ahead drops the fraction of a second, so 9 to 10 seconds remain; over 50 counts that is
        ' about 0.18 to 0.2 seconds each.
        Find("TextBox2").Text = Ahead(10)
        Click("Button2")
        Assert.Equal("Stop!", Find("Button2").Text)
        Dim spacing As String = Find("Label4").Text
        Assert.Matches("^\d+\.\d{3}秒毎$", spacing)
        Assert.InRange(Val(spacing), 0.17, 0.2)
        Pump(1)
        Assert.NotEqual("ここをクリックでスタート！", Find("Button1").Text)
        Click("Button2")
        Assert.Equal("Auto", Find("Button2").Text)
        Assert.Equal("", Find("Label4").Text)
        Dim stopped As String = Find("Button1").Text
        Pump(0.5)
        Assert.Equal(stopped, Find("Button1").Text)
    End Sub

    <Fact>
    Public Sub AutoRefusesAPastOrEmptyEndTime()
        Find("TextBox2").Text = "00:00:00"
        Click("Button2")
        Assert.Equal("現在時間がEND TIMEを超えてます", Find("Label4").Text)
        Assert.Equal("Auto", Find("Button2").Text)

        Find("Label4").Text = ""
        Find("TextBox2").Text = ""
        ' An empty END TIME gives no message and starts no counting, even after 1.2 seconds of
        ' ticks.
        Click("Button2")
        Pump(1.2)
        Assert.Equal("", Find("Label4").Text)
        Assert.Equal("Auto", Find("Button2").Text)
        Assert.Equal("ここをクリックでスタート！", Find("Button1").Text)

        ' After a refusal, or a count of 0, one press of Auto starts it.
        Find("TextBox2").Text = Ahead(10)
        Click("Button2")
        Assert.Equal("Stop!", Find("Button2").Text)
        Click("Button2")
        Find("TextBox1").Text = "0"
        Click("Button2")
        Find("TextBox1").Text = "50"
        Click("Button2")
        Assert.Equal("Stop!", Find("Button2").Text)
    End Sub

    <Fact>
    Public Sub EachTickCountsOne()
        File.WriteAllBytes("a.wav", New Byte() {})
        Find("TextBox1").Text = "1000"
        Find("TextBox2").Text = Ahead(20)
        Click("Button2")
        Pump(1)
        Click("Button2")
        ' Mid from the fourth character skips "現在" and the full-width space, leaving the number.
        Dim counted As Integer = Val(Mid(Find("Label2").Text, 4))
        Assert.True(counted > 1, Find("Label2").Text)
        ' Button1 must show exactly the number minus what Label2 counted, so every tick moved
        ' both.
        Assert.Equal("あと " & (1000 - counted), Find("Button1").Text)
    End Sub

    <Fact>
    Public Sub LosingFocusWritesTheRecord()
        form.Activate()
        Pump(0.5)
        Using other As New Form()
            other.Show()
            ' Activating another form takes focus from Form1, which should write 記録.txt; the loop
            ' polls for it for up to 5 seconds.
            other.Activate()
            Dim until As Date = Date.Now.AddSeconds(5)
            Do Until File.Exists("記録.txt") OrElse Date.Now > until
                Pump(0.1)
            Loop
        End Using
        Dim lines As String = File.ReadAllText("記録.txt")
        ' The record opens with a quote and a yyyy/MM/dd HH:mm:ss timestamp in characters 1–19,
        ' and ends with Label3's text quoted.
        Dim written As Date = Date.ParseExact(lines.Substring(1, 19), "yyyy/MM/dd HH:mm:ss", Nothing)
        Assert.InRange(written, Date.Now.AddMinutes(-1), Date.Now)
        Assert.EndsWith("""" & Find("Label3").Text & """" & vbCrLf, lines)
    End Sub
End Class
