<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class mFrmMT2517
#Region "Windows フォーム デザイナによって生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは、Windows フォーム デザイナで必要です。
		InitializeComponent()
	End Sub
	'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Windows フォーム デザイナで必要です。
	Private components As System.ComponentModel.IContainer
    Friend WithEvents CntFP As cntFkeyPanel.cntFkeyPanel
    Friend WithEvents lbl店舗 As System.Windows.Forms.Label
    Private WithEvents txt店舗From As NnsTextBox.NnsTextBox
    Friend WithEvents CntHP As cntHeadPanel.cntHeadPanel
    Friend WithEvents lbl処理区分 As System.Windows.Forms.Label
    Private WithEvents txt店舗To As NnsTextBox.NnsTextBox
    Friend WithEvents lbl店舗から As System.Windows.Forms.Label
    Friend WithEvents lbl店舗NmFrom As System.Windows.Forms.Label
    Friend WithEvents lbl店舗NmTo As System.Windows.Forms.Label
    Friend WithEvents lbl店舗Note As System.Windows.Forms.Label
    Friend WithEvents cbo店舗To As System.Windows.Forms.ComboBox
    Friend WithEvents cbo店舗From As System.Windows.Forms.ComboBox
    Public WithEvents lbl日付 As System.Windows.Forms.Label
    Public WithEvents txt日付From As NnsTextBox.NnsTextBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Public WithEvents lbl時間 As System.Windows.Forms.Label
    Public WithEvents txt時間From As NnsTextBox.NnsTextBox
    Friend WithEvents dgvTENPOData As System.Windows.Forms.DataGridView
    Friend WithEvents lblKOSUT As System.Windows.Forms.Label
    Friend WithEvents lblKYAKUT As System.Windows.Forms.Label
    Friend WithEvents lblKINGAKU As System.Windows.Forms.Label
    Friend WithEvents lblKOSU As System.Windows.Forms.Label
    Friend WithEvents lblKYAKU As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblYOSAN As System.Windows.Forms.Label
    Friend WithEvents lblYUKEI As System.Windows.Forms.Label
    Friend WithEvents lblWUKEI As System.Windows.Forms.Label
    Friend WithEvents TENPO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TENPO_NM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents KYAKUSU As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents KYAKUT As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents KOSU As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents KOSUT As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents URIAGE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents YOSAN As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents WUKEI As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents YUKEI As System.Windows.Forms.DataGridViewTextBoxColumn

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.lbl店舗 = New System.Windows.Forms.Label()
        Me.CntFP = New cntFkeyPanel.cntFkeyPanel()
        Me.CntHP = New cntHeadPanel.cntHeadPanel()
        Me.lbl処理区分 = New System.Windows.Forms.Label()
        Me.txt店舗From = New NnsTextBox.NnsTextBox()
        Me.txt店舗To = New NnsTextBox.NnsTextBox()
        Me.lbl店舗から = New System.Windows.Forms.Label()
        Me.lbl店舗NmFrom = New System.Windows.Forms.Label()
        Me.lbl店舗NmTo = New System.Windows.Forms.Label()
        Me.lbl店舗Note = New System.Windows.Forms.Label()
        Me.cbo店舗To = New System.Windows.Forms.ComboBox()
        Me.cbo店舗From = New System.Windows.Forms.ComboBox()
        Me.lbl日付 = New System.Windows.Forms.Label()
        Me.txt日付From = New NnsTextBox.NnsTextBox()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.lbl時間 = New System.Windows.Forms.Label()
        Me.txt時間From = New NnsTextBox.NnsTextBox()
        Me.dgvTENPOData = New System.Windows.Forms.DataGridView()
        Me.lblKOSUT = New System.Windows.Forms.Label()
        Me.lblKYAKUT = New System.Windows.Forms.Label()
        Me.lblKINGAKU = New System.Windows.Forms.Label()
        Me.lblKOSU = New System.Windows.Forms.Label()
        Me.lblKYAKU = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblYOSAN = New System.Windows.Forms.Label()
        Me.lblYUKEI = New System.Windows.Forms.Label()
        Me.lblWUKEI = New System.Windows.Forms.Label()
        Me.TENPO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TENPO_NM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.KYAKUSU = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.KYAKUT = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.KOSU = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.KOSUT = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.URIAGE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.YOSAN = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.WUKEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.YUKEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.dgvTENPOData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbl店舗
        '
        Me.lbl店舗.BackColor = System.Drawing.Color.Transparent
        Me.lbl店舗.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl店舗.Enabled = False
        Me.lbl店舗.Font = New System.Drawing.Font("ＭＳ ゴシック", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl店舗.Location = New System.Drawing.Point(12, 114)
        Me.lbl店舗.Name = "lbl店舗"
        Me.lbl店舗.Size = New System.Drawing.Size(150, 28)
        Me.lbl店舗.TabIndex = 0
        Me.lbl店舗.Text = "店舗:"
        Me.lbl店舗.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lbl店舗.Visible = False
        '
        'CntFP
        '
        Me.CntFP.Location = New System.Drawing.Point(1, 616)
        Me.CntFP.Name = "CntFP"
        Me.CntFP.Size = New System.Drawing.Size(1012, 100)
        Me.CntFP.TabIndex = 0
        Me.CntFP.TabStop = False
        '
        'CntHP
        '
        Me.CntHP.Location = New System.Drawing.Point(0, -4)
        Me.CntHP.Name = "CntHP"
        Me.CntHP.Size = New System.Drawing.Size(1012, 96)
        Me.CntHP.TabIndex = 0
        Me.CntHP.TabStop = False
        '
        'lbl処理区分
        '
        Me.lbl処理区分.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lbl処理区分.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl処理区分.Location = New System.Drawing.Point(4, 60)
        Me.lbl処理区分.Name = "lbl処理区分"
        Me.lbl処理区分.Size = New System.Drawing.Size(253, 28)
        Me.lbl処理区分.TabIndex = 0
        Me.lbl処理区分.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'txt店舗From
        '
        Me.txt店舗From.Enabled = False
        Me.txt店舗From.Font = New System.Drawing.Font("ＭＳ ゴシック", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt店舗From.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txt店舗From.Location = New System.Drawing.Point(168, 108)
        Me.txt店舗From.MaxLength = 5
        Me.txt店舗From.Name = "txt店舗From"
        Me.txt店舗From.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.NORMAL
        Me.txt店舗From.NnsDecimal = 0
        Me.txt店舗From.NnsDefault = ""
        Me.txt店舗From.NnsErrValue = False
        Me.txt店舗From.NnsExitCheck = True
        Me.txt店舗From.NnsFormat = "####0"
        Me.txt店舗From.NnsMaxByte = 5
        Me.txt店舗From.NnsMaxValue = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.txt店舗From.NnsMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txt店舗From.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.NUMERIC
        Me.txt店舗From.NnsMsg = "入力は 0-99999 です。"
        Me.txt店舗From.NnsNextFocus = True
        Me.txt店舗From.NnsOnlyChar = ""
        Me.txt店舗From.NnsSelAll = True
        Me.txt店舗From.Nnsﾏｲﾅｽ = False
        Me.txt店舗From.Size = New System.Drawing.Size(183, 28)
        Me.txt店舗From.TabIndex = 4
        Me.txt店舗From.Tag = "5"
        Me.txt店舗From.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txt店舗From.Visible = False
        '
        'txt店舗To
        '
        Me.txt店舗To.Enabled = False
        Me.txt店舗To.Font = New System.Drawing.Font("ＭＳ ゴシック", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt店舗To.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txt店舗To.Location = New System.Drawing.Point(515, 108)
        Me.txt店舗To.MaxLength = 5
        Me.txt店舗To.Name = "txt店舗To"
        Me.txt店舗To.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.NORMAL
        Me.txt店舗To.NnsDecimal = 0
        Me.txt店舗To.NnsDefault = ""
        Me.txt店舗To.NnsErrValue = False
        Me.txt店舗To.NnsExitCheck = True
        Me.txt店舗To.NnsFormat = "####0"
        Me.txt店舗To.NnsMaxByte = 5
        Me.txt店舗To.NnsMaxValue = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.txt店舗To.NnsMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txt店舗To.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.NUMERIC
        Me.txt店舗To.NnsMsg = "入力は 0-99999 です。"
        Me.txt店舗To.NnsNextFocus = True
        Me.txt店舗To.NnsOnlyChar = ""
        Me.txt店舗To.NnsSelAll = True
        Me.txt店舗To.Nnsﾏｲﾅｽ = False
        Me.txt店舗To.Size = New System.Drawing.Size(183, 28)
        Me.txt店舗To.TabIndex = 76
        Me.txt店舗To.Tag = "6"
        Me.txt店舗To.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txt店舗To.Visible = False
        '
        'lbl店舗から
        '
        Me.lbl店舗から.BackColor = System.Drawing.Color.Transparent
        Me.lbl店舗から.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl店舗から.Enabled = False
        Me.lbl店舗から.Font = New System.Drawing.Font("ＭＳ ゴシック", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl店舗から.Location = New System.Drawing.Point(436, 109)
        Me.lbl店舗から.Name = "lbl店舗から"
        Me.lbl店舗から.Size = New System.Drawing.Size(30, 28)
        Me.lbl店舗から.TabIndex = 87
        Me.lbl店舗から.Text = "～"
        Me.lbl店舗から.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbl店舗から.Visible = False
        '
        'lbl店舗NmFrom
        '
        Me.lbl店舗NmFrom.AutoEllipsis = True
        Me.lbl店舗NmFrom.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lbl店舗NmFrom.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl店舗NmFrom.Enabled = False
        Me.lbl店舗NmFrom.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl店舗NmFrom.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl店舗NmFrom.Location = New System.Drawing.Point(168, 136)
        Me.lbl店舗NmFrom.Name = "lbl店舗NmFrom"
        Me.lbl店舗NmFrom.Size = New System.Drawing.Size(202, 28)
        Me.lbl店舗NmFrom.TabIndex = 150
        Me.lbl店舗NmFrom.Text = "test1"
        Me.lbl店舗NmFrom.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbl店舗NmFrom.Visible = False
        '
        'lbl店舗NmTo
        '
        Me.lbl店舗NmTo.AutoEllipsis = True
        Me.lbl店舗NmTo.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lbl店舗NmTo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl店舗NmTo.Enabled = False
        Me.lbl店舗NmTo.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl店舗NmTo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbl店舗NmTo.Location = New System.Drawing.Point(524, 136)
        Me.lbl店舗NmTo.Name = "lbl店舗NmTo"
        Me.lbl店舗NmTo.Size = New System.Drawing.Size(202, 28)
        Me.lbl店舗NmTo.TabIndex = 160
        Me.lbl店舗NmTo.Text = "test1"
        Me.lbl店舗NmTo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbl店舗NmTo.Visible = False
        '
        'lbl店舗Note
        '
        Me.lbl店舗Note.BackColor = System.Drawing.Color.Transparent
        Me.lbl店舗Note.Enabled = False
        Me.lbl店舗Note.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl店舗Note.Location = New System.Drawing.Point(168, 133)
        Me.lbl店舗Note.Name = "lbl店舗Note"
        Me.lbl店舗Note.Size = New System.Drawing.Size(730, 15)
        Me.lbl店舗Note.TabIndex = 170
        Me.lbl店舗Note.Text = "note"
        Me.lbl店舗Note.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lbl店舗Note.Visible = False
        '
        'cbo店舗To
        '
        Me.cbo店舗To.Enabled = False
        ' Mono は文字欄が 20 ピクセルに収まらない DropDown を閉じるときに止まるため、一覧だけにする
        Me.cbo店舗To.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo店舗To.Font = New System.Drawing.Font("MS UI Gothic", 15.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cbo店舗To.FormattingEnabled = True
        Me.cbo店舗To.IntegralHeight = False
        Me.cbo店舗To.Location = New System.Drawing.Point(700, 104)
        Me.cbo店舗To.Name = "cbo店舗To"
        Me.cbo店舗To.Size = New System.Drawing.Size(20, 28)
        Me.cbo店舗To.TabIndex = 283
        Me.cbo店舗To.Visible = False
        '
        'cbo店舗From
        '
        Me.cbo店舗From.Enabled = False
        ' Mono は文字欄が 20 ピクセルに収まらない DropDown を閉じるときに止まるため、一覧だけにする
        Me.cbo店舗From.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo店舗From.Font = New System.Drawing.Font("MS UI Gothic", 15.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cbo店舗From.FormattingEnabled = True
        Me.cbo店舗From.IntegralHeight = False
        Me.cbo店舗From.Location = New System.Drawing.Point(352, 108)
        Me.cbo店舗From.Name = "cbo店舗From"
        Me.cbo店舗From.Size = New System.Drawing.Size(20, 28)
        Me.cbo店舗From.TabIndex = 270
        Me.cbo店舗From.Visible = False
        '
        'lbl日付
        '
        Me.lbl日付.BackColor = System.Drawing.Color.Transparent
        Me.lbl日付.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl日付.Font = New System.Drawing.Font("ＭＳ ゴシック", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl日付.Location = New System.Drawing.Point(44, 48)
        Me.lbl日付.Name = "lbl日付"
        Me.lbl日付.Size = New System.Drawing.Size(142, 28)
        Me.lbl日付.TabIndex = 329
        Me.lbl日付.Tag = "3"
        Me.lbl日付.Text = "日付:"
        Me.lbl日付.TextAlign = System.Drawing.ContentAlignment.BottomRight
        Me.lbl日付.Visible = False
        '
        'txt日付From
        '
        Me.txt日付From.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.txt日付From.Font = New System.Drawing.Font("ＭＳ ゴシック", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt日付From.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txt日付From.Location = New System.Drawing.Point(188, 48)
        Me.txt日付From.MaxLength = 8
        Me.txt日付From.Name = "txt日付From"
        Me.txt日付From.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.NORMAL
        Me.txt日付From.NnsDecimal = 0
        Me.txt日付From.NnsDefault = ""
        Me.txt日付From.NnsErrValue = False
        Me.txt日付From.NnsExitCheck = True
        Me.txt日付From.NnsFormat = "0000/00/00"
        Me.txt日付From.NnsMaxByte = 8
        Me.txt日付From.NnsMaxValue = New Decimal(New Integer() {88888888, 0, 0, 0})
        Me.txt日付From.NnsMinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txt日付From.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.DATE
        Me.txt日付From.NnsMsg = "入力は 日付 です。"
        Me.txt日付From.NnsNextFocus = True
        Me.txt日付From.NnsOnlyChar = ""
        Me.txt日付From.NnsSelAll = True
        Me.txt日付From.Nnsﾏｲﾅｽ = False
        Me.txt日付From.Size = New System.Drawing.Size(175, 28)
        Me.txt日付From.TabIndex = 327
        Me.txt日付From.Tag = "5"
        Me.txt日付From.Text = "12345678901234"
        Me.txt日付From.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txt日付From.Visible = False
        '
        'Timer1
        '
        Me.Timer1.Interval = 5000
        '
        'Timer2
        '
        Me.Timer2.Interval = 60000
        '
        'lbl時間
        '
        Me.lbl時間.BackColor = System.Drawing.Color.Transparent
        Me.lbl時間.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl時間.Font = New System.Drawing.Font("ＭＳ ゴシック", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl時間.Location = New System.Drawing.Point(46, 78)
        Me.lbl時間.Name = "lbl時間"
        Me.lbl時間.Size = New System.Drawing.Size(142, 28)
        Me.lbl時間.TabIndex = 331
        Me.lbl時間.Tag = "3"
        Me.lbl時間.Text = "日付:"
        Me.lbl時間.TextAlign = System.Drawing.ContentAlignment.BottomRight
        Me.lbl時間.Visible = False
        '
        'txt時間From
        '
        Me.txt時間From.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.txt時間From.Font = New System.Drawing.Font("ＭＳ ゴシック", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt時間From.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txt時間From.Location = New System.Drawing.Point(190, 78)
        Me.txt時間From.MaxLength = 8
        Me.txt時間From.Name = "txt時間From"
        Me.txt時間From.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.NORMAL
        Me.txt時間From.NnsDecimal = 0
        Me.txt時間From.NnsDefault = ""
        Me.txt時間From.NnsErrValue = False
        Me.txt時間From.NnsExitCheck = True
        Me.txt時間From.NnsFormat = "0000/00/00"
        Me.txt時間From.NnsMaxByte = 8
        Me.txt時間From.NnsMaxValue = New Decimal(New Integer() {88888888, 0, 0, 0})
        Me.txt時間From.NnsMinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txt時間From.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.DATE
        Me.txt時間From.NnsMsg = "入力は 日付 です。"
        Me.txt時間From.NnsNextFocus = True
        Me.txt時間From.NnsOnlyChar = ""
        Me.txt時間From.NnsSelAll = True
        Me.txt時間From.Nnsﾏｲﾅｽ = False
        Me.txt時間From.Size = New System.Drawing.Size(175, 28)
        Me.txt時間From.TabIndex = 330
        Me.txt時間From.Tag = "5"
        Me.txt時間From.Text = "12345678901234"
        Me.txt時間From.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txt時間From.Visible = False
        '
        'dgvTENPOData
        '
        Me.dgvTENPOData.AllowUserToAddRows = False
        Me.dgvTENPOData.AllowUserToDeleteRows = False
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvTENPOData.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvTENPOData.ColumnHeadersHeight = 24
        Me.dgvTENPOData.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvTENPOData.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.TENPO, Me.TENPO_NM, Me.KYAKUSU, Me.KYAKUT, Me.KOSU, Me.KOSUT, Me.URIAGE, Me.YOSAN, Me.WUKEI, Me.YUKEI})
        Me.dgvTENPOData.Location = New System.Drawing.Point(0, 0)
        Me.dgvTENPOData.MultiSelect = False
        Me.dgvTENPOData.Name = "dgvTENPOData"
        Me.dgvTENPOData.ReadOnly = True
        Me.dgvTENPOData.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.dgvTENPOData.RowHeadersVisible = False
        Me.dgvTENPOData.RowHeadersWidth = 30
        Me.dgvTENPOData.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        ' Mono は行より高い文字を描かないため、12 ポイントの数字が収まる 21 にする
        Me.dgvTENPOData.RowTemplate.Height = 21
        Me.dgvTENPOData.Size = New System.Drawing.Size(960, 424)
        Me.dgvTENPOData.TabIndex = 8
        '
        'lblKOSUT
        '
        Me.lblKOSUT.AutoEllipsis = True
        Me.lblKOSUT.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblKOSUT.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKOSUT.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKOSUT.ForeColor = System.Drawing.Color.Blue
        Me.lblKOSUT.Location = New System.Drawing.Point(506, 428)
        Me.lblKOSUT.Name = "lblKOSUT"
        Me.lblKOSUT.Size = New System.Drawing.Size(90, 20)
        Me.lblKOSUT.TabIndex = 161
        Me.lblKOSUT.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblKYAKUT
        '
        Me.lblKYAKUT.AutoEllipsis = True
        Me.lblKYAKUT.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblKYAKUT.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKYAKUT.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKYAKUT.ForeColor = System.Drawing.Color.Blue
        Me.lblKYAKUT.Location = New System.Drawing.Point(336, 428)
        Me.lblKYAKUT.Name = "lblKYAKUT"
        Me.lblKYAKUT.Size = New System.Drawing.Size(90, 20)
        Me.lblKYAKUT.TabIndex = 162
        Me.lblKYAKUT.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblKINGAKU
        '
        Me.lblKINGAKU.AutoEllipsis = True
        Me.lblKINGAKU.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblKINGAKU.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKINGAKU.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKINGAKU.ForeColor = System.Drawing.Color.Blue
        Me.lblKINGAKU.Location = New System.Drawing.Point(596, 428)
        Me.lblKINGAKU.Name = "lblKINGAKU"
        Me.lblKINGAKU.Size = New System.Drawing.Size(90, 20)
        Me.lblKINGAKU.TabIndex = 163
        Me.lblKINGAKU.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblKOSU
        '
        Me.lblKOSU.AutoEllipsis = True
        Me.lblKOSU.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblKOSU.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKOSU.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKOSU.ForeColor = System.Drawing.Color.Blue
        Me.lblKOSU.Location = New System.Drawing.Point(426, 428)
        Me.lblKOSU.Name = "lblKOSU"
        Me.lblKOSU.Size = New System.Drawing.Size(80, 20)
        Me.lblKOSU.TabIndex = 164
        Me.lblKOSU.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblKYAKU
        '
        Me.lblKYAKU.AutoEllipsis = True
        Me.lblKYAKU.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblKYAKU.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKYAKU.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKYAKU.ForeColor = System.Drawing.Color.Blue
        Me.lblKYAKU.Location = New System.Drawing.Point(256, 428)
        Me.lblKYAKU.Name = "lblKYAKU"
        Me.lblKYAKU.Size = New System.Drawing.Size(80, 20)
        Me.lblKYAKU.TabIndex = 165
        Me.lblKYAKU.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.lblYOSAN)
        Me.Panel1.Controls.Add(Me.lblYUKEI)
        Me.Panel1.Controls.Add(Me.lblWUKEI)
        Me.Panel1.Controls.Add(Me.lblKYAKU)
        Me.Panel1.Controls.Add(Me.lblKOSU)
        Me.Panel1.Controls.Add(Me.lblKINGAKU)
        Me.Panel1.Controls.Add(Me.lblKYAKUT)
        Me.Panel1.Controls.Add(Me.lblKOSUT)
        Me.Panel1.Controls.Add(Me.dgvTENPOData)
        Me.Panel1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Panel1.Location = New System.Drawing.Point(14, 164)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(980, 452)
        Me.Panel1.TabIndex = 284
        '
        'lblYOSAN
        '
        Me.lblYOSAN.AutoEllipsis = True
        Me.lblYOSAN.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblYOSAN.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblYOSAN.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblYOSAN.ForeColor = System.Drawing.Color.Green
        Me.lblYOSAN.Location = New System.Drawing.Point(686, 428)
        Me.lblYOSAN.Name = "lblYOSAN"
        Me.lblYOSAN.Size = New System.Drawing.Size(90, 20)
        Me.lblYOSAN.TabIndex = 168
        Me.lblYOSAN.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblYUKEI
        '
        Me.lblYUKEI.AutoEllipsis = True
        Me.lblYUKEI.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblYUKEI.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblYUKEI.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblYUKEI.ForeColor = System.Drawing.Color.Fuchsia
        Me.lblYUKEI.Location = New System.Drawing.Point(866, 428)
        Me.lblYUKEI.Name = "lblYUKEI"
        Me.lblYUKEI.Size = New System.Drawing.Size(90, 20)
        Me.lblYUKEI.TabIndex = 167
        Me.lblYUKEI.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblWUKEI
        '
        Me.lblWUKEI.AutoEllipsis = True
        Me.lblWUKEI.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblWUKEI.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblWUKEI.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblWUKEI.ForeColor = System.Drawing.Color.Fuchsia
        Me.lblWUKEI.Location = New System.Drawing.Point(776, 428)
        Me.lblWUKEI.Name = "lblWUKEI"
        Me.lblWUKEI.Size = New System.Drawing.Size(90, 20)
        Me.lblWUKEI.TabIndex = 166
        Me.lblWUKEI.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TENPO
        '
        Me.TENPO.DataPropertyName = "TENPO"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle2.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TENPO.DefaultCellStyle = DataGridViewCellStyle2
        Me.TENPO.HeaderText = "店舗"
        Me.TENPO.Name = "TENPO"
        Me.TENPO.ReadOnly = True
        Me.TENPO.Width = 80
        '
        'TENPO_NM
        '
        Me.TENPO_NM.DataPropertyName = "TENPO_NM"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TENPO_NM.DefaultCellStyle = DataGridViewCellStyle3
        Me.TENPO_NM.HeaderText = "店舗名称"
        Me.TENPO_NM.Name = "TENPO_NM"
        Me.TENPO_NM.ReadOnly = True
        Me.TENPO_NM.Width = 175
        '
        'KYAKUSU
        '
        Me.KYAKUSU.DataPropertyName = "KYAKU"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle4.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle4.Format = "#,##0"
        Me.KYAKUSU.DefaultCellStyle = DataGridViewCellStyle4
        Me.KYAKUSU.HeaderText = "客数"
        Me.KYAKUSU.Name = "KYAKUSU"
        Me.KYAKUSU.ReadOnly = True
        Me.KYAKUSU.Width = 80
        '
        'KYAKUT
        '
        Me.KYAKUT.DataPropertyName = "KYAKUT"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle5.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle5.Format = "#,##0"
        Me.KYAKUT.DefaultCellStyle = DataGridViewCellStyle5
        Me.KYAKUT.HeaderText = "客単価"
        Me.KYAKUT.Name = "KYAKUT"
        Me.KYAKUT.ReadOnly = True
        Me.KYAKUT.Width = 90
        '
        'KOSU
        '
        Me.KOSU.DataPropertyName = "KOSU"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle6.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle6.Format = "#,##0"
        Me.KOSU.DefaultCellStyle = DataGridViewCellStyle6
        Me.KOSU.HeaderText = "個数"
        Me.KOSU.Name = "KOSU"
        Me.KOSU.ReadOnly = True
        Me.KOSU.Width = 80
        '
        'KOSUT
        '
        Me.KOSUT.DataPropertyName = "KOSUT"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle7.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle7.Format = "#,##0"
        Me.KOSUT.DefaultCellStyle = DataGridViewCellStyle7
        Me.KOSUT.HeaderText = "点単価"
        Me.KOSUT.Name = "KOSUT"
        Me.KOSUT.ReadOnly = True
        Me.KOSUT.Width = 90
        '
        'URIAGE
        '
        Me.URIAGE.DataPropertyName = "KINGAKU"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle8.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle8.Format = "#,##0"
        Me.URIAGE.DefaultCellStyle = DataGridViewCellStyle8
        Me.URIAGE.HeaderText = "売上金額"
        Me.URIAGE.Name = "URIAGE"
        Me.URIAGE.ReadOnly = True
        Me.URIAGE.Width = 90
        '
        'YOSAN
        '
        Me.YOSAN.DataPropertyName = "YOSAN"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle9.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.Color.Green
        DataGridViewCellStyle9.Format = "#,##0"
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.Color.Green
        Me.YOSAN.DefaultCellStyle = DataGridViewCellStyle9
        Me.YOSAN.HeaderText = "予算"
        Me.YOSAN.Name = "YOSAN"
        Me.YOSAN.ReadOnly = True
        Me.YOSAN.Width = 90
        '
        'WUKEI
        '
        Me.WUKEI.DataPropertyName = "WUKEI"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle10.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle10.ForeColor = System.Drawing.Color.Fuchsia
        DataGridViewCellStyle10.Format = "#,##0"
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.Color.Fuchsia
        Me.WUKEI.DefaultCellStyle = DataGridViewCellStyle10
        Me.WUKEI.HeaderText = "前週売上"
        Me.WUKEI.Name = "WUKEI"
        Me.WUKEI.ReadOnly = True
        Me.WUKEI.Width = 90
        '
        'YUKEI
        '
        Me.YUKEI.DataPropertyName = "YUKEI"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle11.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle11.ForeColor = System.Drawing.Color.Fuchsia
        DataGridViewCellStyle11.Format = "#,##0"
        DataGridViewCellStyle11.SelectionForeColor = System.Drawing.Color.Fuchsia
        Me.YUKEI.DefaultCellStyle = DataGridViewCellStyle11
        Me.YUKEI.HeaderText = "前日売上"
        Me.YUKEI.Name = "YUKEI"
        Me.YUKEI.ReadOnly = True
        Me.YUKEI.Width = 90
        '
        'mFrmMT2517
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1013, 713)
        Me.ControlBox = False
        Me.Controls.Add(Me.lbl時間)
        Me.Controls.Add(Me.txt時間From)
        Me.Controls.Add(Me.lbl日付)
        Me.Controls.Add(Me.txt日付From)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.cbo店舗From)
        Me.Controls.Add(Me.cbo店舗To)
        Me.Controls.Add(Me.lbl店舗Note)
        Me.Controls.Add(Me.lbl店舗NmTo)
        Me.Controls.Add(Me.lbl店舗NmFrom)
        Me.Controls.Add(Me.lbl店舗から)
        Me.Controls.Add(Me.txt店舗To)
        Me.Controls.Add(Me.lbl処理区分)
        Me.Controls.Add(Me.CntHP)
        Me.Controls.Add(Me.lbl店舗)
        Me.Controls.Add(Me.txt店舗From)
        Me.Controls.Add(Me.CntFP)
        Me.KeyPreview = True
        Me.Name = "mFrmMT2517"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = ""
        CType(Me.dgvTENPOData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class
