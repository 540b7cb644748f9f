''' <summary>
''' Holds the current patient, insurance, doctor and hospital details as shared public strings, and
''' turns them into prescription text for a QR code. Callers fill these fields, and Get_Sys loads
''' the hospital fields from an ini file. Create_JAHIS2Data then reads all of them to build the
''' text, and Put_Sys writes the hospital fields back. Clear_Data resets only the patient-related
''' fields between patients.
''' </summary>
Module basORCA_Syohosen

    '患者情報
    Public strNowKanjyaCode As String
    ''' <summary>
    ''' These patient and insurance fields have no initializer, so they stay Nothing until assigned
    ''' or until Clear_Data runs. Create_JAHIS2Data calls Length, Trim and Replace on several of
    ''' them, so they must be set first.
    ''' </summary>
    Public strNowKanjyaName As String
    Public strNowKanjyaKana As String
    Public strNowKanjyaBirth As String
    Public strNowKanjyaLastDay As String
    Public strNowKanjyaSex As String

    '主保険情報
    Public strNowKanjyaHokenKubun As String
    Public strNowKanjyaHokenNumber As String
    Public strNowKanjyaHokenKigo As String
    Public strNowKanjyaHokenBango As String
    Public strNowKanjyaHonka As String

    '公費１情報
    Public strNowKanjyaKouhi1Kubun As String
    Public strNowKanjyaKouhi1NumberF As String
    Public strNowKanjyaKouhi1NumberJ As String

    '公費２情報
    Public strNowKanjyaKouhi2NumberF As String
    Public strNowKanjyaKouhi2NumberJ As String

    '公費３情報
    Public strNowKanjyaKouhi3NumberF As String
    Public strNowKanjyaKouhi3NumberJ As String

    '公費自費情報
    Public strNowKanjyaKouhiJNumberF As String
    Public strNowKanjyaKouhiJNumberJ As String
    Public strNowKanjyaKouhi1kubun2 As String

    '患者の住所、電話情報
    Public strNowKanjyaAddress As String
    Public strNowKanjyaTel As String
    Public strNowkanjyaRenrakuTel As String
    Public strNowkanjyaSyukumuJiyuu As String
    '処方交付日と有効期限情報
    Public strNowkanjyaSyohouDay As String
    ''' <summary>
    ''' Clear_Data leaves these two, and the doctor fields below, unchanged, so their values carry
    ''' over to the next patient until overwritten.
    ''' </summary>
    Public strNowKanjyaYuukouKigen As String

    '先生情報
    Public strNowDoctorName As String
    Public strNowDoctorNumber As String
    '病院情報
    Public strPrinterName As String = ""
    ''' <summary>
    ''' The hospital fields start as empty strings, so Create_JAHIS2Data can trim them even before
    ''' Get_Sys has run.
    ''' </summary>
    Public strHospAddress As String = ""
    Public strHospName As String = ""
    Public strHospTel As String = ""
    Public strHospDoctor As String = ""
    Public strHospKen As String = ""
    Public strHospTen As String = ""
    Public strHospCode As String = ""

    ''' <summary>
    ''' Empties only the patient, insurance, contact and reason fields, which also makes them safe
    ''' for Create_JAHIS2Data's string calls. Always returns 0.
    ''' </summary>
    Public Function Clear_Data() As Integer
        strNowKanjyaCode = ""
        strNowKanjyaName = ""
        strNowKanjyaKana = ""
        strNowKanjyaBirth = ""
        strNowKanjyaLastDay = ""
        strNowKanjyaSex = ""

        strNowKanjyaHokenKubun = ""
        strNowKanjyaHokenNumber = ""
        strNowKanjyaHokenKigo = ""
        strNowKanjyaHokenBango = ""
        strNowKanjyaHonka = ""

        strNowKanjyaKouhi1Kubun = ""
        strNowKanjyaKouhi1NumberF = ""
        strNowKanjyaKouhi1NumberJ = ""

        strNowKanjyaKouhi2NumberF = ""
        strNowKanjyaKouhi2NumberJ = ""

        strNowKanjyaKouhi3NumberF = ""
        strNowKanjyaKouhi3NumberJ = ""

        strNowKanjyaKouhiJNumberF = ""
        strNowKanjyaKouhiJNumberJ = ""
        strNowKanjyaKouhi1kubun2 = ""

        strNowKanjyaAddress = ""
        strNowKanjyaTel = ""
        strNowkanjyaRenrakuTel = ""
        strNowkanjyaSyukumuJiyuu = ""

        Return 0
    End Function
    ''' <summary>
    ''' Builds the text record by record in a fixed order. If any step throws, for example on a
    ''' birth date that cannot be parsed, it shows the error and returns an empty string instead of
    ''' partial data.
    ''' </summary>
    Public Function Create_JAHIS2Data(ByVal intWMayaku As Integer) As String
        Dim wData1 As String = ""
        Dim wIXData As String = ""
        Try
            ' Each record is one comma-separated line that starts with its record number and ends
            ' with CRLF, below a first line reading JAHIS2.
            wIXData = "JAHIS2" & vbCrLf

            wData1 = "1,1," & strHospCode.Trim & "," & strHospKen.Trim & "," & strHospName.Trim
            wIXData = wIXData & wData1 & vbCrLf

            ' The postal code is the one ORCA参照 in frmOption last read (empty until then).
            wData1 = "2," & strORCAHospitalZip & "," & strHospAddress.Trim
            wIXData = wIXData & wData1 & vbCrLf

            wData1 = "3," & strHospTel.Trim
            wIXData = wIXData & wData1 & vbCrLf

            wData1 = "4,1,,"
            wIXData = wIXData & wData1 & vbCrLf

            wData1 = "5,,," & strNowDoctorName
            wIXData = wIXData & wData1 & vbCrLf

            wData1 = "11," & strNowKanjyaCode & "," & strNowKanjyaName & "," & strNowKanjyaKana
            wIXData = wIXData & wData1 & vbCrLf

            ' Any value other than 男, including an empty string, is written as 2, so a missing sex
            ' yields "12,2".
            If strNowKanjyaSex = "男" Then
                wData1 = "12,1"
            Else
                wData1 = "12,2"
            End If
            wIXData = wIXData & wData1 & vbCrLf

            ' The birth value is parsed as a date using the current culture and written as eight
            ' digits in yyyyMMdd form. An empty value gives just "13,".
            If strNowKanjyaBirth.Length > 0 Then
                wData1 = "13," & Convert.ToDateTime(strNowKanjyaBirth).ToString("yyyyMMdd")
            Else
                wData1 = "13,"
            End If
            wIXData = wIXData & wData1 & vbCrLf

            wData1 = "22," & strNowKanjyaHokenNumber.Trim
            wIXData = wIXData & wData1 & vbCrLf

            ' 本人 appends 1 and 家族 appends 2; any other value leaves the line ending in a bare
            ' comma after the number.
            wData1 = "23," & strNowKanjyaHokenKigo & "," & strNowKanjyaHokenBango & ","
            If strNowKanjyaHonka = "本人" Then
                wData1 = wData1 & "1"
            ElseIf strNowKanjyaHonka = "家族" Then
                wData1 = wData1 & "2"
            End If
            wIXData = wIXData & wData1 & vbCrLf

            ' Public-expense records 27 and 28 appear only when their first number is non-empty;
            ' the third and self-pay numbers are never written here.
            If strNowKanjyaKouhi1NumberF.Length > 0 Then
                wData1 = "27," & strNowKanjyaKouhi1NumberF & "," & strNowKanjyaKouhi1NumberJ
                wIXData = wIXData & wData1 & vbCrLf
            End If

            If strNowKanjyaKouhi2NumberF.Length > 0 Then
                wData1 = "28," & strNowKanjyaKouhi2NumberF & "," & strNowKanjyaKouhi2NumberJ
                wIXData = wIXData & wData1 & vbCrLf
            End If

            ' Only the slashes are removed, so a value like 12/34 becomes 1234; no other date
            ' conversion is done.
            wData1 = "51," & strNowkanjyaSyohouDay.Replace("/", "")
            wIXData = wIXData & wData1 & vbCrLf

            If strNowKanjyaYuukouKigen.Length > 0 Then
                wData1 = "52," & strNowKanjyaYuukouKigen.Replace("/", "")
                wIXData = wIXData & wData1 & vbCrLf
            End If

            ' Record 61 is added only when the argument is exactly 1; any other value leaves it
            ' out.
            If intWMayaku = 1 Then
                wData1 = "61," & strNowDoctorNumber & "," & strNowKanjyaAddress & "," & strNowKanjyaTel
                wIXData = wIXData & wData1 & vbCrLf
            End If

        Catch ex As Exception
            wIXData = ""
            MessageBox.Show(ex.Message, "QRデータ作成エラー", _
                MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return wIXData
    End Function
    Public Function Get_Sys() As Integer
        Dim wIniFile As String
        Dim RetInt As Integer
        Dim sb As New System.Text.StringBuilder
        sb.Capacity = 256

        ' The ini file sits next to the executable and is named after it. A trailing backslash is
        ' added only when the startup path lacks one.
        wIniFile = Application.StartupPath
        If wIniFile.EndsWith("\") = False Then
            wIniFile = wIniFile & "\"
        End If
        wIniFile = wIniFile & basNetKyoutuu.Get_AppExeName2 & ".ini"

        ' The one 256-character buffer is reused for each key and overwritten by each read. A
        ' missing key or file gives an empty string.
        RetInt = GetPrivateProfileString("Option", "PrinterName", "", sb, sb.Capacity, wIniFile)
        strPrinterName = sb.ToString
        RetInt = GetPrivateProfileString("Option", "HospAddress", "", sb, sb.Capacity, wIniFile)
        strHospAddress = sb.ToString
        RetInt = GetPrivateProfileString("Option", "HospName", "", sb, sb.Capacity, wIniFile)
        strHospName = sb.ToString
        RetInt = GetPrivateProfileString("Option", "HospTel", "", sb, sb.Capacity, wIniFile)
        strHospTel = sb.ToString
        RetInt = GetPrivateProfileString("Option", "HospKen", "", sb, sb.Capacity, wIniFile)
        strHospKen = sb.ToString
        RetInt = GetPrivateProfileString("Option", "HospTen", "", sb, sb.Capacity, wIniFile)
        strHospTen = sb.ToString
        RetInt = GetPrivateProfileString("Option", "HospCode", "", sb, sb.Capacity, wIniFile)
        strHospCode = sb.ToString

        ' Always returns 0; the API return values are not checked.
        Return 0

    End Function
    ''' <summary>
    ''' Writes the same seven Option keys that Get_Sys reads, so a save followed by a load
    ''' round-trips them. The hospital doctor field is not stored.
    ''' </summary>
    Public Function Put_Sys() As Integer
        Dim wIniFile As String
        Dim RetInt As Integer

        wIniFile = Application.StartupPath
        If wIniFile.EndsWith("\") = False Then
            wIniFile = wIniFile & "\"
        End If
        wIniFile = wIniFile & basNetKyoutuu.Get_AppExeName2 & ".ini"

        RetInt = WritePrivateProfileString("Option", "PrinterName", strPrinterName, wIniFile)
        RetInt = WritePrivateProfileString("Option", "HospAddress", strHospAddress, wIniFile)
        RetInt = WritePrivateProfileString("Option", "HospName", strHospName, wIniFile)
        RetInt = WritePrivateProfileString("Option", "HospTel", strHospTel, wIniFile)
        RetInt = WritePrivateProfileString("Option", "HospKen", strHospKen, wIniFile)
        RetInt = WritePrivateProfileString("Option", "HospTen", strHospTen, wIniFile)
        RetInt = WritePrivateProfileString("Option", "HospCode", strHospCode, wIniFile)

        Return 0
    End Function
End Module
