<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmHinban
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.dgvJanList = New System.Windows.Forms.DataGridView()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblBumonNM = New System.Windows.Forms.Label()
        Me.lblMakerNM = New System.Windows.Forms.Label()
        Me.txtTenpo = New NnsTextBox.NnsTextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblMakerCD = New System.Windows.Forms.Label()
        Me.txtBumon = New NnsTextBox.NnsTextBox()
        Me.txtMaker = New NnsTextBox.NnsTextBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.btnSelectRange = New System.Windows.Forms.Button()
        Me.lbl07 = New System.Windows.Forms.Label()
        Me.btnCancelAll = New System.Windows.Forms.Button()
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.lbl06 = New System.Windows.Forms.Label()
        Me.btnSelectAll = New System.Windows.Forms.Button()
        Me.lbl05 = New System.Windows.Forms.Label()
        Me.btn選択確定 = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btn検索 = New System.Windows.Forms.Button()
        Me.lblF11 = New System.Windows.Forms.Label()
        Me.btnExit = New System.Windows.Forms.Button()
        Me.lbl01 = New System.Windows.Forms.Label()
        Me.HINBAN = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.UKINS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.chkSelect = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        CType(Me.dgvJanList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgvJanList
        '
        Me.dgvJanList.AllowUserToAddRows = False
        Me.dgvJanList.AllowUserToDeleteRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.dgvJanList.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvJanList.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgvJanList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvJanList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.HINBAN, Me.NM, Me.UKINS, Me.chkSelect})
        Me.dgvJanList.Location = New System.Drawing.Point(4, 64)
        Me.dgvJanList.Name = "dgvJanList"
        Me.dgvJanList.ReadOnly = True
        Me.dgvJanList.RowHeadersVisible = False
        Me.dgvJanList.RowTemplate.DefaultCellStyle.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.dgvJanList.RowTemplate.Height = 21
        Me.dgvJanList.Size = New System.Drawing.Size(672, 516)
        Me.dgvJanList.TabIndex = 2
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.lblBumonNM)
        Me.Panel1.Controls.Add(Me.lblMakerNM)
        Me.Panel1.Controls.Add(Me.txtTenpo)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.lblMakerCD)
        Me.Panel1.Controls.Add(Me.txtBumon)
        Me.Panel1.Controls.Add(Me.txtMaker)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(681, 60)
        Me.Panel1.TabIndex = 0
        '
        'lblBumonNM
        '
        Me.lblBumonNM.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblBumonNM.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBumonNM.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblBumonNM.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblBumonNM.Location = New System.Drawing.Point(208, 28)
        Me.lblBumonNM.Name = "lblBumonNM"
        Me.lblBumonNM.Size = New System.Drawing.Size(220, 21)
        Me.lblBumonNM.TabIndex = 102
        Me.lblBumonNM.Text = "123456789A123456789B"
        Me.lblBumonNM.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblMakerNM
        '
        Me.lblMakerNM.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblMakerNM.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMakerNM.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMakerNM.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblMakerNM.Location = New System.Drawing.Point(208, 4)
        Me.lblMakerNM.Name = "lblMakerNM"
        Me.lblMakerNM.Size = New System.Drawing.Size(220, 21)
        Me.lblMakerNM.TabIndex = 101
        Me.lblMakerNM.Text = "123456789A123456789B"
        Me.lblMakerNM.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTenpo
        '
        Me.txtTenpo.Enabled = False
        Me.txtTenpo.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtTenpo.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTenpo.Location = New System.Drawing.Point(584, 4)
        Me.txtTenpo.MaxLength = 5
        Me.txtTenpo.Name = "txtTenpo"
        Me.txtTenpo.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.Normal
        Me.txtTenpo.NnsDecimal = 0
        Me.txtTenpo.NnsDefault = "0"
        Me.txtTenpo.NnsErrValue = False
        Me.txtTenpo.NnsExitCheck = True
        Me.txtTenpo.NnsFormat = ""
        Me.txtTenpo.NnsMaxByte = 32767
        Me.txtTenpo.NnsMaxValue = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.txtTenpo.NnsMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtTenpo.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.Number
        Me.txtTenpo.NnsMsg = "入力の値が正しくありません"
        Me.txtTenpo.NnsNextFocus = True
        Me.txtTenpo.NnsOnlyChar = ""
        Me.txtTenpo.NnsSelAll = True
        Me.txtTenpo.Nnsﾏｲﾅｽ = False
        Me.txtTenpo.Size = New System.Drawing.Size(72, 22)
        Me.txtTenpo.TabIndex = 100
        Me.txtTenpo.Tag = "4"
        Me.txtTenpo.Text = "12345"
        Me.txtTenpo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.Enabled = False
        Me.Label3.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label3.Location = New System.Drawing.Point(500, 4)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(84, 22)
        Me.Label3.TabIndex = 15
        Me.Label3.Text = "店 舗 :"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label1.Location = New System.Drawing.Point(12, 28)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 22)
        Me.Label1.TabIndex = 14
        Me.Label1.Text = "アイテム*:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblMakerCD
        '
        Me.lblMakerCD.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMakerCD.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMakerCD.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblMakerCD.Location = New System.Drawing.Point(12, 4)
        Me.lblMakerCD.Name = "lblMakerCD"
        Me.lblMakerCD.Size = New System.Drawing.Size(100, 22)
        Me.lblMakerCD.TabIndex = 13
        Me.lblMakerCD.Text = "ブランド*:"
        Me.lblMakerCD.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtBumon
        '
        Me.txtBumon.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtBumon.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtBumon.Location = New System.Drawing.Point(112, 28)
        Me.txtBumon.MaxLength = 4
        Me.txtBumon.Name = "txtBumon"
        Me.txtBumon.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.Normal
        Me.txtBumon.NnsDecimal = 0
        Me.txtBumon.NnsDefault = "0"
        Me.txtBumon.NnsErrValue = False
        Me.txtBumon.NnsExitCheck = True
        Me.txtBumon.NnsFormat = ""
        Me.txtBumon.NnsMaxByte = 32767
        Me.txtBumon.NnsMaxValue = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.txtBumon.NnsMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtBumon.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.Number
        Me.txtBumon.NnsMsg = "入力の値が正しくありません"
        Me.txtBumon.NnsNextFocus = False
        Me.txtBumon.NnsOnlyChar = ""
        Me.txtBumon.NnsSelAll = True
        Me.txtBumon.Nnsﾏｲﾅｽ = False
        Me.txtBumon.Size = New System.Drawing.Size(96, 23)
        Me.txtBumon.TabIndex = 1
        Me.txtBumon.Tag = "9"
        Me.txtBumon.Text = "1234"
        Me.txtBumon.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtMaker
        '
        Me.txtMaker.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtMaker.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtMaker.Location = New System.Drawing.Point(112, 4)
        Me.txtMaker.MaxLength = 9
        Me.txtMaker.Name = "txtMaker"
        Me.txtMaker.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.Normal
        Me.txtMaker.NnsDecimal = 0
        Me.txtMaker.NnsDefault = "0"
        Me.txtMaker.NnsErrValue = False
        Me.txtMaker.NnsExitCheck = True
        Me.txtMaker.NnsFormat = ""
        Me.txtMaker.NnsMaxByte = 32767
        Me.txtMaker.NnsMaxValue = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.txtMaker.NnsMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtMaker.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.Number
        Me.txtMaker.NnsMsg = "入力の値が正しくありません"
        Me.txtMaker.NnsNextFocus = True
        Me.txtMaker.NnsOnlyChar = ""
        Me.txtMaker.NnsSelAll = True
        Me.txtMaker.Nnsﾏｲﾅｽ = False
        Me.txtMaker.Size = New System.Drawing.Size(96, 23)
        Me.txtMaker.TabIndex = 0
        Me.txtMaker.Tag = "9"
        Me.txtMaker.Text = "123456789"
        Me.txtMaker.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel2.Controls.Add(Me.btnSelectRange)
        Me.Panel2.Controls.Add(Me.lbl07)
        Me.Panel2.Controls.Add(Me.btnCancelAll)
        Me.Panel2.Controls.Add(Me.lblMessage)
        Me.Panel2.Controls.Add(Me.lbl06)
        Me.Panel2.Controls.Add(Me.btnSelectAll)
        Me.Panel2.Controls.Add(Me.lbl05)
        Me.Panel2.Controls.Add(Me.btn選択確定)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Controls.Add(Me.btn検索)
        Me.Panel2.Controls.Add(Me.lblF11)
        Me.Panel2.Controls.Add(Me.btnExit)
        Me.Panel2.Controls.Add(Me.lbl01)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 583)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(681, 87)
        Me.Panel2.TabIndex = 97
        '
        'btnSelectRange
        '
        Me.btnSelectRange.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnSelectRange.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnSelectRange.ForeColor = System.Drawing.Color.Green
        Me.btnSelectRange.Location = New System.Drawing.Point(364, 48)
        Me.btnSelectRange.Name = "btnSelectRange"
        Me.btnSelectRange.Size = New System.Drawing.Size(80, 30)
        Me.btnSelectRange.TabIndex = 108
        Me.btnSelectRange.TabStop = False
        Me.btnSelectRange.Tag = "1"
        Me.btnSelectRange.Text = "範囲選択"
        Me.btnSelectRange.UseVisualStyleBackColor = False
        '
        'lbl07
        '
        Me.lbl07.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.lbl07.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lbl07.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl07.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl07.Location = New System.Drawing.Point(364, 32)
        Me.lbl07.Name = "lbl07"
        Me.lbl07.Size = New System.Drawing.Size(78, 16)
        Me.lbl07.TabIndex = 109
        Me.lbl07.Text = "F7"
        '
        'btnCancelAll
        '
        Me.btnCancelAll.BackColor = System.Drawing.Color.Honeydew
        Me.btnCancelAll.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnCancelAll.ForeColor = System.Drawing.Color.Blue
        Me.btnCancelAll.Location = New System.Drawing.Point(280, 48)
        Me.btnCancelAll.Name = "btnCancelAll"
        Me.btnCancelAll.Size = New System.Drawing.Size(80, 30)
        Me.btnCancelAll.TabIndex = 106
        Me.btnCancelAll.TabStop = False
        Me.btnCancelAll.Tag = "1"
        Me.btnCancelAll.Text = "全 解除"
        Me.btnCancelAll.UseVisualStyleBackColor = False
        '
        'lblMessage
        '
        Me.lblMessage.BackColor = System.Drawing.SystemColors.Control
        Me.lblMessage.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMessage.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMessage.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblMessage.Location = New System.Drawing.Point(2, 4)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(606, 20)
        Me.lblMessage.TabIndex = 100
        Me.lblMessage.Text = "データを マウスで選択します。 （ドラッグ 又は ctrl ＋ クリック で個別選択）"
        Me.lblMessage.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lbl06
        '
        Me.lbl06.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.lbl06.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lbl06.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl06.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl06.Location = New System.Drawing.Point(280, 32)
        Me.lbl06.Name = "lbl06"
        Me.lbl06.Size = New System.Drawing.Size(78, 16)
        Me.lbl06.TabIndex = 107
        Me.lbl06.Text = "F6"
        '
        'btnSelectAll
        '
        Me.btnSelectAll.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnSelectAll.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnSelectAll.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.btnSelectAll.Location = New System.Drawing.Point(196, 48)
        Me.btnSelectAll.Name = "btnSelectAll"
        Me.btnSelectAll.Size = New System.Drawing.Size(80, 30)
        Me.btnSelectAll.TabIndex = 104
        Me.btnSelectAll.TabStop = False
        Me.btnSelectAll.Tag = "1"
        Me.btnSelectAll.Text = "全 選択"
        Me.btnSelectAll.UseVisualStyleBackColor = False
        '
        'lbl05
        '
        Me.lbl05.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.lbl05.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lbl05.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl05.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl05.Location = New System.Drawing.Point(196, 32)
        Me.lbl05.Name = "lbl05"
        Me.lbl05.Size = New System.Drawing.Size(78, 16)
        Me.lbl05.TabIndex = 105
        Me.lbl05.Text = "F5"
        '
        'btn選択確定
        '
        Me.btn選択確定.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btn選択確定.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btn選択確定.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btn選択確定.Location = New System.Drawing.Point(592, 48)
        Me.btn選択確定.Name = "btn選択確定"
        Me.btn選択確定.Size = New System.Drawing.Size(80, 30)
        Me.btn選択確定.TabIndex = 98
        Me.btn選択確定.TabStop = False
        Me.btn選択確定.Tag = "1"
        Me.btn選択確定.Text = "選択確定"
        Me.btn選択確定.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(592, 32)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(78, 16)
        Me.Label2.TabIndex = 103
        Me.Label2.Text = "F12"
        '
        'btn検索
        '
        Me.btn検索.BackColor = System.Drawing.Color.WhiteSmoke
        Me.btn検索.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btn検索.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btn検索.Location = New System.Drawing.Point(508, 48)
        Me.btn検索.Name = "btn検索"
        Me.btn検索.Size = New System.Drawing.Size(80, 30)
        Me.btn検索.TabIndex = 97
        Me.btn検索.Tag = "1"
        Me.btn検索.Text = "検 索"
        Me.btn検索.UseVisualStyleBackColor = False
        '
        'lblF11
        '
        Me.lblF11.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.lblF11.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblF11.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblF11.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblF11.Location = New System.Drawing.Point(508, 32)
        Me.lblF11.Name = "lblF11"
        Me.lblF11.Size = New System.Drawing.Size(78, 16)
        Me.lblF11.TabIndex = 102
        Me.lblF11.Text = "F11"
        '
        'btnExit
        '
        Me.btnExit.BackColor = System.Drawing.Color.LightCoral
        Me.btnExit.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnExit.ForeColor = System.Drawing.Color.Black
        Me.btnExit.Location = New System.Drawing.Point(19, 48)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(80, 30)
        Me.btnExit.TabIndex = 99
        Me.btnExit.TabStop = False
        Me.btnExit.Tag = "1"
        Me.btnExit.Text = "戻る"
        Me.btnExit.UseVisualStyleBackColor = False
        '
        'lbl01
        '
        Me.lbl01.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
        Me.lbl01.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lbl01.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lbl01.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbl01.Location = New System.Drawing.Point(19, 32)
        Me.lbl01.Name = "lbl01"
        Me.lbl01.Size = New System.Drawing.Size(78, 16)
        Me.lbl01.TabIndex = 101
        Me.lbl01.Text = "F1"
        '
        'HINBAN
        '
        Me.HINBAN.DataPropertyName = "HINBAN"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.HINBAN.DefaultCellStyle = DataGridViewCellStyle3
        Me.HINBAN.HeaderText = "品番"
        Me.HINBAN.Name = "HINBAN"
        Me.HINBAN.ReadOnly = True
        Me.HINBAN.Width = 170
        '
        'NM
        '
        Me.NM.DataPropertyName = "NM"
        Me.NM.HeaderText = "品番名称"
        Me.NM.Name = "NM"
        Me.NM.ReadOnly = True
        Me.NM.Width = 280
        '
        'UKINS
        '
        Me.UKINS.DataPropertyName = "UKINS"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle4.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle4.Format = "N0"
        DataGridViewCellStyle4.NullValue = Nothing
        Me.UKINS.DefaultCellStyle = DataGridViewCellStyle4
        Me.UKINS.HeaderText = "売価 (税込)"
        Me.UKINS.Name = "UKINS"
        Me.UKINS.ReadOnly = True
        Me.UKINS.Width = 140
        '
        'chkSelect
        '
        Me.chkSelect.HeaderText = "選択"
        Me.chkSelect.Name = "chkSelect"
        Me.chkSelect.ReadOnly = True
        Me.chkSelect.Width = 60
        '
        'frmHinban
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(681, 670)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.dgvJanList)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmHinban"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = " 商品一覧 （品番検索）"
        CType(Me.dgvJanList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents txtMaker As NnsTextBox.NnsTextBox
    Friend WithEvents txtBumon As NnsTextBox.NnsTextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblMakerCD As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents txtTenpo As NnsTextBox.NnsTextBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnSelectRange As System.Windows.Forms.Button
    Friend WithEvents lbl07 As System.Windows.Forms.Label
    Friend WithEvents btnCancelAll As System.Windows.Forms.Button
    Friend WithEvents lbl06 As System.Windows.Forms.Label
    Friend WithEvents btnSelectAll As System.Windows.Forms.Button
    Friend WithEvents lbl05 As System.Windows.Forms.Label
    Friend WithEvents btn選択確定 As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btn検索 As System.Windows.Forms.Button
    Friend WithEvents lblF11 As System.Windows.Forms.Label
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents lbl01 As System.Windows.Forms.Label
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents lblMakerNM As System.Windows.Forms.Label
    Public WithEvents dgvJanList As System.Windows.Forms.DataGridView
    Friend WithEvents lblBumonNM As System.Windows.Forms.Label
    Friend WithEvents HINBAN As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents NM As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents UKINS As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents chkSelect As System.Windows.Forms.DataGridViewCheckBoxColumn

End Class
