''' <summary>
''' Checks a web page for a newer release, replaces the running program with a downloaded one, keeps
''' barcode settings in an ini file beside the exe, and writes operation logs. Auto_Update drives
''' the update: Check_Update downloads the page at strUpdateURL, finds a version string and stores
''' it in strUpdate_Version. If the user agrees, Download_Update_File renames the exe to ".old",
''' fetches the new exe and restores the backup if the download fails, and the program restarts only
''' after a successful download. strUpdateURL must be set before any update call. Get_Sys_BarCodeNet
''' and Put_Sys_BarCodeNET load and save the shared strBarCodeType and strCheckChar, which
''' Set_BarCode then applies to a barcode control.
''' </summary>
Module basAutoUpdate
    '**バージョンアップ確認URL
    Public strUpdateURL As String
    ''' <summary>
    ''' Assigned only by Check_Update when the page's version differs from the running one, and then
    ''' shown in the confirmation prompt.
    ''' </summary>
    Public strUpdate_Version As String
    ''' <summary>
    ''' Returns 1 only when an exception reaches the Catch. Declining the prompt, finding no update
    ''' and a failed download all return 0.
    ''' </summary>
    Public Function Auto_Update() As Integer

        'Auto_Update = 0                ok
        'Auto_Update = 1                Error
        Dim blnRet As Boolean
        Dim intRet As Integer
        intRet = 0
        blnRet = False

        Auto_Update = 0
        Try
            blnRet = Check_Update()
            If blnRet = True Then

                If MessageBox.Show("最新版 " + strUpdate_Version + "に更新しますか？", "更新確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then

                    '**update実行
                    intRet = Download_Update_File()
                    ' A nonzero result means no restart happens, and Auto_Update still returns 0.
                    If intRet = 0 Then
                        '**再起動. 更新exeへ
                        Application.Restart()
                    End If
                End If
            Else
                MessageBox.Show("最新のバージョンです。", "更新版なし", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Auto_Update = 0
            End If
        Catch ex As Exception
            ' Network and parse errors from Check_Update arrive here because Check_Update rethrows
            ' them.
            MessageBox.Show(ex.Message, "エラー発生", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Auto_Update = 1
        End Try

    End Function

    Public Function Check_Update() As Boolean

        'Check_Update = False           '更新無し
        'Check_Update = True            '更新あり

        Dim strHtmlFile As String = ""
        Dim strAppVer As String = String.Format("Ver-{0}", My.Application.Info.Version.ToString)
        Dim intFirst As Integer = 0
        Dim intLast As Integer = 0
        Check_Update = False

        Try
            Dim body As String
            Using wbc As New System.Net.WebClient()
                ' 文字コード(shift_jis)を設定する
                wbc.Encoding = System.Text.Encoding.GetEncoding(932)

                body = wbc.DownloadString(strUpdateURL)
            End Using
            '**Verが入ったら、比較して
            '**更新するかしないかリターン 　Return   True or False
            intFirst = body.IndexOf("Ver-", 0)
            If intFirst >= 0 Then
                intLast = body.IndexOf(" は", intFirst)
                strHtmlFile = body.Substring(intFirst, intLast - intFirst)
            End If

            ' Any difference in the text counts as an update, because the strings are compared
            ' rather than the version numbers.
            If strHtmlFile.Length > 0 AndAlso strHtmlFile <> strAppVer Then
                Check_Update = True                         '更新あり
                strUpdate_Version = strHtmlFile
            Else
                Check_Update = False                        '更新なし
            End If

        Catch ex As Exception
            ' 読めない・解析できないページは更新なしとせず、Auto_Update がエラーを表示する
            Throw
        End Try
    End Function

    Public Function Download_Update_File() As Integer

        'Download_Update_File = 0       ok
        'Download_Update_File = 1       NG

        Dim strAppName As String = Get_AppExeName2()         'プログラムファイル名
        Dim strAppPath As String = Get_AppPath2() & "\"     'プログラムがある場所 \まではいってなかだのと
        Dim strExe_URL As String
        Dim retStr As String = ""
        Dim intRet As Integer = 0

        ' The exe is expected beside the page under the same name, so ".../setup.html" becomes
        ' ".../setup.exe". Replace changes every ".html" in the URL.
        strExe_URL = strUpdateURL.Replace(".html", ".exe")
        Download_Update_File = 0

        Try
            '**更新前EXEファイルがあったら消去
            If File_Found(strAppPath & strAppName & ".old") = True Then
                System.IO.File.Delete(strAppPath & strAppName & ".old")
            End If

            ' 現在のファイルをバックアップ(ファイル名)
            System.IO.File.Move(strAppPath & strAppName & ".exe", strAppPath & strAppName & ".old")

            retStr = DownLoadFile_VBOnly(strExe_URL, strAppPath & strAppName & ".exe")  'ダウンロード実行

            ' DownLoadFile_VBOnly reports success with an empty string and failure with error
            ' text, which is shown after the backup is moved back.
            If retStr.Length = 0 Then
                intRet = 0
            Else
                ' 更新できなかった場合は、バックアップをリストアする
                System.IO.File.Move(strAppPath & strAppName & ".old", strAppPath & strAppName & ".exe")
                MessageBox.Show(retStr, "エラー発生", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                intRet = 1
            End If
        Catch ex As Exception
            ' An exception returns 1 and shows no message.
            intRet = 1
        End Try

        Download_Update_File = intRet

    End Function

End Module

Module basBarCodeNet

    Public strBarCodeType As String
    Public strCheckChar As String

    Public Function Create_BarCode_Syoho_QRCode(ByVal objBar As WelvaLia.BarCodeCtrl) As Integer

    End Function

    Public Function Get_Sys_BarCodeNet() As Integer

        Dim intRet As Integer
        Dim WORK_STRING As New System.Text.StringBuilder
        ' Capacity is passed to GetPrivateProfileString as the buffer size, so longer ini values
        ' come back cut to fit it.
        WORK_STRING.Capacity = 256
        Dim FULL_PATH As String = System.Windows.Forms.Application.StartupPath
        If FULL_PATH.EndsWith("\") = False Then
            FULL_PATH &= "\"
        End If
        ' The settings file carries the exe's name in the startup folder, so "X.exe" reads
        ' "X.ini".
        FULL_PATH &= Get_AppExeName2() & ".ini"

        ' A missing key returns the empty default, leaving strBarCodeType as "".
        intRet = GetPrivateProfileString("Option", "BarCodeType", "", WORK_STRING, WORK_STRING.Capacity, FULL_PATH)
        strBarCodeType = WORK_STRING.ToString

        intRet = GetPrivateProfileString("Option", "CheckChar", "", WORK_STRING, WORK_STRING.Capacity, FULL_PATH)
        strCheckChar = WORK_STRING.ToString

        Get_Sys_BarCodeNet = 0

    End Function

    '''システム退避書き込み
    Public Function Put_Sys_BarCodeNET() As Integer

        Dim intRet As Integer
        Dim FULL_PATH As String = System.Windows.Forms.Application.StartupPath
        If FULL_PATH.EndsWith("\") = False Then
            FULL_PATH &= "\"
        End If
        FULL_PATH &= Get_AppExeName2() & ".ini"

        ' Writes whatever the two globals hold now, mirroring the keys that Get_Sys_BarCodeNet
        ' reads.
        intRet = WritePrivateProfileString("Option", "BarCodeType", strBarCodeType, FULL_PATH)
        intRet = WritePrivateProfileString("Option", "CheckChar", strCheckChar, FULL_PATH)

        Put_Sys_BarCodeNET = 0

    End Function

    '**/****************************************************************************/
    '**/* バーコードをセットする                                                                                                                                                                                                                         */
    '**/****************************************************************************/
    Public Function Set_BarCode(ByVal objBarcode As WelvaLia.BarCodeCtrl, ByVal strWData As String, ByVal strWType As String, ByVal strWCheckChar As String) As Integer

        Set_BarCode = 0
        Try
            With objBarcode
                ' Matching is exact and case-sensitive, and it includes the half-width katakana
                ' custom entry. An unmatched string leaves the control's Type unchanged.
                If strWType = "JAN-13" Then
                    .Type = WelvaLia.Types.JAN13
                ElseIf strWType = "JAN-8" Then
                    .Type = WelvaLia.Types.JAN8
                ElseIf strWType = "UPC-A" Then
                    .Type = WelvaLia.Types.UPCA
                ElseIf strWType = "UPC-E" Then
                    .Type = WelvaLia.Types.UPCE
                ElseIf strWType = "ITF6" Then
                    .Type = WelvaLia.Types.ITF6
                ElseIf strWType = "ITF14" Then
                    .Type = WelvaLia.Types.ITF14
                ElseIf strWType = "ITF16" Then
                    .Type = WelvaLia.Types.ITF16
                ElseIf strWType = "ITF free" Then
                    .Type = WelvaLia.Types.ITF
                ElseIf strWType = "CODABAR(NW-7)" Then
                    .Type = WelvaLia.Types.CodaBar
                ElseIf strWType = "Code39" Then
                    .Type = WelvaLia.Types.Code39
                ElseIf strWType = "Code128" Then
                    .Type = WelvaLia.Types.Code128
                ElseIf strWType = "EAN128" Then
                    .Type = WelvaLia.Types.EAN128
                ElseIf strWType = "ｶｽﾀﾏﾊﾞｰｺｰﾄﾞ" Then
                    .Type = WelvaLia.Types.CustomBarCode
                ElseIf strWType = "QRCode" Then
                    .Type = WelvaLia.Types.QRCode
                ElseIf strWType = "PDF417" Then
                    .Type = WelvaLia.Types.PDF417
                End If

                ' Only the exact text "付加する" turns the check character on. An empty string or any
                ' other value turns it off.
                If strWCheckChar = "付加する" Then
                    .CheckCharMode = True
                Else
                    .CheckCharMode = False
                End If

                ' Surrounding spaces are trimmed. Data the control rejects for the chosen type
                ' raises an exception, which the Catch reports as a warning and returns -1.
                .Value = strWData.Trim
                .DrawMessage = True
            End With
            Set_BarCode = 0
        Catch ex As Exception
            MessageBox.Show("エラー：" + ex.Message, "BarCodeエラー", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Set_BarCode = -1
        End Try
    End Function

End Module

Module basLogWrite

    Public intDBSelect As Integer

    '**/****************************************************************************/
    '**/* operation logを書く                                                                                                                                                                                                                             */
    '**/* strWData  書き込みデータ                                                                                                                                                                                                         */
    '**/* strWData2 書き込みデータ2(Option)                                                                                                                                                                                         */
    '**/****************************************************************************/
    Public Function Write_LogData(ByVal strWData As String, ByVal strWData2 As String) As Integer

        Dim strPath As String = Get_AppPath2() & "\log"
        ' The file name is the two-digit day of the month, so the 5th writes "05.csv" and the same
        ' name comes back every month.
        Dim strFileName As String = Date.Today.Day.ToString("00")

        ' An empty strWData writes nothing, even when strWData2 has text. The function returns 0
        ' either way.
        If strWData.Length > 0 Then
            Put_LogData_MonthInDay(strPath, strFileName & ".csv", strWData, strWData2)
        End If

        Write_LogData = 0
    End Function

End Module
