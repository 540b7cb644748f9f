' Exercises the trial check by writing the FirstDay value under the Pass section of the ini file,
' then either opening frmMain through OpenMain or showing frmKaniPass directly on the shared UI
' thread. No dialog waits for input: TestHost's timer closes it and records its title in Captions.
' Each test clears Captions first, then checks it along with intUserComplet and the label text.
' The theory removes FirstDay afterwards, while the first-start test leaves today's date stored.
Imports System.Globalization

''' <summary>The trial check (frmKaniPass) as frmMain_Load runs it, and the refused pass.</summary>
Public Class PassTests

    Private Shared Function IniFile() As String
        Return Get_AppPath2() & "\" & Get_AppExeName2() & ".ini"
    End Function

    Private Shared Function DayText(ByVal dt As Date) As String
        ' The invariant culture keeps the slashes, because in a custom format "/" is replaced by
        ' the culture's date separator.
        Return dt.ToString("yyyy/MM/dd", CultureInfo.InvariantCulture)
    End Function

    <Fact>
    Public Sub FirstStart_KeepsTodayAndRunsAsTrial()
        ' A Nothing value deletes the key, so the load below meets no stored day and is expected
        ' to write today's date back.
        WritePrivateProfileString("Pass", "FirstDay", Nothing, IniFile())
        SyncLock Captions : Captions.Clear() : End SyncLock

        Dim main As frmMain = OpenMain()
        Try
            Assert.Contains("試用版", Captions)
            Assert.Equal(0, intUserComplet)
            Assert.EndsWith(" - 試用中", Ui(Function() main.Text))
            Dim sb As New System.Text.StringBuilder(256)
            GetPrivateProfileString("Pass", "FirstDay", "", sb, 256, IniFile())
            Assert.Equal(DayText(Today), sb.ToString)
        Finally
            CloseMain(main)
        End Try
    End Sub

    ' Tested on the dialog itself: frmMain_Load ends the process once the trial is over.
    <Theory>
    <InlineData("-9", 0, "残り 1 日")>
    <InlineData("-10", -1, "終了")>
    <InlineData("1", -1, "終了")>
    <InlineData("2020/13/45", -1, "終了")>
    Public Sub FirstDay_DecidesTrial(ByVal strDay As String, ByVal intExpected As Integer, ByVal strLabel As String)
        ' Numeric cases are day offsets from today: "-9" gives the date nine days ago, "-10" ten
        ' days ago and "1" tomorrow. With intFreeDay at 10, -9 expects 残り 1 日 and the others 終了. A
        ' non-numeric value such as "2020/13/45" is written as is.
        If IsNumeric(strDay) Then strDay = DayText(Today.AddDays(CInt(strDay)))
        WritePrivateProfileString("Pass", "FirstDay", strDay, IniFile())
        Try
            intFreeDay = 10
            ' Starting from 2 makes the expected 0 or -1 show that the dialog wrote the flag.
            intUserComplet = 2
            Dim strText As String = Ui(Function()
                                           ' Shown and read within one UI call, and Using disposes
                                           ' the form before control returns to the test.
                                           Using f As New frmKaniPass
                                               f.Show()
                                               Return f.lblMessage.Text
                                           End Using
                                       End Function)
            Assert.Equal(intExpected, intUserComplet)
            Assert.Contains(strLabel, strText)
        Finally
            WritePrivateProfileString("Pass", "FirstDay", Nothing, IniFile())
        End Try
    End Sub

    <Fact>
    Public Sub TypedPass_IsRefused()
        intFreeDay = 10
        SyncLock Captions : Captions.Clear() : End SyncLock
        Ui(Sub()
               Using f As New frmKaniPass
                   f.Show()
                   f.txtPass.Text = "1234-5678-9012"
                   f.cmdPass.PerformClick()
               End Using
           End Sub)
        Assert.Contains("パス認証", Captions)
        ' Only rules out 1, the value the refused pass must not reach.
        Assert.NotEqual(1, intUserComplet)
    End Sub
End Class
