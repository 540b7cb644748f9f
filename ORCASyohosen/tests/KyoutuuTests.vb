''' <summary>basNetKyoutuu through its callers: the option settings in the ini, era dates, the name search rule, the log.</summary>
Public Class KyoutuuTests

    ''' <summary>
    ''' Code page 932 is the Shift_JIS encoding the module writes, so the test reads files back the
    ''' same way.
    ''' </summary>
    Private Shared ReadOnly encSJIS As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)

    <Fact>
    Public Sub PutSys_GetSys_RoundTripInShiftJis_KeepingOtherSections()
        Dim strIni As String = System.IO.Path.Combine(Get_AppPath2(), Get_AppExeName2() & ".ini")
        ' The old bytes are kept so Finally can restore the file exactly, or delete it when there
        ' was none.
        Dim bytOld() As Byte = If(System.IO.File.Exists(strIni), System.IO.File.ReadAllBytes(strIni), Nothing)
        Try
            ' This key is written first, so the test shows whether the later writes leave a
            ' section they don't touch intact.
            WritePrivateProfileString("KyoutuuTest", "Key", "残す", strIni)
            strPrinterName = "PDF" : strHospAddress = "東京都千代田区1-1" : strHospName = "山田医院"
            strHospTel = "03-1234-5678" : strHospKen = "13" : strHospTen = "1" : strHospCode = "1234567"
            Put_Sys()
            strPrinterName = "" : strHospAddress = "" : strHospName = "" : strHospTel = "" : strHospKen = "" : strHospTen = "" : strHospCode = ""
            ' The fields are cleared before Get_Sys, so the assertion passes only if the values
            ' really came from the file.
            Get_Sys()

            Assert.Equal({"PDF", "東京都千代田区1-1", "山田医院", "03-1234-5678", "13", "1", "1234567"},
                         {strPrinterName, strHospAddress, strHospName, strHospTel, strHospKen, strHospTen, strHospCode})
            Assert.Contains("HospName=山田医院", System.IO.File.ReadAllLines(strIni, encSJIS))
            Dim sb As New System.Text.StringBuilder(256)
            ' The result counts characters: two kanji give 2, though Shift_JIS stores them in four
            ' bytes.
            Assert.Equal(2, GetPrivateProfileString("KyoutuuTest", "Key", "", sb, 256, strIni))
            Assert.Equal("残す", sb.ToString)
            ' Win32 rules: the default for a missing key, the value cut to nSize-1 characters.
            Assert.Equal(3, GetPrivateProfileString("Option", "None", "def", sb, 256, strIni))
            Assert.Equal("def", sb.ToString)
            ' nSize 3 leaves room for two characters, so the four-character value comes back as
            ' its first two.
            Assert.Equal(2, GetPrivateProfileString("Option", "HospName", "", sb, 3, strIni))
            Assert.Equal("山田", sb.ToString)
        Finally
            If bytOld Is Nothing Then System.IO.File.Delete(strIni) Else System.IO.File.WriteAllBytes(strIni, bytOld)
        End Try
    End Sub

    <Fact>
    Public Sub EraDates_OfEachEra()
        ' The pairs sit on both sides of each era change, testing where GetEra switches and that
        ' the first year prints as 01.
        Dim dicDays As New Dictionary(Of String, String) From {
            {"19000101", "明治33年01月01日"}, {"19120730", "大正01年07月30日"}, {"19750102", "昭和50年01月02日"},
            {"19890107", "昭和64年01月07日"}, {"19890108", "平成01年01月08日"}, {"20190430", "平成31年04月30日"},
            {"20190501", "令和01年05月01日"}}
        For Each kv In dicDays
            Dim dtW As Date = Date.ParseExact(kv.Key, "yyyyMMdd", Nothing)
            Assert.Equal(kv.Value, CovertData_YYYYMMDD_Wareki(kv.Key, 1))
            ' Print_Syohosen hands the text to ToString as a format: it must come back unchanged.
            Assert.Equal(kv.Value, dtW.ToString(FormatJPCalendar(dtW, 1)))
        Next
        ' The birth date of the name search: era text read back as yyyyMMdd.
        Assert.Equal("19700105", CovertData_YYYYMMDD2("S45/1/5", "yyyyMMdd"))
    End Sub

    <Fact>
    Public Sub CharacterSet_KanjiSearchesName_KanaSearchesKananame()
        ' Kanji give 3 and full-width katakana give 2. Half-width katakana, including the voiced
        ' mark, stays at 1.
        Assert.Equal(3, Check_CharacterSet("山田"))
        Assert.Equal(2, Check_CharacterSet("ヤマダ"))
        Assert.Equal(1, Check_CharacterSet("ﾔﾏﾀﾞ"))
    End Sub

    <Fact>
    Public Sub WriteLogData_AppendsLineInMonthFolder()
        ' The expected path is the program folder, then log, the month folder, and the day number
        ' with .csv.
        Dim strFile As String = System.IO.Path.Combine(Get_AppPath2(), "log", Now.ToString("yyyyMM"), Today.Day.ToString("00") & ".csv")
        Write_LogData("印刷", "00001")
        ' Last checks only the line just appended, because earlier runs on the same day leave
        ' their lines in the same file.
        Dim strLast As String = System.IO.File.ReadAllLines(strFile, encSJIS).Last
        Assert.StartsWith(Today.ToString("yyyy/MM/dd"), strLast)
        Assert.EndsWith(",印刷,00001", strLast)
    End Sub

End Class
