''' <summary>
''' Supplies the program's file, INI, date, character-class, printer, download and log helpers in
''' plain .NET. The INI reader and writer scan the file line by line in Shift_JIS and match section
''' and key names without regard to case. The writer reads and rewrites the whole file on every
''' call, so each write in a sequence sees the result of the one before it. Paths written with
''' backslashes pass through Get_LocalPath, so the same strings also work where the separator is
''' '/'. The date helpers turn text into dates and dates into era text, and callers use that text
''' for display or as a ToString format.
''' </summary>
Module basNetKyoutuu

    '**INIファイルとログの文字コード(Shift_JIS)
    Private encSJIS As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)

    '**プログラム名(拡張子なし)。テストランナーから呼ばれてもこのプログラムの名前
    Public Function Get_AppExeName2() As String
        Return GetType(basNetKyoutuu).Assembly.GetName().Name
    End Function

    '**プログラムがあるフォルダ(最後の区切り文字なし)
    Public Function Get_AppPath() As String
        ' Both separators are trimmed, so callers can append "\" and a file name without doubling
        ' the separator.
        Return Application.StartupPath.TrimEnd("\"c, "/"c)
    End Function

    Public Function Get_AppPath2() As String
        Return Get_AppPath()
    End Function

    '**"\"区切りのパスをこのOSの区切りにする
    Private Function Get_LocalPath(ByVal strPath As String) As String
        ' On Windows this replaces "\" with itself. Elsewhere it maps every backslash, including
        ' one inside a file name.
        Return strPath.Replace("\"c, System.IO.Path.DirectorySeparatorChar)
    End Function

    Public Function File_Found(ByVal strFile As String) As Boolean
        Return System.IO.File.Exists(Get_LocalPath(strFile))
    End Function

    '**起動時のコマンドライン(exeの後ろ)。なければ""
    Public Function Get_CommandLine() As String
        Dim strArgs() As String = Environment.GetCommandLineArgs()
        ' Element 0 is the program itself, so a length of 1 or less means there are no arguments.
        If strArgs.Length <= 1 Then Return ""
        ' Arguments are rejoined with single spaces, so an argument that contained spaces comes
        ' back without its quotes.
        Return String.Join(" ", strArgs, 1, strArgs.Length - 1)
    End Function

    '**INIファイルから読む(Win32と同じ: 無ければ既定値、nSize-1文字まで、文字数を返す)
    Public Function GetPrivateProfileString(ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As System.Text.StringBuilder, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
        ' The default is what's returned when the file, section or key is missing. A Nothing
        ' default counts as "".
        Dim strValue As String = If(lpDefault, "")
        Dim strSection As String = ""
        Dim strFile As String = Get_LocalPath(lpFileName)
        Dim intPos As Integer

        If System.IO.File.Exists(strFile) Then
            For Each strLine As String In System.IO.File.ReadAllLines(strFile, encSJIS)
                strLine = strLine.Trim
                intPos = strLine.IndexOf("=")
                ' Headers are tested before keys, so a header containing '=' is still a header.
                ' Each header replaces strSection, so a key matches only inside its own section.
                If strLine.StartsWith("[") AndAlso strLine.EndsWith("]") Then
                    strSection = strLine.Substring(1, strLine.Length - 2).Trim
                ElseIf intPos > 0 AndAlso String.Equals(strSection, lpAppName, StringComparison.OrdinalIgnoreCase) _
                    AndAlso String.Equals(strLine.Substring(0, intPos).Trim, lpKeyName, StringComparison.OrdinalIgnoreCase) Then
                    ' intPos > 0 skips lines without '=' and lines that start with it. Exit For
                    ' makes the first matching key win, and later duplicates are ignored.
                    strValue = strLine.Substring(intPos + 1).Trim
                    '**両端の引用符を外す
                    If strValue.Length >= 2 AndAlso strValue.StartsWith("""") AndAlso strValue.EndsWith("""") Then
                        strValue = strValue.Substring(1, strValue.Length - 2)
                    End If
                    Exit For
                End If
            Next
        End If

        ' With nSize 3, two characters are kept. With nSize 0 or less, Max(-1, 0) gives an empty
        ' result. The limit counts characters, not bytes.
        If strValue.Length > nSize - 1 Then strValue = strValue.Substring(0, Math.Max(nSize - 1, 0))
        ' The builder is emptied first, so a reused StringBuilder never keeps text from an earlier
        ' call.
        lpReturnedString.Length = 0
        lpReturnedString.Append(strValue)
        Return strValue.Length
    End Function

    '**INIファイルに書く(Win32と同じ: lpStringがNothingならキー削除、lpKeyNameがNothingならセクション削除)
    '**他の行はそのまま。ファイルが無ければ作る。成功で1、失敗で0
    Public Function WritePrivateProfileString(ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer
        Dim strFile As String = Get_LocalPath(lpFileName)
        Dim lstLines As New List(Of String)
        Dim blnIn As Boolean = False
        Dim blnDone As Boolean = False
        Dim intLast As Integer = -1          'セクション内の最後の行
        Dim intPos As Integer
        Dim strLine As String
        Dim ii As Integer = 0

        Try
            ' A missing file starts as an empty list, so the final write creates it.
            If System.IO.File.Exists(strFile) Then lstLines.AddRange(System.IO.File.ReadAllLines(strFile, encSJIS))

            ' The index is advanced by hand because RemoveAt shifts later lines down. Continue Do
            ' rereads the same index instead of skipping the line that moved into it.
            Do While ii < lstLines.Count
                strLine = lstLines(ii).Trim
                intPos = strLine.IndexOf("=")
                If strLine.StartsWith("[") AndAlso strLine.EndsWith("]") Then
                    ' Every header resets blnIn, so the flag ends at the next header. A section
                    ' name that appears twice is treated as one section.
                    blnIn = String.Equals(strLine.Substring(1, strLine.Length - 2).Trim, lpAppName, StringComparison.OrdinalIgnoreCase)
                End If
                ' Deleting a section removes its header and every line up to the next header,
                ' including blank and comment lines.
                If blnIn AndAlso lpKeyName Is Nothing Then
                    lstLines.RemoveAt(ii)
                    Continue Do
                End If
                If blnIn AndAlso intPos > 0 AndAlso String.Equals(strLine.Substring(0, intPos).Trim, lpKeyName, StringComparison.OrdinalIgnoreCase) Then
                    If lpString Is Nothing Then
                        lstLines.RemoveAt(ii)
                        Continue Do
                    End If
                    ' The line is rebuilt from the given key and value, which drops the old
                    ' spacing and quotes. Every matching line in the section is replaced.
                    lstLines(ii) = lpKeyName & "=" & lpString
                    blnDone = True
                End If
                ' Only nonblank lines count, so a new key goes right after the section's last
                ' entry and before the blank lines that follow. The header counts too, so an empty
                ' section still has a position. Lines are removed only when nothing will be
                ' inserted, so intLast stays a valid index.
                If blnIn AndAlso strLine.Length > 0 Then intLast = ii
                ii += 1
            Loop

            If Not blnDone AndAlso lpKeyName IsNot Nothing AndAlso lpString IsNot Nothing Then
                If intLast < 0 Then
                    ' When no section is found, the header is added at the end of the file and the
                    ' key goes directly after it.
                    lstLines.Add("[" & lpAppName & "]")
                    intLast = lstLines.Count - 1
                End If
                lstLines.Insert(intLast + 1, lpKeyName & "=" & lpString)
            End If

            ' The file ends with CRLF after its last line. Any exception while reading or writing
            ' turns into the result 0.
            System.IO.File.WriteAllText(strFile, String.Join(vbCrLf, lstLines) & vbCrLf, encSJIS)
            Return 1
        Catch ex As Exception
            Return 0
        End Try
    End Function

    '**文字種: 0 空, 1 半角のみ, 2 全角(かな等、漢字なし), 3 漢字を含む
    Public Function Check_CharacterSet(ByVal strWData As String) As Integer
        Dim intRet As Integer = 0
        ' The function returns at the first kanji, so later characters can't lower a 3.
        For Each c As Char In strWData
            Dim intCode As Integer = AscW(c)
            ' These are the CJK unified ideographs (including Extension A), the compatibility
            ' ideographs and 々〆〇. Surrogates stand for characters outside the BMP.
            If (intCode >= &H3400 AndAlso intCode <= &H9FFF) OrElse (intCode >= &HF900 AndAlso intCode <= &HFAFF) _
                OrElse (intCode >= &H3005 AndAlso intCode <= &H3007) OrElse Char.IsSurrogate(c) Then
                Return 3
            ElseIf intCode <= &H7E OrElse (intCode >= &HFF61 AndAlso intCode <= &HFF9F) Then
                ' Max keeps a 2 found earlier. For example, "カa" gives 2 for カ, and the 'a'
                ' doesn't drop it to 1.
                intRet = Math.Max(intRet, 1)
            Else
                intRet = 2
            End If
        Next
        ' An empty string never enters the loop, so it returns 0.
        Return intRet
    End Function

    '**日付文字列("S45/1/5", "1970/01/05" 等)を指定書式に。読めなければ""
    Public Function CovertData_YYYYMMDD2(ByVal strWDate As String, ByVal strFormat As String) As String
        Try
            ' Parsing follows the current culture's rules. Unreadable text, or a format string
            ' ToString rejects, throws and gives "".
            Return Convert.ToDateTime(strWDate).ToString(strFormat)
        Catch ex As Exception
            Return ""
        End Try
    End Function

    '**yyyyMMdd を和暦に(intType は FormatJPCalendar と同じ)。読めなければ""
    Public Function CovertData_YYYYMMDD_Wareki(ByVal strWDate As String, ByVal intType As Integer) As String
        Dim dtW As DateTime
        ' The exact format with the invariant culture makes 7-digit or slash-separated input fail
        ' instead of being guessed.
        If DateTime.TryParseExact(strWDate, "yyyyMMdd", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, dtW) = False Then
            Return ""
        End If
        Return FormatJPCalendar(dtW, intType)
    End Function

    '**和暦 "昭和50年01月02日"(元号名+2桁の年月日)。書式文字を含まないので ToString の書式にも使える
    '**intType: 1 この形(他の値も同じ)。明治より前は""
    Public Function FormatJPCalendar(ByVal dtW As DateTime, ByVal intType As Integer) As String
        Dim calJP As New Globalization.JapaneseCalendar
        Dim intEra As Integer
        Try
            ' GetEra numbers the eras from 1, so (era - 1) * 2 picks the era's two characters. For
            ' example, era 4 gives Substring(6, 2).
            intEra = calJP.GetEra(dtW)
            Return "明治大正昭和平成令和".Substring((intEra - 1) * 2, 2) & calJP.GetYear(dtW).ToString("00") & "年" _
                & dtW.Month.ToString("00") & "月" & dtW.Day.ToString("00") & "日"
        Catch ex As Exception
            Return ""
        End Try
    End Function

    '**プリンタ名をコンボに入れる。件数を返す
    Public Function Add_PrinterName2WAKOComb(ByVal cmbW As ComboBox) As Integer
        ' The combo is cleared first, so a failure partway leaves only the printers listed before
        ' it.
        cmbW.Items.Clear()
        Try
            For Each strName As String In System.Drawing.Printing.PrinterSettings.InstalledPrinters
                cmbW.Items.Add(strName)
            Next
        Catch ex As Exception
        End Try
        ' This is the number of names actually added, which is 0 when listing fails at once.
        Return cmbW.Items.Count
    End Function

    '**ダウンロード。成功で""、失敗はエラーメッセージ(失敗時はファイルを作らない)
    Public Function DownLoadFile_VBOnly(ByVal strURL As String, ByVal strFile As String) As String
        Try
            Using wbc As New System.Net.WebClient()
                ' DownloadData returns the whole body before WriteAllBytes runs. An existing file
                ' is overwritten only after the download succeeds.
                System.IO.File.WriteAllBytes(Get_LocalPath(strFile), wbc.DownloadData(strURL))
            End Using
            Return ""
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function

    '**ログ追記: strFolder\yyyyMM\strFile に "日時,データ,データ2"
    Public Function Put_LogData_MonthInDay(ByVal strFolder As String, ByVal strFile As String, ByVal strWData As String, ByVal strWData2 As String) As Integer
        ' The month folder is taken from the time of the call.
        Dim strDir As String = System.IO.Path.Combine(Get_LocalPath(strFolder), Now.ToString("yyyyMM"))
        Try
            ' CreateDirectory does nothing for an existing folder, so it's safe to call on every
            ' append.
            System.IO.Directory.CreateDirectory(strDir)
            ' The values are joined with commas exactly as given. AppendAllText creates the file
            ' on first use.
            System.IO.File.AppendAllText(System.IO.Path.Combine(strDir, strFile), _
                Now.ToString("yyyy/MM/dd HH:mm:ss") & "," & strWData & "," & strWData2 & vbCrLf, encSJIS)
            ' The result is 0 when the line is written and -1 on any exception.
            Return 0
        Catch ex As Exception
            Return -1
        End Try
    End Function

End Module
