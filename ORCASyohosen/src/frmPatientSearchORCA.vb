' A patient picker dialog that looks up patients in the ORCA tables tbl_ptnum and tbl_ptinf over
' Npgsql and hands one back through shared module fields. On load, Set_Grid builds the five grid
' columns and every kana button is wired to one handler. Either the search button or a kana button
' builds a SELECT and passes it to Get_Data, which clears the grid and refills it from the shared
' reader NpgsqlDataRdr. OK copies the chosen row's number and name into
' basORCA.strNowORCAkanjyaCode and basNpgsql.strORCAPatientName, while Close empties the code.
Imports VB = Microsoft.VisualBasic
Public Class frmPatientSearchORCA
    ''' <summary>
    ''' Holds the 44 kana search buttons in row order (あ行 through わ), filled in the Load handler so
    ''' one handler can serve them all.
    ''' </summary>
    Private kanaButtons() As Button
    ' 1 while Get_Data loads rows; a search clicked meanwhile (through DoEvents) is ignored.
    Private intWSearch As Integer = 0

    ''' <summary>
    ''' Emptying the shared patient code means no patient is left selected after the dialog is
    ''' cancelled.
    ''' </summary>
    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        basORCA.strNowORCAkanjyaCode = ""
        Me.Close()
    End Sub

    ''' <summary>
    ''' With an empty grid the click does nothing and the dialog stays open; otherwise the row of
    ''' the current cell supplies column 0 (patient number) and column 1 (name), matching the column
    ''' order Set_Grid creates.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Dim intCurrentRow As Integer = 0

        If Me.dgvData.Rows.Count = 0 Then
            Exit Sub
        Else
            intCurrentRow = Me.dgvData.CurrentCellAddress.Y
            basORCA.strNowORCAkanjyaCode = Me.dgvData.Rows(intCurrentRow).Cells(0).Value
            basNpgsql.strORCAPatientName = Me.dgvData.Rows(intCurrentRow).Cells(1).Value
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Name and birthday filters are both optional; with neither filled in the query has no WHERE
    ''' and every patient is listed, ordered by kananame.
    ''' </summary>
    Private Sub cmdSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSearch.Click
        Dim strWhere As String = ""
        Dim strSQL As String = ""
        Dim intCnt As Integer = 0
        Dim intRet As Integer = 0

        ' The birthday is checked before any SQL is built, so a bad date shows a message and runs
        ' no query.
        If Me.txtSBirth.Text.Length > 0 Then
            If IsDate(Me.txtSBirth.Text) = False Then
                MessageBox.Show("生年月日の指定形式が誤りです。", "生年月日エラー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
        End If

        intCnt = 0
        strSQL = "SELECT tbl_ptnum.ptnum,tbl_ptinf.* FROM tbl_ptnum INNER JOIN tbl_ptinf ON tbl_ptnum.ptid=tbl_ptinf.ptid"
        strWhere = ""

        If Me.txtSName.Text.Length > 0 Then
            ' A Check_CharacterSet result of 3 sends the text to the name column, and any other
            ' result to kananame; both are prefix matches with single quotes doubled.
            intRet = basNetKyoutuu.Check_CharacterSet(Me.txtSName.Text)
            If intRet = 3 Then
                strWhere = " WHERE name Like '" & Replace(Me.txtSName.Text, "'", "''") & "%'"
                intCnt = 1
            Else
                strWhere = " WHERE kananame Like '" & Replace(Me.txtSName.Text, "'", "''") & "%'"
                intCnt = 1
            End If
        End If

        ' intCnt records whether a WHERE already exists, so the birthday joins with AND; for
        ' example kana "ヤマ" plus a birthday gives " WHERE kananame Like 'ヤマ%' AND
        ' birthday='yyyyMMdd'" with the date in that form.
        If Me.txtSBirth.Text.Length > 0 Then
            If intCnt = 0 Then
                strWhere = " WHERE birthday='" & basNetKyoutuu.CovertData_YYYYMMDD2(Me.txtSBirth.Text, "yyyyMMdd") & "'"
                intCnt = 1
            Else
                strWhere = strWhere & " AND birthday='" & basNetKyoutuu.CovertData_YYYYMMDD2(Me.txtSBirth.Text, "yyyyMMdd") & "'"
            End If
        End If

        ' The result of Get_Data is not used; the grid itself shows the outcome.
        intRet = Get_Data(strSQL & strWhere & " ORDER BY kananame")

    End Sub

    Private Sub frmPatientSearchORCA_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = frmMain.Icon
        Dim intRet As Integer = 0
        Dim intLoop As Integer = 0

        ' Set_Grid must run before any search, because Get_Data writes cells 0 to 4 of each new
        ' row.
        intRet = Set_Grid()

        ' ReDim with 43 gives 44 slots, and each is assigned below so the handler loop never meets
        ' an empty slot.
        ReDim Me.kanaButtons(43)
        Me.kanaButtons(0) = Me.cmdA
        Me.kanaButtons(1) = Me.cmdI
        Me.kanaButtons(2) = Me.cmdU
        Me.kanaButtons(3) = Me.cmdE
        Me.kanaButtons(4) = Me.cmdO

        Me.kanaButtons(5) = Me.cmdKA
        Me.kanaButtons(6) = Me.cmdKI
        Me.kanaButtons(7) = Me.cmdKU
        Me.kanaButtons(8) = Me.cmdKE
        Me.kanaButtons(9) = Me.cmdKO

        Me.kanaButtons(10) = Me.cmdSA
        Me.kanaButtons(11) = Me.cmdSI
        Me.kanaButtons(12) = Me.cmdSU
        Me.kanaButtons(13) = Me.cmdSE
        Me.kanaButtons(14) = Me.cmdSO

        Me.kanaButtons(15) = Me.cmdTA
        Me.kanaButtons(16) = Me.cmdTI
        Me.kanaButtons(17) = Me.cmdTU
        Me.kanaButtons(18) = Me.cmdTE
        Me.kanaButtons(19) = Me.cmdTO

        Me.kanaButtons(20) = Me.cmdNA
        Me.kanaButtons(21) = Me.cmdNI
        Me.kanaButtons(22) = Me.cmdNU
        Me.kanaButtons(23) = Me.cmdNE
        Me.kanaButtons(24) = Me.cmdNO

        Me.kanaButtons(25) = Me.cmdHA
        Me.kanaButtons(26) = Me.cmdHI
        Me.kanaButtons(27) = Me.cmdHU
        Me.kanaButtons(28) = Me.cmdHE
        Me.kanaButtons(29) = Me.cmdHO

        Me.kanaButtons(30) = Me.cmdMA
        Me.kanaButtons(31) = Me.cmdMI
        Me.kanaButtons(32) = Me.cmdMU
        Me.kanaButtons(33) = Me.cmdME
        Me.kanaButtons(34) = Me.cmdMO

        Me.kanaButtons(35) = Me.cmdYA
        Me.kanaButtons(36) = Me.cmdYU
        Me.kanaButtons(37) = Me.cmdYO

        Me.kanaButtons(38) = Me.cmdRA
        Me.kanaButtons(39) = Me.cmdRI
        Me.kanaButtons(40) = Me.cmdRU
        Me.kanaButtons(41) = Me.cmdRE
        Me.kanaButtons(42) = Me.cmdRO

        Me.kanaButtons(43) = Me.cmdWA

        For intLoop = 0 To Me.kanaButtons.Length - 1
            AddHandler Me.kanaButtons(intLoop).Click, AddressOf kanaButtons_Click
        Next

    End Sub

    ''' <summary>
    ''' Loads the rows of one query into the grid. Callers only supply the SQL text; the reader
    ''' comes from Execute_QueryNpgSQL through the shared NpgsqlDataRdr.
    ''' </summary>
    Private Function Get_Data(ByVal strWSQL As String) As Integer
        Dim intRet As Integer = -1
        Dim intRow As Integer = 0
        Dim intRec As Integer = 0
        Dim intLoop As Integer = 0

        Dim strSex As String

        intLoop = 0

        ' Re-entry guard: DoEvents inside the read loop can let another search click arrive
        ' mid-load. The Finally block clears the flag even after an error.
        If intWSearch = 1 Then
            Exit Function
        End If
        intWSearch = 1

        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        Try
            With Me.dgvData
                ' Rows.Count is read once when the loop starts, so removing row 0 that many times
                ' empties the grid; hiding it first avoids a repaint per removal.
                .Visible = False
                If .Rows.Count > 0 Then
                    For intLoop = 1 To .Rows.Count
                        .Rows.RemoveAt(0)
                    Next
                End If
                .Visible = True
            End With

            intRet = Execute_QueryNpgSQL(strWSQL, 1)

            ' With no reader or no rows the grid simply stays empty and no message is shown.
            If NpgsqlDataRdr IsNot Nothing AndAlso NpgsqlDataRdr.HasRows = True Then
                intRow = -1
                intRec = 0

                With Me.dgvData
                    .Visible = False

                    ' intRow starts at -1 and is raised before each Add, so it always equals the
                    ' index of the row just added to the cleared grid.
                    Do While NpgsqlDataRdr.Read = True
                        intRow = intRow + 1
                        .Rows.Add()
                        .Rows(intRow).Cells(0).Value = NpgsqlDataRdr.Item("ptnum").ToString.Trim
                        .Rows(intRow).Cells(1).Value = NpgsqlDataRdr.Item("name").ToString.Trim
                        .Rows(intRow).Cells(2).Value = NpgsqlDataRdr.Item("kananame").ToString.Trim

                        ' Only a sex value of "2" shows 女; any other value, including an empty
                        ' one, shows 男.
                        strSex = "男"
                        If NpgsqlDataRdr.Item("sex").ToString.Trim = "2" Then
                            strSex = "女"
                        End If
                        .Rows(intRow).Cells(3).Value = strSex

                        .Rows(intRow).Cells(4).Value = basORCA.Convert_ORCADate_Wareki2(NpgsqlDataRdr.Item("birthday"))
                        intRec = intRec + 1
                        ' Lets the form repaint and take input while a large result loads.
                        Application.DoEvents()
                    Loop

                    .Visible = True
                End With

                ' The reader is closed here only on the path where it had rows.
                NpgsqlDataRdr.Close()
            End If


            intRet = 0
        Catch ex As Exception
            ' Restores the grid and cursor so an error does not leave the list hidden.
            Me.dgvData.Visible = True
            Cursor.Current = System.Windows.Forms.Cursors.Default
            MessageBox.Show(ex.Message, "エラー発生", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            intWSearch = 0
        End Try
    End Function

    Private Sub kanaButtons_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim intRet As Integer = 0
        Dim strWork1 As String = ""
        Dim strWork2 As String = ""
        Dim strSQL As String = ""

        ' Converting the caption to katakana lets a hiragana button text such as "か" match
        ' kananame as "カ%".
        strWork1 = CType(sender, System.Windows.Forms.Button).Text
        strWork2 = StrConv(strWork1, VbStrConv.Katakana)

        strSQL = "SELECT tbl_ptnum.ptnum,tbl_ptinf.* FROM tbl_ptnum INNER JOIN tbl_ptinf ON tbl_ptnum.ptid=tbl_ptinf.ptid WHERE kananame Like '" & strWork2 & "%'"
        intRet = Get_Data(strSQL & " ORDER BY kananame")

    End Sub

    ''' <summary>
    ''' Creates the five grid columns whose order (number, name, kana, sex, birthday) fixes the cell
    ''' indices used by Get_Data and the OK button; returns 0, or -1 after showing an error.
    ''' </summary>
    Private Function Set_Grid() As Integer
        Dim intRet As Integer = 0
        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        Try

            With Me.dgvData
                .Visible = False

                .RowHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                .Columns.Add("column1", "患者番号")
                .Columns(0).HeaderText = "患者番号"
                .Columns(0).Width = 120
                .Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

                .Columns.Add("column2", "氏名")
                .Columns(1).HeaderText = "氏名"
                .Columns(1).Width = 180
                .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

                .Columns.Add("column3", "フリガナ")
                .Columns(2).HeaderText = "フリガナ"
                .Columns(2).Width = 180
                .Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

                .Columns.Add("column4", "性別")
                .Columns(3).HeaderText = "性別"
                .Columns(3).Width = 60
                .Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

                .Columns.Add("column5", "生年月日")
                .Columns(4).HeaderText = "生年月日"
                .Columns(4).Width = 100
                .Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            End With


            Dim dgvClm As System.Windows.Forms.DataGridViewColumn

            With Me.dgvData
                ' Header sorting is turned off so the rows keep the kananame order set by the
                ' query.
                For Each dgvClm In .Columns
                    dgvClm.SortMode = DataGridViewColumnSortMode.NotSortable
                Next
            End With

            Me.dgvData.Visible = True

            intRet = 0

        Catch ex As Exception
            MessageBox.Show(ex.Message, "エラー発生", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            intRet = -1
        Finally

        End Try

        Return intRet

    End Function
End Class
