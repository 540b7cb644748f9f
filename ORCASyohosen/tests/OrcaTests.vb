''' <summary>Patient searches, ORCA settings, doctors and clinic data against the stand-in database (stubs/orca) with rows inserted here.</summary>
Public Class OrcaTests

    Private Shared Sub Patient(ByVal intPtid As Integer, ByVal strNum As String, ByVal strName As String, ByVal strKana As String, ByVal strBirth As String)
        ' Values are inserted by column position, so they must follow the tables' column order.
        Db("INSERT INTO tbl_ptnum VALUES (1,@p0,@p1)", intPtid, strNum)
        Db("INSERT INTO tbl_ptinf VALUES (1,@p0,@p1,@p2,'2',@p3,'東京都千代田区',@p4,'03-1111-2222')", intPtid, strKana, strName, strBirth, intPtid & "-1")
    End Sub

    ' One insurance combination with its first 公費; tekedymd '99999999' is a current one.
    Private Shared Sub Hoken(ByVal intPtid As Integer, ByVal intId As Integer, ByVal strHknja As String, ByVal strKohi As String, ByVal strEnd As String)
        ' Each combination gets an insurer number and texts built from intId, so a grid row shows
        ' which combination it came from.
        Db("INSERT INTO tbl_pthkninf VALUES (1,@p0,@p1,@p2,'2',@p3,@p4)", intPtid, intId, strHknja, "記号" & intId, "番号" & intId)
        Db("INSERT INTO tbl_ptkohinf VALUES (1,@p0,@p1,@p2,'1234567')", intPtid, intId, strKohi)
        ' "000" & intId gives the combination number 0001 for intId 1. strEnd decides whether the
        ' combination counts as current.
        Db("INSERT INTO tbl_hkncombi VALUES (1,@p0,@p1,@p2,@p2,0,@p3)", intPtid, "000" & intId, intId, strEnd)
    End Sub

    ''' <summary>
    ''' The database is reset, then filled with three patients. The first has one current and one
    ''' ended combination, the second has one current combination, and the third has none.
    ''' </summary>
    Private Shared Sub Patients()
        ResetDb()
        Patient(1, "00001", "山田太郎", "ヤマダ タロウ", "19700105")
        Patient(2, "00002", "青木花子", "アオキ ハナコ", "20200101")
        Patient(3, "00003", "加藤次郎", "カトウ ジロウ", "19000101")
        Hoken(1, 1, "06130012", "10131415", "99999999")
        Hoken(1, 2, "01130012", "21131415", "20201231")
        Hoken(2, 3, "39131234", "54131415", "99999999")
    End Sub

    ''' <summary>
    ''' Joins one column of every grid row with commas, so a whole column's content and order are
    ''' checked in one assertion.
    ''' </summary>
    Private Shared Function Col(ByVal dgv As DataGridView, ByVal intCol As Integer) As String
        Return String.Join(",", dgv.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(intCol).Value)))
    End Function

    ' A kanritbl record: text placed at 1-based byte positions (EUC-JP widths), spaces between.
    Private Shared Function Rec(ByVal ParamArray f() As Object) As String
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding("euc-jp")
        Dim b As New List(Of Byte)
        For i As Integer = 0 To f.Length - 1 Step 2
            ' Spaces are added until position f(i) is next. A text that already runs past that
            ' position isn't cut, so positions must rise and leave room.
            Do While b.Count < CInt(f(i)) - 1 : b.Add(32) : Loop
            b.AddRange(enc.GetBytes(CStr(f(i + 1))))
        Next
        ' The trailing spaces are trimmed away by Get_ByteField, so they don't change any value
        ' read.
        b.AddRange(enc.GetBytes(Space(10)))
        ' The record is stored as text and Get_ByteField encodes it back to EUC-JP, so the byte
        ' positions survive the round trip.
        Return enc.GetString(b.ToArray)
    End Function

    Private Shared Sub SysKanri(ByVal strCd As String, ByVal strKbn As String, ByVal strEnd As String, ByVal strRec As String)
        ' Every row shares one early start value, so only strEnd decides whether Get_SysKanri's
        ' validity filter keeps it.
        Db("INSERT INTO tbl_syskanri VALUES (1,@p0,@p1,'20000101',@p2,@p3)", strCd, strKbn, strEnd, strRec)
    End Sub

    <Fact>
    Public Sub Search_ByNumberAndAllInKanaOrder()
        Patients()
        Dim main As frmMain = OpenMain()
        Try
            ' The list starts empty, so later checks see only captions from this test's actions.
            SyncLock Captions : Captions.Clear() : End SyncLock
            Ui(Sub()
                   ' The spaces around the number check that they don't stop the match.
                   main.txtSCode.Text = " 00001 "
                   main.cmdSearch.PerformClick()
                   Assert.Equal("山田太郎", Col(main.dgvData, 1))
                   ' The kana is shown half-width, the sex value '2' as 女, and the birthday in the
                   ' era form of Convert_ORCADate_Wareki2.
                   Assert.Equal("ﾔﾏﾀﾞ ﾀﾛｳ,女,S45/01/05,東京都千代田区1-1,03-1111-2222", String.Join(",", Enumerable.Range(2, 5).Select(Function(i) CStr(main.dgvData.Rows(0).Cells(i).Value))))

                   ' A second 検索 while the rows load (it runs in Set_Data's DoEvents) is ignored.
                   main.txtSCode.Text = ""
                   main.BeginInvoke(New Action(AddressOf main.cmdSearch.PerformClick))
                   main.cmdSearch.PerformClick()
                   Assert.Empty(Captions)
                   ' An empty number lists every patient. The expected order follows the kana
                   ' column, not the patient number.
                   Assert.Equal("00002,00003,00001", Col(main.dgvData, 0))
                   Assert.Equal("検索結果  3件", main.GroupBox2.Text)
                   ' The era dates read back as the birthdays (令和, 明治, 昭和).
                   Assert.Equal("R02/01/01,M33/01/01,S45/01/05", Col(main.dgvData, 4))
                   ' Reading the era text back checks that Convert.ToDateTime restores the full
                   ' year, including one in the earliest era.
                   Assert.Equal(New Date(1900, 1, 1), Convert.ToDateTime(main.dgvData.Rows(1).Cells(4).Value))
                   Assert.Equal(New Date(2020, 1, 1), Convert.ToDateTime(main.dgvData.Rows(0).Cells(4).Value))

                   ' A number with no patient empties the grid and puts the insurance group's
                   ' caption back to its plain title.
                   main.txtSCode.Text = "99999"
                   main.cmdSearch.PerformClick()
                   Assert.Equal(0, main.dgvData.Rows.Count)
                   Assert.Equal("検索結果  0件", main.GroupBox2.Text)
                   Assert.Equal("保険情報", main.GroupBox3.Text)
               End Sub)
        Finally
            CloseMain(main)
        End Try
    End Sub

    <Fact>
    Public Sub InsuranceGrid_FollowsRowAndShowsExpiredOnlyWithChkHoken()
        Patients()
        Dim main As frmMain = OpenMain()
        Try
            Ui(Sub()
                   main.cmdSearch.PerformClick()
                   ' First row 青木 (ptid 2).
                   Assert.Equal("39131234", Col(main.dgvData2, 1))

                   ' The third row is ptid 1. Only its current combination shows, because the
                   ' other has ended and chkHoken is off.
                   main.dgvData.CurrentCell = main.dgvData.Rows(2).Cells(0)
                   Assert.Equal("0001", Col(main.dgvData2, 0))
                   ' The '2' inserted with the combination shows as 家族. The last two columns have
                   ' nothing in this data.
                   Assert.Equal("06130012,記号1,番号1,家族,10131415,1234567,,", String.Join(",", Enumerable.Range(1, 8).Select(Function(i) CStr(main.dgvData2.Rows(0).Cells(i).Value))))

                   ' Checking the box alone doesn't reload the grid. Moving away and back does,
                   ' and the reload now includes the ended combination.
                   main.chkHoken.Checked = True
                   main.dgvData.CurrentCell = main.dgvData.Rows(0).Cells(0)
                   main.dgvData.CurrentCell = main.dgvData.Rows(2).Cells(0)
                   Assert.Equal("0001,0002", Col(main.dgvData2, 0))
                   ' The checkbox leaves the patient list itself unchanged.
                   Assert.Equal("検索結果  3件", main.GroupBox2.Text)
               End Sub)
        Finally
            CloseMain(main)
        End Try
    End Sub

    ' The dialog is modal; a timer drives it from inside ShowDialog, then 決定 returns the patient
    ' and the main search runs.
    <Fact>
    Public Sub NameSearch_ByNameKanaButtonAndBirth()
        Patients()
        Dim seen As New List(Of String)
        Dim main As frmMain = OpenMain()
        Try
            SyncLock Captions : Captions.Clear() : End SyncLock
            Ui(Sub()
                   ' WinForms timer ticks still fire inside ShowDialog's own message loop, which
                   ' lets the test reach the modal dialog.
                   Dim tm As New System.Windows.Forms.Timer With {.Interval = 50}
                   AddHandler tm.Tick, Sub()
                                           Dim f As frmPatientSearchORCA = Application.OpenForms.OfType(Of frmPatientSearchORCA).FirstOrDefault
                                           ' Early ticks may come before the dialog opens, so the
                                           ' timer keeps polling every 50 ms until it exists.
                                           If f Is Nothing Then Return
                                           ' The timer is stopped first, so no later tick
                                           ' re-enters while the clicks pump messages.
                                           tm.Stop()
                                           Try
                                               f.txtSName.Text = "山田" : f.cmdSearch.PerformClick() : seen.Add(Col(f.dgvData, 1))
                                               ' A kana character makes Check_CharacterSet return
                                               ' 2. The test expects this to search the kana
                                               ' column.
                                               f.txtSName.Text = "カ" : f.cmdSearch.PerformClick() : seen.Add(Col(f.dgvData, 1))
                                               f.txtSName.Text = "" : f.cmdA.PerformClick() : seen.Add(Col(f.dgvData, 1))
                                               f.txtSBirth.Text = "S45/1/5" : f.cmdSearch.PerformClick() : seen.Add(Col(f.dgvData, 1))
                                               ' This month and day can't exist. The grid keeps the
                                               ' previous result, and the error caption is checked
                                               ' below.
                                               f.txtSBirth.Text = "S45/13/45" : f.cmdSearch.PerformClick() : seen.Add(Col(f.dgvData, 1))
                                               ' Column 0 now holds all three patient numbers in
                                               ' kana order.
                                               f.txtSBirth.Text = "" : f.cmdSearch.PerformClick() : seen.Add(Col(f.dgvData, 0))
                                               ' A kana button pressed while the rows load is ignored.
                                               f.BeginInvoke(New Action(AddressOf f.cmdA.PerformClick)) : f.cmdSearch.PerformClick() : seen.Add(Col(f.dgvData, 0))
                                               ' The second row is chosen before 決定, so that
                                               ' patient becomes the shared number and name.
                                               f.dgvData.CurrentCell = f.dgvData.Rows(1).Cells(0)
                                               f.cmdOK.PerformClick()
                                           Finally
                                               ' Closing in Finally keeps a failed assertion from
                                               ' leaving the modal dialog open, which would block
                                               ' ShowDialog forever.
                                               f.Close()
                                           End Try
                                       End Sub
                   tm.Start()
                   ' cmdName shows the dialog modally, so this call returns only after the tick
                   ' closes it.
                   main.cmdName.PerformClick()
               End Sub)
            Assert.Equal("山田太郎|加藤次郎|青木花子|山田太郎|山田太郎|00002,00003,00001|00002,00003,00001", String.Join("|", seen))
            Assert.Contains("生年月日エラー", Captions)
            ' These module fields carry the choice from the dialog back to the main form, which
            ' then searches by that number.
            Assert.Equal("00003", strNowORCAkanjyaCode)
            Assert.Equal("加藤次郎", strORCAPatientName)
            Assert.Equal("00003", Ui(Function() main.txtSCode.Text))
            Assert.Equal("加藤次郎", Ui(Function() Col(main.dgvData, 1)))
        Finally
            CloseMain(main)
        End Try
    End Sub

    <Fact>
    Public Sub SettingsDialog_ShowsAndSavesToIni()
        Dim strShown As String = Ui(Function()
                                        ' The fields are set directly, so the dialog's Load shows
                                        ' them without reading the ini.
                                        strORCAIPAddress = "192.168.0.10" : strORCAPort = "" : strORCADBName = ""
                                        strORCAUser = "orca" : strORCAPassword = "pw"
                                        Using f As New frmORCASetting2_2
                                            f.Show()
                                            Dim s As String = f.txtHost.Text & "|" & f.txtUser.Text & "|" & f.txtPassword.Text
                                            ' Spaces around the host check that Save trims it. The
                                            ' changed password checks that Save writes it as
                                            ' typed.
                                            f.txtHost.Text = " 10.0.0.5 "
                                            f.txtPassword.Text = "secret"
                                            f.cmdSave.PerformClick()
                                            Return s
                                        End Using
                                    End Function)
        ' Two fields are cleared before Get_Sys_ORCA2, so the assertions prove the values came
        ' from the ini.
        strORCAIPAddress = "" : strORCAPassword = ""
        Get_Sys_ORCA2()
        Assert.Equal("192.168.0.10|orca|pw", strShown)
        Assert.Equal("10.0.0.5|secret", strORCAIPAddress & "|" & strORCAPassword)
        ' Empty port and database give ORCA's defaults.
        Dim csb As New Npgsql.NpgsqlConnectionStringBuilder(Create_Connection_Npgsql2())
        Assert.Equal("10.0.0.5|5432|orca", csb.Host & "|" & csb.Port & "|" & csb.Database)
    End Sub

    <Fact>
    Public Sub Doctors_And_ClinicData_FromSysKanri()
        ResetDb()
        ' Full-width text before each field: positions count bytes, not characters.
        SysKanri("1010", "10001", "99999999", Rec(17, "ヤマダ　イチロウ", 97, "山田一郎", 286, "麻第12345号"))
        ' This record ends before byte 286, so the doctor's second field is "" and the combo shows
        ' only the name and a dash.
        SysKanri("1010", "10002", "99999999", Rec(17, "スズキ", 97, "鈴木花子"))
        ' Its end value is in the past, so the validity filter drops this doctor.
        SysKanri("1010", "10003", "20200101", Rec(97, "退職医師", 286, "1"))
        ' A kbncd starting with 2 fails the "1%" pattern, so this staff member isn't listed.
        SysKanri("1010", "20001", "99999999", Rec(97, "看護師", 286, "2"))
        SysKanri("1005", "01", "99999999", Rec(1, "内科"))
        ' The text at byte 11 lies between the code (bytes 4 to 10) and the name (from byte 36),
        ' outside every field read, so it must not appear.
        SysKanri("1001", "*", "99999999", Rec(1, "13", 3, "1", 4, "1234567", 11, "医療法人社団", 36, "テスト診療所"))
        SysKanri("1002", "*", "99999999", Rec(1, "1000001", 8, "東京都千代田区千代田１番", 208, "03-1234-5678"))
        Dim main As frmMain = OpenMain()
        Try
            ' Only the two current kbncd-1 staff are listed, in kbncd order.
            Assert.Equal("山田一郎-麻第12345号,鈴木花子-", Ui(Function() String.Join(",", main.cmbDoctor.Items.Cast(Of Object))))
            Assert.Equal(1, intORCAKaCount)
            Assert.Equal("内科", strORCAKaName(1))
            Dim got As String = Ui(Function()
                                       Using f As New frmOption
                                           f.Show()
                                           f.cmdORCA.PerformClick()
                                           Return String.Join("|", f.txtName.Text, f.txtAddress.Text, f.txtTEL.Text, f.txtKen.Text, f.txtTen.Text, f.txtCode.Text)
                                       End Using
                                   End Function)
            Assert.Equal("テスト診療所|東京都千代田区千代田１番|03-1234-5678|13|1|1234567", got)
            ' The zip code isn't among the text boxes read, so it's checked on the module field.
            Assert.Equal("1000001", strORCAHospitalZip)
        Finally
            CloseMain(main)
        End Try
    End Sub

End Class
