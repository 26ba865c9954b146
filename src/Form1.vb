''' <summary>
''' A countdown counter that decrements a remaining count seeded from TextBox1, either on each
''' Button1 click or on each Timer1 tick. When the count reaches zero it stops auto mode, shows a
''' message and resets. Button2 toggles auto mode, spacing the ticks so the remaining count runs out
''' at the time typed in TextBox2. Each tick plays a.wav or beeps, then reuses the click handler, so
''' lngRemaining and autoOn are shared by all handlers.
''' </summary>
Public Class Form1
    Private Declare Function PlaySound Lib "winmm.dll" _
        Alias "PlaySoundA" (ByVal lpszName As String, _
        ByVal hModule As Int32, ByVal dwFlags As Int32) As Int32
    Private Const SND_ASYNC = &H1
    Dim lngRemaining As Long = 0
    Dim autoOn As Integer = 0


    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' With TextBox1 at 10 and 10 remaining, the first click shows "あと 9" and current number 1.
        Button1.Text = "あと " & lngRemaining - 1
        Label2.Text = "現在　" & Val(TextBox1.Text) - lngRemaining + 1
        lngRemaining -= 1
        If lngRemaining <= 0 Then
            Timer1.Enabled = False
            Label4.Text = ""
            Button2.Text = "Auto"
            autoOn = 0

            MsgBox("終わりました。")
            ' Reloading from TextBox1 lets the next run start again without retyping.
            lngRemaining = Val(TextBox1.Text)
            Button1.Text = "ここをクリックでスタート！"
            Label2.Text = ""

        End If

    End Sub

    Private Sub Form1_Deactivate(sender As Object, e As EventArgs) Handles Me.Deactivate
        On Error GoTo EndX
        Dim FileNum As Integer = FreeFile()
        ' Output mode overwrites the file each time the form loses focus, keeping only the latest
        ' time stamp and Label3 text.
        FileOpen(FileNum, "記録.txt", OpenMode.Output)
        WriteLine(FileNum, Format(Now, "yyyy/MM/dd HH:mm:ss"))
        WriteLine(FileNum, Label3.Text)
EndX:
        FileClose(FileNum)
    End Sub

    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles TextBox1.TextChanged
        ' Editing TextBox1 restarts the count; Val gives 0 for non-numeric text.
        lngRemaining = Val(TextBox1.Text)
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick

        Dim FileNum As Integer = FreeFile()
        Dim WavPlayed As Integer = 0
        On Error GoTo EndA
        ' Opening for input only checks that a.wav exists; if it fails, WavPlayed stays 0 and the
        ' tick beeps instead.
        FileOpen(FileNum, "a.wav", OpenMode.Input)
        FileClose(FileNum)
        ' SND_ASYNC returns at once, so the tick does not wait for the sound.
        PlaySound("a.wav", 0, SND_ASYNC)
        WavPlayed = 2

EndA:
        FileClose(FileNum)
        If WavPlayed = 0 Then Console.Beep()

        ' A tick counts exactly like a click, so reaching zero also disables the timer.
        Button1_Click(sender, e)

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim TimeLeft As TimeSpan
        Dim SecondsLeft As Double
        Dim IntervalMs As Integer
        On Error GoTo ERorX


        ' Pressing Button2 while auto mode is running acts as Stop.
        If autoOn > 0 Then
            Timer1.Enabled = False
            Label4.Text = ""
            Button2.Text = "Auto"
            autoOn = 0
            Exit Sub
        End If

        If lngRemaining > 0 Then
            ' A parse failure jumps to ERorX, which clears only autoOn.
            TimeLeft = TimeSpan.Parse(TextBox2.Text) - Date.Now.TimeOfDay
            SecondsLeft = TimeLeft.TotalSeconds

            If SecondsLeft > 0 Then
                ' 60 seconds left with 12 remaining gives 5000 ms, shown as "5.000秒毎".
                IntervalMs = 1000 * (SecondsLeft / lngRemaining)
                Timer1.Interval = IntervalMs
                Timer1.Enabled = True
                Label4.Text = Format(IntervalMs / 1000, "##0.000秒毎")
                Button2.Text = "Stop!"
                autoOn = 1
            Else
                Label4.Text = "現在時間がEND TIMEを超えてます"
                Timer1.Enabled = False
                Button2.Text = "Auto"
                autoOn = 0
            End If
        Else
            autoOn = 0
            Exit Sub
        End If
        Exit Sub
ERorX:
        autoOn = 0


    End Sub

    ''' <summary>
    ''' Returns "Not" when the first value in ESTART.ini matches the marker, otherwise shows EStart
    ''' and returns "Install".
    ''' </summary>
    Private Function ESTARTF() As String
        ESTARTF = ""
        Dim FileNum As Integer = FreeFile()
        Dim bfr As String = ""
        On Error GoTo endX
        FileOpen(FileNum, "ESTART.ini", OpenMode.Input)
        Input(FileNum, bfr)
        If bfr = "E START アプリ" Then
            ESTARTF = "Not"
        Else
            Dim StartForm As EStart
            StartForm = New EStart
            StartForm.ShowDialog()
            ESTARTF = "Install"
        End If
        FileClose(FileNum)
        Exit Function
endX:
        FileClose(FileNum)
        ' If the file is missing, Resume Next skips the failed open and read, so bfr stays empty
        ' and the dialog is shown.
        Resume Next
    End Function


    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles Me.Load
        ESTARTF()
        lngRemaining = Val(TextBox1.Text)
        Button1.Text = "ここをクリックでスタート！"

    End Sub
End Class
