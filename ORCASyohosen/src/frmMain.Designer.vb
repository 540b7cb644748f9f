<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuFileEnd = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuTool = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuToolORCA = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuToolOption = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuHelpManual = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuHelpAbout = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuHelpVerUp = New System.Windows.Forms.ToolStripMenuItem
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.dgvData = New System.Windows.Forms.DataGridView
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.XlsReportCtrl1 = New VBReport.XlsReportCtrl.XlsReportCtrl
        Me.cmdEnd = New System.Windows.Forms.Button
        Me.BarCode1 = New WelvaLia.BarCodeCtrl
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.cmdName = New System.Windows.Forms.Button
        Me.txtSCode = New WakoTextBoxEx.WakoTextBoxEx
        Me.Label2 = New System.Windows.Forms.Label
        Me.cmdSearch = New System.Windows.Forms.Button
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.dgvData2 = New System.Windows.Forms.DataGridView
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.cmbZanyaku = New WakoCombBoxEx.WakoComboBoxEx
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtSyohoDay = New WakoDateTimePicker.WakoDateTimePicker
        Me.Label5 = New System.Windows.Forms.Label
        Me.chkKouhatu = New System.Windows.Forms.CheckBox
        Me.chkMayaku = New System.Windows.Forms.CheckBox
        Me.chkPreview = New System.Windows.Forms.CheckBox
        Me.chkNashi = New System.Windows.Forms.CheckBox
        Me.cmdPrint = New System.Windows.Forms.Button
        Me.txtYukoDay = New WakoDateTimePicker.WakoDateTimePicker
        Me.Label4 = New System.Windows.Forms.Label
        Me.cmbDoctor = New WakoCombBoxEx.WakoComboBoxEx
        Me.Label3 = New System.Windows.Forms.Label
        Me.cmbPrinter = New WakoCombBoxEx.WakoComboBoxEx
        Me.Label1 = New System.Windows.Forms.Label
        Me.chkHoken = New System.Windows.Forms.CheckBox
        Me.MenuStrip1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.dgvData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.dgvData2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuTool, Me.mnuHelp})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(872, 26)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFileEnd})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(85, 22)
        Me.mnuFile.Text = "ファイル(&F)"
        '
        'mnuFileEnd
        '
        Me.mnuFileEnd.Name = "mnuFileEnd"
        Me.mnuFileEnd.Size = New System.Drawing.Size(118, 22)
        Me.mnuFileEnd.Text = "終了(&X)"
        '
        'mnuTool
        '
        Me.mnuTool.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuToolORCA, Me.ToolStripMenuItem1, Me.mnuToolOption})
        Me.mnuTool.Name = "mnuTool"
        Me.mnuTool.Size = New System.Drawing.Size(74, 22)
        Me.mnuTool.Text = "ツール(&T)"
        '
        'mnuToolORCA
        '
        Me.mnuToolORCA.Name = "mnuToolORCA"
        Me.mnuToolORCA.Size = New System.Drawing.Size(154, 22)
        Me.mnuToolORCA.Text = "ORCA設定(&O)"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(151, 6)
        '
        'mnuToolOption
        '
        Me.mnuToolOption.Name = "mnuToolOption"
        Me.mnuToolOption.Size = New System.Drawing.Size(154, 22)
        Me.mnuToolOption.Text = "オプション(&S)"
        '
        'mnuHelp
        '
        Me.mnuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHelpManual, Me.ToolStripMenuItem2, Me.mnuHelpAbout, Me.ToolStripMenuItem3, Me.mnuHelpVerUp})
        Me.mnuHelp.Name = "mnuHelp"
        Me.mnuHelp.Size = New System.Drawing.Size(75, 22)
        Me.mnuHelp.Text = "ヘルプ(&H)"
        '
        'mnuHelpManual
        '
        Me.mnuHelpManual.Name = "mnuHelpManual"
        Me.mnuHelpManual.Size = New System.Drawing.Size(216, 22)
        Me.mnuHelpManual.Text = "オンラインマニュアル(&M)"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(213, 6)
        '
        'mnuHelpAbout
        '
        Me.mnuHelpAbout.Name = "mnuHelpAbout"
        Me.mnuHelpAbout.Size = New System.Drawing.Size(216, 22)
        Me.mnuHelpAbout.Text = "バージョン情報(&A)"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(213, 6)
        '
        'mnuHelpVerUp
        '
        Me.mnuHelpVerUp.Name = "mnuHelpVerUp"
        Me.mnuHelpVerUp.Size = New System.Drawing.Size(216, 22)
        Me.mnuHelpVerUp.Text = "バージョンアップ確認(&U)"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.GroupBox2, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 0, 2)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 26)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 3
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 79.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 198.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(872, 607)
        Me.TableLayoutPanel1.TabIndex = 1
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.dgvData)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox2.Location = New System.Drawing.Point(3, 82)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(866, 324)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "検索結果"
        '
        'dgvData
        '
        Me.dgvData.AllowUserToAddRows = False
        Me.dgvData.AllowUserToDeleteRows = False
        Me.dgvData.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvData.Location = New System.Drawing.Point(3, 18)
        Me.dgvData.Name = "dgvData"
        Me.dgvData.ReadOnly = True
        Me.dgvData.RowTemplate.Height = 21
        Me.dgvData.Size = New System.Drawing.Size(860, 303)
        Me.dgvData.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.XlsReportCtrl1)
        Me.Panel1.Controls.Add(Me.cmdEnd)
        Me.Panel1.Controls.Add(Me.BarCode1)
        Me.Panel1.Controls.Add(Me.GroupBox1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(3, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(866, 73)
        Me.Panel1.TabIndex = 2
        '
        'XlsReportCtrl1
        '
        Me.XlsReportCtrl1.BackColor = System.Drawing.SystemColors.Window
        Me.XlsReportCtrl1.CtrlMode = VBReport.XlsReportCtrl.xlCtrlMode.xlPrintMode
        Me.XlsReportCtrl1.Location = New System.Drawing.Point(624, 19)
        Me.XlsReportCtrl1.Margin = New System.Windows.Forms.Padding(4)
        Me.XlsReportCtrl1.Name = "XlsReportCtrl1"
        Me.XlsReportCtrl1.Size = New System.Drawing.Size(43, 40)
        Me.XlsReportCtrl1.TabIndex = 15
        Me.XlsReportCtrl1.TempPath = ""
        '
        'cmdEnd
        '
        Me.cmdEnd.Location = New System.Drawing.Point(764, 24)
        Me.cmdEnd.Name = "cmdEnd"
        Me.cmdEnd.Size = New System.Drawing.Size(93, 35)
        Me.cmdEnd.TabIndex = 14
        Me.cmdEnd.Text = "終了(&X)"
        Me.cmdEnd.UseVisualStyleBackColor = True
        '
        'BarCode1
        '
        Me.BarCode1._Type = WelvaLia.Types.QRCode
        Me.BarCode1._Unit = WelvaLia.Units.Millimeter
        Me.BarCode1.BackColor = System.Drawing.Color.White
        Me.BarCode1.BarColor = System.Drawing.Color.Black
        Me.BarCode1.BarHeight = 0!
        Me.BarCode1.BarRatio = 2.0!
        Me.BarCode1.BarWidth = 0!
        Me.BarCode1.Bearer = True
        Me.BarCode1.BlackBarRevisionValue = 0
        Me.BarCode1.BlackRatio = 100
        Me.BarCode1.CharGap = 0!
        Me.BarCode1.CheckCharMode = True
        Me.BarCode1.CheckPattern = WelvaLia.CheckPatterns.Md16
        Me.BarCode1.CodeSet = WelvaLia.CodeSets.CodeSetAuto
        Me.BarCode1.DpiX = 72.0!
        Me.BarCode1.DpiY = 72.0!
        Me.BarCode1.DrawMessage = True
        Me.BarCode1.Element = 2.0!
        Me.BarCode1.EmfType = System.Drawing.Imaging.EmfType.EmfPlusDual
        Me.BarCode1.FlatHeight = False
        Me.BarCode1.FontSize = 0!
        Me.BarCode1.ForeColor = System.Drawing.Color.Black
        Me.BarCode1.Location = New System.Drawing.Point(674, 3)
        Me.BarCode1.Name = "BarCode1"
        Me.BarCode1.NativeValue = "1234567890128"
        Me.BarCode1.PDFColumn = 0
        Me.BarCode1.PDFInitialSymbol = False
        Me.BarCode1.PDFLevel = 0
        Me.BarCode1.PDFModel = WelvaLia.PDFModels.PDFDefault
        Me.BarCode1.PDFRatio = 7.5!
        Me.BarCode1.PDFRow = 0
        Me.BarCode1.Point = 8.1!
        Me.BarCode1.QRConnect = WelvaLia.QRConnects.NotConn
        Me.BarCode1.QREscCode = CType(0, Byte)
        Me.BarCode1.QRLevel = WelvaLia.QRLevels.QRLevelM
        Me.BarCode1.QRMask = WelvaLia.QRMasks.AutoMask
        Me.BarCode1.QRModel = WelvaLia.QRModels.QRModel2
        Me.BarCode1.QRSymbolNumber = 0
        Me.BarCode1.QRType = WelvaLia.QRTypes.QRAuto
        Me.BarCode1.Quiet = 0!
        Me.BarCode1.Rotate = WelvaLia.Rotates.Rotate0
        Me.BarCode1.Size = New System.Drawing.Size(77, 77)
        Me.BarCode1.StartChar = Global.Microsoft.VisualBasic.ChrW(97)
        Me.BarCode1.StopChar = Global.Microsoft.VisualBasic.ChrW(97)
        Me.BarCode1.TabIndex = 2
        Me.BarCode1.TextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
        Me.BarCode1.Type = WelvaLia.Types.QRCode
        Me.BarCode1.Unit = WelvaLia.Units.Millimeter
        Me.BarCode1.Value = "1234567890123"
        Me.BarCode1.ValueB = Nothing
        Me.BarCode1.Visible = False
        Me.BarCode1.WhiteBarRevisionValue = 0
        Me.BarCode1.Zoom = 81
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkHoken)
        Me.GroupBox1.Controls.Add(Me.cmdName)
        Me.GroupBox1.Controls.Add(Me.txtSCode)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.cmdSearch)
        Me.GroupBox1.Location = New System.Drawing.Point(9, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(480, 67)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "検索"
        '
        'cmdName
        '
        Me.cmdName.Location = New System.Drawing.Point(358, 21)
        Me.cmdName.Name = "cmdName"
        Me.cmdName.Size = New System.Drawing.Size(83, 35)
        Me.cmdName.TabIndex = 4
        Me.cmdName.Text = "氏名(&N)"
        Me.cmdName.UseVisualStyleBackColor = True
        '
        'txtSCode
        '
        Me.txtSCode.BackColor = System.Drawing.Color.White
        Me.txtSCode.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtSCode.Location = New System.Drawing.Point(124, 16)
        Me.txtSCode.Name = "txtSCode"
        Me.txtSCode.OnBackColor = System.Drawing.Color.LemonChiffon
        Me.txtSCode.OutBackColor = System.Drawing.Color.White
        Me.txtSCode.Size = New System.Drawing.Size(112, 22)
        Me.txtSCode.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(51, 18)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(67, 15)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "患者番号"
        '
        'cmdSearch
        '
        Me.cmdSearch.Location = New System.Drawing.Point(259, 21)
        Me.cmdSearch.Name = "cmdSearch"
        Me.cmdSearch.Size = New System.Drawing.Size(83, 35)
        Me.cmdSearch.TabIndex = 3
        Me.cmdSearch.Text = "検索(&S)"
        Me.cmdSearch.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 1
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Controls.Add(Me.GroupBox3, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Panel2, 0, 1)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(3, 412)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 2
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 73.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(866, 192)
        Me.TableLayoutPanel2.TabIndex = 3
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.dgvData2)
        Me.GroupBox3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox3.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(860, 113)
        Me.GroupBox3.TabIndex = 0
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Tag = ""
        Me.GroupBox3.Text = "保険情報"
        '
        'dgvData2
        '
        Me.dgvData2.AllowUserToAddRows = False
        Me.dgvData2.AllowUserToDeleteRows = False
        Me.dgvData2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvData2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvData2.Location = New System.Drawing.Point(3, 18)
        Me.dgvData2.Name = "dgvData2"
        Me.dgvData2.ReadOnly = True
        Me.dgvData2.RowTemplate.Height = 21
        Me.dgvData2.Size = New System.Drawing.Size(854, 92)
        Me.dgvData2.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.cmbZanyaku)
        Me.Panel2.Controls.Add(Me.Label6)
        Me.Panel2.Controls.Add(Me.txtSyohoDay)
        Me.Panel2.Controls.Add(Me.Label5)
        Me.Panel2.Controls.Add(Me.chkKouhatu)
        Me.Panel2.Controls.Add(Me.chkMayaku)
        Me.Panel2.Controls.Add(Me.chkPreview)
        Me.Panel2.Controls.Add(Me.chkNashi)
        Me.Panel2.Controls.Add(Me.cmdPrint)
        Me.Panel2.Controls.Add(Me.txtYukoDay)
        Me.Panel2.Controls.Add(Me.Label4)
        Me.Panel2.Controls.Add(Me.cmbDoctor)
        Me.Panel2.Controls.Add(Me.Label3)
        Me.Panel2.Controls.Add(Me.cmbPrinter)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(3, 122)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(860, 67)
        Me.Panel2.TabIndex = 1
        '
        'cmbZanyaku
        '
        Me.cmbZanyaku.BackColor = System.Drawing.Color.White
        Me.cmbZanyaku.FormattingEnabled = True
        Me.cmbZanyaku.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cmbZanyaku.Items.AddRange(New Object() {"疑義照会", "情報提供"})
        Me.cmbZanyaku.Location = New System.Drawing.Point(533, 36)
        Me.cmbZanyaku.Name = "cmbZanyaku"
        Me.cmbZanyaku.OnBackColor = System.Drawing.Color.LemonChiffon
        Me.cmbZanyaku.OutBackColor = System.Drawing.Color.White
        Me.cmbZanyaku.Size = New System.Drawing.Size(109, 23)
        Me.cmbZanyaku.TabIndex = 14
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(490, 40)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(37, 15)
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "残薬"
        '
        'txtSyohoDay
        '
        Me.txtSyohoDay.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.txtSyohoDay.Location = New System.Drawing.Point(58, 36)
        Me.txtSyohoDay.Name = "txtSyohoDay"
        Me.txtSyohoDay.Size = New System.Drawing.Size(100, 22)
        Me.txtSyohoDay.TabIndex = 12
        Me.txtSyohoDay.Value = New Date(2018, 7, 1, 13, 52, 51, 374)
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(5, 38)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(52, 15)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "処方日"
        '
        'chkKouhatu
        '
        Me.chkKouhatu.AutoSize = True
        Me.chkKouhatu.Location = New System.Drawing.Point(386, 39)
        Me.chkKouhatu.Name = "chkKouhatu"
        Me.chkKouhatu.Size = New System.Drawing.Size(86, 19)
        Me.chkKouhatu.TabIndex = 8
        Me.chkKouhatu.Text = "後発不可"
        Me.chkKouhatu.UseVisualStyleBackColor = True
        '
        'chkMayaku
        '
        Me.chkMayaku.AutoSize = True
        Me.chkMayaku.Location = New System.Drawing.Point(279, 39)
        Me.chkMayaku.Name = "chkMayaku"
        Me.chkMayaku.Size = New System.Drawing.Size(101, 19)
        Me.chkMayaku.TabIndex = 7
        Me.chkMayaku.Text = "麻薬処方箋"
        Me.chkMayaku.UseVisualStyleBackColor = True
        '
        'chkPreview
        '
        Me.chkPreview.AutoSize = True
        Me.chkPreview.Location = New System.Drawing.Point(657, 37)
        Me.chkPreview.Name = "chkPreview"
        Me.chkPreview.Size = New System.Drawing.Size(81, 19)
        Me.chkPreview.TabIndex = 9
        Me.chkPreview.Text = "プレビュー"
        Me.chkPreview.UseVisualStyleBackColor = True
        '
        'chkNashi
        '
        Me.chkNashi.AutoSize = True
        Me.chkNashi.Location = New System.Drawing.Point(183, 39)
        Me.chkNashi.Name = "chkNashi"
        Me.chkNashi.Size = New System.Drawing.Size(80, 19)
        Me.chkNashi.TabIndex = 6
        Me.chkNashi.Text = "患者なし"
        Me.chkNashi.UseVisualStyleBackColor = True
        '
        'cmdPrint
        '
        Me.cmdPrint.Location = New System.Drawing.Point(761, 16)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.Size = New System.Drawing.Size(93, 42)
        Me.cmdPrint.TabIndex = 10
        Me.cmdPrint.Text = "印刷(&P)"
        Me.cmdPrint.UseVisualStyleBackColor = True
        '
        'txtYukoDay
        '
        Me.txtYukoDay.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.txtYukoDay.Location = New System.Drawing.Point(648, 8)
        Me.txtYukoDay.Name = "txtYukoDay"
        Me.txtYukoDay.Size = New System.Drawing.Size(100, 22)
        Me.txtYukoDay.TabIndex = 5
        Me.txtYukoDay.Value = New Date(2018, 7, 1, 13, 52, 51, 374)
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(576, 10)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(67, 15)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "有効期限"
        '
        'cmbDoctor
        '
        Me.cmbDoctor.BackColor = System.Drawing.Color.White
        Me.cmbDoctor.FormattingEnabled = True
        Me.cmbDoctor.Location = New System.Drawing.Point(424, 7)
        Me.cmbDoctor.Name = "cmbDoctor"
        Me.cmbDoctor.OnBackColor = System.Drawing.Color.LemonChiffon
        Me.cmbDoctor.OutBackColor = System.Drawing.Color.White
        Me.cmbDoctor.Size = New System.Drawing.Size(130, 23)
        Me.cmbDoctor.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(383, 8)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(37, 15)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "医師"
        '
        'cmbPrinter
        '
        Me.cmbPrinter.BackColor = System.Drawing.Color.White
        Me.cmbPrinter.FormattingEnabled = True
        Me.cmbPrinter.Location = New System.Drawing.Point(58, 7)
        Me.cmbPrinter.Name = "cmbPrinter"
        Me.cmbPrinter.OnBackColor = System.Drawing.Color.LemonChiffon
        Me.cmbPrinter.OutBackColor = System.Drawing.Color.White
        Me.cmbPrinter.Size = New System.Drawing.Size(303, 23)
        Me.cmbPrinter.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 15)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "プリンタ"
        '
        'chkHoken
        '
        Me.chkHoken.AutoSize = True
        Me.chkHoken.Location = New System.Drawing.Point(54, 44)
        Me.chkHoken.Name = "chkHoken"
        Me.chkHoken.Size = New System.Drawing.Size(170, 19)
        Me.chkHoken.TabIndex = 2
        Me.chkHoken.Text = "全ての保険データを表示"
        Me.chkHoken.UseVisualStyleBackColor = True
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(872, 633)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "frmMain"
        Me.Text = "白紙院外処方箋発行"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.dgvData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        CType(Me.dgvData2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileEnd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTool As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolORCA As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuToolOption As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpManual As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuHelpAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuHelpVerUp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents dgvData As System.Windows.Forms.DataGridView
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdName As System.Windows.Forms.Button
    Friend WithEvents txtSCode As WakoTextBoxEx.WakoTextBoxEx
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmdSearch As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents dgvData2 As System.Windows.Forms.DataGridView
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents cmbPrinter As WakoCombBoxEx.WakoComboBoxEx
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdPrint As System.Windows.Forms.Button
    Friend WithEvents txtYukoDay As WakoDateTimePicker.WakoDateTimePicker
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmbDoctor As WakoCombBoxEx.WakoComboBoxEx
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents chkPreview As System.Windows.Forms.CheckBox
    Friend WithEvents chkNashi As System.Windows.Forms.CheckBox
    Friend WithEvents BarCode1 As WelvaLia.BarCodeCtrl
    Friend WithEvents cmdEnd As System.Windows.Forms.Button
    Friend WithEvents chkMayaku As System.Windows.Forms.CheckBox
    Friend WithEvents XlsReportCtrl1 As VBReport.XlsReportCtrl.XlsReportCtrl
    Friend WithEvents chkKouhatu As System.Windows.Forms.CheckBox
    Friend WithEvents txtSyohoDay As WakoDateTimePicker.WakoDateTimePicker
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmbZanyaku As WakoCombBoxEx.WakoComboBoxEx
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents chkHoken As System.Windows.Forms.CheckBox

End Class
