<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm商品緊急登録
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtNM = New NnsTextBox.NnsTextBox()
        Me.lblNM = New System.Windows.Forms.Label()
        Me.lblBumonCD = New System.Windows.Forms.Label()
        Me.lblUkin = New System.Windows.Forms.Label()
        Me.txtBumon = New NnsTextBox.NnsTextBox()
        Me.txtUkin = New NnsTextBox.NnsTextBox()
        Me.lblBumonNM = New System.Windows.Forms.Label()
        Me.cboBumon = New System.Windows.Forms.ComboBox()
        Me.btn実行 = New System.Windows.Forms.Button()
        Me.lblF12 = New System.Windows.Forms.Label()
        Me.btn中止 = New System.Windows.Forms.Button()
        Me.lblF3 = New System.Windows.Forms.Label()
        Me.btnExit = New System.Windows.Forms.Button()
        Me.lblF1 = New System.Windows.Forms.Label()
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.txtTenpo = New NnsTextBox.NnsTextBox()
        Me.lblTenpoCD = New System.Windows.Forms.Label()
        Me.lblTax = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'txtNM
        '
        Me.txtNM.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtNM.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtNM.Location = New System.Drawing.Point(148, 169)
        Me.txtNM.MaxLength = 50
        Me.txtNM.Name = "txtNM"
        Me.txtNM.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.HANKAKU_BOTH
        Me.txtNM.NnsDecimal = CType(0, Short)
        Me.txtNM.NnsDefault = ""
        Me.txtNM.NnsErrValue = False
        Me.txtNM.NnsExitCheck = True
        Me.txtNM.NnsFormat = ""
        Me.txtNM.NnsMaxByte = 50
        Me.txtNM.NnsMaxValue = CType(99999999, Decimal)
        Me.txtNM.NnsMinValue = CType(0, Decimal)
        Me.txtNM.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.ALL
        Me.txtNM.NnsMsg = ""
        Me.txtNM.NnsNextFocus = True
        Me.txtNM.NnsOnlyChar = ""
        Me.txtNM.NnsSelAll = True
        Me.txtNM.Nnsﾏｲﾅｽ = False
        Me.txtNM.Size = New System.Drawing.Size(392, 20)
        Me.txtNM.TabIndex = 2
        Me.txtNM.Tag = "2"
        Me.txtNM.Text = "123456789A123456789B123456789C123456789D123456789E"
        '
        'lblNM
        '
        Me.lblNM.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNM.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNM.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblNM.Location = New System.Drawing.Point(16, 169)
        Me.lblNM.Name = "lblNM"
        Me.lblNM.Size = New System.Drawing.Size(132, 22)
        Me.lblNM.TabIndex = 17
        Me.lblNM.Text = "商品名（漢字）:"
        Me.lblNM.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblBumonCD
        '
        Me.lblBumonCD.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBumonCD.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblBumonCD.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblBumonCD.Location = New System.Drawing.Point(16, 140)
        Me.lblBumonCD.Name = "lblBumonCD"
        Me.lblBumonCD.Size = New System.Drawing.Size(132, 22)
        Me.lblBumonCD.TabIndex = 16
        Me.lblBumonCD.Text = "部門ｺｰﾄﾞ*:"
        Me.lblBumonCD.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblUkin
        '
        Me.lblUkin.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblUkin.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblUkin.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblUkin.Location = New System.Drawing.Point(16, 195)
        Me.lblUkin.Name = "lblUkin"
        Me.lblUkin.Size = New System.Drawing.Size(132, 22)
        Me.lblUkin.TabIndex = 19
        Me.lblUkin.Text = "売 価 :"
        Me.lblUkin.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtBumon
        '
        Me.txtBumon.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtBumon.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtBumon.Location = New System.Drawing.Point(148, 140)
        Me.txtBumon.MaxLength = 5
        Me.txtBumon.Name = "txtBumon"
        Me.txtBumon.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.HANKAKU_BOTH
        Me.txtBumon.NnsDecimal = CType(0, Short)
        Me.txtBumon.NnsDefault = "0"
        Me.txtBumon.NnsErrValue = False
        Me.txtBumon.NnsExitCheck = True
        Me.txtBumon.NnsFormat = ""
        Me.txtBumon.NnsMaxByte = 32767
        Me.txtBumon.NnsMaxValue = CType(99999, Decimal)
        Me.txtBumon.NnsMinValue = CType(0, Decimal)
        Me.txtBumon.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.NUMERIC
        Me.txtBumon.NnsMsg = "入力の値が正しくありません"
        Me.txtBumon.NnsNextFocus = True
        Me.txtBumon.NnsOnlyChar = ""
        Me.txtBumon.NnsSelAll = True
        Me.txtBumon.Nnsﾏｲﾅｽ = False
        Me.txtBumon.Size = New System.Drawing.Size(116, 23)
        Me.txtBumon.TabIndex = 1
        Me.txtBumon.Tag = "1"
        Me.txtBumon.Text = "12345"
        Me.txtBumon.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtUkin
        '
        Me.txtUkin.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtUkin.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtUkin.Location = New System.Drawing.Point(148, 195)
        Me.txtUkin.MaxLength = 9
        Me.txtUkin.Name = "txtUkin"
        Me.txtUkin.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.HANKAKU_BOTH
        Me.txtUkin.NnsDecimal = CType(0, Short)
        Me.txtUkin.NnsDefault = "0"
        Me.txtUkin.NnsErrValue = False
        Me.txtUkin.NnsExitCheck = True
        Me.txtUkin.NnsFormat = "#,###,##0"
        Me.txtUkin.NnsMaxByte = 32767
        Me.txtUkin.NnsMaxValue = CType(99999999999, Decimal)
        Me.txtUkin.NnsMinValue = CType(0, Decimal)
        Me.txtUkin.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.NUMERIC
        Me.txtUkin.NnsMsg = "入力の値が正しくありません"
        Me.txtUkin.NnsNextFocus = False
        Me.txtUkin.NnsOnlyChar = ""
        Me.txtUkin.NnsSelAll = True
        Me.txtUkin.Nnsﾏｲﾅｽ = False
        Me.txtUkin.Size = New System.Drawing.Size(100, 23)
        Me.txtUkin.TabIndex = 3
        Me.txtUkin.Tag = "3"
        Me.txtUkin.Text = "1,234,567"
        Me.txtUkin.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblBumonNM
        '
        Me.lblBumonNM.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblBumonNM.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblBumonNM.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblBumonNM.Location = New System.Drawing.Point(288, 140)
        Me.lblBumonNM.Name = "lblBumonNM"
        Me.lblBumonNM.Size = New System.Drawing.Size(184, 21)
        Me.lblBumonNM.TabIndex = 24
        Me.lblBumonNM.Text = "123456789A123456789B"
        Me.lblBumonNM.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cboBumon
        '
        Me.cboBumon.AutoCompleteCustomSource.AddRange(New String() {"01(仕入)", "02(返品)", "03(値引)", "04(現金仕入)", "05(現金返品)"})
        Me.cboBumon.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBumon.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboBumon.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboBumon.FormattingEnabled = True
        Me.cboBumon.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboBumon.Items.AddRange(New Object() {" 01 仕入", " 02 返品", " 03 値引", " 04 現金仕入", " 05 現金返品"})
        Me.cboBumon.Location = New System.Drawing.Point(264, 140)
        Me.cboBumon.MaxDropDownItems = 10
        Me.cboBumon.Name = "cboBumon"
        Me.cboBumon.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboBumon.Size = New System.Drawing.Size(20, 21)
        Me.cboBumon.TabIndex = 23
        Me.cboBumon.TabStop = False
        Me.cboBumon.Tag = "1"
        '
        'btn実行
        '
        Me.btn実行.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btn実行.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btn実行.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btn実行.Location = New System.Drawing.Point(456, 396)
        Me.btn実行.Name = "btn実行"
        Me.btn実行.Size = New System.Drawing.Size(80, 30)
        Me.btn実行.TabIndex = 12
        Me.btn実行.TabStop = False
        Me.btn実行.Tag = "1"
        Me.btn実行.Text = "実　行"
        Me.btn実行.UseVisualStyleBackColor = False
        '
        'lblF12
        '
        Me.lblF12.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.lblF12.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblF12.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblF12.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblF12.Location = New System.Drawing.Point(456, 380)
        Me.lblF12.Name = "lblF12"
        Me.lblF12.Size = New System.Drawing.Size(78, 16)
        Me.lblF12.TabIndex = 34
        Me.lblF12.Text = "F12"
        '
        'btn中止
        '
        Me.btn中止.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btn中止.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btn中止.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btn中止.Location = New System.Drawing.Point(152, 396)
        Me.btn中止.Name = "btn中止"
        Me.btn中止.Size = New System.Drawing.Size(80, 30)
        Me.btn中止.TabIndex = 36
        Me.btn中止.TabStop = False
        Me.btn中止.Tag = "1"
        Me.btn中止.Text = "中 止"
        Me.btn中止.UseVisualStyleBackColor = False
        '
        'lblF3
        '
        Me.lblF3.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.lblF3.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblF3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblF3.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblF3.Location = New System.Drawing.Point(152, 380)
        Me.lblF3.Name = "lblF3"
        Me.lblF3.Size = New System.Drawing.Size(78, 16)
        Me.lblF3.TabIndex = 33
        Me.lblF3.Text = "F3"
        '
        'btnExit
        '
        Me.btnExit.BackColor = System.Drawing.Color.LightCoral
        Me.btnExit.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnExit.ForeColor = System.Drawing.Color.Black
        Me.btnExit.Location = New System.Drawing.Point(26, 396)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(80, 30)
        Me.btnExit.TabIndex = 35
        Me.btnExit.TabStop = False
        Me.btnExit.Tag = "1"
        Me.btnExit.Text = "終 了"
        Me.btnExit.UseVisualStyleBackColor = False
        '
        'lblF1
        '
        Me.lblF1.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.lblF1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblF1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblF1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblF1.Location = New System.Drawing.Point(26, 380)
        Me.lblF1.Name = "lblF1"
        Me.lblF1.Size = New System.Drawing.Size(78, 16)
        Me.lblF1.TabIndex = 32
        Me.lblF1.Text = "F1"
        '
        'lblMessage
        '
        Me.lblMessage.BackColor = System.Drawing.SystemColors.Control
        Me.lblMessage.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMessage.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMessage.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblMessage.Location = New System.Drawing.Point(16, 344)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(528, 24)
        Me.lblMessage.TabIndex = 31
        Me.lblMessage.Text = "商品コードを入力して下さい"
        Me.lblMessage.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTenpo
        '
        Me.txtTenpo.Enabled = False
        Me.txtTenpo.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtTenpo.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTenpo.Location = New System.Drawing.Point(148, 111)
        Me.txtTenpo.MaxLength = 5
        Me.txtTenpo.Name = "txtTenpo"
        Me.txtTenpo.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.HANKAKU_BOTH
        Me.txtTenpo.NnsDecimal = CType(0, Short)
        Me.txtTenpo.NnsDefault = "0"
        Me.txtTenpo.NnsErrValue = False
        Me.txtTenpo.NnsExitCheck = True
        Me.txtTenpo.NnsFormat = ""
        Me.txtTenpo.NnsMaxByte = 32767
        Me.txtTenpo.NnsMaxValue = CType(99999, Decimal)
        Me.txtTenpo.NnsMinValue = CType(0, Decimal)
        Me.txtTenpo.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.NUMERIC
        Me.txtTenpo.NnsMsg = "入力の値が正しくありません"
        Me.txtTenpo.NnsNextFocus = True
        Me.txtTenpo.NnsOnlyChar = ""
        Me.txtTenpo.NnsSelAll = True
        Me.txtTenpo.Nnsﾏｲﾅｽ = False
        Me.txtTenpo.Size = New System.Drawing.Size(72, 23)
        Me.txtTenpo.TabIndex = 30
        Me.txtTenpo.Tag = "1"
        Me.txtTenpo.Text = "12345"
        Me.txtTenpo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblTenpoCD
        '
        Me.lblTenpoCD.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTenpoCD.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTenpoCD.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblTenpoCD.Location = New System.Drawing.Point(16, 111)
        Me.lblTenpoCD.Name = "lblTenpoCD"
        Me.lblTenpoCD.Size = New System.Drawing.Size(132, 22)
        Me.lblTenpoCD.TabIndex = 29
        Me.lblTenpoCD.Text = "店舗ｺｰﾄﾞ:"
        Me.lblTenpoCD.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTax
        '
        Me.lblTax.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblTax.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTax.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblTax.Location = New System.Drawing.Point(254, 196)
        Me.lblTax.Name = "lblTax"
        Me.lblTax.Size = New System.Drawing.Size(184, 21)
        Me.lblTax.TabIndex = 24
        Me.lblTax.Text = "123456789A123456789B"
        Me.lblTax.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Frm商品緊急登録
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(551, 435)
        Me.Controls.Add(Me.txtTenpo)
        Me.Controls.Add(Me.lblTenpoCD)
        Me.Controls.Add(Me.btn実行)
        Me.Controls.Add(Me.lblF12)
        Me.Controls.Add(Me.btn中止)
        Me.Controls.Add(Me.lblF3)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.lblF1)
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.cboBumon)
        Me.Controls.Add(Me.lblTax)
        Me.Controls.Add(Me.lblBumonNM)
        Me.Controls.Add(Me.txtUkin)
        Me.Controls.Add(Me.txtBumon)
        Me.Controls.Add(Me.lblUkin)
        Me.Controls.Add(Me.lblBumonCD)
        Me.Controls.Add(Me.lblNM)
        Me.Controls.Add(Me.txtNM)
        Me.Location = New System.Drawing.Point(465, 200)
        Me.Name = "Frm商品緊急登録"
        Me.Text = "商品緊急登録"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtNM As NnsTextBox.NnsTextBox
    Friend WithEvents lblNM As System.Windows.Forms.Label
    Friend WithEvents lblBumonCD As System.Windows.Forms.Label
    Friend WithEvents lblUkin As System.Windows.Forms.Label
    Friend WithEvents txtBumon As NnsTextBox.NnsTextBox
    Friend WithEvents txtUkin As NnsTextBox.NnsTextBox
    Friend WithEvents lblBumonNM As System.Windows.Forms.Label
    Friend WithEvents cboBumon As System.Windows.Forms.ComboBox
    Friend WithEvents btn実行 As System.Windows.Forms.Button
    Friend WithEvents lblF12 As System.Windows.Forms.Label
    Friend WithEvents btn中止 As System.Windows.Forms.Button
    Friend WithEvents lblF3 As System.Windows.Forms.Label
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents lblF1 As System.Windows.Forms.Label
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents txtTenpo As NnsTextBox.NnsTextBox
    Friend WithEvents lblTenpoCD As System.Windows.Forms.Label
    Friend WithEvents lblTax As System.Windows.Forms.Label
End Class
