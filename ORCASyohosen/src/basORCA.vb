' Holds the database connection settings and the clinic's master data as module fields.
' Get_Sys_ORCA2 and Put_Sys_ORCA2 move the settings between these fields and the [ORCA] section of
' the program's ini through the INI helpers. Create_Connection_Npgsql2 turns the settings into a
' connection string, so the settings must be loaded before the shared NpgsqlConn is built and
' opened. Once that connection is open, the ORCA_Get_* functions read tbl_syskanri through
' Get_SysKanri and cut fixed-width fields out of each record by EUC-JP byte position with
' Get_ByteField. They fill the 1-based arrays and the clinic strings from those fields.
' Convert_ORCADate_Wareki2 turns stored yyyyMMdd dates into era text for display.
Imports Npgsql

Module basORCA

    ' 患者検索画面で選ばれた患者番号（選ばずに閉じたときは空）
    Public strNowORCAkanjyaCode As String = ""

    ' ORCA接続設定（ini の [ORCA]）
    Public strORCAIPAddress As String = ""
    Public strORCAPort As String = ""
    Public strORCADBName As String = ""
    Public strORCAUser As String = ""
    Public strORCAPassword As String = ""

    ' 診療科（1 から intORCAKaCount まで）
    Public intORCAKaCount As Integer = 0
    ''' <summary>
    ''' Element 0 is never filled. ReDim sizes these arrays to count + 1, and ORCA_Get_Ka_Data2
    ''' returns the count without storing it in intORCAKaCount.
    ''' </summary>
    Public strORCAKaCode(0) As String
    Public strORCAKaName(0) As String

    ' 医師（1 から intORCADoctorCount まで）
    Public intORCADoctorCount As Integer = 0
    Public strORCADoctorName(0) As String
    Public strORCADoctorMayakuNum(0) As String

    ' 医療機関情報
    Public strORCAHospitalName As String = ""
    Public strORCAHospitalAddress As String = ""
    Public strORCAHospitalTel As String = ""
    Public strORCAHospitalKenCode As String = ""
    Public strORCAHospitalTensu As String = ""
    Public strORCAHospitalCode As String = ""
    Public strORCAHospitalZip As String = ""

    ''' <summary>
    ''' Patient numbers are only trimmed, with no padding, so " 00001 " and "00001" match.
    ''' </summary>
    Public Function Create_OrcaKanjyaCode(ByVal strWCode As String) As String
        Return strWCode.Trim
    End Function

    ''' <summary>
    ''' ORCA's yyyyMMdd date (text or a reader value) as an era date such as "S45/01/05", which
    ''' Convert.ToDateTime and IsDate read back. Null, empty or invalid gives "".
    ''' </summary>
    Public Function Convert_ORCADate_Wareki2(ByVal objWDate As Object) As String
        Dim dtmWDate As DateTime
        Dim calJP As New Globalization.JapaneseCalendar

        ' IsDBNull covers reader values from a NULL column.
        If objWDate Is Nothing OrElse IsDBNull(objWDate) Then
            Return ""
        End If

        ' Trim lets padded character columns parse.
        If DateTime.TryParseExact(objWDate.ToString.Trim, "yyyyMMdd", Globalization.CultureInfo.InvariantCulture, _
                                  Globalization.DateTimeStyles.None, dtmWDate) = False Then
            Return ""
        End If

        ' GetEra counts from 1, so era 3 picks the third letter of "MTSHR". The year within the
        ' era is printed as two digits.
        Try
            ' 元号の記号(Convert.ToDateTime が "S45/01/05" の形で読み戻せる)
            Return "MTSHR".Substring(calJP.GetEra(dtmWDate) - 1, 1) & calJP.GetYear(dtmWDate).ToString("00") & "/" & _
                dtmWDate.Month.ToString("00") & "/" & dtmWDate.Day.ToString("00")
        Catch ex As ArgumentOutOfRangeException
            ' 明治より前は西暦のまま
            Return dtmWDate.ToString("yyyy/MM/dd", Globalization.CultureInfo.InvariantCulture)
        End Try
    End Function

    Public Function Get_Sys_ORCA2() As Integer
        Dim wIniFile As String
        Dim RetInt As Integer
        Dim sb As New System.Text.StringBuilder
        sb.Capacity = 256

        ' The ini sits next to the program and is named after its assembly, the same file that
        ' frmKaniPass and the tests use.
        wIniFile = Get_AppPath2() & "\" & Get_AppExeName2() & ".ini"

        ' Each key defaults to "". The capacity of 256 cuts a value to 255 characters.
        RetInt = GetPrivateProfileString("ORCA", "IPAddress", "", sb, sb.Capacity, wIniFile)
        strORCAIPAddress = sb.ToString
        RetInt = GetPrivateProfileString("ORCA", "Port", "", sb, sb.Capacity, wIniFile)
        strORCAPort = sb.ToString
        RetInt = GetPrivateProfileString("ORCA", "DBName", "", sb, sb.Capacity, wIniFile)
        strORCADBName = sb.ToString
        RetInt = GetPrivateProfileString("ORCA", "User", "", sb, sb.Capacity, wIniFile)
        strORCAUser = sb.ToString
        RetInt = GetPrivateProfileString("ORCA", "Password", "", sb, sb.Capacity, wIniFile)
        strORCAPassword = sb.ToString

        Return 0
    End Function

    Public Function Put_Sys_ORCA2() As Integer
        Dim wIniFile As String
        Dim RetInt As Integer

        wIniFile = Get_AppPath2() & "\" & Get_AppExeName2() & ".ini"

        ' Each call rereads and rewrites the ini, and other sections are kept. A Nothing field
        ' would delete its key instead of writing it.
        RetInt = WritePrivateProfileString("ORCA", "IPAddress", strORCAIPAddress, wIniFile)
        RetInt = WritePrivateProfileString("ORCA", "Port", strORCAPort, wIniFile)
        RetInt = WritePrivateProfileString("ORCA", "DBName", strORCADBName, wIniFile)
        RetInt = WritePrivateProfileString("ORCA", "User", strORCAUser, wIniFile)
        RetInt = WritePrivateProfileString("ORCA", "Password", strORCAPassword, wIniFile)

        Return 0
    End Function

    ''' <summary>
    ''' The Npgsql connection string from the [ORCA] settings; an empty port is 5432 and an empty
    ''' database name is orca.
    ''' </summary>
    Public Function Create_Connection_Npgsql2() As String
        Dim csb As New NpgsqlConnectionStringBuilder

        csb.Host = strORCAIPAddress.Trim
        If strORCAPort.Trim.Length = 0 Then
            csb.Port = 5432
        Else
            ' A port that isn't a number makes CInt throw to the caller.
            csb.Port = CInt(strORCAPort.Trim)
        End If
        If strORCADBName.Trim.Length = 0 Then
            csb.Database = "orca"
        Else
            csb.Database = strORCADBName.Trim
        End If
        csb.Username = strORCAUser.Trim
        ' The password is the only setting that isn't trimmed, so any spaces in it are kept.
        csb.Password = strORCAPassword

        Return csb.ConnectionString
    End Function

    ''' <summary>診療科（tbl_syskanri 1005、区分コードが診療科コード）。件数を返す。</summary>
    Public Function ORCA_Get_Ka_Data2() As Integer
        ' "%" matches every kbncd, so every valid department row is read.
        Dim lstWData As List(Of String()) = Get_SysKanri("1005", "%")
        Dim ii As Integer

        ' For 2 rows, the arrays have indexes 0 to 2, and row ii - 1 of the list fills index ii.
        ReDim strORCAKaCode(lstWData.Count)
        ReDim strORCAKaName(lstWData.Count)
        For ii = 1 To lstWData.Count
            strORCAKaCode(ii) = lstWData(ii - 1)(0)
            ' The department name is bytes 1 to 80 of the record.
            strORCAKaName(ii) = Get_ByteField(lstWData(ii - 1)(1), 1, 80)
        Next

        Return lstWData.Count
    End Function

    ''' <summary>医師（tbl_syskanri 1010 の職員のうち区分コードが 1 で始まるもの）。件数を返す。</summary>
    Public Function ORCA_Get_Doctor() As Integer
        ' "1%" keeps only the staff whose kbncd starts with 1.
        Dim lstWData As List(Of String()) = Get_SysKanri("1010", "1%")
        Dim ii As Integer

        ReDim strORCADoctorName(lstWData.Count)
        ReDim strORCADoctorMayakuNum(lstWData.Count)
        For ii = 1 To lstWData.Count
            ' A record shorter than byte 286 gives "" for the second field, and the name is still
            ' kept.
            strORCADoctorName(ii) = Get_ByteField(lstWData(ii - 1)(1), 97, 176)
            strORCADoctorMayakuNum(ii) = Get_ByteField(lstWData(ii - 1)(1), 286, 325)
        Next

        Return lstWData.Count
    End Function

    ''' <summary>医療機関の基本情報（1001）。見つかれば 0、なければ -1（値は空になる）。</summary>
    Public Function ORCA_GET_HospitalData1() As Integer
        ' LIKE treats '*' as an ordinary character, so only a kbncd that is exactly "*" matches.
        Dim lstWData As List(Of String()) = Get_SysKanri("1001", "*")

        ' The fields are cleared before the query, so a missing row leaves "" rather than the
        ' values from an earlier call.
        strORCAHospitalKenCode = ""
        strORCAHospitalTensu = ""
        strORCAHospitalCode = ""
        strORCAHospitalName = ""
        If lstWData.Count = 0 Then
            Return -1
        End If

        ' Only the first row in hospnum, kbncd order is used.
        strORCAHospitalKenCode = Get_ByteField(lstWData(0)(1), 1, 2)
        strORCAHospitalTensu = Get_ByteField(lstWData(0)(1), 3, 3)
        strORCAHospitalCode = Get_ByteField(lstWData(0)(1), 4, 10)
        strORCAHospitalName = Get_ByteField(lstWData(0)(1), 36, 155)

        Return 0
    End Function

    ''' <summary>医療機関の所在地と電話（1002）。見つかれば 0、なければ -1（値は空になる）。</summary>
    Public Function ORCA_GET_HospitalData2() As Integer
        Dim lstWData As List(Of String()) = Get_SysKanri("1002", "*")

        strORCAHospitalZip = ""
        strORCAHospitalAddress = ""
        strORCAHospitalTel = ""
        If lstWData.Count = 0 Then
            Return -1
        End If

        ' The zip code, address and telephone take consecutive byte ranges of the same record.
        strORCAHospitalZip = Get_ByteField(lstWData(0)(1), 1, 7)
        strORCAHospitalAddress = Get_ByteField(lstWData(0)(1), 8, 207)
        strORCAHospitalTel = Get_ByteField(lstWData(0)(1), 208, 222)

        Return 0
    End Function

    ''' <summary>
    ''' The tbl_syskanri rows of one kanricd whose kbncd is LIKE strWKbnCD and that are valid today,
    ''' as {kbncd, kanritbl}, on the shared connection. An error shows its message and gives no rows.
    ''' </summary>
    Private Function Get_SysKanri(ByVal strWKanriCD As String, ByVal strWKbnCD As String) As List(Of String())
        Dim lstWData As New List(Of String())
        Dim strToday As String = Today.ToString("yyyyMMdd", Globalization.CultureInfo.InvariantCulture)

        Try
            ' The connection holds one open reader at a time, so any reader left by
            ' Execute_QueryNpgSQL is closed first.
            Call Close_NpgsqlDataRdr()

            ' RTRIM lets a pattern without a wildcard, such as "*", equal a padded kbncd. The
            ' validity dates are compared as 8-digit text, whose order is the same as date order.
            Using cmd As New NpgsqlCommand("SELECT kbncd, kanritbl FROM tbl_syskanri WHERE kanricd=@kanricd AND RTRIM(kbncd) LIKE @kbncd" & _
                                           " AND styukymd<=@today AND edyukymd>=@today ORDER BY hospnum, kbncd", NpgsqlConn)
                cmd.Parameters.AddWithValue("kanricd", strWKanriCD)
                cmd.Parameters.AddWithValue("kbncd", strWKbnCD)
                cmd.Parameters.AddWithValue("today", strToday)
                Using rdr As NpgsqlDataReader = cmd.ExecuteReader()
                    Do While rdr.Read
                        ' A NULL kanritbl becomes "" through ToString, which Get_ByteField then
                        ' turns into "" for every field.
                        lstWData.Add(New String() {rdr("kbncd").ToString.Trim, rdr("kanritbl").ToString})
                    Loop
                End Using
            End Using

        Catch ex As Exception
            ' An exception while reading returns the rows added before it, after the message is
            ' shown.
            MessageBox.Show(ex.Message, "エラー発生", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

        Return lstWData
    End Function

    ''' <summary>
    ''' Bytes intWFrom to intWTo (1-based, EUC-JP widths as ORCA stores them) of a fixed-width
    ''' record, trimmed; "" when the record is shorter.
    ''' </summary>
    Private Function Get_ByteField(ByVal strWRecord As String, ByVal intWFrom As Integer, ByVal intWTo As Integer) As String
        Dim encEUC As System.Text.Encoding = System.Text.Encoding.GetEncoding("euc-jp")
        ' The record is re-encoded, so each full-width character takes two bytes, matching the
        ' stored layout.
        Dim bytWRecord() As Byte = encEUC.GetBytes(strWRecord)

        ' A record that ends before intWFrom gives "" instead of an out-of-range error.
        If bytWRecord.Length < intWFrom Then
            Return ""
        End If

        ' The end is clipped to the record. For a 50-byte record and bytes 36 to 155, Min(155, 50)
        ' - 36 + 1 = 15 bytes are read from index 35. A range that splits a two-byte character
        ' decodes that half as a replacement character.
        Return encEUC.GetString(bytWRecord, intWFrom - 1, Math.Min(intWTo, bytWRecord.Length) - intWFrom + 1).Trim
    End Function

End Module
