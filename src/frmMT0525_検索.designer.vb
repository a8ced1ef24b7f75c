<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMT0525_検索
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.cboTenpo_F = New System.Windows.Forms.ComboBox()
        Me.txtTenpo_F = New NnsTextBox.NnsTextBox()
        Me.lblTenpoCD = New System.Windows.Forms.Label()
        Me.cboTenpo_T = New System.Windows.Forms.ComboBox()
        Me.txtSDate_F = New NnsTextBox.NnsTextBox()
        Me.lblSDate = New System.Windows.Forms.Label()
        Me.txtSDate_T = New NnsTextBox.NnsTextBox()
        Me.txtDenp_F = New NnsTextBox.NnsTextBox()
        Me.lblDenp = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtDenp_T = New NnsTextBox.NnsTextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblTITLE = New System.Windows.Forms.Label()
        Me.dgvSEL_DENP = New System.Windows.Forms.DataGridView()
        Me.pnlFoot = New System.Windows.Forms.Panel()
        Me.cmd検索 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmd選択 = New System.Windows.Forms.Button()
        Me.lblSelect = New System.Windows.Forms.Label()
        Me.cmd戻る = New System.Windows.Forms.Button()
        Me.lbl01 = New System.Windows.Forms.Label()
        Me.txtTenpo_T = New NnsTextBox.NnsTextBox()
        Me.TenpoCD = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TenpoNm = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TekiyoDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DenpyoNo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.JANCD = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.RIYUCD = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.UriKinS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.UriKin = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.dgvSEL_DENP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlFoot.SuspendLayout()
        Me.SuspendLayout()
        '
        'cboTenpo_F
        '
        Me.cboTenpo_F.AutoCompleteCustomSource.AddRange(New String() {"01(仕入)", "02(返品)", "03(値引)", "04(現金仕入)", "05(現金返品)"})
        Me.cboTenpo_F.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTenpo_F.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboTenpo_F.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboTenpo_F.FormattingEnabled = True
        Me.cboTenpo_F.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboTenpo_F.Items.AddRange(New Object() {" 01 仕入", " 02 返品", " 03 値引", " 04 現金仕入", " 05 現金返品"})
        Me.cboTenpo_F.Location = New System.Drawing.Point(454, 67)
        Me.cboTenpo_F.MaxDropDownItems = 10
        Me.cboTenpo_F.Name = "cboTenpo_F"
        Me.cboTenpo_F.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboTenpo_F.Size = New System.Drawing.Size(20, 21)
        Me.cboTenpo_F.TabIndex = 85
        Me.cboTenpo_F.TabStop = False
        Me.cboTenpo_F.Tag = "1"
        '
        'txtTenpo_F
        '
        Me.txtTenpo_F.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtTenpo_F.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTenpo_F.Location = New System.Drawing.Point(382, 67)
        Me.txtTenpo_F.MaxLength = 5
        Me.txtTenpo_F.Name = "txtTenpo_F"
        Me.txtTenpo_F.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.NUMBER_X
        Me.txtTenpo_F.NnsDecimal = 0
        Me.txtTenpo_F.NnsDefault = "0"
        Me.txtTenpo_F.NnsErrValue = False
        Me.txtTenpo_F.NnsExitCheck = True
        Me.txtTenpo_F.NnsFormat = ""
        Me.txtTenpo_F.NnsMaxByte = 32767
        Me.txtTenpo_F.NnsMaxValue = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.txtTenpo_F.NnsMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtTenpo_F.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.NUMBER_ONLY
        Me.txtTenpo_F.NnsMsg = "入力の値が正しくありません"
        Me.txtTenpo_F.NnsNextFocus = False
        Me.txtTenpo_F.NnsOnlyChar = ""
        Me.txtTenpo_F.NnsSelAll = True
        Me.txtTenpo_F.Nnsﾏｲﾅｽ = False
        Me.txtTenpo_F.Size = New System.Drawing.Size(72, 22)
        Me.txtTenpo_F.TabIndex = 0
        Me.txtTenpo_F.Tag = "4"
        Me.txtTenpo_F.Text = "12345"
        Me.txtTenpo_F.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblTenpoCD
        '
        Me.lblTenpoCD.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTenpoCD.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTenpoCD.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblTenpoCD.Location = New System.Drawing.Point(270, 67)
        Me.lblTenpoCD.Name = "lblTenpoCD"
        Me.lblTenpoCD.Size = New System.Drawing.Size(112, 22)
        Me.lblTenpoCD.TabIndex = 86
        Me.lblTenpoCD.Text = "店舗ｺｰﾄﾞ*:"
        Me.lblTenpoCD.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cboTenpo_T
        '
        Me.cboTenpo_T.AutoCompleteCustomSource.AddRange(New String() {"01(仕入)", "02(返品)", "03(値引)", "04(現金仕入)", "05(現金返品)"})
        Me.cboTenpo_T.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTenpo_T.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboTenpo_T.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboTenpo_T.FormattingEnabled = True
        Me.cboTenpo_T.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboTenpo_T.Items.AddRange(New Object() {" 01 仕入", " 02 返品", " 03 値引", " 04 現金仕入", " 05 現金返品"})
        Me.cboTenpo_T.Location = New System.Drawing.Point(636, 68)
        Me.cboTenpo_T.MaxDropDownItems = 10
        Me.cboTenpo_T.Name = "cboTenpo_T"
        Me.cboTenpo_T.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboTenpo_T.Size = New System.Drawing.Size(20, 21)
        Me.cboTenpo_T.TabIndex = 88
        Me.cboTenpo_T.TabStop = False
        Me.cboTenpo_T.Tag = "1"
        '
        'txtSDate_F
        '
        Me.txtSDate_F.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtSDate_F.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtSDate_F.Location = New System.Drawing.Point(382, 107)
        Me.txtSDate_F.MaxLength = 10
        Me.txtSDate_F.Name = "txtSDate_F"
        Me.txtSDate_F.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.NUMBER_X
        Me.txtSDate_F.NnsDecimal = 0
        Me.txtSDate_F.NnsDefault = ""
        Me.txtSDate_F.NnsErrValue = False
        Me.txtSDate_F.NnsExitCheck = True
        Me.txtSDate_F.NnsFormat = "0000/00/00"
        Me.txtSDate_F.NnsMaxByte = 32767
        Me.txtSDate_F.NnsMaxValue = New Decimal(New Integer() {99999999, 0, 0, 0})
        Me.txtSDate_F.NnsMinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtSDate_F.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.DATE_MODE
        Me.txtSDate_F.NnsMsg = "入力の日付が正しくありません"
        Me.txtSDate_F.NnsNextFocus = False
        Me.txtSDate_F.NnsOnlyChar = ""
        Me.txtSDate_F.NnsSelAll = True
        Me.txtSDate_F.Nnsﾏｲﾅｽ = False
        Me.txtSDate_F.Size = New System.Drawing.Size(100, 22)
        Me.txtSDate_F.TabIndex = 2
        Me.txtSDate_F.Tag = "9"
        Me.txtSDate_F.Text = "9999/99/99"
        Me.txtSDate_F.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblSDate
        '
        Me.lblSDate.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSDate.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSDate.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblSDate.Location = New System.Drawing.Point(270, 107)
        Me.lblSDate.Name = "lblSDate"
        Me.lblSDate.Size = New System.Drawing.Size(112, 22)
        Me.lblSDate.TabIndex = 90
        Me.lblSDate.Text = "適用日:"
        Me.lblSDate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtSDate_T
        '
        Me.txtSDate_T.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtSDate_T.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtSDate_T.Location = New System.Drawing.Point(564, 107)
        Me.txtSDate_T.MaxLength = 10
        Me.txtSDate_T.Name = "txtSDate_T"
        Me.txtSDate_T.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.NUMBER_X
        Me.txtSDate_T.NnsDecimal = 0
        Me.txtSDate_T.NnsDefault = ""
        Me.txtSDate_T.NnsErrValue = False
        Me.txtSDate_T.NnsExitCheck = True
        Me.txtSDate_T.NnsFormat = "0000/00/00"
        Me.txtSDate_T.NnsMaxByte = 32767
        Me.txtSDate_T.NnsMaxValue = New Decimal(New Integer() {99999999, 0, 0, 0})
        Me.txtSDate_T.NnsMinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtSDate_T.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.DATE_MODE
        Me.txtSDate_T.NnsMsg = "入力の日付が正しくありません"
        Me.txtSDate_T.NnsNextFocus = False
        Me.txtSDate_T.NnsOnlyChar = ""
        Me.txtSDate_T.NnsSelAll = True
        Me.txtSDate_T.Nnsﾏｲﾅｽ = False
        Me.txtSDate_T.Size = New System.Drawing.Size(100, 22)
        Me.txtSDate_T.TabIndex = 3
        Me.txtSDate_T.Tag = "9"
        Me.txtSDate_T.Text = "9999/99/99"
        Me.txtSDate_T.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtDenp_F
        '
        Me.txtDenp_F.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtDenp_F.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtDenp_F.Location = New System.Drawing.Point(382, 147)
        Me.txtDenp_F.MaxLength = 8
        Me.txtDenp_F.Name = "txtDenp_F"
        Me.txtDenp_F.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.NUMBER_X
        Me.txtDenp_F.NnsDecimal = 0
        Me.txtDenp_F.NnsDefault = ""
        Me.txtDenp_F.NnsErrValue = False
        Me.txtDenp_F.NnsExitCheck = True
        Me.txtDenp_F.NnsFormat = ""
        Me.txtDenp_F.NnsMaxByte = 32767
        Me.txtDenp_F.NnsMaxValue = New Decimal(New Integer() {99999999, 0, 0, 0})
        Me.txtDenp_F.NnsMinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtDenp_F.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.NUMBER_ONLY
        Me.txtDenp_F.NnsMsg = "伝票番号は １ ～ ９９９９９９９９ です"
        Me.txtDenp_F.NnsNextFocus = False
        Me.txtDenp_F.NnsOnlyChar = ""
        Me.txtDenp_F.NnsSelAll = True
        Me.txtDenp_F.Nnsﾏｲﾅｽ = False
        Me.txtDenp_F.Size = New System.Drawing.Size(100, 22)
        Me.txtDenp_F.TabIndex = 4
        Me.txtDenp_F.Tag = "11"
        Me.txtDenp_F.Text = "12345678"
        Me.txtDenp_F.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblDenp
        '
        Me.lblDenp.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDenp.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDenp.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblDenp.Location = New System.Drawing.Point(270, 147)
        Me.lblDenp.Name = "lblDenp"
        Me.lblDenp.Size = New System.Drawing.Size(112, 22)
        Me.lblDenp.TabIndex = 93
        Me.lblDenp.Text = "伝票番号:"
        Me.lblDenp.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label2.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label2.Location = New System.Drawing.Point(510, 68)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(39, 22)
        Me.Label2.TabIndex = 94
        Me.Label2.Text = "～"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtDenp_T
        '
        Me.txtDenp_T.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtDenp_T.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtDenp_T.Location = New System.Drawing.Point(564, 148)
        Me.txtDenp_T.MaxLength = 8
        Me.txtDenp_T.Name = "txtDenp_T"
        Me.txtDenp_T.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.NUMBER_X
        Me.txtDenp_T.NnsDecimal = 0
        Me.txtDenp_T.NnsDefault = ""
        Me.txtDenp_T.NnsErrValue = False
        Me.txtDenp_T.NnsExitCheck = True
        Me.txtDenp_T.NnsFormat = ""
        Me.txtDenp_T.NnsMaxByte = 32767
        Me.txtDenp_T.NnsMaxValue = New Decimal(New Integer() {99999999, 0, 0, 0})
        Me.txtDenp_T.NnsMinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtDenp_T.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.NUMBER_ONLY
        Me.txtDenp_T.NnsMsg = "伝票番号は １ ～ ９９９９９９９９ です"
        Me.txtDenp_T.NnsNextFocus = False
        Me.txtDenp_T.NnsOnlyChar = ""
        Me.txtDenp_T.NnsSelAll = True
        Me.txtDenp_T.Nnsﾏｲﾅｽ = False
        Me.txtDenp_T.Size = New System.Drawing.Size(100, 22)
        Me.txtDenp_T.TabIndex = 5
        Me.txtDenp_T.Tag = "11"
        Me.txtDenp_T.Text = "12345678"
        Me.txtDenp_T.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label3.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label3.Location = New System.Drawing.Point(510, 107)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(39, 22)
        Me.Label3.TabIndex = 96
        Me.Label3.Text = "～"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label4.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label4.Location = New System.Drawing.Point(510, 147)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(39, 22)
        Me.Label4.TabIndex = 97
        Me.Label4.Text = "～"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTITLE
        '
        Me.lblTITLE.BackColor = System.Drawing.Color.Blue
        Me.lblTITLE.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 15.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTITLE.ForeColor = System.Drawing.Color.Yellow
        Me.lblTITLE.Location = New System.Drawing.Point(209, 9)
        Me.lblTITLE.Name = "lblTITLE"
        Me.lblTITLE.Size = New System.Drawing.Size(523, 32)
        Me.lblTITLE.TabIndex = 98
        Me.lblTITLE.Text = "伝　票　選　択"
        Me.lblTITLE.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'dgvSEL_DENP
        '
        Me.dgvSEL_DENP.AllowUserToAddRows = False
        Me.dgvSEL_DENP.AllowUserToDeleteRows = False
        Me.dgvSEL_DENP.AllowUserToResizeColumns = False
        Me.dgvSEL_DENP.AllowUserToResizeRows = False
        Me.dgvSEL_DENP.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.Color.Blue
        DataGridViewCellStyle8.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvSEL_DENP.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle8
        Me.dgvSEL_DENP.ColumnHeadersHeight = 25
        Me.dgvSEL_DENP.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvSEL_DENP.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.TenpoCD, Me.TenpoNm, Me.TekiyoDate, Me.DenpyoNo, Me.JANCD, Me.RIYUCD, Me.UriKinS, Me.UriKin})
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvSEL_DENP.DefaultCellStyle = DataGridViewCellStyle1
        Me.dgvSEL_DENP.Location = New System.Drawing.Point(27, 197)
        Me.dgvSEL_DENP.MultiSelect = False
        Me.dgvSEL_DENP.Name = "dgvSEL_DENP"
        Me.dgvSEL_DENP.ReadOnly = True
        Me.dgvSEL_DENP.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Sunken
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer))
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvSEL_DENP.RowHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgvSEL_DENP.RowHeadersVisible = False
        Me.dgvSEL_DENP.RowHeadersWidth = 60
        Me.dgvSEL_DENP.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvSEL_DENP.RowTemplate.Height = 21
        Me.dgvSEL_DENP.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvSEL_DENP.Size = New System.Drawing.Size(868, 377)
        Me.dgvSEL_DENP.TabIndex = 6
        '
        'pnlFoot
        '
        Me.pnlFoot.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.pnlFoot.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlFoot.Controls.Add(Me.cmd検索)
        Me.pnlFoot.Controls.Add(Me.Label1)
        Me.pnlFoot.Controls.Add(Me.cmd選択)
        Me.pnlFoot.Controls.Add(Me.lblSelect)
        Me.pnlFoot.Controls.Add(Me.cmd戻る)
        Me.pnlFoot.Controls.Add(Me.lbl01)
        Me.pnlFoot.Location = New System.Drawing.Point(509, 580)
        Me.pnlFoot.Name = "pnlFoot"
        Me.pnlFoot.Size = New System.Drawing.Size(386, 60)
        Me.pnlFoot.TabIndex = 7
        '
        'cmd検索
        '
        Me.cmd検索.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.cmd検索.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmd検索.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(130, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmd検索.Location = New System.Drawing.Point(158, 23)
        Me.cmd検索.Name = "cmd検索"
        Me.cmd検索.Size = New System.Drawing.Size(68, 30)
        Me.cmd検索.TabIndex = 13
        Me.cmd検索.TabStop = False
        Me.cmd検索.Tag = "1"
        Me.cmd検索.Text = "検索"
        Me.cmd検索.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(158, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(68, 16)
        Me.Label1.TabIndex = 14
        Me.Label1.Text = "F10"
        '
        'cmd選択
        '
        Me.cmd選択.BackColor = System.Drawing.Color.WhiteSmoke
        Me.cmd選択.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmd選択.ForeColor = System.Drawing.Color.DarkGreen
        Me.cmd選択.Location = New System.Drawing.Point(277, 23)
        Me.cmd選択.Name = "cmd選択"
        Me.cmd選択.Size = New System.Drawing.Size(68, 30)
        Me.cmd選択.TabIndex = 0
        Me.cmd選択.TabStop = False
        Me.cmd選択.Tag = "1"
        Me.cmd選択.Text = "選択"
        Me.cmd選択.UseVisualStyleBackColor = False
        '
        'lblSelect
        '
        Me.lblSelect.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.lblSelect.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblSelect.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSelect.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSelect.Location = New System.Drawing.Point(277, 7)
        Me.lblSelect.Name = "lblSelect"
        Me.lblSelect.Size = New System.Drawing.Size(68, 16)
        Me.lblSelect.TabIndex = 10
        Me.lblSelect.Text = "F12"
        '
        'cmd戻る
        '
        Me.cmd戻る.BackColor = System.Drawing.Color.LightCoral
        Me.cmd戻る.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmd戻る.ForeColor = System.Drawing.Color.Black
        Me.cmd戻る.Location = New System.Drawing.Point(32, 23)
        Me.cmd戻る.Name = "cmd戻る"
        Me.cmd戻る.Size = New System.Drawing.Size(68, 30)
        Me.cmd戻る.TabIndex = 1
        Me.cmd戻る.TabStop = False
        Me.cmd戻る.Tag = "1"
        Me.cmd戻る.Text = "戻る"
        Me.cmd戻る.UseVisualStyleBackColor = False
        '
        'lbl01
        '
        Me.lbl01.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.lbl01.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lbl01.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl01.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl01.Location = New System.Drawing.Point(32, 7)
        Me.lbl01.Name = "lbl01"
        Me.lbl01.Size = New System.Drawing.Size(68, 16)
        Me.lbl01.TabIndex = 6
        Me.lbl01.Text = "F1"
        '
        'txtTenpo_T
        '
        Me.txtTenpo_T.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtTenpo_T.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTenpo_T.Location = New System.Drawing.Point(564, 68)
        Me.txtTenpo_T.MaxLength = 5
        Me.txtTenpo_T.Name = "txtTenpo_T"
        Me.txtTenpo_T.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.NUMBER_X
        Me.txtTenpo_T.NnsDecimal = 0
        Me.txtTenpo_T.NnsDefault = "0"
        Me.txtTenpo_T.NnsErrValue = False
        Me.txtTenpo_T.NnsExitCheck = True
        Me.txtTenpo_T.NnsFormat = ""
        Me.txtTenpo_T.NnsMaxByte = 32767
        Me.txtTenpo_T.NnsMaxValue = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.txtTenpo_T.NnsMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtTenpo_T.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.NUMBER_ONLY
        Me.txtTenpo_T.NnsMsg = "入力の値が正しくありません"
        Me.txtTenpo_T.NnsNextFocus = False
        Me.txtTenpo_T.NnsOnlyChar = ""
        Me.txtTenpo_T.NnsSelAll = True
        Me.txtTenpo_T.Nnsﾏｲﾅｽ = False
        Me.txtTenpo_T.Size = New System.Drawing.Size(72, 22)
        Me.txtTenpo_T.TabIndex = 1
        Me.txtTenpo_T.Tag = "4"
        Me.txtTenpo_T.Text = "12345"
        Me.txtTenpo_T.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TenpoCD
        '
        Me.TenpoCD.DataPropertyName = "TENPO"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle3.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle3.Format = "####0"
        DataGridViewCellStyle3.NullValue = "0"
        Me.TenpoCD.DefaultCellStyle = DataGridViewCellStyle3
        Me.TenpoCD.HeaderText = "店舗番号"
        Me.TenpoCD.Name = "TenpoCD"
        Me.TenpoCD.ReadOnly = True
        Me.TenpoCD.Width = 65
        '
        'TenpoNm
        '
        Me.TenpoNm.DataPropertyName = "TENPO_NM"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TenpoNm.DefaultCellStyle = DataGridViewCellStyle4
        Me.TenpoNm.HeaderText = "店舗名称"
        Me.TenpoNm.Name = "TenpoNm"
        Me.TenpoNm.ReadOnly = True
        Me.TenpoNm.Width = 200
        '
        'TekiyoDate
        '
        Me.TekiyoDate.DataPropertyName = "SDATE"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle5.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle5.NullValue = "0"
        Me.TekiyoDate.DefaultCellStyle = DataGridViewCellStyle5
        Me.TekiyoDate.HeaderText = "適用日"
        Me.TekiyoDate.Name = "TekiyoDate"
        Me.TekiyoDate.ReadOnly = True
        '
        'DenpyoNo
        '
        Me.DenpyoNo.DataPropertyName = "DENP"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle6.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle6.Format = "#######0"
        DataGridViewCellStyle6.NullValue = "0"
        Me.DenpyoNo.DefaultCellStyle = DataGridViewCellStyle6
        Me.DenpyoNo.HeaderText = "伝票番号"
        Me.DenpyoNo.Name = "DenpyoNo"
        Me.DenpyoNo.ReadOnly = True
        Me.DenpyoNo.Width = 90
        '
        'JANCD
        '
        Me.JANCD.DataPropertyName = "JAN"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle7.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle7.Format = "#############0"
        DataGridViewCellStyle7.NullValue = "0"
        Me.JANCD.DefaultCellStyle = DataGridViewCellStyle7
        Me.JANCD.HeaderText = "商品コード"
        Me.JANCD.Name = "JANCD"
        Me.JANCD.ReadOnly = True
        Me.JANCD.Width = 150
        '
        'RIYUCD
        '
        Me.RIYUCD.DataPropertyName = "RIYU"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle9.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle9.Format = "#0"
        DataGridViewCellStyle9.NullValue = "0"
        Me.RIYUCD.DefaultCellStyle = DataGridViewCellStyle9
        Me.RIYUCD.HeaderText = "理由"
        Me.RIYUCD.Name = "RIYUCD"
        Me.RIYUCD.ReadOnly = True
        Me.RIYUCD.Width = 40
        '
        'UriKinS
        '
        Me.UriKinS.DataPropertyName = "UKINS"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle10.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle10.Format = "###,###,##0"
        DataGridViewCellStyle10.NullValue = "0"
        Me.UriKinS.DefaultCellStyle = DataGridViewCellStyle10
        Me.UriKinS.HeaderText = "新売単価(税込)"
        Me.UriKinS.Name = "UriKinS"
        Me.UriKinS.ReadOnly = True
        '
        'UriKin
        '
        Me.UriKin.DataPropertyName = "UKIN"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle11.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle11.Format = "###,###,##0"
        DataGridViewCellStyle11.NullValue = "0"
        Me.UriKin.DefaultCellStyle = DataGridViewCellStyle11
        Me.UriKin.HeaderText = "新売単価(税抜)"
        Me.UriKin.Name = "UriKin"
        Me.UriKin.ReadOnly = True
        '
        'frmMT0525_検索
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(928, 652)
        Me.Controls.Add(Me.txtTenpo_T)
        Me.Controls.Add(Me.pnlFoot)
        Me.Controls.Add(Me.dgvSEL_DENP)
        Me.Controls.Add(Me.lblTITLE)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtDenp_T)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtDenp_F)
        Me.Controls.Add(Me.lblDenp)
        Me.Controls.Add(Me.txtSDate_T)
        Me.Controls.Add(Me.txtSDate_F)
        Me.Controls.Add(Me.lblSDate)
        Me.Controls.Add(Me.cboTenpo_T)
        Me.Controls.Add(Me.cboTenpo_F)
        Me.Controls.Add(Me.txtTenpo_F)
        Me.Controls.Add(Me.lblTenpoCD)
        Me.KeyPreview = True
        Me.Name = "frmMT0525_検索"
        Me.Text = "伝票選択"
        CType(Me.dgvSEL_DENP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlFoot.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cboTenpo_F As System.Windows.Forms.ComboBox
    Friend WithEvents txtTenpo_F As NnsTextBox.NnsTextBox
    Friend WithEvents lblTenpoCD As System.Windows.Forms.Label
    Friend WithEvents cboTenpo_T As System.Windows.Forms.ComboBox
    Friend WithEvents txtSDate_F As NnsTextBox.NnsTextBox
    Friend WithEvents lblSDate As System.Windows.Forms.Label
    Friend WithEvents txtSDate_T As NnsTextBox.NnsTextBox
    Friend WithEvents txtDenp_F As NnsTextBox.NnsTextBox
    Friend WithEvents lblDenp As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtDenp_T As NnsTextBox.NnsTextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblTITLE As System.Windows.Forms.Label
    Friend WithEvents dgvSEL_DENP As System.Windows.Forms.DataGridView
    Friend WithEvents pnlFoot As System.Windows.Forms.Panel
    Friend WithEvents cmd選択 As System.Windows.Forms.Button
    Friend WithEvents lblSelect As System.Windows.Forms.Label
    Friend WithEvents cmd戻る As System.Windows.Forms.Button
    Friend WithEvents lbl01 As System.Windows.Forms.Label
    Friend WithEvents txtTenpo_T As NnsTextBox.NnsTextBox
    Friend WithEvents cmd検索 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TenpoCD As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TenpoNm As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TekiyoDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DenpyoNo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents JANCD As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents RIYUCD As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents UriKinS As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents UriKin As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
