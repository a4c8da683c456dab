<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMT0401_設定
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
        Me.CntFP = New cntFkeyPanel86.cntFkeyPanel86
        Me.CntHP = New cntHaedPanel86.cntHeadPanel86
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.cboUse3 = New System.Windows.Forms.ComboBox
        Me.cboUse4 = New System.Windows.Forms.ComboBox
        Me.cboUse5 = New System.Windows.Forms.ComboBox
        Me.cboUse6 = New System.Windows.Forms.ComboBox
        Me.cboUse7 = New System.Windows.Forms.ComboBox
        Me.cboUse8 = New System.Windows.Forms.ComboBox
        Me.cboUse9 = New System.Windows.Forms.ComboBox
        Me.cboInit3 = New System.Windows.Forms.ComboBox
        Me.cboInit4 = New System.Windows.Forms.ComboBox
        Me.cboInit5 = New System.Windows.Forms.ComboBox
        Me.cboInit6 = New System.Windows.Forms.ComboBox
        Me.cboInit7 = New System.Windows.Forms.ComboBox
        Me.cboInit8 = New System.Windows.Forms.ComboBox
        Me.cboInit9 = New System.Windows.Forms.ComboBox
        Me.txtValue3 = New NnsTextBox.NnsTextBox
        Me.txtValue4 = New NnsTextBox.NnsTextBox
        Me.txtValue5 = New NnsTextBox.NnsTextBox
        Me.txtValue6 = New NnsTextBox.NnsTextBox
        Me.txtValue7 = New NnsTextBox.NnsTextBox
        Me.txtValue8 = New NnsTextBox.NnsTextBox
        Me.txtValue9 = New NnsTextBox.NnsTextBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.rbn10 = New System.Windows.Forms.RadioButton
        Me.rbn9 = New System.Windows.Forms.RadioButton
        Me.rbn8 = New System.Windows.Forms.RadioButton
        Me.rbn7 = New System.Windows.Forms.RadioButton
        Me.rbn6 = New System.Windows.Forms.RadioButton
        Me.rbn5 = New System.Windows.Forms.RadioButton
        Me.rbn4 = New System.Windows.Forms.RadioButton
        Me.rbn3 = New System.Windows.Forms.RadioButton
        Me.txtValue10 = New NnsTextBox.NnsTextBox
        Me.cboInit10 = New System.Windows.Forms.ComboBox
        Me.cboUse10 = New System.Windows.Forms.ComboBox
        Me.lblLine = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'CntFP
        '
        Me.CntFP.Location = New System.Drawing.Point(0, 480)
        Me.CntFP.Name = "CntFP"
        Me.CntFP.Size = New System.Drawing.Size(800, 99)
        Me.CntFP.TabIndex = 18
        '
        'CntHP
        '
        Me.CntHP.Location = New System.Drawing.Point(0, 0)
        Me.CntHP.Name = "CntHP"
        Me.CntHP.Size = New System.Drawing.Size(804, 80)
        Me.CntHP.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label1.Location = New System.Drawing.Point(72, 140)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(88, 21)
        Me.Label1.TabIndex = 53
        Me.Label1.Text = "伝票印刷:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label3.Location = New System.Drawing.Point(56, 172)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(104, 21)
        Me.Label3.TabIndex = 54
        Me.Label3.Text = "移動元店舗:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label4.Location = New System.Drawing.Point(52, 204)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(108, 21)
        Me.Label4.TabIndex = 55
        Me.Label4.Text = "移動先店舗:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label5.Location = New System.Drawing.Point(72, 236)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(88, 21)
        Me.Label5.TabIndex = 56
        Me.Label5.Text = "担当者:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label6.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label6.Location = New System.Drawing.Point(72, 268)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(88, 21)
        Me.Label6.TabIndex = 57
        Me.Label6.Text = "備　考:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label7.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label7.Location = New System.Drawing.Point(72, 300)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(88, 21)
        Me.Label7.TabIndex = 58
        Me.Label7.Text = "処理日付:"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label8.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label8.Location = New System.Drawing.Point(72, 332)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(88, 21)
        Me.Label8.TabIndex = 59
        Me.Label8.Text = "伝票日付:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label9.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label9.Location = New System.Drawing.Point(72, 364)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(88, 21)
        Me.Label9.TabIndex = 60
        Me.Label9.Text = "伝票番号:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label10.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label10.Location = New System.Drawing.Point(248, 100)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(72, 21)
        Me.Label10.TabIndex = 62
        Me.Label10.Text = "使用"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label11.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label11.Location = New System.Drawing.Point(328, 84)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(68, 37)
        Me.Label11.TabIndex = 63
        Me.Label11.Text = "実行後の初期化"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label15
        '
        Me.Label15.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label15.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label15.Location = New System.Drawing.Point(160, 88)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(80, 33)
        Me.Label15.TabIndex = 61
        Me.Label15.Text = "実行後の　フォーカス"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label16
        '
        Me.Label16.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label16.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label16.Location = New System.Drawing.Point(416, 100)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(60, 21)
        Me.Label16.TabIndex = 66
        Me.Label16.Text = "初期値"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboUse3
        '
        Me.cboUse3.AutoCompleteCustomSource.AddRange(New String() {"01(仕入)", "02(返品)", "03(値引)", "04(現金仕入)", "05(現金返品)"})
        Me.cboUse3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboUse3.FormattingEnabled = True
        Me.cboUse3.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboUse3.Items.AddRange(New Object() {"する", "しない"})
        Me.cboUse3.Location = New System.Drawing.Point(248, 144)
        Me.cboUse3.Name = "cboUse3"
        Me.cboUse3.Size = New System.Drawing.Size(72, 20)
        Me.cboUse3.TabIndex = 2
        Me.cboUse3.Tag = "1"
        '
        'cboUse4
        '
        Me.cboUse4.AutoCompleteCustomSource.AddRange(New String() {"01(仕入)", "02(返品)", "03(値引)", "04(現金仕入)", "05(現金返品)"})
        Me.cboUse4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboUse4.Enabled = False
        Me.cboUse4.FormattingEnabled = True
        Me.cboUse4.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboUse4.Items.AddRange(New Object() {"する", "しない"})
        Me.cboUse4.Location = New System.Drawing.Point(248, 176)
        Me.cboUse4.Name = "cboUse4"
        Me.cboUse4.Size = New System.Drawing.Size(72, 20)
        Me.cboUse4.TabIndex = 3
        Me.cboUse4.Tag = "1"
        '
        'cboUse5
        '
        Me.cboUse5.AutoCompleteCustomSource.AddRange(New String() {"01(仕入)", "02(返品)", "03(値引)", "04(現金仕入)", "05(現金返品)"})
        Me.cboUse5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboUse5.Enabled = False
        Me.cboUse5.FormattingEnabled = True
        Me.cboUse5.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboUse5.Items.AddRange(New Object() {"する", "しない"})
        Me.cboUse5.Location = New System.Drawing.Point(248, 208)
        Me.cboUse5.Name = "cboUse5"
        Me.cboUse5.Size = New System.Drawing.Size(72, 20)
        Me.cboUse5.TabIndex = 4
        Me.cboUse5.Tag = "1"
        '
        'cboUse6
        '
        Me.cboUse6.AutoCompleteCustomSource.AddRange(New String() {"01(仕入)", "02(返品)", "03(値引)", "04(現金仕入)", "05(現金返品)"})
        Me.cboUse6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboUse6.Enabled = False
        Me.cboUse6.FormattingEnabled = True
        Me.cboUse6.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboUse6.Items.AddRange(New Object() {"する", "しない"})
        Me.cboUse6.Location = New System.Drawing.Point(248, 240)
        Me.cboUse6.Name = "cboUse6"
        Me.cboUse6.Size = New System.Drawing.Size(72, 20)
        Me.cboUse6.TabIndex = 5
        Me.cboUse6.Tag = "1"
        '
        'cboUse7
        '
        Me.cboUse7.AutoCompleteCustomSource.AddRange(New String() {"01(仕入)", "02(返品)", "03(値引)", "04(現金仕入)", "05(現金返品)"})
        Me.cboUse7.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboUse7.Enabled = False
        Me.cboUse7.FormattingEnabled = True
        Me.cboUse7.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboUse7.Items.AddRange(New Object() {"する", "しない"})
        Me.cboUse7.Location = New System.Drawing.Point(248, 272)
        Me.cboUse7.Name = "cboUse7"
        Me.cboUse7.Size = New System.Drawing.Size(72, 20)
        Me.cboUse7.TabIndex = 6
        Me.cboUse7.Tag = "1"
        '
        'cboUse8
        '
        Me.cboUse8.AutoCompleteCustomSource.AddRange(New String() {"01(仕入)", "02(返品)", "03(値引)", "04(現金仕入)", "05(現金返品)"})
        Me.cboUse8.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboUse8.Enabled = False
        Me.cboUse8.FormattingEnabled = True
        Me.cboUse8.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboUse8.Items.AddRange(New Object() {"する", "しない"})
        Me.cboUse8.Location = New System.Drawing.Point(248, 304)
        Me.cboUse8.Name = "cboUse8"
        Me.cboUse8.Size = New System.Drawing.Size(72, 20)
        Me.cboUse8.TabIndex = 7
        Me.cboUse8.Tag = "1"
        '
        'cboUse9
        '
        Me.cboUse9.AutoCompleteCustomSource.AddRange(New String() {"01(仕入)", "02(返品)", "03(値引)", "04(現金仕入)", "05(現金返品)"})
        Me.cboUse9.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboUse9.Enabled = False
        Me.cboUse9.FormattingEnabled = True
        Me.cboUse9.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboUse9.Items.AddRange(New Object() {"する", "しない"})
        Me.cboUse9.Location = New System.Drawing.Point(248, 336)
        Me.cboUse9.Name = "cboUse9"
        Me.cboUse9.Size = New System.Drawing.Size(72, 20)
        Me.cboUse9.TabIndex = 8
        Me.cboUse9.Tag = "1"
        '
        'cboInit3
        '
        Me.cboInit3.AutoCompleteCustomSource.AddRange(New String() {"01(仕入)", "02(返品)", "03(値引)", "04(現金仕入)", "05(現金返品)"})
        Me.cboInit3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboInit3.FormattingEnabled = True
        Me.cboInit3.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboInit3.Items.AddRange(New Object() {"する", "しない"})
        Me.cboInit3.Location = New System.Drawing.Point(328, 144)
        Me.cboInit3.Name = "cboInit3"
        Me.cboInit3.Size = New System.Drawing.Size(72, 20)
        Me.cboInit3.TabIndex = 0
        Me.cboInit3.Tag = "1"
        '
        'cboInit4
        '
        Me.cboInit4.AutoCompleteCustomSource.AddRange(New String() {"01(仕入)", "02(返品)", "03(値引)", "04(現金仕入)", "05(現金返品)"})
        Me.cboInit4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboInit4.FormattingEnabled = True
        Me.cboInit4.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboInit4.Items.AddRange(New Object() {"する", "しない"})
        Me.cboInit4.Location = New System.Drawing.Point(328, 176)
        Me.cboInit4.Name = "cboInit4"
        Me.cboInit4.Size = New System.Drawing.Size(72, 20)
        Me.cboInit4.TabIndex = 1
        Me.cboInit4.Tag = "1"
        '
        'cboInit5
        '
        Me.cboInit5.AutoCompleteCustomSource.AddRange(New String() {"01(仕入)", "02(返品)", "03(値引)", "04(現金仕入)", "05(現金返品)"})
        Me.cboInit5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboInit5.FormattingEnabled = True
        Me.cboInit5.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboInit5.Items.AddRange(New Object() {"する", "しない"})
        Me.cboInit5.Location = New System.Drawing.Point(328, 208)
        Me.cboInit5.Name = "cboInit5"
        Me.cboInit5.Size = New System.Drawing.Size(72, 20)
        Me.cboInit5.TabIndex = 2
        Me.cboInit5.Tag = "1"
        '
        'cboInit6
        '
        Me.cboInit6.AutoCompleteCustomSource.AddRange(New String() {"01(仕入)", "02(返品)", "03(値引)", "04(現金仕入)", "05(現金返品)"})
        Me.cboInit6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboInit6.FormattingEnabled = True
        Me.cboInit6.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboInit6.Items.AddRange(New Object() {"する", "しない"})
        Me.cboInit6.Location = New System.Drawing.Point(328, 240)
        Me.cboInit6.Name = "cboInit6"
        Me.cboInit6.Size = New System.Drawing.Size(72, 20)
        Me.cboInit6.TabIndex = 3
        Me.cboInit6.Tag = "1"
        '
        'cboInit7
        '
        Me.cboInit7.AutoCompleteCustomSource.AddRange(New String() {"01(仕入)", "02(返品)", "03(値引)", "04(現金仕入)", "05(現金返品)"})
        Me.cboInit7.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboInit7.FormattingEnabled = True
        Me.cboInit7.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboInit7.Items.AddRange(New Object() {"する", "しない"})
        Me.cboInit7.Location = New System.Drawing.Point(328, 272)
        Me.cboInit7.Name = "cboInit7"
        Me.cboInit7.Size = New System.Drawing.Size(72, 20)
        Me.cboInit7.TabIndex = 4
        Me.cboInit7.Tag = "1"
        '
        'cboInit8
        '
        Me.cboInit8.AutoCompleteCustomSource.AddRange(New String() {"01(仕入)", "02(返品)", "03(値引)", "04(現金仕入)", "05(現金返品)"})
        Me.cboInit8.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboInit8.FormattingEnabled = True
        Me.cboInit8.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboInit8.Items.AddRange(New Object() {"する", "しない"})
        Me.cboInit8.Location = New System.Drawing.Point(328, 304)
        Me.cboInit8.Name = "cboInit8"
        Me.cboInit8.Size = New System.Drawing.Size(72, 20)
        Me.cboInit8.TabIndex = 5
        Me.cboInit8.Tag = "1"
        '
        'cboInit9
        '
        Me.cboInit9.AutoCompleteCustomSource.AddRange(New String() {"01(仕入)", "02(返品)", "03(値引)", "04(現金仕入)", "05(現金返品)"})
        Me.cboInit9.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboInit9.FormattingEnabled = True
        Me.cboInit9.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboInit9.Items.AddRange(New Object() {"する", "しない"})
        Me.cboInit9.Location = New System.Drawing.Point(328, 336)
        Me.cboInit9.Name = "cboInit9"
        Me.cboInit9.Size = New System.Drawing.Size(72, 20)
        Me.cboInit9.TabIndex = 6
        Me.cboInit9.Tag = "1"
        '
        'txtValue3
        '
        Me.txtValue3.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtValue3.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtValue3.Location = New System.Drawing.Point(412, 144)
        Me.txtValue3.MaxLength = 1
        Me.txtValue3.Name = "txtValue3"
        Me.txtValue3.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.ALL_CHAR
        Me.txtValue3.NnsDecimal = 0
        Me.txtValue3.NnsDefault = "0"
        Me.txtValue3.NnsErrValue = False
        Me.txtValue3.NnsExitCheck = True
        Me.txtValue3.NnsFormat = "0"
        Me.txtValue3.NnsMaxByte = 32767
        Me.txtValue3.NnsMaxValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtValue3.NnsMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtValue3.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.Number
        Me.txtValue3.NnsMsg = "入力の値が正しくありません"
        Me.txtValue3.NnsNextFocus = True
        Me.txtValue3.NnsOnlyChar = ""
        Me.txtValue3.NnsSelAll = True
        Me.txtValue3.Nnsﾏｲﾅｽ = False
        Me.txtValue3.Size = New System.Drawing.Size(28, 22)
        Me.txtValue3.TabIndex = 8
        Me.txtValue3.Tag = "4"
        Me.txtValue3.Text = "1"
        Me.txtValue3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtValue4
        '
        Me.txtValue4.Enabled = False
        Me.txtValue4.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtValue4.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtValue4.Location = New System.Drawing.Point(412, 176)
        Me.txtValue4.MaxLength = 5
        Me.txtValue4.Name = "txtValue4"
        Me.txtValue4.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.ALL_CHAR
        Me.txtValue4.NnsDecimal = 0
        Me.txtValue4.NnsDefault = ""
        Me.txtValue4.NnsErrValue = False
        Me.txtValue4.NnsExitCheck = True
        Me.txtValue4.NnsFormat = "0"
        Me.txtValue4.NnsMaxByte = 32767
        Me.txtValue4.NnsMaxValue = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.txtValue4.NnsMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtValue4.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.Number
        Me.txtValue4.NnsMsg = "入力の値が正しくありません"
        Me.txtValue4.NnsNextFocus = True
        Me.txtValue4.NnsOnlyChar = ""
        Me.txtValue4.NnsSelAll = True
        Me.txtValue4.Nnsﾏｲﾅｽ = False
        Me.txtValue4.Size = New System.Drawing.Size(72, 22)
        Me.txtValue4.TabIndex = 9
        Me.txtValue4.Tag = "4"
        Me.txtValue4.Text = "12345"
        Me.txtValue4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtValue5
        '
        Me.txtValue5.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtValue5.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtValue5.Location = New System.Drawing.Point(412, 208)
        Me.txtValue5.MaxLength = 5
        Me.txtValue5.Name = "txtValue5"
        Me.txtValue5.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.ALL_CHAR
        Me.txtValue5.NnsDecimal = 0
        Me.txtValue5.NnsDefault = ""
        Me.txtValue5.NnsErrValue = False
        Me.txtValue5.NnsExitCheck = True
        Me.txtValue5.NnsFormat = "0"
        Me.txtValue5.NnsMaxByte = 32767
        Me.txtValue5.NnsMaxValue = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.txtValue5.NnsMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtValue5.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.Number
        Me.txtValue5.NnsMsg = "入力の値が正しくありません"
        Me.txtValue5.NnsNextFocus = True
        Me.txtValue5.NnsOnlyChar = ""
        Me.txtValue5.NnsSelAll = True
        Me.txtValue5.Nnsﾏｲﾅｽ = False
        Me.txtValue5.Size = New System.Drawing.Size(72, 22)
        Me.txtValue5.TabIndex = 10
        Me.txtValue5.Tag = "4"
        Me.txtValue5.Text = "12345"
        Me.txtValue5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtValue6
        '
        Me.txtValue6.Enabled = False
        Me.txtValue6.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtValue6.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtValue6.Location = New System.Drawing.Point(412, 240)
        Me.txtValue6.MaxLength = 5
        Me.txtValue6.Name = "txtValue6"
        Me.txtValue6.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.ALL_CHAR
        Me.txtValue6.NnsDecimal = 0
        Me.txtValue6.NnsDefault = ""
        Me.txtValue6.NnsErrValue = False
        Me.txtValue6.NnsExitCheck = True
        Me.txtValue6.NnsFormat = "0"
        Me.txtValue6.NnsMaxByte = 32767
        Me.txtValue6.NnsMaxValue = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.txtValue6.NnsMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtValue6.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.Number
        Me.txtValue6.NnsMsg = "入力の値が正しくありません"
        Me.txtValue6.NnsNextFocus = True
        Me.txtValue6.NnsOnlyChar = ""
        Me.txtValue6.NnsSelAll = True
        Me.txtValue6.Nnsﾏｲﾅｽ = False
        Me.txtValue6.Size = New System.Drawing.Size(72, 22)
        Me.txtValue6.TabIndex = 11
        Me.txtValue6.Tag = "4"
        Me.txtValue6.Text = "12345"
        Me.txtValue6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtValue7
        '
        Me.txtValue7.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtValue7.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtValue7.Location = New System.Drawing.Point(412, 272)
        Me.txtValue7.MaxLength = 0
        Me.txtValue7.Name = "txtValue7"
        Me.txtValue7.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.ALL_CHAR
        Me.txtValue7.NnsDecimal = 0
        Me.txtValue7.NnsDefault = "0"
        Me.txtValue7.NnsErrValue = False
        Me.txtValue7.NnsExitCheck = True
        Me.txtValue7.NnsFormat = ""
        Me.txtValue7.NnsMaxByte = 32767
        Me.txtValue7.NnsMaxValue = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.txtValue7.NnsMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtValue7.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.Name
        Me.txtValue7.NnsMsg = ""
        Me.txtValue7.NnsNextFocus = True
        Me.txtValue7.NnsOnlyChar = ""
        Me.txtValue7.NnsSelAll = True
        Me.txtValue7.Nnsﾏｲﾅｽ = False
        Me.txtValue7.Size = New System.Drawing.Size(312, 22)
        Me.txtValue7.TabIndex = 12
        Me.txtValue7.Tag = "4"
        Me.txtValue7.Text = "-----"
        '
        'txtValue8
        '
        Me.txtValue8.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtValue8.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtValue8.Location = New System.Drawing.Point(412, 304)
        Me.txtValue8.MaxLength = 1
        Me.txtValue8.Name = "txtValue8"
        Me.txtValue8.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.ALL_CHAR
        Me.txtValue8.NnsDecimal = 0
        Me.txtValue8.NnsDefault = ""
        Me.txtValue8.NnsErrValue = False
        Me.txtValue8.NnsExitCheck = True
        Me.txtValue8.NnsFormat = ""
        Me.txtValue8.NnsMaxByte = 32767
        Me.txtValue8.NnsMaxValue = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.txtValue8.NnsMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtValue8.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.Number
        Me.txtValue8.NnsMsg = "入力の値が正しくありません"
        Me.txtValue8.NnsNextFocus = True
        Me.txtValue8.NnsOnlyChar = "01"
        Me.txtValue8.NnsSelAll = True
        Me.txtValue8.Nnsﾏｲﾅｽ = False
        Me.txtValue8.Size = New System.Drawing.Size(28, 22)
        Me.txtValue8.TabIndex = 13
        Me.txtValue8.Tag = "4"
        Me.txtValue8.Text = "0"
        Me.txtValue8.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtValue9
        '
        Me.txtValue9.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtValue9.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtValue9.Location = New System.Drawing.Point(412, 336)
        Me.txtValue9.MaxLength = 1
        Me.txtValue9.Name = "txtValue9"
        Me.txtValue9.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.ALL_CHAR
        Me.txtValue9.NnsDecimal = 0
        Me.txtValue9.NnsDefault = ""
        Me.txtValue9.NnsErrValue = False
        Me.txtValue9.NnsExitCheck = True
        Me.txtValue9.NnsFormat = ""
        Me.txtValue9.NnsMaxByte = 32767
        Me.txtValue9.NnsMaxValue = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.txtValue9.NnsMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtValue9.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.Number
        Me.txtValue9.NnsMsg = "入力の値が正しくありません"
        Me.txtValue9.NnsNextFocus = True
        Me.txtValue9.NnsOnlyChar = "01"
        Me.txtValue9.NnsSelAll = True
        Me.txtValue9.Nnsﾏｲﾅｽ = False
        Me.txtValue9.Size = New System.Drawing.Size(28, 22)
        Me.txtValue9.TabIndex = 14
        Me.txtValue9.Tag = "4"
        Me.txtValue9.Text = "1"
        Me.txtValue9.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rbn10)
        Me.GroupBox1.Controls.Add(Me.rbn9)
        Me.GroupBox1.Controls.Add(Me.rbn8)
        Me.GroupBox1.Controls.Add(Me.rbn7)
        Me.GroupBox1.Controls.Add(Me.rbn6)
        Me.GroupBox1.Controls.Add(Me.rbn5)
        Me.GroupBox1.Controls.Add(Me.rbn4)
        Me.GroupBox1.Controls.Add(Me.rbn3)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GroupBox1.Location = New System.Drawing.Point(176, 132)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(52, 268)
        Me.GroupBox1.TabIndex = 17
        Me.GroupBox1.TabStop = False
        '
        'rbn10
        '
        Me.rbn10.AutoSize = True
        Me.rbn10.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rbn10.Location = New System.Drawing.Point(20, 236)
        Me.rbn10.Name = "rbn10"
        Me.rbn10.Size = New System.Drawing.Size(14, 13)
        Me.rbn10.TabIndex = 7
        Me.rbn10.TabStop = True
        Me.rbn10.UseVisualStyleBackColor = True
        '
        'rbn9
        '
        Me.rbn9.AutoSize = True
        Me.rbn9.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rbn9.Location = New System.Drawing.Point(20, 204)
        Me.rbn9.Name = "rbn9"
        Me.rbn9.Size = New System.Drawing.Size(14, 13)
        Me.rbn9.TabIndex = 6
        Me.rbn9.TabStop = True
        Me.rbn9.UseVisualStyleBackColor = True
        '
        'rbn8
        '
        Me.rbn8.AutoSize = True
        Me.rbn8.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rbn8.Location = New System.Drawing.Point(20, 172)
        Me.rbn8.Name = "rbn8"
        Me.rbn8.Size = New System.Drawing.Size(14, 13)
        Me.rbn8.TabIndex = 5
        Me.rbn8.TabStop = True
        Me.rbn8.UseVisualStyleBackColor = True
        '
        'rbn7
        '
        Me.rbn7.AutoSize = True
        Me.rbn7.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rbn7.Location = New System.Drawing.Point(20, 140)
        Me.rbn7.Name = "rbn7"
        Me.rbn7.Size = New System.Drawing.Size(14, 13)
        Me.rbn7.TabIndex = 4
        Me.rbn7.TabStop = True
        Me.rbn7.UseVisualStyleBackColor = True
        '
        'rbn6
        '
        Me.rbn6.AutoSize = True
        Me.rbn6.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rbn6.Location = New System.Drawing.Point(20, 108)
        Me.rbn6.Name = "rbn6"
        Me.rbn6.Size = New System.Drawing.Size(14, 13)
        Me.rbn6.TabIndex = 3
        Me.rbn6.TabStop = True
        Me.rbn6.UseVisualStyleBackColor = True
        '
        'rbn5
        '
        Me.rbn5.AutoSize = True
        Me.rbn5.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rbn5.Location = New System.Drawing.Point(20, 76)
        Me.rbn5.Name = "rbn5"
        Me.rbn5.Size = New System.Drawing.Size(14, 13)
        Me.rbn5.TabIndex = 2
        Me.rbn5.TabStop = True
        Me.rbn5.UseVisualStyleBackColor = True
        '
        'rbn4
        '
        Me.rbn4.AutoSize = True
        Me.rbn4.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rbn4.Location = New System.Drawing.Point(20, 44)
        Me.rbn4.Name = "rbn4"
        Me.rbn4.Size = New System.Drawing.Size(14, 13)
        Me.rbn4.TabIndex = 1
        Me.rbn4.TabStop = True
        Me.rbn4.UseVisualStyleBackColor = True
        '
        'rbn3
        '
        Me.rbn3.AutoSize = True
        Me.rbn3.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rbn3.Location = New System.Drawing.Point(20, 12)
        Me.rbn3.Name = "rbn3"
        Me.rbn3.Size = New System.Drawing.Size(14, 13)
        Me.rbn3.TabIndex = 0
        Me.rbn3.TabStop = True
        Me.rbn3.UseVisualStyleBackColor = True
        '
        'txtValue10
        '
        Me.txtValue10.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtValue10.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtValue10.Location = New System.Drawing.Point(412, 368)
        Me.txtValue10.MaxLength = 5
        Me.txtValue10.Name = "txtValue10"
        Me.txtValue10.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.ALL_CHAR
        Me.txtValue10.NnsDecimal = 0
        Me.txtValue10.NnsDefault = ""
        Me.txtValue10.NnsErrValue = False
        Me.txtValue10.NnsExitCheck = True
        Me.txtValue10.NnsFormat = "0"
        Me.txtValue10.NnsMaxByte = 32767
        Me.txtValue10.NnsMaxValue = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.txtValue10.NnsMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtValue10.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.Number
        Me.txtValue10.NnsMsg = "入力の値が正しくありません"
        Me.txtValue10.NnsNextFocus = True
        Me.txtValue10.NnsOnlyChar = ""
        Me.txtValue10.NnsSelAll = True
        Me.txtValue10.Nnsﾏｲﾅｽ = False
        Me.txtValue10.Size = New System.Drawing.Size(72, 22)
        Me.txtValue10.TabIndex = 15
        Me.txtValue10.Tag = "4"
        Me.txtValue10.Text = "12345"
        Me.txtValue10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cboInit10
        '
        Me.cboInit10.AutoCompleteCustomSource.AddRange(New String() {"01(仕入)", "02(返品)", "03(値引)", "04(現金仕入)", "05(現金返品)"})
        Me.cboInit10.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboInit10.FormattingEnabled = True
        Me.cboInit10.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboInit10.Items.AddRange(New Object() {"する", "しない"})
        Me.cboInit10.Location = New System.Drawing.Point(328, 368)
        Me.cboInit10.Name = "cboInit10"
        Me.cboInit10.Size = New System.Drawing.Size(72, 20)
        Me.cboInit10.TabIndex = 7
        Me.cboInit10.Tag = "1"
        '
        'cboUse10
        '
        Me.cboUse10.AutoCompleteCustomSource.AddRange(New String() {"01(仕入)", "02(返品)", "03(値引)", "04(現金仕入)", "05(現金返品)"})
        Me.cboUse10.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboUse10.Enabled = False
        Me.cboUse10.FormattingEnabled = True
        Me.cboUse10.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboUse10.Items.AddRange(New Object() {"する", "しない"})
        Me.cboUse10.Location = New System.Drawing.Point(248, 368)
        Me.cboUse10.Name = "cboUse10"
        Me.cboUse10.Size = New System.Drawing.Size(72, 20)
        Me.cboUse10.TabIndex = 9
        Me.cboUse10.Tag = "1"
        '
        'lblLine
        '
        Me.lblLine.BackColor = System.Drawing.Color.Black
        Me.lblLine.Location = New System.Drawing.Point(68, 120)
        Me.lblLine.Name = "lblLine"
        Me.lblLine.Size = New System.Drawing.Size(660, 2)
        Me.lblLine.TabIndex = 70
        '
        'Label17
        '
        Me.Label17.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label17.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label17.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label17.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label17.Location = New System.Drawing.Point(448, 144)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(188, 21)
        Me.Label17.TabIndex = 69
        Me.Label17.Text = " 0:ﾁｪｯｸなし　1:ﾁｪｯｸあり"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label12
        '
        Me.Label12.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label12.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Blue
        Me.Label12.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label12.Location = New System.Drawing.Point(448, 304)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(264, 21)
        Me.Label12.TabIndex = 88
        Me.Label12.Text = " 0:初期値なし  1: 本日を初期値とします"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label2.Location = New System.Drawing.Point(448, 336)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(264, 21)
        Me.Label2.TabIndex = 89
        Me.Label2.Text = " 0:初期値なし  1: 本日を初期値とします"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmMT0401_設定
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(796, 573)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.lblLine)
        Me.Controls.Add(Me.txtValue10)
        Me.Controls.Add(Me.cboInit10)
        Me.Controls.Add(Me.cboUse10)
        Me.Controls.Add(Me.txtValue9)
        Me.Controls.Add(Me.txtValue8)
        Me.Controls.Add(Me.txtValue7)
        Me.Controls.Add(Me.txtValue6)
        Me.Controls.Add(Me.txtValue5)
        Me.Controls.Add(Me.txtValue4)
        Me.Controls.Add(Me.txtValue3)
        Me.Controls.Add(Me.cboInit9)
        Me.Controls.Add(Me.cboInit8)
        Me.Controls.Add(Me.cboInit7)
        Me.Controls.Add(Me.cboInit6)
        Me.Controls.Add(Me.cboInit5)
        Me.Controls.Add(Me.cboInit4)
        Me.Controls.Add(Me.cboInit3)
        Me.Controls.Add(Me.cboUse9)
        Me.Controls.Add(Me.cboUse8)
        Me.Controls.Add(Me.cboUse7)
        Me.Controls.Add(Me.cboUse6)
        Me.Controls.Add(Me.cboUse5)
        Me.Controls.Add(Me.cboUse4)
        Me.Controls.Add(Me.cboUse3)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.CntHP)
        Me.Controls.Add(Me.CntFP)
        Me.Controls.Add(Me.GroupBox1)
        Me.KeyPreview = True
        Me.Name = "frmMT0401_設定"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "運用設定"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CntFP As cntFkeyPanel86.cntFkeyPanel86
    Friend WithEvents CntHP As cntHaedPanel86.cntHeadPanel86
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents cboUse3 As System.Windows.Forms.ComboBox
    Friend WithEvents cboUse4 As System.Windows.Forms.ComboBox
    Friend WithEvents cboUse5 As System.Windows.Forms.ComboBox
    Friend WithEvents cboUse6 As System.Windows.Forms.ComboBox
    Friend WithEvents cboUse7 As System.Windows.Forms.ComboBox
    Friend WithEvents cboUse8 As System.Windows.Forms.ComboBox
    Friend WithEvents cboUse9 As System.Windows.Forms.ComboBox
    Friend WithEvents cboInit3 As System.Windows.Forms.ComboBox
    Friend WithEvents cboInit4 As System.Windows.Forms.ComboBox
    Friend WithEvents cboInit5 As System.Windows.Forms.ComboBox
    Friend WithEvents cboInit6 As System.Windows.Forms.ComboBox
    Friend WithEvents cboInit7 As System.Windows.Forms.ComboBox
    Friend WithEvents cboInit8 As System.Windows.Forms.ComboBox
    Friend WithEvents cboInit9 As System.Windows.Forms.ComboBox
    Friend WithEvents txtValue3 As NnsTextBox.NnsTextBox
    Friend WithEvents txtValue4 As NnsTextBox.NnsTextBox
    Friend WithEvents txtValue5 As NnsTextBox.NnsTextBox
    Friend WithEvents txtValue6 As NnsTextBox.NnsTextBox
    Friend WithEvents txtValue7 As NnsTextBox.NnsTextBox
    Friend WithEvents txtValue8 As NnsTextBox.NnsTextBox
    Friend WithEvents txtValue9 As NnsTextBox.NnsTextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rbn3 As System.Windows.Forms.RadioButton
    Friend WithEvents rbn7 As System.Windows.Forms.RadioButton
    Friend WithEvents rbn6 As System.Windows.Forms.RadioButton
    Friend WithEvents rbn5 As System.Windows.Forms.RadioButton
    Friend WithEvents rbn4 As System.Windows.Forms.RadioButton
    Friend WithEvents rbn10 As System.Windows.Forms.RadioButton
    Friend WithEvents rbn9 As System.Windows.Forms.RadioButton
    Friend WithEvents rbn8 As System.Windows.Forms.RadioButton
    Friend WithEvents txtValue10 As NnsTextBox.NnsTextBox
    Friend WithEvents cboInit10 As System.Windows.Forms.ComboBox
    Friend WithEvents cboUse10 As System.Windows.Forms.ComboBox
    Friend WithEvents lblLine As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
