<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOption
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.cmbPrinter = New WakoCombBoxEx.WakoComboBoxEx
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmdSave = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.cmdORCA = New System.Windows.Forms.Button
        Me.txtTEL = New WakoTextBoxEx.WakoTextBoxEx
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtName = New WakoTextBoxEx.WakoTextBoxEx
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtAddress = New WakoTextBoxEx.WakoTextBoxEx
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtKen = New WakoTextBoxEx.WakoTextBoxEx
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtTen = New WakoTextBoxEx.WakoTextBoxEx
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtCode = New WakoTextBoxEx.WakoTextBoxEx
        Me.Label7 = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cmbPrinter)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(399, 62)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "仕様設定"
        '
        'cmbPrinter
        '
        Me.cmbPrinter.BackColor = System.Drawing.Color.White
        Me.cmbPrinter.FormattingEnabled = True
        Me.cmbPrinter.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cmbPrinter.Location = New System.Drawing.Point(67, 21)
        Me.cmbPrinter.Name = "cmbPrinter"
        Me.cmbPrinter.OnBackColor = System.Drawing.Color.LemonChiffon
        Me.cmbPrinter.OutBackColor = System.Drawing.Color.White
        Me.cmbPrinter.Size = New System.Drawing.Size(326, 23)
        Me.cmbPrinter.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(15, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 15)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "プリンタ"
        '
        'cmdSave
        '
        Me.cmdSave.Location = New System.Drawing.Point(417, 16)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(94, 40)
        Me.cmdSave.TabIndex = 1
        Me.cmdSave.Text = "保存(&S)"
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(417, 78)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(94, 40)
        Me.cmdCancel.TabIndex = 2
        Me.cmdCancel.Text = "キャンセル"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtCode)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.txtTen)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.txtKen)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.cmdORCA)
        Me.GroupBox2.Controls.Add(Me.txtTEL)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.txtName)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.txtAddress)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 88)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(399, 291)
        Me.GroupBox2.TabIndex = 3
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "医療機関情報"
        '
        'cmdORCA
        '
        Me.cmdORCA.Location = New System.Drawing.Point(302, 246)
        Me.cmdORCA.Name = "cmdORCA"
        Me.cmdORCA.Size = New System.Drawing.Size(91, 39)
        Me.cmdORCA.TabIndex = 6
        Me.cmdORCA.Text = "ORCA参照"
        Me.cmdORCA.UseVisualStyleBackColor = True
        '
        'txtTEL
        '
        Me.txtTEL.BackColor = System.Drawing.Color.White
        Me.txtTEL.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTEL.Location = New System.Drawing.Point(18, 148)
        Me.txtTEL.Name = "txtTEL"
        Me.txtTEL.OnBackColor = System.Drawing.Color.LemonChiffon
        Me.txtTEL.OutBackColor = System.Drawing.Color.White
        Me.txtTEL.Size = New System.Drawing.Size(232, 22)
        Me.txtTEL.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(15, 130)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(67, 15)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "電話番号"
        '
        'txtName
        '
        Me.txtName.BackColor = System.Drawing.Color.White
        Me.txtName.ImeMode = System.Windows.Forms.ImeMode.On
        Me.txtName.Location = New System.Drawing.Point(18, 100)
        Me.txtName.Name = "txtName"
        Me.txtName.OnBackColor = System.Drawing.Color.LemonChiffon
        Me.txtName.OutBackColor = System.Drawing.Color.White
        Me.txtName.Size = New System.Drawing.Size(375, 22)
        Me.txtName.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(15, 82)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(37, 15)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "名称"
        '
        'txtAddress
        '
        Me.txtAddress.BackColor = System.Drawing.Color.White
        Me.txtAddress.ImeMode = System.Windows.Forms.ImeMode.On
        Me.txtAddress.Location = New System.Drawing.Point(18, 52)
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.OnBackColor = System.Drawing.Color.LemonChiffon
        Me.txtAddress.OutBackColor = System.Drawing.Color.White
        Me.txtAddress.Size = New System.Drawing.Size(375, 22)
        Me.txtAddress.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(15, 34)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(52, 15)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "所在地"
        '
        'txtKen
        '
        Me.txtKen.BackColor = System.Drawing.Color.White
        Me.txtKen.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtKen.Location = New System.Drawing.Point(18, 198)
        Me.txtKen.Name = "txtKen"
        Me.txtKen.OnBackColor = System.Drawing.Color.LemonChiffon
        Me.txtKen.OutBackColor = System.Drawing.Color.White
        Me.txtKen.Size = New System.Drawing.Size(105, 22)
        Me.txtKen.TabIndex = 8
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(15, 180)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(97, 15)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "都道府県番号"
        '
        'txtTen
        '
        Me.txtTen.BackColor = System.Drawing.Color.White
        Me.txtTen.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTen.Location = New System.Drawing.Point(163, 198)
        Me.txtTen.Name = "txtTen"
        Me.txtTen.OnBackColor = System.Drawing.Color.LemonChiffon
        Me.txtTen.OutBackColor = System.Drawing.Color.White
        Me.txtTen.Size = New System.Drawing.Size(105, 22)
        Me.txtTen.TabIndex = 10
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(160, 180)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(52, 15)
        Me.Label6.TabIndex = 9
        Me.Label6.Text = "点数表"
        '
        'txtCode
        '
        Me.txtCode.BackColor = System.Drawing.Color.White
        Me.txtCode.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtCode.Location = New System.Drawing.Point(18, 246)
        Me.txtCode.Name = "txtCode"
        Me.txtCode.OnBackColor = System.Drawing.Color.LemonChiffon
        Me.txtCode.OutBackColor = System.Drawing.Color.White
        Me.txtCode.Size = New System.Drawing.Size(145, 22)
        Me.txtCode.TabIndex = 12
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(15, 228)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(100, 15)
        Me.Label7.TabIndex = 11
        Me.Label7.Text = "医療機関コード"
        '
        'frmOption
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(520, 391)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOption"
        Me.Text = "オプションの設定"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cmbPrinter As WakoCombBoxEx.WakoComboBoxEx
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmdORCA As System.Windows.Forms.Button
    Friend WithEvents txtTEL As WakoTextBoxEx.WakoTextBoxEx
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtName As WakoTextBoxEx.WakoTextBoxEx
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtAddress As WakoTextBoxEx.WakoTextBoxEx
    Friend WithEvents txtCode As WakoTextBoxEx.WakoTextBoxEx
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtTen As WakoTextBoxEx.WakoTextBoxEx
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtKen As WakoTextBoxEx.WakoTextBoxEx
    Friend WithEvents Label5 As System.Windows.Forms.Label
End Class
