<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPatientSearchORCA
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtSBirth = New WakoTextBoxEx.WakoTextBoxEx()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmdSearch = New System.Windows.Forms.Button()
        Me.txtSName = New WakoTextBoxEx.WakoTextBoxEx()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.cmdWA = New System.Windows.Forms.Button()
        Me.cmdRO = New System.Windows.Forms.Button()
        Me.cmdRE = New System.Windows.Forms.Button()
        Me.cmdRU = New System.Windows.Forms.Button()
        Me.cmdRI = New System.Windows.Forms.Button()
        Me.cmdRA = New System.Windows.Forms.Button()
        Me.cmdYO = New System.Windows.Forms.Button()
        Me.cmdYU = New System.Windows.Forms.Button()
        Me.cmdYA = New System.Windows.Forms.Button()
        Me.cmdMO = New System.Windows.Forms.Button()
        Me.cmdME = New System.Windows.Forms.Button()
        Me.cmdMU = New System.Windows.Forms.Button()
        Me.cmdMI = New System.Windows.Forms.Button()
        Me.cmdMA = New System.Windows.Forms.Button()
        Me.cmdHO = New System.Windows.Forms.Button()
        Me.cmdHE = New System.Windows.Forms.Button()
        Me.cmdHU = New System.Windows.Forms.Button()
        Me.cmdHI = New System.Windows.Forms.Button()
        Me.cmdHA = New System.Windows.Forms.Button()
        Me.cmdNO = New System.Windows.Forms.Button()
        Me.cmdNE = New System.Windows.Forms.Button()
        Me.cmdNU = New System.Windows.Forms.Button()
        Me.cmdNI = New System.Windows.Forms.Button()
        Me.cmdNA = New System.Windows.Forms.Button()
        Me.cmdTO = New System.Windows.Forms.Button()
        Me.cmdTE = New System.Windows.Forms.Button()
        Me.cmdTU = New System.Windows.Forms.Button()
        Me.cmdTI = New System.Windows.Forms.Button()
        Me.cmdTA = New System.Windows.Forms.Button()
        Me.cmdSO = New System.Windows.Forms.Button()
        Me.cmdSE = New System.Windows.Forms.Button()
        Me.cmdSU = New System.Windows.Forms.Button()
        Me.cmdSI = New System.Windows.Forms.Button()
        Me.cmdSA = New System.Windows.Forms.Button()
        Me.cmdKO = New System.Windows.Forms.Button()
        Me.cmdKE = New System.Windows.Forms.Button()
        Me.cmdKU = New System.Windows.Forms.Button()
        Me.cmdKI = New System.Windows.Forms.Button()
        Me.cmdKA = New System.Windows.Forms.Button()
        Me.cmdO = New System.Windows.Forms.Button()
        Me.cmdE = New System.Windows.Forms.Button()
        Me.cmdU = New System.Windows.Forms.Button()
        Me.cmdI = New System.Windows.Forms.Button()
        Me.cmdA = New System.Windows.Forms.Button()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.dgvData = New System.Windows.Forms.DataGridView()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.dgvData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txtSBirth)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.cmdSearch)
        Me.GroupBox1.Controls.Add(Me.txtSName)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(345, 106)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "検索条件"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(78, 82)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(136, 18)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "例) S45/1/5"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSBirth
        '
        Me.txtSBirth.BackColor = System.Drawing.Color.White
        Me.txtSBirth.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtSBirth.Location = New System.Drawing.Point(81, 57)
        Me.txtSBirth.Name = "txtSBirth"
        Me.txtSBirth.OnBackColor = System.Drawing.Color.LemonChiffon
        Me.txtSBirth.OutBackColor = System.Drawing.Color.White
        Me.txtSBirth.Size = New System.Drawing.Size(133, 22)
        Me.txtSBirth.TabIndex = 4
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(4, 60)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(71, 18)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "生年月日"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmdSearch
        '
        Me.cmdSearch.Location = New System.Drawing.Point(258, 56)
        Me.cmdSearch.Name = "cmdSearch"
        Me.cmdSearch.Size = New System.Drawing.Size(76, 37)
        Me.cmdSearch.TabIndex = 2
        Me.cmdSearch.Text = "検索(&S)"
        Me.cmdSearch.UseVisualStyleBackColor = True
        '
        'txtSName
        '
        Me.txtSName.BackColor = System.Drawing.Color.White
        Me.txtSName.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.txtSName.Location = New System.Drawing.Point(81, 23)
        Me.txtSName.Name = "txtSName"
        Me.txtSName.OnBackColor = System.Drawing.Color.LemonChiffon
        Me.txtSName.OutBackColor = System.Drawing.Color.White
        Me.txtSName.Size = New System.Drawing.Size(180, 22)
        Me.txtSName.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(4, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(71, 18)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "患者名"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.cmdWA)
        Me.GroupBox2.Controls.Add(Me.cmdRO)
        Me.GroupBox2.Controls.Add(Me.cmdRE)
        Me.GroupBox2.Controls.Add(Me.cmdRU)
        Me.GroupBox2.Controls.Add(Me.cmdRI)
        Me.GroupBox2.Controls.Add(Me.cmdRA)
        Me.GroupBox2.Controls.Add(Me.cmdYO)
        Me.GroupBox2.Controls.Add(Me.cmdYU)
        Me.GroupBox2.Controls.Add(Me.cmdYA)
        Me.GroupBox2.Controls.Add(Me.cmdMO)
        Me.GroupBox2.Controls.Add(Me.cmdME)
        Me.GroupBox2.Controls.Add(Me.cmdMU)
        Me.GroupBox2.Controls.Add(Me.cmdMI)
        Me.GroupBox2.Controls.Add(Me.cmdMA)
        Me.GroupBox2.Controls.Add(Me.cmdHO)
        Me.GroupBox2.Controls.Add(Me.cmdHE)
        Me.GroupBox2.Controls.Add(Me.cmdHU)
        Me.GroupBox2.Controls.Add(Me.cmdHI)
        Me.GroupBox2.Controls.Add(Me.cmdHA)
        Me.GroupBox2.Controls.Add(Me.cmdNO)
        Me.GroupBox2.Controls.Add(Me.cmdNE)
        Me.GroupBox2.Controls.Add(Me.cmdNU)
        Me.GroupBox2.Controls.Add(Me.cmdNI)
        Me.GroupBox2.Controls.Add(Me.cmdNA)
        Me.GroupBox2.Controls.Add(Me.cmdTO)
        Me.GroupBox2.Controls.Add(Me.cmdTE)
        Me.GroupBox2.Controls.Add(Me.cmdTU)
        Me.GroupBox2.Controls.Add(Me.cmdTI)
        Me.GroupBox2.Controls.Add(Me.cmdTA)
        Me.GroupBox2.Controls.Add(Me.cmdSO)
        Me.GroupBox2.Controls.Add(Me.cmdSE)
        Me.GroupBox2.Controls.Add(Me.cmdSU)
        Me.GroupBox2.Controls.Add(Me.cmdSI)
        Me.GroupBox2.Controls.Add(Me.cmdSA)
        Me.GroupBox2.Controls.Add(Me.cmdKO)
        Me.GroupBox2.Controls.Add(Me.cmdKE)
        Me.GroupBox2.Controls.Add(Me.cmdKU)
        Me.GroupBox2.Controls.Add(Me.cmdKI)
        Me.GroupBox2.Controls.Add(Me.cmdKA)
        Me.GroupBox2.Controls.Add(Me.cmdO)
        Me.GroupBox2.Controls.Add(Me.cmdE)
        Me.GroupBox2.Controls.Add(Me.cmdU)
        Me.GroupBox2.Controls.Add(Me.cmdI)
        Me.GroupBox2.Controls.Add(Me.cmdA)
        Me.GroupBox2.Location = New System.Drawing.Point(363, 12)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(393, 106)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        '
        'cmdWA
        '
        Me.cmdWA.BackColor = System.Drawing.Color.Orange
        Me.cmdWA.Location = New System.Drawing.Point(332, 66)
        Me.cmdWA.Name = "cmdWA"
        Me.cmdWA.Size = New System.Drawing.Size(28, 27)
        Me.cmdWA.TabIndex = 43
        Me.cmdWA.Text = "わ"
        Me.cmdWA.UseVisualStyleBackColor = False
        '
        'cmdRO
        '
        Me.cmdRO.BackColor = System.Drawing.Color.CornflowerBlue
        Me.cmdRO.Location = New System.Drawing.Point(307, 66)
        Me.cmdRO.Name = "cmdRO"
        Me.cmdRO.Size = New System.Drawing.Size(28, 27)
        Me.cmdRO.TabIndex = 42
        Me.cmdRO.Text = "ろ"
        Me.cmdRO.UseVisualStyleBackColor = False
        '
        'cmdRE
        '
        Me.cmdRE.BackColor = System.Drawing.Color.CornflowerBlue
        Me.cmdRE.Location = New System.Drawing.Point(282, 66)
        Me.cmdRE.Name = "cmdRE"
        Me.cmdRE.Size = New System.Drawing.Size(28, 27)
        Me.cmdRE.TabIndex = 41
        Me.cmdRE.Text = "れ"
        Me.cmdRE.UseVisualStyleBackColor = False
        '
        'cmdRU
        '
        Me.cmdRU.BackColor = System.Drawing.Color.CornflowerBlue
        Me.cmdRU.Location = New System.Drawing.Point(257, 66)
        Me.cmdRU.Name = "cmdRU"
        Me.cmdRU.Size = New System.Drawing.Size(28, 27)
        Me.cmdRU.TabIndex = 40
        Me.cmdRU.Text = "る"
        Me.cmdRU.UseVisualStyleBackColor = False
        '
        'cmdRI
        '
        Me.cmdRI.BackColor = System.Drawing.Color.CornflowerBlue
        Me.cmdRI.Location = New System.Drawing.Point(232, 66)
        Me.cmdRI.Name = "cmdRI"
        Me.cmdRI.Size = New System.Drawing.Size(28, 27)
        Me.cmdRI.TabIndex = 39
        Me.cmdRI.Text = "り"
        Me.cmdRI.UseVisualStyleBackColor = False
        '
        'cmdRA
        '
        Me.cmdRA.BackColor = System.Drawing.Color.CornflowerBlue
        Me.cmdRA.Location = New System.Drawing.Point(207, 66)
        Me.cmdRA.Name = "cmdRA"
        Me.cmdRA.Size = New System.Drawing.Size(28, 27)
        Me.cmdRA.TabIndex = 38
        Me.cmdRA.Text = "ら"
        Me.cmdRA.UseVisualStyleBackColor = False
        '
        'cmdYO
        '
        Me.cmdYO.BackColor = System.Drawing.Color.Pink
        Me.cmdYO.Location = New System.Drawing.Point(182, 66)
        Me.cmdYO.Name = "cmdYO"
        Me.cmdYO.Size = New System.Drawing.Size(28, 27)
        Me.cmdYO.TabIndex = 37
        Me.cmdYO.Text = "よ"
        Me.cmdYO.UseVisualStyleBackColor = False
        '
        'cmdYU
        '
        Me.cmdYU.BackColor = System.Drawing.Color.Pink
        Me.cmdYU.Location = New System.Drawing.Point(157, 66)
        Me.cmdYU.Name = "cmdYU"
        Me.cmdYU.Size = New System.Drawing.Size(28, 27)
        Me.cmdYU.TabIndex = 36
        Me.cmdYU.Text = "ゆ"
        Me.cmdYU.UseVisualStyleBackColor = False
        '
        'cmdYA
        '
        Me.cmdYA.BackColor = System.Drawing.Color.Pink
        Me.cmdYA.Location = New System.Drawing.Point(132, 66)
        Me.cmdYA.Name = "cmdYA"
        Me.cmdYA.Size = New System.Drawing.Size(28, 27)
        Me.cmdYA.TabIndex = 35
        Me.cmdYA.Text = "や"
        Me.cmdYA.UseVisualStyleBackColor = False
        '
        'cmdMO
        '
        Me.cmdMO.BackColor = System.Drawing.Color.SpringGreen
        Me.cmdMO.Location = New System.Drawing.Point(107, 66)
        Me.cmdMO.Name = "cmdMO"
        Me.cmdMO.Size = New System.Drawing.Size(28, 27)
        Me.cmdMO.TabIndex = 34
        Me.cmdMO.Text = "も"
        Me.cmdMO.UseVisualStyleBackColor = False
        '
        'cmdME
        '
        Me.cmdME.BackColor = System.Drawing.Color.SpringGreen
        Me.cmdME.Location = New System.Drawing.Point(82, 66)
        Me.cmdME.Name = "cmdME"
        Me.cmdME.Size = New System.Drawing.Size(28, 27)
        Me.cmdME.TabIndex = 33
        Me.cmdME.Text = "め"
        Me.cmdME.UseVisualStyleBackColor = False
        '
        'cmdMU
        '
        Me.cmdMU.BackColor = System.Drawing.Color.SpringGreen
        Me.cmdMU.Location = New System.Drawing.Point(57, 66)
        Me.cmdMU.Name = "cmdMU"
        Me.cmdMU.Size = New System.Drawing.Size(28, 27)
        Me.cmdMU.TabIndex = 32
        Me.cmdMU.Text = "む"
        Me.cmdMU.UseVisualStyleBackColor = False
        '
        'cmdMI
        '
        Me.cmdMI.BackColor = System.Drawing.Color.SpringGreen
        Me.cmdMI.Location = New System.Drawing.Point(32, 66)
        Me.cmdMI.Name = "cmdMI"
        Me.cmdMI.Size = New System.Drawing.Size(28, 27)
        Me.cmdMI.TabIndex = 31
        Me.cmdMI.Text = "み"
        Me.cmdMI.UseVisualStyleBackColor = False
        '
        'cmdMA
        '
        Me.cmdMA.BackColor = System.Drawing.Color.SpringGreen
        Me.cmdMA.Location = New System.Drawing.Point(7, 66)
        Me.cmdMA.Name = "cmdMA"
        Me.cmdMA.Size = New System.Drawing.Size(28, 27)
        Me.cmdMA.TabIndex = 30
        Me.cmdMA.Text = "ま"
        Me.cmdMA.UseVisualStyleBackColor = False
        '
        'cmdHO
        '
        Me.cmdHO.BackColor = System.Drawing.Color.Violet
        Me.cmdHO.Location = New System.Drawing.Point(357, 42)
        Me.cmdHO.Name = "cmdHO"
        Me.cmdHO.Size = New System.Drawing.Size(28, 27)
        Me.cmdHO.TabIndex = 29
        Me.cmdHO.Text = "ほ"
        Me.cmdHO.UseVisualStyleBackColor = False
        '
        'cmdHE
        '
        Me.cmdHE.BackColor = System.Drawing.Color.Violet
        Me.cmdHE.Location = New System.Drawing.Point(332, 42)
        Me.cmdHE.Name = "cmdHE"
        Me.cmdHE.Size = New System.Drawing.Size(28, 27)
        Me.cmdHE.TabIndex = 28
        Me.cmdHE.Text = "へ"
        Me.cmdHE.UseVisualStyleBackColor = False
        '
        'cmdHU
        '
        Me.cmdHU.BackColor = System.Drawing.Color.Violet
        Me.cmdHU.Location = New System.Drawing.Point(307, 42)
        Me.cmdHU.Name = "cmdHU"
        Me.cmdHU.Size = New System.Drawing.Size(28, 27)
        Me.cmdHU.TabIndex = 27
        Me.cmdHU.Text = "ふ"
        Me.cmdHU.UseVisualStyleBackColor = False
        '
        'cmdHI
        '
        Me.cmdHI.BackColor = System.Drawing.Color.Violet
        Me.cmdHI.Location = New System.Drawing.Point(282, 42)
        Me.cmdHI.Name = "cmdHI"
        Me.cmdHI.Size = New System.Drawing.Size(28, 27)
        Me.cmdHI.TabIndex = 26
        Me.cmdHI.Text = "ひ"
        Me.cmdHI.UseVisualStyleBackColor = False
        '
        'cmdHA
        '
        Me.cmdHA.BackColor = System.Drawing.Color.Violet
        Me.cmdHA.Location = New System.Drawing.Point(257, 42)
        Me.cmdHA.Name = "cmdHA"
        Me.cmdHA.Size = New System.Drawing.Size(28, 27)
        Me.cmdHA.TabIndex = 25
        Me.cmdHA.Text = "は"
        Me.cmdHA.UseVisualStyleBackColor = False
        '
        'cmdNO
        '
        Me.cmdNO.BackColor = System.Drawing.Color.Yellow
        Me.cmdNO.Location = New System.Drawing.Point(232, 42)
        Me.cmdNO.Name = "cmdNO"
        Me.cmdNO.Size = New System.Drawing.Size(28, 27)
        Me.cmdNO.TabIndex = 24
        Me.cmdNO.Text = "の"
        Me.cmdNO.UseVisualStyleBackColor = False
        '
        'cmdNE
        '
        Me.cmdNE.BackColor = System.Drawing.Color.Yellow
        Me.cmdNE.Location = New System.Drawing.Point(207, 42)
        Me.cmdNE.Name = "cmdNE"
        Me.cmdNE.Size = New System.Drawing.Size(28, 27)
        Me.cmdNE.TabIndex = 23
        Me.cmdNE.Text = "ね"
        Me.cmdNE.UseVisualStyleBackColor = False
        '
        'cmdNU
        '
        Me.cmdNU.BackColor = System.Drawing.Color.Yellow
        Me.cmdNU.Location = New System.Drawing.Point(182, 42)
        Me.cmdNU.Name = "cmdNU"
        Me.cmdNU.Size = New System.Drawing.Size(28, 27)
        Me.cmdNU.TabIndex = 22
        Me.cmdNU.Text = "ぬ"
        Me.cmdNU.UseVisualStyleBackColor = False
        '
        'cmdNI
        '
        Me.cmdNI.BackColor = System.Drawing.Color.Yellow
        Me.cmdNI.Location = New System.Drawing.Point(157, 42)
        Me.cmdNI.Name = "cmdNI"
        Me.cmdNI.Size = New System.Drawing.Size(28, 27)
        Me.cmdNI.TabIndex = 21
        Me.cmdNI.Text = "に"
        Me.cmdNI.UseVisualStyleBackColor = False
        '
        'cmdNA
        '
        Me.cmdNA.BackColor = System.Drawing.Color.Yellow
        Me.cmdNA.Location = New System.Drawing.Point(132, 42)
        Me.cmdNA.Name = "cmdNA"
        Me.cmdNA.Size = New System.Drawing.Size(28, 27)
        Me.cmdNA.TabIndex = 20
        Me.cmdNA.Text = "な"
        Me.cmdNA.UseVisualStyleBackColor = False
        '
        'cmdTO
        '
        Me.cmdTO.BackColor = System.Drawing.Color.LightSkyBlue
        Me.cmdTO.Location = New System.Drawing.Point(107, 42)
        Me.cmdTO.Name = "cmdTO"
        Me.cmdTO.Size = New System.Drawing.Size(28, 27)
        Me.cmdTO.TabIndex = 19
        Me.cmdTO.Text = "と"
        Me.cmdTO.UseVisualStyleBackColor = False
        '
        'cmdTE
        '
        Me.cmdTE.BackColor = System.Drawing.Color.LightSkyBlue
        Me.cmdTE.Location = New System.Drawing.Point(82, 42)
        Me.cmdTE.Name = "cmdTE"
        Me.cmdTE.Size = New System.Drawing.Size(28, 27)
        Me.cmdTE.TabIndex = 18
        Me.cmdTE.Text = "て"
        Me.cmdTE.UseVisualStyleBackColor = False
        '
        'cmdTU
        '
        Me.cmdTU.BackColor = System.Drawing.Color.LightSkyBlue
        Me.cmdTU.Location = New System.Drawing.Point(57, 42)
        Me.cmdTU.Name = "cmdTU"
        Me.cmdTU.Size = New System.Drawing.Size(28, 27)
        Me.cmdTU.TabIndex = 17
        Me.cmdTU.Text = "つ"
        Me.cmdTU.UseVisualStyleBackColor = False
        '
        'cmdTI
        '
        Me.cmdTI.BackColor = System.Drawing.Color.LightSkyBlue
        Me.cmdTI.Location = New System.Drawing.Point(32, 42)
        Me.cmdTI.Name = "cmdTI"
        Me.cmdTI.Size = New System.Drawing.Size(28, 27)
        Me.cmdTI.TabIndex = 16
        Me.cmdTI.Text = "ち"
        Me.cmdTI.UseVisualStyleBackColor = False
        '
        'cmdTA
        '
        Me.cmdTA.BackColor = System.Drawing.Color.LightSkyBlue
        Me.cmdTA.Location = New System.Drawing.Point(7, 42)
        Me.cmdTA.Name = "cmdTA"
        Me.cmdTA.Size = New System.Drawing.Size(28, 27)
        Me.cmdTA.TabIndex = 15
        Me.cmdTA.Text = "た"
        Me.cmdTA.UseVisualStyleBackColor = False
        '
        'cmdSO
        '
        Me.cmdSO.BackColor = System.Drawing.Color.Tomato
        Me.cmdSO.Location = New System.Drawing.Point(357, 18)
        Me.cmdSO.Name = "cmdSO"
        Me.cmdSO.Size = New System.Drawing.Size(28, 27)
        Me.cmdSO.TabIndex = 14
        Me.cmdSO.Text = "そ"
        Me.cmdSO.UseVisualStyleBackColor = False
        '
        'cmdSE
        '
        Me.cmdSE.BackColor = System.Drawing.Color.Tomato
        Me.cmdSE.Location = New System.Drawing.Point(332, 18)
        Me.cmdSE.Name = "cmdSE"
        Me.cmdSE.Size = New System.Drawing.Size(28, 27)
        Me.cmdSE.TabIndex = 13
        Me.cmdSE.Text = "せ"
        Me.cmdSE.UseVisualStyleBackColor = False
        '
        'cmdSU
        '
        Me.cmdSU.BackColor = System.Drawing.Color.Tomato
        Me.cmdSU.Location = New System.Drawing.Point(307, 18)
        Me.cmdSU.Name = "cmdSU"
        Me.cmdSU.Size = New System.Drawing.Size(28, 27)
        Me.cmdSU.TabIndex = 12
        Me.cmdSU.Text = "す"
        Me.cmdSU.UseVisualStyleBackColor = False
        '
        'cmdSI
        '
        Me.cmdSI.BackColor = System.Drawing.Color.Tomato
        Me.cmdSI.Location = New System.Drawing.Point(282, 18)
        Me.cmdSI.Name = "cmdSI"
        Me.cmdSI.Size = New System.Drawing.Size(28, 27)
        Me.cmdSI.TabIndex = 11
        Me.cmdSI.Text = "し"
        Me.cmdSI.UseVisualStyleBackColor = False
        '
        'cmdSA
        '
        Me.cmdSA.BackColor = System.Drawing.Color.Tomato
        Me.cmdSA.Location = New System.Drawing.Point(257, 18)
        Me.cmdSA.Name = "cmdSA"
        Me.cmdSA.Size = New System.Drawing.Size(28, 27)
        Me.cmdSA.TabIndex = 10
        Me.cmdSA.Text = "さ"
        Me.cmdSA.UseVisualStyleBackColor = False
        '
        'cmdKO
        '
        Me.cmdKO.BackColor = System.Drawing.Color.YellowGreen
        Me.cmdKO.Location = New System.Drawing.Point(232, 18)
        Me.cmdKO.Name = "cmdKO"
        Me.cmdKO.Size = New System.Drawing.Size(28, 27)
        Me.cmdKO.TabIndex = 9
        Me.cmdKO.Text = "こ"
        Me.cmdKO.UseVisualStyleBackColor = False
        '
        'cmdKE
        '
        Me.cmdKE.BackColor = System.Drawing.Color.YellowGreen
        Me.cmdKE.Location = New System.Drawing.Point(207, 18)
        Me.cmdKE.Name = "cmdKE"
        Me.cmdKE.Size = New System.Drawing.Size(28, 27)
        Me.cmdKE.TabIndex = 8
        Me.cmdKE.Text = "け"
        Me.cmdKE.UseVisualStyleBackColor = False
        '
        'cmdKU
        '
        Me.cmdKU.BackColor = System.Drawing.Color.YellowGreen
        Me.cmdKU.Location = New System.Drawing.Point(182, 18)
        Me.cmdKU.Name = "cmdKU"
        Me.cmdKU.Size = New System.Drawing.Size(28, 27)
        Me.cmdKU.TabIndex = 7
        Me.cmdKU.Text = "く"
        Me.cmdKU.UseVisualStyleBackColor = False
        '
        'cmdKI
        '
        Me.cmdKI.BackColor = System.Drawing.Color.YellowGreen
        Me.cmdKI.Location = New System.Drawing.Point(157, 18)
        Me.cmdKI.Name = "cmdKI"
        Me.cmdKI.Size = New System.Drawing.Size(28, 27)
        Me.cmdKI.TabIndex = 6
        Me.cmdKI.Text = "き"
        Me.cmdKI.UseVisualStyleBackColor = False
        '
        'cmdKA
        '
        Me.cmdKA.BackColor = System.Drawing.Color.YellowGreen
        Me.cmdKA.Location = New System.Drawing.Point(132, 18)
        Me.cmdKA.Name = "cmdKA"
        Me.cmdKA.Size = New System.Drawing.Size(28, 27)
        Me.cmdKA.TabIndex = 5
        Me.cmdKA.Text = "か"
        Me.cmdKA.UseVisualStyleBackColor = False
        '
        'cmdO
        '
        Me.cmdO.BackColor = System.Drawing.Color.LightCoral
        Me.cmdO.Location = New System.Drawing.Point(107, 18)
        Me.cmdO.Name = "cmdO"
        Me.cmdO.Size = New System.Drawing.Size(28, 27)
        Me.cmdO.TabIndex = 4
        Me.cmdO.Text = "お"
        Me.cmdO.UseVisualStyleBackColor = False
        '
        'cmdE
        '
        Me.cmdE.BackColor = System.Drawing.Color.LightCoral
        Me.cmdE.Location = New System.Drawing.Point(82, 18)
        Me.cmdE.Name = "cmdE"
        Me.cmdE.Size = New System.Drawing.Size(28, 27)
        Me.cmdE.TabIndex = 3
        Me.cmdE.Text = "え"
        Me.cmdE.UseVisualStyleBackColor = False
        '
        'cmdU
        '
        Me.cmdU.BackColor = System.Drawing.Color.LightCoral
        Me.cmdU.Location = New System.Drawing.Point(57, 18)
        Me.cmdU.Name = "cmdU"
        Me.cmdU.Size = New System.Drawing.Size(28, 27)
        Me.cmdU.TabIndex = 2
        Me.cmdU.Text = "う"
        Me.cmdU.UseVisualStyleBackColor = False
        '
        'cmdI
        '
        Me.cmdI.BackColor = System.Drawing.Color.LightCoral
        Me.cmdI.Location = New System.Drawing.Point(32, 18)
        Me.cmdI.Name = "cmdI"
        Me.cmdI.Size = New System.Drawing.Size(28, 27)
        Me.cmdI.TabIndex = 1
        Me.cmdI.Text = "い"
        Me.cmdI.UseVisualStyleBackColor = False
        '
        'cmdA
        '
        Me.cmdA.BackColor = System.Drawing.Color.LightCoral
        Me.cmdA.Location = New System.Drawing.Point(7, 18)
        Me.cmdA.Name = "cmdA"
        Me.cmdA.Size = New System.Drawing.Size(28, 27)
        Me.cmdA.TabIndex = 0
        Me.cmdA.Text = "あ"
        Me.cmdA.UseVisualStyleBackColor = False
        '
        'cmdClose
        '
        Me.cmdClose.Location = New System.Drawing.Point(762, 20)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(95, 37)
        Me.cmdClose.TabIndex = 3
        Me.cmdClose.Text = "閉じる(&C)"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.dgvData)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 124)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(744, 308)
        Me.GroupBox3.TabIndex = 4
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "検索結果"
        '
        'dgvData
        '
        Me.dgvData.AllowUserToAddRows = False
        Me.dgvData.AllowUserToDeleteRows = False
        Me.dgvData.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvData.Location = New System.Drawing.Point(7, 21)
        Me.dgvData.Name = "dgvData"
        Me.dgvData.ReadOnly = True
        Me.dgvData.RowTemplate.Height = 21
        Me.dgvData.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvData.Size = New System.Drawing.Size(729, 281)
        Me.dgvData.TabIndex = 0
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(762, 135)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(95, 37)
        Me.cmdOK.TabIndex = 5
        Me.cmdOK.Text = "決定(&O)"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'frmPatientSearchORCA
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(869, 444)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPatientSearchORCA"
        Me.Text = "患者検索 ORCA版"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        CType(Me.dgvData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdSearch As System.Windows.Forms.Button
    Friend WithEvents txtSName As WakoTextBoxEx.WakoTextBoxEx
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdA As System.Windows.Forms.Button
    Friend WithEvents cmdU As System.Windows.Forms.Button
    Friend WithEvents cmdI As System.Windows.Forms.Button
    Friend WithEvents cmdO As System.Windows.Forms.Button
    Friend WithEvents cmdE As System.Windows.Forms.Button
    Friend WithEvents cmdSA As System.Windows.Forms.Button
    Friend WithEvents cmdKO As System.Windows.Forms.Button
    Friend WithEvents cmdKE As System.Windows.Forms.Button
    Friend WithEvents cmdKU As System.Windows.Forms.Button
    Friend WithEvents cmdKI As System.Windows.Forms.Button
    Friend WithEvents cmdKA As System.Windows.Forms.Button
    Friend WithEvents cmdTA As System.Windows.Forms.Button
    Friend WithEvents cmdSO As System.Windows.Forms.Button
    Friend WithEvents cmdSE As System.Windows.Forms.Button
    Friend WithEvents cmdSU As System.Windows.Forms.Button
    Friend WithEvents cmdSI As System.Windows.Forms.Button
    Friend WithEvents cmdNO As System.Windows.Forms.Button
    Friend WithEvents cmdNE As System.Windows.Forms.Button
    Friend WithEvents cmdNU As System.Windows.Forms.Button
    Friend WithEvents cmdNI As System.Windows.Forms.Button
    Friend WithEvents cmdNA As System.Windows.Forms.Button
    Friend WithEvents cmdTO As System.Windows.Forms.Button
    Friend WithEvents cmdTE As System.Windows.Forms.Button
    Friend WithEvents cmdTU As System.Windows.Forms.Button
    Friend WithEvents cmdTI As System.Windows.Forms.Button
    Friend WithEvents cmdMO As System.Windows.Forms.Button
    Friend WithEvents cmdME As System.Windows.Forms.Button
    Friend WithEvents cmdMU As System.Windows.Forms.Button
    Friend WithEvents cmdMI As System.Windows.Forms.Button
    Friend WithEvents cmdMA As System.Windows.Forms.Button
    Friend WithEvents cmdHO As System.Windows.Forms.Button
    Friend WithEvents cmdHE As System.Windows.Forms.Button
    Friend WithEvents cmdHU As System.Windows.Forms.Button
    Friend WithEvents cmdHI As System.Windows.Forms.Button
    Friend WithEvents cmdHA As System.Windows.Forms.Button
    Friend WithEvents cmdRO As System.Windows.Forms.Button
    Friend WithEvents cmdRE As System.Windows.Forms.Button
    Friend WithEvents cmdRU As System.Windows.Forms.Button
    Friend WithEvents cmdRI As System.Windows.Forms.Button
    Friend WithEvents cmdRA As System.Windows.Forms.Button
    Friend WithEvents cmdYO As System.Windows.Forms.Button
    Friend WithEvents cmdYU As System.Windows.Forms.Button
    Friend WithEvents cmdYA As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmdWA As System.Windows.Forms.Button
    Friend WithEvents txtSBirth As WakoTextBoxEx.WakoTextBoxEx
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents dgvData As System.Windows.Forms.DataGridView
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
End Class
