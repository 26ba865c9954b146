' Probes two COM classes on Windows 10 or 11, decides whether to keep the form open, and records
' the outcome in an INI file. Load and Button1 run the same probe. Each object creation that fails
' with error 429 is caught by the handler, which sets a 9999 flag and resumes so the following If
' sees the flag. Load closes the form unless both objects failed and no partner code is stored. In
' that case the form stays up: Button1 launches a silent setup, and Button2 only records and
' closes. Each closing handler calls WriteIni, and FormClosed then writes it again.
Imports Microsoft.Win32
Public Class EStart
    'カウントダウン
    Dim osName As String = ""
    ''' <summary>
    ''' Flags use 9999 for set and 0 for clear; they persist from Load into Button1, so a click
    ''' starts with Load's results.
    ''' </summary>
    Dim wmpMissing As Long = 0
    Dim noPartnerCode As Long = 0
    ''' <summary>
    ''' Holds the Err.Number of the latest trapped error, which is written as the last INI line.
    ''' </summary>
    Dim lastError As Long = 0
    Dim gcMissing As Long = 0

    Public Shared Function GetOsFriendlyName() As String
        Dim result As String
        Dim rk As RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows NT\CurrentVersion", False)
        ' Before Windows 10 the version is only in CurrentVersion ("6.1").
        Dim cv() As String = (rk.GetValue("CurrentVersion", "") & ".").Split("."c)

        ' Newer systems store numeric values under these names; where they are absent, the parts
        ' split from CurrentVersion are used instead.
        Dim major As String = rk.GetValue("CurrentMajorVersionNumber", cv(0)).ToString()
        Dim minor As String = rk.GetValue("CurrentMinorVersionNumber", cv(1)).ToString()
        Dim build As String = rk.GetValue("CurrentBuild", "").ToString()
        rk.Close()

        Select Case Long.Parse(major)
            Case 5
                result = "Windows XP"
            Case 6
                Select Case Long.Parse(minor)
                    Case 0
                        result = "Windows Vista"
                    Case 1
                        result = "Windows 7"
                    Case 2
                        result = "Windows 8"
                    Case 3
                        result = "Windows 8.1"
                    Case Else
                        result = "Windows"
                End Select
            Case 10
                If Long.Parse(minor) = 0 Then
                    ' Windows 11 still reports 10.0, so the build number separates the two: build
                    ' 22631 gives Windows 11, and 19045 gives Windows 10.
                    If Long.Parse(build) >= 20000 Then
                        result = "Windows 11"
                    Else
                        result = "Windows 10"
                    End If
                Else
                    result = "Windows"
                End If
            Case Else
                result = "Windows"
        End Select

        Return result
    End Function

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        'カウントダウン
        On Error GoTo errPosition

        osName = GetOsFriendlyName()

        If osName.IndexOf("Windows 10") >= 0 Or osName.IndexOf("Windows 11") >= 0 Then
            'Windows 10/11
            Dim AxWMP As Object = Nothing
            Dim t As Type
            ' When the class cannot be created, the handler sets wmpMissing and Resume Next
            ' continues at the check below, so the second probe runs only after the first failed.
            t = Type.GetTypeFromCLSID(New Guid("B83FC273-3522-4CC6-92EC-75CC86678DA4"), True)
            AxWMP = Activator.CreateInstance(t)

            If wmpMissing = 9999 Then
                Dim AxGc As Object = Nothing
                Dim ct As Type
                ct = Type.GetTypeFromCLSID(New Guid("2ACECADE-0BC7-4c6f-95CF-A221CC161B52"), True)
                AxGc = Activator.CreateInstance(ct)

                If gcMissing = 9999 Then
                    Dim PartnerCode As Object = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\GMO INSIGHT\E START App", "PartnerCode", Nothing)
                    ' A missing value comes back as Nothing, which equals "" in this comparison,
                    ' so an absent or an empty partner code both set noPartnerCode.
                    If PartnerCode = "" Then
                        noPartnerCode = 9999
                    End If
                    ' This is also true when Load already set the flag, since flags are not reset
                    ' between Load and the click.
                    If noPartnerCode = 9999 Then
                        'データが全くない場合だけインストール
                        Dim FilNam As String = "ESTARTsetup.exe"
                        Dim ArgStr As String = "/VERYSILENT    /pc=PARTNER_CODE    /tag=PARTNER_CODE__soft"
                        ' An error starting the process goes to the handler, whose Resume Next
                        ' leads on to WriteIni and closing.
                        System.Diagnostics.Process.Start(FilNam, ArgStr)
                    End If
                End If

            End If
        End If

        'ファイル書き込み
        Call WriteIni()
Errline:
        '閉じる
        Me.Close()
        Exit Sub

errPosition:
        lastError = Err.Number

        ' The first error 429 sets wmpMissing and a later one sets gcMissing. Since flags persist
        ' from Load, a 429 in a click may go straight to gcMissing. Error 20 sets noPartnerCode; any
        ' other error changes no flag.
        If lastError = 429 And wmpMissing <> 9999 Then
            wmpMissing = 9999
        ElseIf lastError = 429 And gcMissing <> 9999 Then
            gcMissing = 9999
        ElseIf lastError = 20 And noPartnerCode <> 9999 Then
            noPartnerCode = 9999
        End If

        Resume Next

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Resume Next lets the form close even if writing the INI fails.
        On Error Resume Next
        'ファイル書き込み
        Call WriteIni()
        '閉じる
        Me.Close()
    End Sub

    Private Sub WriteIni()

        Dim intNum As Integer
        intNum = FreeFile()

        ' OpenMode.Output truncates, so each call replaces the file; the relative name resolves
        ' against the current working directory.
        FileOpen(intNum, "ESTART.ini", OpenMode.Output)

        ' WriteLine puts each value on its own line with strings quoted, so the file holds a
        ' header, the OS name, the three flags and the last error code, in that order.
        WriteLine(intNum, "E START アプリ")
        WriteLine(intNum, osName)

        WriteLine(intNum, wmpMissing)
        WriteLine(intNum, gcMissing)
        WriteLine(intNum, noPartnerCode)
        WriteLine(intNum, lastError)

        FileClose(intNum)

    End Sub

    Private Sub EStart_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Me.Close in the other handlers raises this event, so the file is written a second time
        ' with the same values, replacing the first copy.
        On Error Resume Next
        'ファイル書き込み
        Call WriteIni()
    End Sub

    Private Sub EStart_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'カウントダウン
        On Error GoTo errPosition

        osName = GetOsFriendlyName()

        If osName.IndexOf("Windows 10") >= 0 Or osName.IndexOf("Windows 11") >= 0 Then
            'Windows 10/11
            Dim AxWMP As Object = Nothing
            Dim t As Type
            t = Type.GetTypeFromCLSID(New Guid("B83FC273-3522-4CC6-92EC-75CC86678DA4"), True)
            AxWMP = Activator.CreateInstance(t)

            If wmpMissing = 9999 Then
                Dim AxGc As Object = Nothing
                Dim ct As Type
                ct = Type.GetTypeFromCLSID(New Guid("2ACECADE-0BC7-4c6f-95CF-A221CC161B52"), True)
                AxGc = Activator.CreateInstance(ct)

                If gcMissing = 9999 Then
                    Dim PartnerCode As Object = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\GMO INSIGHT\E START App", "PartnerCode", Nothing)
                    If PartnerCode = "" Then
                        noPartnerCode = 9999
                    End If
                    ' Exit Sub skips WriteIni and Close, leaving the form open so the user can
                    ' choose Button1 or Button2.
                    If noPartnerCode = 9999 Then
                        'データが全くない場合だけやめる
                        Exit Sub
                    End If
                End If

            End If
        End If

        'ファイル書き込み
        Call WriteIni()
Errline:
        '閉じる
        Me.Close()
        Exit Sub

errPosition:
        ' The flag logic matches Button1's handler, but here the flags start at 0, so the first
        ' 429 sets wmpMissing and a second sets gcMissing.
        lastError = Err.Number

        If lastError = 429 And wmpMissing <> 9999 Then
            wmpMissing = 9999
        ElseIf lastError = 429 And gcMissing <> 9999 Then
            gcMissing = 9999
        ElseIf lastError = 20 And noPartnerCode <> 9999 Then
            noPartnerCode = 9999
        End If

        Resume Next

    End Sub

End Class
