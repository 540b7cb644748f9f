' Looks up patients in a PostgreSQL database over Npgsql and prints an outpatient prescription
' form with a QR code for the chosen patient. frmMain_Load reads settings, opens the shared
' connection, fills the doctor and printer lists and builds both grids. cmdSearch_Click fills
' dgvData with patients through Set_Data, and Set_Data2 fills dgvData2 with that patient's
' insurance combinations, again on every dgvData_SelectionChanged. cmdPrint_Click copies the
' selected rows into the module-level strNow fields, then calls Create_JAHIS2Data, Creat_QRCode
' and Print_Syohosen in that order; the last reads back the image file the second writes. Query
' rows are handed over through the shared NpgsqlDataRdr, and the column positions set in Set_Grid
' and Set_Grid2 are the indices every reader and writer of the grids relies on.
Imports System.Data.OleDb
Imports VBReport
Imports System.IO
Imports Npgsql

Public Class frmMain

    ''' <summary>
    ''' Busy flag, 1 only between the start and end of cmdSearch_Click. No other member of the form
    ''' sets it, so outside a search it is always 0 and selection changes load insurance rows
    ''' normally.
    ''' </summary>
    Private intWSearch As Integer = 0
    ''' <summary>
    ''' The ptid of the patient whose insurance combinations are listed, taken from cell 7 of
    ''' dgvData and passed to Set_Data2 as the WHERE value. Set_Data fills it only while it is
    ''' empty, and cmdSearch_Click then overwrites it with row 0.
    ''' </summary>
    Private strWWPTID As String = ""

    Private Sub cmdEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEnd.Click

        Me.Close()

    End Sub

    ''' <summary>
    ''' The search dialog hands its choice back through the module field strNowORCAkanjyaCode.
    ''' Clearing it first means a dialog closed without a choice leaves it empty, and nothing else
    ''' happens.
    ''' </summary>
    Private Sub cmdName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdName.Click
        Dim fSubForm As frmPatientSearchORCA

        strNowORCAkanjyaCode = ""

        fSubForm = New frmPatientSearchORCA
        fSubForm.ShowInTaskbar = False
        fSubForm.ShowDialog(Me)
        fSubForm.Dispose()

        ' PerformClick runs the same path as pressing 検索, so the chosen code goes through
        ' Create_OrcaKanjyaCode and the busy flag like a typed one.
        If strNowORCAkanjyaCode.Length > 0 Then
            txtSCode.Text = strNowORCAkanjyaCode
            cmdSearch.PerformClick()
        End If

    End Sub

    ''' <summary>
    ''' Gathers everything the form needs into the module-level strNow fields, then builds, renders
    ''' and prints. Print_Syohosen reads only those fields and the form's check boxes and combos,
    ''' not the grids.
    ''' </summary>
    Private Sub cmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrint.Click
        Dim intSelRow As Integer
        Dim intRet As Integer
        Dim intMayaku As Integer = 0
        Dim strQRData As String = ""
        Dim sArray() As String

        ' With chkNashi checked, printing goes ahead even with an empty result grid, and the
        ' patient and insurance fields keep whatever Clear_Data left in them.
        If chkNashi.Checked = False Then
            If dgvData.Rows.Count = 0 Then
                Exit Sub
            End If
        End If


        intRet = Clear_Data()

        If chkNashi.Checked = False Then

            With dgvData
                ' Indices follow Set_Grid: 0 patient number, 1 name, 2 kana, 3 sex, 4 birthday, 5
                ' address, 6 phone. The sex cell holds 男 or 女 as written by Set_Data, which is the
                ' text Print_Syohosen compares against.
                intSelRow = .CurrentCellAddress.Y
                strNowKanjyaCode = .Rows(intSelRow).Cells(0).Value.ToString.Trim
                strNowKanjyaName = .Rows(intSelRow).Cells(1).Value.ToString.Trim
                strNowKanjyaKana = .Rows(intSelRow).Cells(2).Value.ToString.Trim
                strNowKanjyaBirth = .Rows(intSelRow).Cells(4).Value.ToString.Trim
                strNowKanjyaSex = .Rows(intSelRow).Cells(3).Value.ToString.Trim
                strNowKanjyaAddress = .Rows(intSelRow).Cells(5).Value.ToString.Trim
                strNowKanjyaTel = .Rows(intSelRow).Cells(6).Value.ToString.Trim
            End With

            With dgvData2
                intSelRow = .CurrentCellAddress.Y
                ' These cell indices follow Set_Grid2. Cell 0, the combination number, is not used
                ' for printing. A patient with no combination listed keeps the empty insurance
                ' fields of Clear_Data.
                If intSelRow >= 0 Then
                    strNowKanjyaHokenNumber = .Rows(intSelRow).Cells(1).Value.ToString.Trim
                    strNowKanjyaHokenKigo = .Rows(intSelRow).Cells(2).Value.ToString.Trim
                    strNowKanjyaHokenBango = .Rows(intSelRow).Cells(3).Value.ToString.Trim
                    strNowKanjyaHonka = .Rows(intSelRow).Cells(4).Value.ToString.Trim
                    strNowKanjyaKouhi1NumberF = .Rows(intSelRow).Cells(5).Value.ToString.Trim
                    strNowKanjyaKouhi1NumberJ = .Rows(intSelRow).Cells(6).Value.ToString.Trim
                    strNowKanjyaKouhi2NumberF = .Rows(intSelRow).Cells(7).Value.ToString.Trim
                    strNowKanjyaKouhi2NumberJ = .Rows(intSelRow).Cells(8).Value.ToString.Trim
                End If
            End With
        End If

        ' Dates are copied as displayed. Print_Syohosen removes every '/' before converting them,
        ' so a text shaped like yyyy/MM/dd reaches CovertData_YYYYMMDD_Wareki as yyyyMMdd.
        strNowkanjyaSyohouDay = txtSyohoDay.Text

        ' A Nothing value means no expiry date was picked. frmMain_Load leaves the control at
        ' Nothing, and the resulting empty string makes Print_Syohosen leave T16 blank.
        If txtYukoDay.Value Is Nothing Then
            strNowKanjyaYuukouKigen = ""
        Else
            strNowKanjyaYuukouKigen = txtYukoDay.Text
        End If

        If cmbDoctor.Text.Length = 0 Then
            strNowDoctorName = ""
            strNowDoctorNumber = ""
        Else
            ' Combo items are built in frmMain_Load as name, '-', narcotics number. For an item
            ' "Name-1234", element 0 is "Name" and element 1 is "1234". The number is kept only
            ' when chkMayaku is checked, and Print_Syohosen then prints it in B38.
            sArray = cmbDoctor.Text.Split("-"c)
            strNowDoctorName = sArray(0)

            If chkMayaku.Checked = True Then
                intMayaku = 1
                strNowDoctorNumber = sArray(1)
            Else
                intMayaku = 0
                strNowDoctorNumber = ""
            End If

        End If

        ' Order matters: intMayaku shapes the data string, Creat_QRCode writes qr.wmf from it, and
        ' Print_Syohosen draws that file onto the form.
        strQRData = Create_JAHIS2Data(intMayaku)
        intRet = Creat_QRCode(strQRData)

        intRet = Print_Syohosen()

    End Sub

    ''' <summary>
    ''' With a code typed in, the query matches one ptnum exactly after Create_OrcaKanjyaCode
    ''' converts the input. With the box empty, every patient is listed, sorted by kana name and
    ''' then by number.
    ''' </summary>
    Private Sub cmdSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSearch.Click
        Dim intRet As Integer
        Dim strSQL As String
        Dim strPTID As String
        Dim strWWHERE As String = ""
        Dim strWORDER As String = ""

        ' While this flag is 1, dgvData_SelectionChanged does nothing. Clearing and refilling the
        ' grid raises SelectionChanged, possibly before cell 7 of a new row is filled, so the
        ' insurance grid is loaded once, after the fill, for the first row instead. A click on
        ' 検索 while the rows are still loading (Set_Data lets it through DoEvents) is ignored.
        If intWSearch = 1 Then
            Exit Sub
        End If
        intWSearch = 1

        ' Joining on both ptid and hospnum pairs each patient number with its own patient record.
        ' Set_Data reads the tbl_ptinf columns by name, so they must stay in the select list.
        strSQL = "SELECT tbl_ptnum.ptnum,tbl_ptinf.* FROM tbl_ptnum INNER JOIN tbl_ptinf ON tbl_ptnum.ptid=tbl_ptinf.ptid and tbl_ptnum.hospnum=tbl_ptinf.hospnum"

        If txtSCode.Text.Length > 0 Then
            strPTID = Create_OrcaKanjyaCode(txtSCode.Text)
            ' Each single quote is doubled so the code stays one SQL string literal.
            strWWHERE = " WHERE tbl_ptnum.ptnum='" & Replace(strPTID, "'", "''") & "'"
        Else
            strWORDER = " ORDER BY kananame,ptnum"
        End If

        intRet = Set_Data(strSQL & strWWHERE & strWORDER)

        ' Cell 7 holds the ptid written by Set_Data. With no rows, the insurance grid stays as
        ' Set_Data cleared it, titled without a count.
        If dgvData.Rows.Count > 0 Then
            strWWPTID = dgvData.Rows(0).Cells(7).Value.ToString
            intRet = Set_Data2(strWWPTID)
        End If

        ' Reset only after the insurance grid is loaded. From here on, a row change in dgvData
        ' reloads insurance rows through dgvData_SelectionChanged.
        intWSearch = 0

    End Sub

    ''' <summary>
    ''' Keeps dgvData2 in step with the selected patient. With FullRowSelect, CurrentCellAddress.Y
    ''' is the selected row, and its cell 7 holds the ptid Set_Data2 filters on.
    ''' </summary>
    Private Sub dgvData_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvData.SelectionChanged
        Dim intSelRow As Integer = 0
        Dim intRet As Integer = 0

        If intWSearch = 1 Then
            Exit Sub
        End If

        With dgvData
            intSelRow = .CurrentCellAddress.Y
            strWWPTID = .Rows(intSelRow).Cells(7).Value.ToString
        End With

        intRet = Set_Data2(strWWPTID)

    End Sub

    ''' <summary>
    ''' Startup runs in a fixed order: the frmKaniPass dialog, the command line, settings, the
    ''' connection, the lists and grids, then default dates. Everything sits in one Try, so any
    ''' exception skips all later steps.
    ''' </summary>
    Private Sub frmMain_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        Dim intRet As Integer
        Dim Ret As Integer
        Dim strCmdLine As String
        Dim ii As Integer

        Try
            ' These module values are in place before frmKaniPass is shown. intUserComplet, tested
            ' after the dialog, is changed in this form only by the Debug55 token.
            intFreeDay = 10
            strProductID1 = "T"
            strProductID2 = "P"
            intPassHoushiki = 1
            strMemberHP = "http://www.vendor.example/pass/member_orca_syohosen.htm"


            Dim fSubForm As New frmKaniPass
            fSubForm.ShowInTaskbar = False
            fSubForm.ShowDialog(Me)
            fSubForm.Dispose()

            strCmdLine = Get_CommandLine()

            ' A command line containing Debug55 sets intUserComplet and intDedbugMode to 1, and
            ' the token is cut out. The rest of the text, trimmed, is kept in strStartUpCommand.
            If strCmdLine.Length > 0 Then
                If strCmdLine.IndexOf("Debug55") >= 0 Then
                    intUserComplet = 1
                    intDedbugMode = 1
                    strCmdLine = strCmdLine.Replace("Debug55", "").Trim
                End If
            End If

            strStartUpCommand = strCmdLine

            ' A value of -1 ends the process at once through End. A value of 0 keeps the form
            ' usable and appends 試用中 to the title.
            If intUserComplet = -1 Then
                End
            ElseIf intUserComplet = 0 Then
                Me.Text = Me.Text & " - 試用中"
            End If

            ' Settings must be loaded before strORCAIPAddress is tested and before the connection
            ' string is built from them. With no address stored, the settings dialog opens once
            ' before the first connection attempt.
            intRet = Get_Sys()
            intRet = Get_Sys_ORCA2()

            mnuHelpManual.Enabled = File.Exists(Get_AppPath() & "\manual.pdf")

            If strORCAIPAddress.Length = 0 Then
                MessageBox.Show("ORCAの接続設定を行って下さい。", "初回起動", MessageBoxButtons.OK, MessageBoxIcon.Information)
                frmORCASetting2_2.ShowDialog(Me)
            End If

            ' One connection and one command object are created here and kept in shared module
            ' fields. Nothing in this form closes them, so later queries in Set_Data and Set_Data2
            ' run while the form lives.
            strNpgsqlConnection = Create_Connection_Npgsql2()
            NpgsqlConn = New NpgsqlConnection(strNpgsqlConnection)
            NpgsqlCmd = New NpgsqlCommand()
            Call NpgsqlConn.Open()

            ' The returned counts are the upper bounds for the 1-based doctor arrays read in the
            ' loop below.
            intORCAKaCount = ORCA_Get_Ka_Data2()
            intORCADoctorCount = ORCA_Get_Doctor()

            intRet = Set_Grid()
            intRet = Set_Grid2()

            Ret = Add_PrinterName2WAKOComb(cmbPrinter)
            cmbPrinter.Text = strPrinterName

            ' Each item is name, '-', narcotics number, the shape cmdPrint_Click splits on '-'.
            ' With exactly one doctor, that doctor is preselected.
            For ii = 1 To intORCADoctorCount
                cmbDoctor.Items.Add(strORCADoctorName(ii) & "-" & strORCADoctorMayakuNum(ii))
            Next

            If intORCADoctorCount = 1 Then
                cmbDoctor.Text = strORCADoctorName(1) & "-" & strORCADoctorMayakuNum(1)
            End If

            ' After both assignments the expiry control holds Nothing, so cmdPrint_Click sees no
            ' expiry date until the user picks one.
            txtYukoDay.Value = Today

            txtYukoDay.Value = Nothing

            txtSyohoDay.Value = Today

        Catch ex As Exception

            ' Only a message containing 接続の確立に失敗 past its first character is shown as a connection
            ' error, and it marks NpgsqlConnOpen False. Any other exception text is shown as it
            ' is.
            If ex.Message.IndexOf("接続の確立に失敗") > 0 Then

                MessageBox.Show("ORCAに接続できません。", "ORCA接続エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                NpgsqlConnOpen = False

            Else
                MessageBox.Show(ex.Message, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    Private Sub mnuFileEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFileEnd.Click

        Me.Close()

    End Sub

    Private Sub mnuHelpAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpAbout.Click

        Dim fSubForm As frmAbout2

        fSubForm = New frmAbout2
        fSubForm.ShowInTaskbar = False
        fSubForm.ShowDialog(Me)
        fSubForm.Dispose()

    End Sub

    ''' <summary>
    ''' The file opens with whatever program the shell associates with PDF. The menu item is enabled
    ''' only when frmMain_Load found manual.pdf under Get_AppPath.
    ''' </summary>
    Private Sub mnuHelpManual_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpManual.Click
        System.Diagnostics.Process.Start(Get_AppPath2() & "\manual.pdf")
    End Sub

    Private Sub mnuHelpVerUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHelpVerUp.Click
        Dim intRet As Integer = 0

        ' Auto_Update reads the target from the module field strUpdateURL, so the field must be
        ' set before the call.
        strUpdateURL = "http://www.vendor.example/update/ORCA_Syohosen.html"

        intRet = Auto_Update()
    End Sub

    Private Sub mnuToolOption_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolOption.Click

        ' Modal dialogs: ShowDialog blocks until the dialog closes, and the form is disposed right
        ' after, so each open starts from a new instance.
        Dim fSubForm As frmOption

        fSubForm = New frmOption
        fSubForm.ShowInTaskbar = False
        fSubForm.ShowDialog(Me)
        fSubForm.Dispose()

    End Sub

    Private Sub mnuToolORCA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuToolORCA.Click
        Dim fsubform As frmORCASetting2_2

        fsubform = New frmORCASetting2_2
        fsubform.ShowInTaskbar = False
        fsubform.ShowDialog(Me)
        fsubform.Dispose()

    End Sub

    ''' <summary>
    ''' Renders strWData as a QR image through BarCode1 and writes it to qr.wmf under Get_AppPath2,
    ''' replacing the previous print's image. The settings are model 2, automatic version, error
    ''' level L, automatic linking of symbols and millimetre units. The value is assigned after the
    ''' layout settings. intRet is never assigned, so the result is always 0.
    ''' </summary>
    Private Function Creat_QRCode(ByVal strWData As String) As Integer
        Dim intRet As Integer
        Dim intFlgBar As Integer = 0

        Dim strPath As String = ""
        Dim strMSG As String
        Dim bmpQRData As Bitmap

        strPath = Get_AppPath2() & "\qr.wmf"

        With BarCode1
            .QRModel = WelvaLia.QRModels.QRModel2
            .Type = WelvaLia.Types.QRCode
            .QRType = WelvaLia.QRTypes.QRAuto
            .Unit = WelvaLia.Units.Millimeter
            .DpiX = 50
            .DpiY = 50
            .Element = 1.4
            .QRLevel = WelvaLia.QRLevels.QRLevelL
            .QRConnect = WelvaLia.QRConnects.AutoConn
            .QRSymbolNumber = 0
            .Value = strWData
            .Zoom = 65

            ' ErrorNumber is checked right after Value is assigned, when the symbol for this data
            ' has been worked out. A message text is built only for the case of more than 16
            ' linked symbols.
            Select Case .ErrorNumber
                Case WelvaLia.ErrorNumbers.errQRTooManySymbol
                    strMSG = "連結シンボル数が16を超えました。"
                Case Else

            End Select

        End With

        ' The bitmap is written to the same path Print_Syohosen reads with New Bitmap, so both
        ' calls must agree on Get_AppPath2 and the file name.
        bmpQRData = BarCode1.GetBitmap()
        bmpQRData.Save(strPath, Imaging.ImageFormat.Emf)

        Return intRet

    End Function

    ''' <summary>
    ''' Fills the sheet 処方箋 of the template 院外処方箋.xls found under Get_AppPath. Values come from the
    ''' hospital globals and the strNow fields set by cmdPrint_Click. Choices are marked by drawing
    ''' a shape over the matching printed option rather than by writing text. Any exception is shown
    ''' in a message box and nothing is printed. The result is always 0.
    ''' </summary>
    Private Function Print_Syohosen() As Integer
        Dim intRet As Integer
        Dim strPrinter As String
        Dim strQRPath As String = ""

        Dim strGengou As String
        Dim dtmBirth As DateTime
        Dim strGenBirth As String

        Try

            strPrinter = cmbPrinter.Text

            strQRPath = Get_AppPath2() & "\qr.wmf"

            With XlsReportCtrl1

                .FileName = Get_AppPath() & "\院外処方箋.xls"

                'レポート定義の開始
                .Start.File()

                ' ページの開始
                .Page.Begin("処方箋", "1")

                'ヘッダー部シート
                '----------------------------------
                'インデックスシートと各用紙シートの結合

                .Cell("S10").Value = strHospAddress
                ' The hospital name, address, phone and codes come from module fields, which are
                ' taken to be loaded by Get_Sys in frmMain_Load.
                .Cell("S11").Value = strHospName
                .Cell("S12").Value = strHospTel
                .Cell("Z14").Value = strHospCode
                .Cell("R14").Value = strHospKen
                .Cell("V14").Value = strHospTen


                ''保険者番号
                If strNowKanjyaHokenNumber.Length = 8 Then
                    ' The insurer number goes one digit per cell, right-aligned to end at AF5.
                    ' Eight digits fill Y5 to AF5, six start at AA5, and four start at AC5. For
                    ' "123456", AA5 gets "1" and AF5 gets "6". Other lengths, including empty,
                    ' leave the row blank.
                    .Cell("Y5").Value = strNowKanjyaHokenNumber.Substring(0, 1)
                    .Cell("Z5").Value = strNowKanjyaHokenNumber.Substring(1, 1)
                    .Cell("AA5").Value = strNowKanjyaHokenNumber.Substring(2, 1)
                    .Cell("AB5").Value = strNowKanjyaHokenNumber.Substring(3, 1)
                    .Cell("AC5").Value = strNowKanjyaHokenNumber.Substring(4, 1)
                    .Cell("AD5").Value = strNowKanjyaHokenNumber.Substring(5, 1)
                    .Cell("AE5").Value = strNowKanjyaHokenNumber.Substring(6, 1)
                    .Cell("AF5").Value = strNowKanjyaHokenNumber.Substring(7, 1)
                ElseIf strNowKanjyaHokenNumber.Length = 6 Then
                    .Cell("AA5").Value = strNowKanjyaHokenNumber.Substring(0, 1)
                    .Cell("AB5").Value = strNowKanjyaHokenNumber.Substring(1, 1)
                    .Cell("AC5").Value = strNowKanjyaHokenNumber.Substring(2, 1)
                    .Cell("AD5").Value = strNowKanjyaHokenNumber.Substring(3, 1)
                    .Cell("AE5").Value = strNowKanjyaHokenNumber.Substring(4, 1)
                    .Cell("AF5").Value = strNowKanjyaHokenNumber.Substring(5, 1)
                ElseIf strNowKanjyaHokenNumber.Length = 4 Then
                    .Cell("AC5").Value = strNowKanjyaHokenNumber.Substring(0, 1)
                    .Cell("AD5").Value = strNowKanjyaHokenNumber.Substring(1, 1)
                    .Cell("AE5").Value = strNowKanjyaHokenNumber.Substring(2, 1)
                    .Cell("AF5").Value = strNowKanjyaHokenNumber.Substring(3, 1)
                End If
                ' Symbol and number share one cell, separated by a full-width space.
                .Cell("X7").Value = strNowKanjyaHokenKigo & "　" & strNowKanjyaHokenBango

                If strNowKanjyaKouhi1NumberF.Length <> 0 Then
                    ' The public payer number is laid out as exactly eight one-character cells, F5
                    ' to M5. A non-empty value shorter than eight characters makes Substring
                    ' throw, and the Catch below ends the print.
                    .Cell("F5").Value = strNowKanjyaKouhi1NumberF.Substring(0, 1)
                    .Cell("G5").Value = strNowKanjyaKouhi1NumberF.Substring(1, 1)
                    .Cell("H5").Value = strNowKanjyaKouhi1NumberF.Substring(2, 1)
                    .Cell("I5").Value = strNowKanjyaKouhi1NumberF.Substring(3, 1)
                    .Cell("J5").Value = strNowKanjyaKouhi1NumberF.Substring(4, 1)
                    .Cell("K5").Value = strNowKanjyaKouhi1NumberF.Substring(5, 1)
                    .Cell("L5").Value = strNowKanjyaKouhi1NumberF.Substring(6, 1)
                    .Cell("M5").Value = strNowKanjyaKouhi1NumberF.Substring(7, 1)
                End If

                If strNowKanjyaKouhi1NumberJ.Length <> 0 Then
                    ' The recipient number takes seven cells, F7 to L7, under the same rule: a
                    ' shorter non-empty value throws, and a longer one is cut to its first seven
                    ' characters.
                    .Cell("F7").Value = strNowKanjyaKouhi1NumberJ.Substring(0, 1)
                    .Cell("G7").Value = strNowKanjyaKouhi1NumberJ.Substring(1, 1)
                    .Cell("H7").Value = strNowKanjyaKouhi1NumberJ.Substring(2, 1)
                    .Cell("I7").Value = strNowKanjyaKouhi1NumberJ.Substring(3, 1)
                    .Cell("J7").Value = strNowKanjyaKouhi1NumberJ.Substring(4, 1)
                    .Cell("K7").Value = strNowKanjyaKouhi1NumberJ.Substring(5, 1)
                    .Cell("L7").Value = strNowKanjyaKouhi1NumberJ.Substring(6, 1)
                End If

                .Cell("E10").Value = strNowKanjyaKana

                '性別
                If strNowKanjyaSex = "男" Then
                    ' Sex is marked with a small shape in M13 or N13. Any text other than 男 or 女
                    ' leaves both unmarked.
                    .Cell("M13").Canvas.Shape(0, 0, 4, 4, VBReport.XlsReportCtrl.xlShapeType.msoShapeVerticalScroll)
                ElseIf strNowKanjyaSex = "女" Then
                    .Cell("N13").Canvas.Shape(0, 0, 4, 4, VBReport.XlsReportCtrl.xlShapeType.msoShapeVerticalScroll)
                End If

                If strNowKanjyaBirth.Length > 0 Then

                    ' FormatJPCalendar's result serves twice: its first two characters pick the
                    ' era box, and the whole string is the format passed to ToString below.
                    strGenBirth = FormatJPCalendar(Convert.ToDateTime(strNowKanjyaBirth), 1)

                    ' Only four eras have a box on the form: 明治 F12, 大正 H12, 昭和 J12, 平成 L12.
                    If strGenBirth.Substring(0, 2) = "明治" Then
                        .Cell("F12").Canvas.Shape(0, 0, 4, 4, VBReport.XlsReportCtrl.xlShapeType.msoShapeVerticalScroll)
                        strGengou = "明治"
                    ElseIf strGenBirth.Substring(0, 2) = "大正" Then
                        .Cell("H12").Canvas.Shape(0, 0, 4, 4, VBReport.XlsReportCtrl.xlShapeType.msoShapeVerticalScroll)
                        strGengou = "大正"
                    ElseIf strGenBirth.Substring(0, 2) = "昭和" Then
                        .Cell("J12").Canvas.Shape(0, 0, 4, 4, VBReport.XlsReportCtrl.xlShapeType.msoShapeVerticalScroll)
                        strGengou = "昭和"
                    ElseIf strGenBirth.Substring(0, 2) = "平成" Then
                        .Cell("L12").Canvas.Shape(0, 0, 4, 4, VBReport.XlsReportCtrl.xlShapeType.msoShapeVerticalScroll)
                        strGengou = "平成"
                    End If

                    ' The era name is removed because the shape above already marks it. 令和 has no
                    ' box: strGengou stays Nothing and Replace keeps the era name in the text.
                    .Cell("E13").Value = Replace(Convert.ToDateTime(strNowKanjyaBirth).ToString(strGenBirth), strGengou, "")
                End If

                ' The text comes from Set_Data2, which writes 家族 for honkzkkbn "2" and 本人
                ' otherwise. Empty text, as after Clear_Data, marks neither box.
                If strNowKanjyaHonka = "本人" Then
                    .Cell("E14").Canvas.Shape(4, 1, 14, 4, VBReport.XlsReportCtrl.xlShapeType.msoShapeVerticalScroll)
                ElseIf strNowKanjyaHonka = "家族" Then
                    .Cell("J14").Canvas.Shape(4, 1, 14, 4, VBReport.XlsReportCtrl.xlShapeType.msoShapeVerticalScroll)
                End If

                If strNowkanjyaSyohouDay.Length > 0 Then
                    ' E15 and T16 both take the slash-free date text converted by
                    ' CovertData_YYYYMMDD_Wareki. An empty field leaves its cell blank.
                    .Cell("E15").Value = CovertData_YYYYMMDD_Wareki(strNowkanjyaSyohouDay.Replace("/", ""), 1)
                End If

                If strNowDoctorName.Length <> 0 Then
                    .Cell("S13").Value = strNowDoctorName
                End If

                If strNowKanjyaYuukouKigen.Length > 0 Then
                    .Cell("T16").Value = CovertData_YYYYMMDD_Wareki(strNowKanjyaYuukouKigen.Replace("/", ""), 1)
                End If

                If chkKouhatu.Checked = True Then
                    ' With chkKouhatu checked, the doctor name is printed a second time, in Z39.
                    .Cell("Z39").Value = strNowDoctorName
                End If

                ' The combo's exact text picks the mark: 疑義照会 marks I41, 情報提供 marks N41, and any
                ' other text marks neither.
                If cmbZanyaku.Text = "疑義照会" Then
                    .Cell("I41").Canvas.Shape(2, 1, 10, 3, VBReport.XlsReportCtrl.xlShapeType.msoShapeVerticalScroll)
                ElseIf cmbZanyaku.Text = "情報提供" Then
                    .Cell("N41").Canvas.Shape(2, 1, 10, 3, VBReport.XlsReportCtrl.xlShapeType.msoShapeVerticalScroll)
                End If

                If chkMayaku.Checked = True Then
                    ' The address and the narcotics number share B38 on two lines. The number is
                    ' the one cmdPrint_Click split from the doctor combo.
                    .Cell("B38").Value = "患者住所：" & strNowKanjyaAddress & vbCrLf & "麻薬施用者番号：" & strNowDoctorNumber
                End If

                ' This reads the file Creat_QRCode just saved, so it must run after that call in
                ' cmdPrint_Click. The file is released at once, so the next print can save it again.
                Using bmpQR As New Bitmap(strQRPath)
                    .Cell("T42", 0, 0).Canvas.Draw(bmpQR)
                End Using

                ' The patient number goes to A3 with a "No." prefix, and the name to E11.
                .Cell("A3").Value = "No." & strNowKanjyaCode

                .Cell("E11").Value = strNowKanjyaName


                ' All cell values must be set between Page.Begin and Page.End. The page attributes
                ' and output options below apply after the page is closed.
                .Page.End()

                ' ページの設定
                .Page.Attr.Center = VBReport.XlsReportCtrl.xlPageCenter.xlPageCenterHorizontal

                ' Both branches use the printer named in cmbPrinter, filled in frmMain_Load.
                ' Preview opens a viewer zoomed to page width; otherwise the form goes straight to
                ' that printer.
                If chkPreview.Checked = True Then
                    .Option.SetPrinter(False, strPrinter)
                    .Option.ViewZoom = VBReport.XlsReportCtrl.xlViewZoom.xlZoomWidth
                    .Option.ViewCaption = "白紙 院外処方箋"
                    .Out.PreView()
                Else
                    .Option.SetPrinter(True, strPrinter)
                    .Out.DoPrint("白紙 院外処方箋")
                End If

            End With

        Catch ex As Exception

            MessageBox.Show(ex.Message, "エラー発生", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try


        Return intRet

    End Function

    ''' <summary>
    ''' Runs strWWSQL and lists the patients in dgvData, one row per reader row, with cells in
    ''' Set_Grid order. Both grids are emptied first, so the insurance list of a previous patient
    ''' never stays beside a new result. Execute_QueryNpgSQL_TimeOut leaves its rows in the shared
    ''' NpgsqlDataRdr, which this loop reads to the end.
    ''' </summary>
    Private Function Set_Data(ByVal strWWSQL As String) As Integer
        Dim intRet As Integer = 0
        Dim ii As Integer
        Dim intRow As Integer = 0
        Dim intCount As Integer = 0
        Dim strWWSex As String
        Dim strTemp As String = ""
        Dim intWColCount As Integer = 0
        Dim intWRowCount As Integer = 0

        Try

            Cursor.Current = Cursors.WaitCursor

            With dgvData2
                .Visible = False
                If .Rows.Count > 0 Then
                    ' Removing row 0 Count times empties the grid whatever its size. Hiding it
                    ' meanwhile avoids repainting after each removal.
                    For ii = 1 To .Rows.Count
                        .Rows.RemoveAt(0)
                    Next
                End If
                .Visible = True
            End With
            GroupBox3.Text = "保険情報"

            With dgvData
                .Visible = False
                If .Rows.Count > 0 Then
                    For ii = 1 To .Rows.Count
                        .Rows.RemoveAt(0)
                    Next
                End If
                .Visible = True
            End With

            'データ取得SQL文発行
            intRet = Execute_QueryNpgSQL_TimeOut(strWWSQL, 1)

            '該当データがいない場合は
            If NpgsqlDataRdr Is Nothing OrElse Not NpgsqlDataRdr.HasRows Then
            Else
                ' intRow starts at -1 and grows before each Rows.Add, so in the emptied grid it
                ' equals the index of the row just added: 0, 1, 2, and so on.
                intRow = -1
                intCount = 0

                With dgvData
                    .Visible = False

                    Do While NpgsqlDataRdr.Read

                        intRow = intRow + 1

                        .Rows.Add()

                        .Rows(intRow).Cells(0).Value = NpgsqlDataRdr("ptnum").ToString.Trim
                        .Rows(intRow).Cells(1).Value = NpgsqlDataRdr("name").ToString.Trim

                        ' Kana names are shown as half-width katakana.
                        .Rows(intRow).Cells(2).Value = StrConv(NpgsqlDataRdr("kananame").ToString.Trim, VbStrConv.Katakana Or VbStrConv.Narrow)

                        strWWSex = "男"
                        ' Only the value "2" gives 女. Anything else, including a null, shows 男.
                        If NpgsqlDataRdr("sex").ToString = "2" Then
                            strWWSex = "女"
                        End If
                        .Rows(intRow).Cells(3).Value = strWWSex

                        .Rows(intRow).Cells(4).Value = Convert_ORCADate_Wareki2(NpgsqlDataRdr("birthday").ToString.Trim)

                        ' The cell is blank only when both parts are null. Otherwise the parts are
                        ' joined, a null one adding nothing, since DBNull.ToString gives an empty
                        ' string.
                        If IsDBNull(NpgsqlDataRdr("home_adrs")) AndAlso IsDBNull(NpgsqlDataRdr("home_banti")) Then
                            .Rows(intRow).Cells(5).Value = ""
                        Else
                            .Rows(intRow).Cells(5).Value = NpgsqlDataRdr("home_adrs").ToString().Trim & NpgsqlDataRdr("home_banti").ToString().Trim

                        End If

                        .Rows(intRow).Cells(6).Value = NpgsqlDataRdr("home_tel1").ToString.Trim

                        .Rows(intRow).Cells(7).Value = NpgsqlDataRdr("ptid").ToString.Trim

                        ' Takes the first row's ptid only when no patient was tracked before.
                        ' cmdSearch_Click overwrites it with row 0 after this method returns.
                        If strWWPTID.Length = 0 Then
                            strWWPTID = NpgsqlDataRdr("ptid").ToString.Trim

                        End If

                        intCount = intCount + 1

                        ' Lets the window handle events between rows. A click or selection change
                        ' can therefore arrive mid-load, and the intWSearch checks in the handlers
                        ' guard against that.
                        Application.DoEvents()

                    Loop

                    .Visible = True
                End With

                NpgsqlDataRdr.Close()

            End If

            ' The title shows how many rows were read, 0 when the query returned nothing.
            GroupBox2.Text = "検索結果  " & intCount.ToString & "件"

            intRet = 0

        Catch ex As Exception

            ' On error the grid is made visible again, since it may have been hidden mid-load, and
            ' the wait cursor is cleared before the message box.
            dgvData.Visible = True

            Cursor.Current = Cursors.Default

            MessageBox.Show(ex.Message, "エラー発生", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try

        Cursor.Current = Cursors.Default

        Return intRet

    End Function

    ''' <summary>
    ''' Lists the insurance combinations of one patient in dgvData2, cells in Set_Grid2 order. Each
    ''' combination joins its health insurance record with an inner join, and its first and second
    ''' public expense records with left joins. A combination with no public expense therefore still
    ''' appears, with empty payer and recipient cells.
    ''' </summary>
    Private Function Set_Data2(ByVal strWPTID As String) As Integer
        Dim intRet As Integer = 0
        Dim ii As Integer
        Dim intRow As Integer = 0
        Dim intCount As Integer = 0
        Dim strWWWork As String
        Dim strTemp As String = ""
        Dim intWColCount As Integer = 0
        Dim intWRowCount As Integer = 0
        Dim strSELECT As String = ""
        Dim strFROM As String = ""
        Dim strWHERE As String = ""

        Try

            Cursor.Current = Cursors.WaitCursor

            strSELECT = "SELECT tbl_hkncombi.hkncombinum, tbl_pthkninf.hknjanum, tbl_pthkninf.honkzkkbn, tbl_pthkninf.kigo, tbl_pthkninf.num, tbl_ptkohinf.ftnjanum, tbl_ptkohinf.jkysnum, tbl_ptkohinf_1.ftnjanum AS kouhi2f, tbl_ptkohinf_1.jkysnum AS kouhi2j"


            strFROM = " FROM ((tbl_hkncombi INNER JOIN tbl_pthkninf ON (tbl_hkncombi.hospnum = tbl_pthkninf.hospnum) AND (tbl_hkncombi.hknid = tbl_pthkninf.hknid) AND (tbl_hkncombi.ptid = tbl_pthkninf.ptid)) " & _
                "LEFT JOIN tbl_ptkohinf ON (tbl_hkncombi.hospnum = tbl_ptkohinf.hospnum) AND (tbl_hkncombi.koh1id = tbl_ptkohinf.kohid) AND (tbl_hkncombi.ptid = tbl_ptkohinf.ptid)) " & _
                "LEFT JOIN tbl_ptkohinf AS tbl_ptkohinf_1 ON (tbl_hkncombi.hospnum = tbl_ptkohinf_1.hospnum) AND (tbl_hkncombi.koh2id = tbl_ptkohinf_1.kohid) AND (tbl_hkncombi.ptid = tbl_ptkohinf_1.ptid)"

            ' The ptid is placed into the SQL as an unquoted value taken from cell 7 of dgvData.
            strWHERE = " WHERE tbl_hkncombi.ptid=" & strWPTID

            If chkHoken.Checked = False Then

                ' Unless chkHoken is checked, only combinations whose tekedymd is exactly
                ' '99999999' are listed.
                strWHERE = strWHERE & " AND tbl_hkncombi.tekedymd='99999999'"

            End If

            With dgvData2
                .Visible = False
                If .Rows.Count > 0 Then
                    For ii = 1 To .Rows.Count
                        .Rows.RemoveAt(0)
                    Next
                End If
                .Visible = True
            End With

            'データ取得SQL文発行
            intRet = Execute_QueryNpgSQL_TimeOut(strSELECT & strFROM & strWHERE, 1)

            '該当データがいない場合は
            If NpgsqlDataRdr Is Nothing OrElse Not NpgsqlDataRdr.HasRows Then
            Else
                intRow = -1
                intCount = 0

                With dgvData2
                    .Visible = False

                    Do While NpgsqlDataRdr.Read

                        intRow = intRow + 1

                        .Rows.Add()

                        .Rows(intRow).Cells(0).Value = NpgsqlDataRdr("hkncombinum").ToString.Trim

                        .Rows(intRow).Cells(1).Value = NpgsqlDataRdr("hknjanum").ToString.Trim

                        .Rows(intRow).Cells(2).Value = NpgsqlDataRdr("kigo").ToString.Trim

                        .Rows(intRow).Cells(3).Value = NpgsqlDataRdr("num").ToString.Trim

                        strWWWork = "本人"
                        ' Only "2" in honkzkkbn gives 家族; any other value gives 本人. Print_Syohosen
                        ' marks its boxes by this text.
                        If NpgsqlDataRdr("honkzkkbn").ToString.Trim = "2" Then
                            strWWWork = "家族"
                        End If
                        .Rows(intRow).Cells(4).Value = strWWWork

                        ' The second public expense columns are read through their aliases kouhi2f
                        ' and kouhi2j, since both joins use the same table.
                        .Rows(intRow).Cells(5).Value = NpgsqlDataRdr("ftnjanum").ToString.Trim
                        .Rows(intRow).Cells(6).Value = NpgsqlDataRdr("jkysnum").ToString.Trim
                        .Rows(intRow).Cells(7).Value = NpgsqlDataRdr("kouhi2f").ToString.Trim
                        .Rows(intRow).Cells(8).Value = NpgsqlDataRdr("kouhi2j").ToString.Trim

                        intCount = intCount + 1

                        Application.DoEvents()

                    Loop

                    .Visible = True
                End With

                NpgsqlDataRdr.Close()

            End If

            ' Replaces the plain title Set_Data leaves with the number of combinations read.
            GroupBox3.Text = "保険情報  " & intCount.ToString & "件"

            intRet = 0

        Catch ex As Exception

            dgvData.Visible = True

            Cursor.Current = Cursors.Default

            MessageBox.Show(ex.Message, "エラー発生", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Try

        Cursor.Current = Cursors.Default

        Return intRet

    End Function

    ''' <summary>
    ''' Builds the eight patient columns once, at load. Their positions are what Set_Data writes and
    ''' cmdPrint_Click, cmdSearch_Click and dgvData_SelectionChanged read, with cell 7 holding the
    ''' ptid, so any reordering must change all of them.
    ''' </summary>
    Private Function Set_Grid() As Integer

        Dim intRet As Integer = 0
        Dim strTemp As String = ""

        Cursor.Current = Cursors.WaitCursor

        Try
            With dgvData
                .Visible = False

                .RowHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                .Columns.Add("column1", "患者番号")
                .Columns.Item(0).HeaderText = "患者番号"
                .Columns.Item(0).Width = 90
                .Columns.Item(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

                .Columns.Add("column2", "氏名")
                .Columns.Item(1).HeaderText = "氏名"
                .Columns.Item(1).Width = 140
                .Columns.Item(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

                .Columns.Add("column3", "フリガナ")
                .Columns.Item(2).HeaderText = "フリガナ"
                .Columns.Item(2).Width = 150
                .Columns.Item(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

                .Columns.Add("column4", "性別")
                .Columns.Item(3).HeaderText = "性"
                .Columns.Item(3).Width = 34
                .Columns.Item(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                .Columns.Add("column5", "生年月日")
                .Columns.Item(4).HeaderText = "生年月日"
                .Columns.Item(4).Width = 90
                .Columns.Item(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                .Columns.Add("column6", "住所")
                .Columns.Item(5).HeaderText = "住所"
                .Columns.Item(5).Width = 260
                .Columns.Item(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

                .Columns.Add("column7", "電話")
                .Columns.Item(6).HeaderText = "電話"
                .Columns.Item(6).Width = 100
                .Columns.Item(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

                .Columns.Add("column8", "PTID")
                .Columns.Item(7).HeaderText = "PTID"
                .Columns.Item(7).Width = 56
                .Columns.Item(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            End With

            ' Disabling sorting keeps rows in query order, so row 0 after a search is the first
            ' row the query returned.
            For Each c As DataGridViewColumn In dgvData.Columns
                c.SortMode = DataGridViewColumnSortMode.NotSortable
            Next

            ' Full-row selection makes CurrentCellAddress.Y name the selected patient whichever
            ' cell was clicked.
            dgvData.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            dgvData.Visible = True
            intRet = 0
        Catch ex As Exception

            MessageBox.Show(ex.Message, "エラー発生", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            intRet = -1

        End Try

        Return intRet

    End Function

    ''' <summary>
    ''' Builds the nine insurance columns once, at load. Set_Data2 writes and cmdPrint_Click reads
    ''' these positions; column 0, the combination number, is shown but never printed.
    ''' </summary>
    Private Function Set_Grid2() As Integer

        Dim intRet As Integer = 0
        Dim strTemp As String = ""

        Cursor.Current = Cursors.WaitCursor

        Try
            With dgvData2
                .Visible = False

                .RowHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                .Columns.Add("column1", "ID")
                .Columns.Item(0).HeaderText = "ID"
                .Columns.Item(0).Width = 40
                .Columns.Item(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

                .Columns.Add("column2", "保険者番号")
                .Columns.Item(1).HeaderText = "保険者番号"
                .Columns.Item(1).Width = 110
                .Columns.Item(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                .Columns.Add("column3", "記号")
                .Columns.Item(2).HeaderText = "記号"
                .Columns.Item(2).Width = 120
                .Columns.Item(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

                .Columns.Add("column4", "番号")
                .Columns.Item(3).HeaderText = "番号"
                .Columns.Item(3).Width = 120
                .Columns.Item(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

                .Columns.Add("column5", "本家")
                .Columns.Item(4).HeaderText = "本家"
                .Columns.Item(4).Width = 60
                .Columns.Item(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                .Columns.Add("column6", "公費負１")
                .Columns.Item(5).HeaderText = "公費負１"
                .Columns.Item(5).Width = 90
                .Columns.Item(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                .Columns.Add("column7", "公費受１")
                .Columns.Item(6).HeaderText = "公費受１"
                .Columns.Item(6).Width = 90
                .Columns.Item(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                .Columns.Add("column8", "公費負２")
                .Columns.Item(7).HeaderText = "公費負２"
                .Columns.Item(7).Width = 90
                .Columns.Item(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                .Columns.Add("column9", "公費受２")
                .Columns.Item(8).HeaderText = "公費受２"
                .Columns.Item(8).Width = 90
                .Columns.Item(8).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            End With

            ' As in Set_Grid, sorting is off and whole rows are selected, so the current row's
            ' cells always belong to one combination.
            For Each c As DataGridViewColumn In dgvData2.Columns
                c.SortMode = DataGridViewColumnSortMode.NotSortable
            Next

            dgvData2.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            dgvData2.Visible = True
            intRet = 0
        Catch ex As Exception

            MessageBox.Show(ex.Message, "エラー発生", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            intRet = -1

        End Try

        Return intRet

    End Function

End Class
