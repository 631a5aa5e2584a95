<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSK0550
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSK0550))
        Me.CntHP = New cntHaedPanel.cntHeadPanel
        Me.lbl処理区分 = New System.Windows.Forms.Label
        Me.pnlKey = New System.Windows.Forms.Panel
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.txt割引率 = New NnsTextBox.NnsTextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.cboYOYAKU = New System.Windows.Forms.ComboBox
        Me.txtYOYAKU = New NnsTextBox.NnsTextBox
        Me.lbl特売CD = New System.Windows.Forms.Label
        Me.lblSDate_To = New System.Windows.Forms.Label
        Me.txtSDate_To = New NnsTextBox.NnsTextBox
        Me.cboTenpo = New System.Windows.Forms.ComboBox
        Me.txtTenpo = New NnsTextBox.NnsTextBox
        Me.lblTenpoNM = New System.Windows.Forms.Label
        Me.lblTenpoCD = New System.Windows.Forms.Label
        Me.txtSDate_From = New NnsTextBox.NnsTextBox
        Me.lblSDate = New System.Windows.Forms.Label
        Me.txtYOYAKU_NM = New NnsTextBox.NnsTextBox
        Me.mrsMEISAI = New GrapeCity.Win.ElTabelle.MultiRowSheet
        Me.CntFP = New cntFkeyPanel.cntFkeyPanel
        Me.pnlKey.SuspendLayout()
        CType(Me.mrsMEISAI, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CntHP
        '
        Me.CntHP.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CntHP.Location = New System.Drawing.Point(0, -4)
        Me.CntHP.Name = "CntHP"
        Me.CntHP.Size = New System.Drawing.Size(1013, 96)
        Me.CntHP.TabIndex = 2
        Me.CntHP.TabStop = False
        '
        'lbl処理区分
        '
        Me.lbl処理区分.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lbl処理区分.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbl処理区分.Font = New System.Drawing.Font("ＭＳ ゴシック", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl処理区分.Location = New System.Drawing.Point(4, 62)
        Me.lbl処理区分.Name = "lbl処理区分"
        Me.lbl処理区分.Size = New System.Drawing.Size(256, 28)
        Me.lbl処理区分.TabIndex = 2
        Me.lbl処理区分.Text = "処理区分"
        '
        'pnlKey
        '
        Me.pnlKey.BackColor = System.Drawing.SystemColors.Control
        Me.pnlKey.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.pnlKey.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlKey.Controls.Add(Me.Label2)
        Me.pnlKey.Controls.Add(Me.Label5)
        Me.pnlKey.Controls.Add(Me.txt割引率)
        Me.pnlKey.Controls.Add(Me.Label4)
        Me.pnlKey.Controls.Add(Me.cboYOYAKU)
        Me.pnlKey.Controls.Add(Me.txtYOYAKU)
        Me.pnlKey.Controls.Add(Me.lbl特売CD)
        Me.pnlKey.Controls.Add(Me.lblSDate_To)
        Me.pnlKey.Controls.Add(Me.txtSDate_To)
        Me.pnlKey.Controls.Add(Me.cboTenpo)
        Me.pnlKey.Controls.Add(Me.txtTenpo)
        Me.pnlKey.Controls.Add(Me.lblTenpoNM)
        Me.pnlKey.Controls.Add(Me.lblTenpoCD)
        Me.pnlKey.Controls.Add(Me.txtSDate_From)
        Me.pnlKey.Controls.Add(Me.lblSDate)
        Me.pnlKey.Controls.Add(Me.txtYOYAKU_NM)
        Me.pnlKey.Enabled = False
        Me.pnlKey.Location = New System.Drawing.Point(4, 94)
        Me.pnlKey.Name = "pnlKey"
        Me.pnlKey.Size = New System.Drawing.Size(1004, 58)
        Me.pnlKey.TabIndex = 0
        Me.pnlKey.TabStop = True
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.OrangeRed
        Me.Label2.Location = New System.Drawing.Point(844, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(126, 16)
        Me.Label2.TabIndex = 17
        Me.Label2.Text = "割引率<100=<値引金額"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.Location = New System.Drawing.Point(820, 8)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(20, 14)
        Me.Label5.TabIndex = 16
        Me.Label5.Text = "％"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'txt割引率
        '
        Me.txt割引率.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt割引率.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txt割引率.Location = New System.Drawing.Point(748, 4)
        Me.txt割引率.MaxLength = 3
        Me.txt割引率.Name = "txt割引率"
        Me.txt割引率.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.Int_type
        Me.txt割引率.NnsDecimal = 0
        Me.txt割引率.NnsDefault = "0"
        Me.txt割引率.NnsErrValue = False
        Me.txt割引率.NnsExitCheck = True
        Me.txt割引率.NnsFormat = ""
        Me.txt割引率.NnsMaxByte = 3
        Me.txt割引率.NnsMaxValue = New Decimal(New Integer() {100, 0, 0, 0})
        Me.txt割引率.NnsMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txt割引率.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.NUM
        Me.txt割引率.NnsMsg = "入力の値が正しくありません"
        Me.txt割引率.NnsNextFocus = True
        Me.txt割引率.NnsOnlyChar = ""
        Me.txt割引率.NnsSelAll = True
        Me.txt割引率.Nnsﾏｲﾅｽ = False
        Me.txt割引率.Size = New System.Drawing.Size(68, 22)
        Me.txt割引率.TabIndex = 3
        Me.txt割引率.Tag = "1"
        Me.txt割引率.Text = "0.00"
        Me.txt割引率.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label4.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label4.Location = New System.Drawing.Point(648, 4)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(100, 21)
        Me.Label4.TabIndex = 14
        Me.Label4.Text = "割引率 :"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cboYOYAKU
        '
        Me.cboYOYAKU.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboYOYAKU.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboYOYAKU.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboYOYAKU.FormattingEnabled = True
        Me.cboYOYAKU.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboYOYAKU.Location = New System.Drawing.Point(160, 28)
        Me.cboYOYAKU.MaxDropDownItems = 10
        Me.cboYOYAKU.Name = "cboYOYAKU"
        Me.cboYOYAKU.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboYOYAKU.Size = New System.Drawing.Size(20, 21)
        Me.cboYOYAKU.TabIndex = 8
        Me.cboYOYAKU.TabStop = False
        Me.cboYOYAKU.Tag = "1"
        '
        'txtYOYAKU
        '
        Me.txtYOYAKU.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtYOYAKU.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtYOYAKU.Location = New System.Drawing.Point(100, 28)
        Me.txtYOYAKU.MaxLength = 6
        Me.txtYOYAKU.Name = "txtYOYAKU"
        Me.txtYOYAKU.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.Int_type
        Me.txtYOYAKU.NnsDecimal = 0
        Me.txtYOYAKU.NnsDefault = "0"
        Me.txtYOYAKU.NnsErrValue = False
        Me.txtYOYAKU.NnsExitCheck = True
        Me.txtYOYAKU.NnsFormat = ""
        Me.txtYOYAKU.NnsMaxByte = 32767
        Me.txtYOYAKU.NnsMaxValue = New Decimal(New Integer() {999999, 0, 0, 0})
        Me.txtYOYAKU.NnsMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtYOYAKU.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.NUM
        Me.txtYOYAKU.NnsMsg = "割引番号は １ ～ ９９９９９９ です"
        Me.txtYOYAKU.NnsNextFocus = True
        Me.txtYOYAKU.NnsOnlyChar = ""
        Me.txtYOYAKU.NnsSelAll = True
        Me.txtYOYAKU.Nnsﾏｲﾅｽ = False
        Me.txtYOYAKU.Size = New System.Drawing.Size(60, 22)
        Me.txtYOYAKU.TabIndex = 1
        Me.txtYOYAKU.Tag = "2"
        Me.txtYOYAKU.Text = "123456"
        Me.txtYOYAKU.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lbl特売CD
        '
        Me.lbl特売CD.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl特売CD.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl特売CD.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lbl特売CD.Location = New System.Drawing.Point(4, 28)
        Me.lbl特売CD.Name = "lbl特売CD"
        Me.lbl特売CD.Size = New System.Drawing.Size(96, 21)
        Me.lbl特売CD.TabIndex = 10
        Me.lbl特売CD.Text = "管理番号*:"
        Me.lbl特売CD.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSDate_To
        '
        Me.lblSDate_To.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSDate_To.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSDate_To.Location = New System.Drawing.Point(848, 28)
        Me.lblSDate_To.Name = "lblSDate_To"
        Me.lblSDate_To.Size = New System.Drawing.Size(32, 21)
        Me.lblSDate_To.TabIndex = 13
        Me.lblSDate_To.Text = "～"
        Me.lblSDate_To.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtSDate_To
        '
        Me.txtSDate_To.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtSDate_To.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSDate_To.Location = New System.Drawing.Point(880, 28)
        Me.txtSDate_To.MaxLength = 10
        Me.txtSDate_To.Name = "txtSDate_To"
        Me.txtSDate_To.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.Int_type
        Me.txtSDate_To.NnsDecimal = 0
        Me.txtSDate_To.NnsDefault = ""
        Me.txtSDate_To.NnsErrValue = False
        Me.txtSDate_To.NnsExitCheck = True
        Me.txtSDate_To.NnsFormat = "0000/00/00"
        Me.txtSDate_To.NnsMaxByte = 32767
        Me.txtSDate_To.NnsMaxValue = New Decimal(New Integer() {99999999, 0, 0, 0})
        Me.txtSDate_To.NnsMinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtSDate_To.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.DATE
        Me.txtSDate_To.NnsMsg = "入力の日付が正しくありません"
        Me.txtSDate_To.NnsNextFocus = False
        Me.txtSDate_To.NnsOnlyChar = ""
        Me.txtSDate_To.NnsSelAll = True
        Me.txtSDate_To.Nnsﾏｲﾅｽ = False
        Me.txtSDate_To.Size = New System.Drawing.Size(100, 22)
        Me.txtSDate_To.TabIndex = 5
        Me.txtSDate_To.Tag = "5"
        Me.txtSDate_To.Text = "9999/99/99"
        Me.txtSDate_To.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cboTenpo
        '
        Me.cboTenpo.AutoCompleteCustomSource.AddRange(New String() {"01(仕入)", "02(返品)", "03(割引)", "04(現金仕入)", "05(現金返品)"})
        Me.cboTenpo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTenpo.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cboTenpo.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cboTenpo.FormattingEnabled = True
        Me.cboTenpo.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboTenpo.Items.AddRange(New Object() {" 01 仕入", " 02 返品", " 03 割引", " 04 現金仕入", " 05 現金返品"})
        Me.cboTenpo.Location = New System.Drawing.Point(160, 4)
        Me.cboTenpo.MaxDropDownItems = 10
        Me.cboTenpo.Name = "cboTenpo"
        Me.cboTenpo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cboTenpo.Size = New System.Drawing.Size(20, 21)
        Me.cboTenpo.TabIndex = 7
        Me.cboTenpo.TabStop = False
        Me.cboTenpo.Tag = "1"
        '
        'txtTenpo
        '
        Me.txtTenpo.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtTenpo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTenpo.Location = New System.Drawing.Point(100, 4)
        Me.txtTenpo.MaxLength = 5
        Me.txtTenpo.Name = "txtTenpo"
        Me.txtTenpo.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.Int_type
        Me.txtTenpo.NnsDecimal = 0
        Me.txtTenpo.NnsDefault = "0"
        Me.txtTenpo.NnsErrValue = False
        Me.txtTenpo.NnsExitCheck = True
        Me.txtTenpo.NnsFormat = ""
        Me.txtTenpo.NnsMaxByte = 32767
        Me.txtTenpo.NnsMaxValue = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.txtTenpo.NnsMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtTenpo.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.NUM
        Me.txtTenpo.NnsMsg = "入力の値が正しくありません"
        Me.txtTenpo.NnsNextFocus = True
        Me.txtTenpo.NnsOnlyChar = ""
        Me.txtTenpo.NnsSelAll = True
        Me.txtTenpo.Nnsﾏｲﾅｽ = False
        Me.txtTenpo.Size = New System.Drawing.Size(60, 22)
        Me.txtTenpo.TabIndex = 0
        Me.txtTenpo.Tag = "1"
        Me.txtTenpo.Text = "12345"
        Me.txtTenpo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblTenpoNM
        '
        Me.lblTenpoNM.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblTenpoNM.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTenpoNM.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTenpoNM.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblTenpoNM.Location = New System.Drawing.Point(180, 4)
        Me.lblTenpoNM.Name = "lblTenpoNM"
        Me.lblTenpoNM.Size = New System.Drawing.Size(184, 21)
        Me.lblTenpoNM.TabIndex = 10
        Me.lblTenpoNM.Text = "12345678901234567890"
        Me.lblTenpoNM.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTenpoCD
        '
        Me.lblTenpoCD.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTenpoCD.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTenpoCD.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblTenpoCD.Location = New System.Drawing.Point(4, 4)
        Me.lblTenpoCD.Name = "lblTenpoCD"
        Me.lblTenpoCD.Size = New System.Drawing.Size(96, 21)
        Me.lblTenpoCD.TabIndex = 9
        Me.lblTenpoCD.Text = "店舗ｺｰﾄﾞ*:"
        Me.lblTenpoCD.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtSDate_From
        '
        Me.txtSDate_From.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtSDate_From.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSDate_From.Location = New System.Drawing.Point(748, 28)
        Me.txtSDate_From.MaxLength = 10
        Me.txtSDate_From.Name = "txtSDate_From"
        Me.txtSDate_From.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.Int_type
        Me.txtSDate_From.NnsDecimal = 0
        Me.txtSDate_From.NnsDefault = ""
        Me.txtSDate_From.NnsErrValue = False
        Me.txtSDate_From.NnsExitCheck = True
        Me.txtSDate_From.NnsFormat = "0000/00/00"
        Me.txtSDate_From.NnsMaxByte = 32767
        Me.txtSDate_From.NnsMaxValue = New Decimal(New Integer() {99999999, 0, 0, 0})
        Me.txtSDate_From.NnsMinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtSDate_From.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.DATE
        Me.txtSDate_From.NnsMsg = "入力の日付が正しくありません"
        Me.txtSDate_From.NnsNextFocus = False
        Me.txtSDate_From.NnsOnlyChar = ""
        Me.txtSDate_From.NnsSelAll = True
        Me.txtSDate_From.Nnsﾏｲﾅｽ = False
        Me.txtSDate_From.Size = New System.Drawing.Size(100, 22)
        Me.txtSDate_From.TabIndex = 4
        Me.txtSDate_From.Tag = "4"
        Me.txtSDate_From.Text = "9999/99/99"
        Me.txtSDate_From.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblSDate
        '
        Me.lblSDate.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSDate.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSDate.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblSDate.Location = New System.Drawing.Point(648, 28)
        Me.lblSDate.Name = "lblSDate"
        Me.lblSDate.Size = New System.Drawing.Size(100, 21)
        Me.lblSDate.TabIndex = 11
        Me.lblSDate.Text = "適用日付:"
        Me.lblSDate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtYOYAKU_NM
        '
        Me.txtYOYAKU_NM.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtYOYAKU_NM.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtYOYAKU_NM.Location = New System.Drawing.Point(180, 28)
        Me.txtYOYAKU_NM.MaxLength = 50
        Me.txtYOYAKU_NM.Name = "txtYOYAKU_NM"
        Me.txtYOYAKU_NM.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.Int_type
        Me.txtYOYAKU_NM.NnsDecimal = 0
        Me.txtYOYAKU_NM.NnsDefault = "0"
        Me.txtYOYAKU_NM.NnsErrValue = False
        Me.txtYOYAKU_NM.NnsExitCheck = True
        Me.txtYOYAKU_NM.NnsFormat = ""
        Me.txtYOYAKU_NM.NnsMaxByte = 50
        Me.txtYOYAKU_NM.NnsMaxValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtYOYAKU_NM.NnsMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtYOYAKU_NM.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.NON
        Me.txtYOYAKU_NM.NnsMsg = ""
        Me.txtYOYAKU_NM.NnsNextFocus = True
        Me.txtYOYAKU_NM.NnsOnlyChar = ""
        Me.txtYOYAKU_NM.NnsSelAll = True
        Me.txtYOYAKU_NM.Nnsﾏｲﾅｽ = False
        Me.txtYOYAKU_NM.Size = New System.Drawing.Size(428, 22)
        Me.txtYOYAKU_NM.TabIndex = 2
        Me.txtYOYAKU_NM.Tag = "3"
        Me.txtYOYAKU_NM.Text = "12345678901234567890123456789012345678901234567890"
        '
        'mrsMEISAI
        '
        Me.mrsMEISAI.ColumnHeaders.AllowResize = GrapeCity.Win.ElTabelle.DirectionMode.None
        Me.mrsMEISAI.Data = CType(resources.GetObject("mrsMEISAI.Data"), GrapeCity.Win.ElTabelle.TemplateData)
        Me.mrsMEISAI.Location = New System.Drawing.Point(4, 156)
        Me.mrsMEISAI.MaxMRows = 0
        Me.mrsMEISAI.Name = "mrsMEISAI"
        Me.mrsMEISAI.RowFooters.MaxMFooters = 0
        Me.mrsMEISAI.RowHeaders.AllowResize = GrapeCity.Win.ElTabelle.DirectionMode.None
        Me.mrsMEISAI.RowHeaders.MaxMHeaders = 0
        Me.mrsMEISAI.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.mrsMEISAI.Size = New System.Drawing.Size(1004, 456)
        Me.mrsMEISAI.TabIndex = 1
        Me.mrsMEISAI.Text = "MultiRowSheet1"
        '
        'CntFP
        '
        Me.CntFP.Location = New System.Drawing.Point(0, 616)
        Me.CntFP.Name = "CntFP"
        Me.CntFP.Size = New System.Drawing.Size(1012, 100)
        Me.CntFP.TabIndex = 29
        Me.CntFP.TabStop = False
        '
        'frmSK0550
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1013, 713)
        Me.ControlBox = False
        Me.Controls.Add(Me.CntFP)
        Me.Controls.Add(Me.mrsMEISAI)
        Me.Controls.Add(Me.pnlKey)
        Me.Controls.Add(Me.lbl処理区分)
        Me.Controls.Add(Me.CntHP)
        Me.KeyPreview = True
        Me.Name = "frmSK0550"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = ""
        Me.Text = "SK0550 品番割引入力"
        Me.pnlKey.ResumeLayout(False)
        Me.pnlKey.PerformLayout()
        CType(Me.mrsMEISAI, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CntHP As cntHaedPanel.cntHeadPanel
    Friend WithEvents lbl処理区分 As System.Windows.Forms.Label
    Friend WithEvents pnlKey As System.Windows.Forms.Panel
    Friend WithEvents lblSDate As System.Windows.Forms.Label
    Friend WithEvents txtSDate_From As NnsTextBox.NnsTextBox
    Friend WithEvents cboTenpo As System.Windows.Forms.ComboBox
    Friend WithEvents txtTenpo As NnsTextBox.NnsTextBox
    Friend WithEvents lblTenpoNM As System.Windows.Forms.Label
    Friend WithEvents lblTenpoCD As System.Windows.Forms.Label
    Friend WithEvents txtSDate_To As NnsTextBox.NnsTextBox
    Friend WithEvents lblSDate_To As System.Windows.Forms.Label
    Friend WithEvents txtYOYAKU As NnsTextBox.NnsTextBox
    Friend WithEvents lbl特売CD As System.Windows.Forms.Label
    Friend WithEvents txtYOYAKU_NM As NnsTextBox.NnsTextBox
    Friend WithEvents cboYOYAKU As System.Windows.Forms.ComboBox
    Friend WithEvents mrsMEISAI As GrapeCity.Win.ElTabelle.MultiRowSheet
    Friend WithEvents CntFP As cntFkeyPanel.cntFkeyPanel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txt割引率 As NnsTextBox.NnsTextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label

End Class
