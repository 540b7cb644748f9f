' Prints through frmMain against freshly filled ORCA tables and checks the .xls workbook the
' report control writes: cell texts, where drawn marks sit, and the QR text decoded back with
' ZXing. Open truncates the tables, inserts two patients, opens frmMain, sets the clinic globals
' and, given a code, searches that patient. Print deletes the old output, presses 印刷 on the UI
' thread, expects no dialog captions and reopens the file with NPOI. Because the control drops its
' template sheets before saving, sheet 0 is the printed page that V, Marks and Qr read.
Imports System.IO
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel
Imports NPOI.SS.Util

''' <summary>印刷 through frmMain: the workbook the report control writes and its QR picture.</summary>
Public Class PrintTests

    ''' <summary>
    ''' Print deletes this file before every press, so a workbook left by an earlier test cannot
    ''' satisfy a check.
    ''' </summary>
    Private Shared ReadOnly strOut As String = Path.Combine(Application.StartupPath, "白紙 院外処方箋.xls")
    ''' <summary>
    ''' Today as yyyyMMdd, the form the QR's 51 record carries.
    ''' </summary>
    Private Shared ReadOnly strToday As String = Today.ToString("yyyyMMdd")

    Private Shared Sub Patient(ByVal intPtid As Integer, ByVal strName As String, ByVal strKana As String, ByVal strSex As String, ByVal strBirth As String, ByVal strHknja As String, ByVal strHonkzk As String, ByVal strKohi As String)
        ' The patient number is "0000" & intPtid, so ptid 1 becomes "00001", the code the tests
        ' search for and expect after "No." in A3.
        Db("INSERT INTO tbl_ptnum VALUES (1,@p0,@p1)", intPtid, "0000" & intPtid)
        ' intPtid & "-2" gives "2-2" for patient 2, which the 令和 test expects appended to 東京都港区 in
        ' B38 and in the QR's 61 record.
        Db("INSERT INTO tbl_ptinf VALUES (1,@p0,@p1,@p2,@p3,@p4,'東京都港区',@p5,'03-3333-4444')", intPtid, strKana, strName, strSex, strBirth, intPtid & "-2")
        Db("INSERT INTO tbl_pthkninf VALUES (1,@p0,1,@p1,@p2,'記号','番号')", intPtid, strHknja, strHonkzk)
        ' An empty strKohi skips the 公費 row, and the combination row's fifth value becomes 0
        ' instead of 1.
        If strKohi.Length > 0 Then Db("INSERT INTO tbl_ptkohinf VALUES (1,@p0,1,@p1,'1234567')", intPtid, strKohi)
        Db("INSERT INTO tbl_hkncombi VALUES (1,@p0,'0001',1,@p1,0,'99999999')", intPtid, If(strKohi.Length > 0, 1, 0))
    End Sub

    ' Opens frmMain with the clinic data set and, when given, the patient searched and a doctor chosen.
    Private Shared Function Open(ByVal strCode As String) As frmMain
        ResetDb()
        Patient(1, "山田太郎", "ヤマダ タロウ", "1", "19700105", "06130012", "1", "10131415")
        ' Patient 2 has a six-digit insurer "131234" and no 公費, so its insurer boxes fill from AA5
        ' with Y5 and Z5 left empty.
        Patient(2, "青木花子", "アオキ ハナコ", "2", "20200101", "131234", "2", "")
        Dim main As frmMain = OpenMain()
        ' The clinic globals are set after frmMain has loaded, so they are what the print reads.
        ' The doctor text splits at "-": 医師一郎 goes to S13 and M123 appears as the 麻薬施用者番号.
        Ui(Sub()
               strHospAddress = "東京都千代田区1-1" : strHospName = "テスト医院" : strHospTel = "03-0000-0000"
               strHospKen = "13" : strHospTen = "1" : strHospCode = "1234567" : strORCAHospitalZip = "1000001"
               main.cmbDoctor.Text = "医師一郎-M123"
               If strCode.Length > 0 Then
                   main.txtSCode.Text = strCode
                   main.cmdSearch.PerformClick()
               End If
           End Sub)
        ' Cleared after opening, so only dialogs raised by a print are counted.
        SyncLock Captions : Captions.Clear() : End SyncLock
        Return main
    End Function

    ' Presses 印刷 and reads the workbook written (Nothing when none was, as blnWritten expects).
    Private Shared Function Print(ByVal main As frmMain, ByVal blnPreview As Boolean, Optional ByVal blnWritten As Boolean = True) As ISheet
        If File.Exists(strOut) Then File.Delete(strOut)
        Ui(Sub()
               main.chkPreview.Checked = blnPreview
               main.cmdPrint.PerformClick()
           End Sub)
        ' Any message box closed during the print fails the test here.
        Assert.Empty(Captions)
        Assert.Equal(blnWritten, File.Exists(strOut))
        If Not blnWritten Then Return Nothing
        Using fs As New FileStream(strOut, FileMode.Open, FileAccess.Read)
            Return New HSSFWorkbook(fs).GetSheetAt(0)
        End Using
    End Function

    ''' <summary>
    ''' Joins the string values of the given cells with "|". A missing row or cell yields "", so
    ''' blank boxes show as adjacent bars, as in "||1|3".
    ''' </summary>
    Private Shared Function V(ByVal sh As ISheet, ByVal ParamArray strAddr() As String) As String
        Return String.Join("|", strAddr.Select(Function(a)
                                                   Dim cr As New CellReference(a)
                                                   Dim rw As IRow = sh.GetRow(cr.Row)
                                                   Return If(rw Is Nothing OrElse rw.GetCell(cr.Col) Is Nothing, "", rw.GetCell(cr.Col).StringCellValue)
                                               End Function))
    End Function

    ' The cells where marks sit, the picture as "QR@cell".
    Private Shared Function Marks(ByVal sh As ISheet) As String
        ' Each drawn shape becomes the top-left cell of its anchor, prefixed "QR@" for a picture,
        ' joined with commas in drawing order.
        Return String.Join(",", CType(sh.DrawingPatriarch, HSSFPatriarch).Children.Select(Function(s)
                                                                                              Dim a As HSSFClientAnchor = CType(s.Anchor, HSSFClientAnchor)
                                                                                              Return If(TypeOf s Is HSSFPicture, "QR@", "") & New CellReference(a.Row1, a.Col1).FormatAsString()
                                                                                          End Function))
    End Function

    ' The QR picture in the workbook, read back with ZXing.
    Private Shared Function Qr(ByVal sh As ISheet) As String
        ' Single requires exactly one picture on the page.
        Dim pic As HSSFPicture = CType(sh.DrawingPatriarch, HSSFPatriarch).Children.OfType(Of HSSFPicture).Single
        Dim rdr As New ZXing.BarcodeReader
        rdr.Options.PossibleFormats = {ZXing.BarcodeFormat.QR_CODE}
        ' Shift_JIS lets the Japanese fields of the code decode as text.
        rdr.Options.CharacterSet = "Shift_JIS"
        rdr.Options.TryHarder = True
        Using bmp As New Bitmap(New MemoryStream(pic.PictureData.Data))
            Return rdr.Decode(bmp).Text
        End Using
    End Function

    Private Shared Function Wareki(ByVal d As Date) As String
        ' Years count from 2018, so 2020 gives 令和02 and 2030 gives 令和12, as the expiry check below
        ' expects.
        Return "令和" & (d.Year - 2018).ToString("00") & d.ToString("年MM月dd日")
    End Function

    <Fact>
    Public Sub Print_Preview_FillsFormAndQrIsJahis()
        Dim main As frmMain = Open("00001")
        Try
            Dim sh As ISheet = Print(main, True)
            ' The kana stored full-width is expected half-width on the form.
            Assert.Equal("No.00001|山田太郎|ﾔﾏﾀﾞ ﾀﾛｳ", V(sh, "A3", "E11", "E10"))
            ' The eight-digit insurer 06130012 fills one digit per box from Y5 to AF5, and 記号 and
            ' 番号 are joined by a full-width space.
            Assert.Equal("0|6|1|3|0|0|1|2|記号　番号", V(sh, "Y5", "Z5", "AA5", "AB5", "AC5", "AD5", "AE5", "AF5", "X7"))
            ' 公費 10131415 takes the eight boxes F5 to M5, and the recipient number 1234567 takes
            ' the seven boxes F7 to L7.
            Assert.Equal("1|0|1|3|1|4|1|5|1|2|3|4|5|6|7", V(sh, "F5", "G5", "H5", "I5", "J5", "K5", "L5", "M5", "F7", "G7", "H7", "I7", "J7", "K7", "L7"))
            Assert.Equal("東京都千代田区1-1|テスト医院|03-0000-0000|医師一郎|13|1|1234567", V(sh, "S10", "S11", "S12", "S13", "R14", "V14", "Z14"))
            ' 昭和 is marked on its box, so the birth date holds no era text.
            Assert.Equal("45年01月05日|" & Wareki(Today) & "|||", V(sh, "E13", "E15", "T16", "B38", "Z39"))
            Assert.Equal("M13,J12,E14,QR@T42", Marks(sh))
            ' One record per line joined with CRLF. The final empty element makes the text end
            ' with CRLF, and record 11 carries the patient number without "No.".
            Assert.Equal(String.Join(vbCrLf, "JAHIS2", "1,1,1234567,13,テスト医院", "2,1000001,東京都千代田区1-1", "3,03-0000-0000", "4,1,,", "5,,,医師一郎",
                                     "11,00001,山田太郎,ﾔﾏﾀﾞ ﾀﾛｳ", "12,1", "13,19700105", "22,06130012", "23,記号,番号,1", "27,10131415,1234567", "51," & strToday, ""), Qr(sh))
            ' Set when the page attribute asks for horizontal centring as the workbook is saved.
            Assert.True(sh.HorizontallyCenter)
        Finally
            CloseMain(main)
        End Try
    End Sub

    ' A patient born in 令和 (no era box), 家族, with 麻薬処方箋, 後発不可, 残薬 and an expiry date.
    <Fact>
    Public Sub Print_ReiwaBirthWithMayakuKouhatuZanyaku()
        Dim main As frmMain = Open("00002")
        Try
            Ui(Sub()
                   main.chkMayaku.Checked = True
                   main.chkKouhatu.Checked = True
                   main.cmbZanyaku.Text = "疑義照会"
                   main.txtYukoDay.Value = New Date(2030, 1, 31)
               End Sub)
            Dim sh As ISheet = Print(main, True)
            ' The six-digit insurer leaves Y5 and Z5 empty and fills AA5 to AF5 with 131234.
            Assert.Equal("青木花子|||1|3|1|2|3|4", V(sh, "E11", "Y5", "Z5", "AA5", "AB5", "AC5", "AD5", "AE5", "AF5"))
            Assert.Equal("令和02年01月01日|令和12年01月31日|医師一郎", V(sh, "E13", "T16", "Z39"))
            Assert.Equal("患者住所：東京都港区2-2" & vbCrLf & "麻薬施用者番号：M123", V(sh, "B38"))
            Assert.Equal("N13,J14,I41,QR@T42", Marks(sh))
            Dim strQr As String = Qr(sh)
            ' Checks the records in order, including 52 for the expiry date and 61 for the 麻薬
            ' number, the patient address and the phone number.
            Assert.Contains(vbCrLf & "13,20200101" & vbCrLf & "22,131234" & vbCrLf & "23,記号,番号,2" & vbCrLf & "51," & strToday & vbCrLf & "52,20300131" & vbCrLf & "61,M123,東京都港区2-2,03-3333-4444" & vbCrLf, strQr)
            Assert.True(strQr.EndsWith("03-3333-4444" & vbCrLf))
        Finally
            CloseMain(main)
        End Try
    End Sub

    ' Without a patient row 印刷 does nothing; 患者なし prints the form without a patient (to the printer).
    <Fact>
    Public Sub Print_Nashi_PrintsFormWithoutPatient()
        Dim main As frmMain = Open("")
        Try
            ' No patient has been searched, so pressing 印刷 must write no file and raise no dialog.
            Print(main, False, False)
            Ui(Sub() main.chkNashi.Checked = True)
            ' With preview off the workbook is still written, because printing saves the file as
            ' well.
            Dim sh As ISheet = Print(main, False)
            Assert.Equal("No.||||テスト医院|医師一郎", V(sh, "A3", "E11", "E13", "Y5", "S11", "S13"))
            Assert.Equal("QR@T42", Marks(sh))
            ' Record 11 keeps its three empty fields.
            Assert.Contains(vbCrLf & "11,,," & vbCrLf, Qr(sh))
        Finally
            CloseMain(main)
        End Try
    End Sub

    ' A patient with no insurance combination prints without insurer; a 公費 number too short for
    ' its eight boxes stops the print with a message.
    <Fact>
    Public Sub Print_NoInsurance_ShortKouhiShowsError()
        Dim main As frmMain = Open("")
        Try
            ' Patient 2 loses its insurance combination, and patient 1's 公費 number is cut to four
            ' digits.
            Db("DELETE FROM tbl_hkncombi WHERE ptid=2")
            Db("UPDATE tbl_ptkohinf SET ftnjanum='1013' WHERE ptid=1")
            Ui(Sub()
                   main.txtSCode.Text = "00002"
                   main.cmdSearch.PerformClick()
               End Sub)
            ' Without a combination, both the insurer and 公費 boxes print empty.
            Assert.Equal("青木花子||", V(Print(main, True), "E11", "AA5", "F5"))
            Ui(Sub()
                   main.txtSCode.Text = "00001"
                   main.cmdSearch.PerformClick()
                   ' Printed directly rather than through Print, because that helper asserts no
                   ' captions and this press must raise one.
                   File.Delete(strOut)
                   main.cmdPrint.PerformClick()
               End Sub)
            ' The error box is the only dialog and no workbook is left.
            Assert.Equal({"エラー発生"}, Captions)
            Assert.False(File.Exists(strOut))
        Finally
            CloseMain(main)
        End Try
    End Sub

End Class
