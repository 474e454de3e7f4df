<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class mFrmH8414MT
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
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(mFrmH8414MT))
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle22 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle23 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.CntHP = New cntHaedPanel.cntHeadPanel()
        Me.CntFP = New cntFkeyPanel.cntFkeyPanel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtDate = New NnsTextBox.NnsTextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.chkColor = New System.Windows.Forms.CheckBox()
        Me.lblBumonNM = New System.Windows.Forms.Label()
        Me.btn部門選択 = New System.Windows.Forms.Button()
        Me.lblMakerNM = New System.Windows.Forms.Label()
        Me.txtMaker = New NnsTextBox.NnsTextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtDateE = New NnsTextBox.NnsTextBox()
        Me.txtDateS = New NnsTextBox.NnsTextBox()
        Me.dgvDISP = New System.Windows.Forms.DataGridView()
        Me.lblZ = New System.Windows.Forms.Label()
        Me.lblZAN = New System.Windows.Forms.Label()
        Me.lblHinban = New System.Windows.Forms.Label()
        Me.lblH = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.HINBAN = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NCOLOR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NSSIZE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ZAIKO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Data = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.消化率 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ZAN = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TEIKA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.UKIN = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BUMON = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.maker = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SIIRE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.KEY = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Panel1.SuspendLayout()
        CType(Me.dgvDISP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CntHP
        '
        Me.CntHP.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.CntHP.Location = New System.Drawing.Point(-2, -2)
        Me.CntHP.Name = "CntHP"
        Me.CntHP.Size = New System.Drawing.Size(1012, 102)
        Me.CntHP.TabIndex = 0
        '
        'CntFP
        '
        Me.CntFP.Location = New System.Drawing.Point(-6, 612)
        Me.CntFP.Name = "CntFP"
        Me.CntFP.Size = New System.Drawing.Size(1014, 100)
        Me.CntFP.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Silver
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.txtDate)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.chkColor)
        Me.Panel1.Controls.Add(Me.lblBumonNM)
        Me.Panel1.Controls.Add(Me.btn部門選択)
        Me.Panel1.Controls.Add(Me.lblMakerNM)
        Me.Panel1.Controls.Add(Me.txtMaker)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.txtDateE)
        Me.Panel1.Controls.Add(Me.txtDateS)
        Me.Panel1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Panel1.Location = New System.Drawing.Point(0, 98)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1008, 52)
        Me.Panel1.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Label4.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.Location = New System.Drawing.Point(324, 24)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(90, 21)
        Me.Label4.TabIndex = 33
        Me.Label4.Text = "1週目日付*:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtDate
        '
        Me.txtDate.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtDate.Location = New System.Drawing.Point(414, 23)
        Me.txtDate.MaxLength = 10
        Me.txtDate.Name = "txtDate"
        Me.txtDate.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.HankakuOnry
        Me.txtDate.NnsDecimal = 0
        Me.txtDate.NnsDefault = "0"
        Me.txtDate.NnsErrValue = False
        Me.txtDate.NnsExitCheck = True
        Me.txtDate.NnsFormat = ""
        Me.txtDate.NnsMaxByte = 10
        Me.txtDate.NnsMaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDate.NnsMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDate.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.YYYY_MM_DD
        Me.txtDate.NnsMsg = "aaa"
        Me.txtDate.NnsNextFocus = True
        Me.txtDate.NnsOnlyChar = ""
        Me.txtDate.NnsSelAll = True
        Me.txtDate.Nnsﾏｲﾅｽ = False
        Me.txtDate.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtDate.Size = New System.Drawing.Size(96, 22)
        Me.txtDate.TabIndex = 3
        Me.txtDate.Text = "0"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Label3.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(2, 24)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(90, 21)
        Me.Label3.TabIndex = 31
        Me.Label3.Text = "仕入日付*:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkColor
        '
        Me.chkColor.AutoSize = True
        Me.chkColor.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.chkColor.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.chkColor.Location = New System.Drawing.Point(416, 2)
        Me.chkColor.Name = "chkColor"
        Me.chkColor.Size = New System.Drawing.Size(120, 19)
        Me.chkColor.TabIndex = 30
        Me.chkColor.Text = "ｶﾗｰｻｲｽﾞ含む"
        Me.chkColor.UseVisualStyleBackColor = False
        '
        'lblBumonNM
        '
        Me.lblBumonNM.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblBumonNM.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblBumonNM.Location = New System.Drawing.Point(614, 2)
        Me.lblBumonNM.Name = "lblBumonNM"
        Me.lblBumonNM.Size = New System.Drawing.Size(396, 42)
        Me.lblBumonNM.TabIndex = 29
        Me.lblBumonNM.Text = "lblBumonNM"
        '
        'btn部門選択
        '
        Me.btn部門選択.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btn部門選択.Location = New System.Drawing.Point(536, 0)
        Me.btn部門選択.Name = "btn部門選択"
        Me.btn部門選択.Size = New System.Drawing.Size(78, 46)
        Me.btn部門選択.TabIndex = 28
        Me.btn部門選択.Text = "部門選択"
        Me.btn部門選択.UseVisualStyleBackColor = True
        '
        'lblMakerNM
        '
        Me.lblMakerNM.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblMakerNM.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMakerNM.Location = New System.Drawing.Point(188, 2)
        Me.lblMakerNM.Name = "lblMakerNM"
        Me.lblMakerNM.Size = New System.Drawing.Size(226, 20)
        Me.lblMakerNM.TabIndex = 23
        Me.lblMakerNM.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtMaker
        '
        Me.txtMaker.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtMaker.Location = New System.Drawing.Point(92, 0)
        Me.txtMaker.MaxLength = 6
        Me.txtMaker.Name = "txtMaker"
        Me.txtMaker.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.HankakuOnry
        Me.txtMaker.NnsDecimal = 0
        Me.txtMaker.NnsDefault = "0"
        Me.txtMaker.NnsErrValue = False
        Me.txtMaker.NnsExitCheck = True
        Me.txtMaker.NnsFormat = ""
        Me.txtMaker.NnsMaxByte = 6
        Me.txtMaker.NnsMaxValue = New Decimal(New Integer() {999999, 0, 0, 0})
        Me.txtMaker.NnsMinValue = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtMaker.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.DIGIT
        Me.txtMaker.NnsMsg = ""
        Me.txtMaker.NnsNextFocus = True
        Me.txtMaker.NnsOnlyChar = ""
        Me.txtMaker.NnsSelAll = True
        Me.txtMaker.Nnsﾏｲﾅｽ = False
        Me.txtMaker.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtMaker.Size = New System.Drawing.Size(96, 22)
        Me.txtMaker.TabIndex = 0
        Me.txtMaker.Text = "0"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Label2.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(2, 1)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(90, 21)
        Me.Label2.TabIndex = 21
        Me.Label2.Text = "メーカー*:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.LightSteelBlue
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.Location = New System.Drawing.Point(188, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(30, 21)
        Me.Label1.TabIndex = 20
        Me.Label1.Text = "～"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtDateE
        '
        Me.txtDateE.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtDateE.Location = New System.Drawing.Point(220, 23)
        Me.txtDateE.MaxLength = 10
        Me.txtDateE.Name = "txtDateE"
        Me.txtDateE.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.HankakuOnry
        Me.txtDateE.NnsDecimal = 0
        Me.txtDateE.NnsDefault = "0"
        Me.txtDateE.NnsErrValue = False
        Me.txtDateE.NnsExitCheck = True
        Me.txtDateE.NnsFormat = ""
        Me.txtDateE.NnsMaxByte = 10
        Me.txtDateE.NnsMaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDateE.NnsMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDateE.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.YYYY_MM_DD
        Me.txtDateE.NnsMsg = "aaa"
        Me.txtDateE.NnsNextFocus = True
        Me.txtDateE.NnsOnlyChar = ""
        Me.txtDateE.NnsSelAll = True
        Me.txtDateE.Nnsﾏｲﾅｽ = False
        Me.txtDateE.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtDateE.Size = New System.Drawing.Size(100, 22)
        Me.txtDateE.TabIndex = 2
        Me.txtDateE.Text = "0"
        '
        'txtDateS
        '
        Me.txtDateS.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtDateS.Location = New System.Drawing.Point(92, 23)
        Me.txtDateS.MaxLength = 10
        Me.txtDateS.Name = "txtDateS"
        Me.txtDateS.NnsCharMode = NnsTextBox.NnsTextBox.CHAR_MODE.HankakuOnry
        Me.txtDateS.NnsDecimal = 0
        Me.txtDateS.NnsDefault = "0"
        Me.txtDateS.NnsErrValue = False
        Me.txtDateS.NnsExitCheck = True
        Me.txtDateS.NnsFormat = ""
        Me.txtDateS.NnsMaxByte = 10
        Me.txtDateS.NnsMaxValue = New Decimal(New Integer() {1410065407, 2, 0, 0})
        Me.txtDateS.NnsMinValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtDateS.NnsMode = NnsTextBox.NnsTextBox.USE_MODE.YYYY_MM_DD
        Me.txtDateS.NnsMsg = "aaa"
        Me.txtDateS.NnsNextFocus = True
        Me.txtDateS.NnsOnlyChar = ""
        Me.txtDateS.NnsSelAll = True
        Me.txtDateS.Nnsﾏｲﾅｽ = False
        Me.txtDateS.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtDateS.Size = New System.Drawing.Size(96, 22)
        Me.txtDateS.TabIndex = 1
        Me.txtDateS.Text = "0"
        '
        'dgvDISP
        '
        Me.dgvDISP.AllowUserToAddRows = False
        Me.dgvDISP.AllowUserToDeleteRows = False
        Me.dgvDISP.AllowUserToResizeColumns = False
        Me.dgvDISP.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Gainsboro
        Me.dgvDISP.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvDISP.BackgroundColor = System.Drawing.Color.White
        Me.dgvDISP.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgvDISP.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle13.BackColor = System.Drawing.Color.Blue
        DataGridViewCellStyle13.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle13.ForeColor = System.Drawing.Color.White
        DataGridViewCellStyle13.SelectionBackColor = System.Drawing.Color.Blue
        DataGridViewCellStyle13.SelectionForeColor = System.Drawing.Color.White
        DataGridViewCellStyle13.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvDISP.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle13
        Me.dgvDISP.ColumnHeadersHeight = 22
        Me.dgvDISP.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvDISP.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.HINBAN, Me.Column1, Me.Column2, Me.Column3, Me.Column4, Me.NCOLOR, Me.NSSIZE, Me.ZAIKO, Me.Data, Me.消化率, Me.ZAN, Me.TEIKA, Me.UKIN, Me.BUMON, Me.maker, Me.SIIRE, Me.KEY})
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle12.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle12.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle12.ForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle12.Format = "0"
        DataGridViewCellStyle12.SelectionBackColor = System.Drawing.Color.AliceBlue
        DataGridViewCellStyle12.SelectionForeColor = System.Drawing.Color.Black
        DataGridViewCellStyle12.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvDISP.DefaultCellStyle = DataGridViewCellStyle12
        Me.dgvDISP.EnableHeadersVisualStyles = False
        Me.dgvDISP.Location = New System.Drawing.Point(0, 150)
        Me.dgvDISP.MultiSelect = False
        Me.dgvDISP.Name = "dgvDISP"
        Me.dgvDISP.ReadOnly = True
        Me.dgvDISP.RowHeadersVisible = False
        Me.dgvDISP.RowHeadersWidth = 20
        Me.dgvDISP.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle14.BackColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle14.ForeColor = System.Drawing.Color.Black
        Me.dgvDISP.RowsDefaultCellStyle = DataGridViewCellStyle14
        Me.dgvDISP.RowTemplate.Height = 20
        Me.dgvDISP.RowTemplate.ReadOnly = True
        Me.dgvDISP.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvDISP.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvDISP.Size = New System.Drawing.Size(1006, 444)
        Me.dgvDISP.TabIndex = 4
        '
        'lblZ
        '
        Me.lblZ.BackColor = System.Drawing.Color.LightSteelBlue
        Me.lblZ.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblZ.Location = New System.Drawing.Point(882, 594)
        Me.lblZ.Name = "lblZ"
        Me.lblZ.Size = New System.Drawing.Size(64, 17)
        Me.lblZ.TabIndex = 28
        Me.lblZ.Text = "残数量"
        Me.lblZ.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblZAN
        '
        Me.lblZAN.BackColor = System.Drawing.Color.LightCyan
        Me.lblZAN.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblZAN.Location = New System.Drawing.Point(944, 594)
        Me.lblZAN.Name = "lblZAN"
        Me.lblZAN.Size = New System.Drawing.Size(41, 16)
        Me.lblZAN.TabIndex = 29
        Me.lblZAN.Text = "0"
        Me.lblZAN.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'lblHinban
        '
        Me.lblHinban.BackColor = System.Drawing.Color.LightCyan
        Me.lblHinban.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblHinban.Location = New System.Drawing.Point(822, 594)
        Me.lblHinban.Name = "lblHinban"
        Me.lblHinban.Size = New System.Drawing.Size(50, 16)
        Me.lblHinban.TabIndex = 31
        Me.lblHinban.Text = "0"
        Me.lblHinban.TextAlign = System.Drawing.ContentAlignment.BottomRight
        '
        'lblH
        '
        Me.lblH.BackColor = System.Drawing.Color.LightSteelBlue
        Me.lblH.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblH.Location = New System.Drawing.Point(756, 594)
        Me.lblH.Name = "lblH"
        Me.lblH.Size = New System.Drawing.Size(64, 17)
        Me.lblH.TabIndex = 30
        Me.lblH.Text = "品番数"
        Me.lblH.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.SystemColors.ControlLight
        Me.PictureBox1.ErrorImage = CType(resources.GetObject("PictureBox1.ErrorImage"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(145, 21)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(103, 62)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 43
        Me.PictureBox1.TabStop = False
        '
        'HINBAN
        '
        Me.HINBAN.DataPropertyName = "HINBAN"
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle15.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.HINBAN.DefaultCellStyle = DataGridViewCellStyle15
        Me.HINBAN.Frozen = True
        Me.HINBAN.HeaderText = "品番"
        Me.HINBAN.Name = "HINBAN"
        Me.HINBAN.ReadOnly = True
        Me.HINBAN.Width = 118
        '
        'Column1
        '
        Me.Column1.DataPropertyName = "COLONO"
        Me.Column1.HeaderText = "Column1"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.Visible = False
        '
        'Column2
        '
        Me.Column2.DataPropertyName = "COLOR"
        Me.Column2.HeaderText = "Column2"
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        Me.Column2.Visible = False
        '
        'Column3
        '
        Me.Column3.DataPropertyName = "SIZENO"
        Me.Column3.HeaderText = "Column3"
        Me.Column3.Name = "Column3"
        Me.Column3.ReadOnly = True
        Me.Column3.Visible = False
        '
        'Column4
        '
        Me.Column4.DataPropertyName = "SSIZE"
        Me.Column4.HeaderText = "Column4"
        Me.Column4.Name = "Column4"
        Me.Column4.ReadOnly = True
        Me.Column4.Visible = False
        '
        'NCOLOR
        '
        Me.NCOLOR.DataPropertyName = "NCOLOR"
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle16.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.NCOLOR.DefaultCellStyle = DataGridViewCellStyle16
        Me.NCOLOR.Frozen = True
        Me.NCOLOR.HeaderText = "カラー"
        Me.NCOLOR.Name = "NCOLOR"
        Me.NCOLOR.ReadOnly = True
        Me.NCOLOR.Width = 68
        '
        'NSSIZE
        '
        Me.NSSIZE.DataPropertyName = "NSSIZE"
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle17.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.NSSIZE.DefaultCellStyle = DataGridViewCellStyle17
        Me.NSSIZE.Frozen = True
        Me.NSSIZE.HeaderText = "サイズ"
        Me.NSSIZE.Name = "NSSIZE"
        Me.NSSIZE.ReadOnly = True
        Me.NSSIZE.Width = 58
        '
        'ZAIKO
        '
        Me.ZAIKO.DataPropertyName = "ZAIKO"
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle18.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle18.Format = "#,##0"
        Me.ZAIKO.DefaultCellStyle = DataGridViewCellStyle18
        Me.ZAIKO.HeaderText = "在庫"
        Me.ZAIKO.Name = "ZAIKO"
        Me.ZAIKO.ReadOnly = True
        Me.ZAIKO.Width = 43
        '
        'Data
        '
        Me.Data.DataPropertyName = "DATA"
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle19.Font = New System.Drawing.Font("ＭＳ ゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Data.DefaultCellStyle = DataGridViewCellStyle19
        Me.Data.HeaderText = "........10........20........30........40........50........60........70........" &
    "80........90.......100"
        Me.Data.Name = "Data"
        Me.Data.ReadOnly = True
        Me.Data.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Data.Width = 610
        '
        '消化率
        '
        Me.消化率.DataPropertyName = "SYOUKA"
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle20.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle20.Format = "#,##0"
        Me.消化率.DefaultCellStyle = DataGridViewCellStyle20
        Me.消化率.HeaderText = "消化率"
        Me.消化率.Name = "消化率"
        Me.消化率.ReadOnly = True
        Me.消化率.Width = 48
        '
        'ZAN
        '
        Me.ZAN.DataPropertyName = "ZAN"
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle21.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle21.Format = "#,##0"
        Me.ZAN.DefaultCellStyle = DataGridViewCellStyle21
        Me.ZAN.HeaderText = "残数"
        Me.ZAN.Name = "ZAN"
        Me.ZAN.ReadOnly = True
        Me.ZAN.Width = 40
        '
        'TEIKA
        '
        Me.TEIKA.DataPropertyName = "TEIKA"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle9.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle9.Format = "#,##0"
        Me.TEIKA.DefaultCellStyle = DataGridViewCellStyle9
        Me.TEIKA.HeaderText = "定価"
        Me.TEIKA.Name = "TEIKA"
        Me.TEIKA.ReadOnly = True
        Me.TEIKA.Width = 50
        '
        'UKIN
        '
        Me.UKIN.DataPropertyName = "UKIN"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle10.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle10.Format = "#,###"
        Me.UKIN.DefaultCellStyle = DataGridViewCellStyle10
        Me.UKIN.HeaderText = "売価"
        Me.UKIN.Name = "UKIN"
        Me.UKIN.ReadOnly = True
        Me.UKIN.Width = 50
        '
        'BUMON
        '
        Me.BUMON.DataPropertyName = "BUMON"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle11.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.BUMON.DefaultCellStyle = DataGridViewCellStyle11
        Me.BUMON.HeaderText = "部門"
        Me.BUMON.Name = "BUMON"
        Me.BUMON.ReadOnly = True
        Me.BUMON.Width = 70
        '
        'maker
        '
        Me.maker.DataPropertyName = "MAKER"
        DataGridViewCellStyle22.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle22.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.maker.DefaultCellStyle = DataGridViewCellStyle22
        Me.maker.HeaderText = "メーカー"
        Me.maker.Name = "maker"
        Me.maker.ReadOnly = True
        Me.maker.Width = 70
        '
        'SIIRE
        '
        Me.SIIRE.DataPropertyName = "SIIRE"
        DataGridViewCellStyle23.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle23.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.SIIRE.DefaultCellStyle = DataGridViewCellStyle23
        Me.SIIRE.HeaderText = "仕入"
        Me.SIIRE.Name = "SIIRE"
        Me.SIIRE.ReadOnly = True
        Me.SIIRE.Width = 70
        '
        'KEY
        '
        Me.KEY.DataPropertyName = "KEY"
        Me.KEY.HeaderText = "キー"
        Me.KEY.Name = "KEY"
        Me.KEY.ReadOnly = True
        Me.KEY.Visible = False
        '
        'mFrmH8414MT
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Gainsboro
        Me.ClientSize = New System.Drawing.Size(1008, 708)
        Me.ControlBox = False
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.lblHinban)
        Me.Controls.Add(Me.lblH)
        Me.Controls.Add(Me.lblZAN)
        Me.Controls.Add(Me.dgvDISP)
        Me.Controls.Add(Me.lblZ)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.CntFP)
        Me.Controls.Add(Me.CntHP)
        Me.ForeColor = System.Drawing.Color.Black
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "mFrmH8414MT"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Tag = ""
        Me.Text = "　"
        Me.TransparencyKey = System.Drawing.Color.Pink
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.dgvDISP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CntHP As cntHaedPanel.cntHeadPanel
    Friend WithEvents CntFP As cntFkeyPanel.cntFkeyPanel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents txtDateS As NnsTextBox.NnsTextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtDateE As NnsTextBox.NnsTextBox
    Public WithEvents dgvDISP As System.Windows.Forms.DataGridView
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblMakerNM As System.Windows.Forms.Label
    Friend WithEvents txtMaker As NnsTextBox.NnsTextBox
    Friend WithEvents lblZ As System.Windows.Forms.Label
    Friend WithEvents lblZAN As System.Windows.Forms.Label
    Friend WithEvents lblHinban As System.Windows.Forms.Label
    Friend WithEvents lblH As System.Windows.Forms.Label
    Friend WithEvents lblBumonNM As System.Windows.Forms.Label
    Friend WithEvents btn部門選択 As System.Windows.Forms.Button
    Friend WithEvents chkColor As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtDate As NnsTextBox.NnsTextBox
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents HINBAN As DataGridViewTextBoxColumn
    Friend WithEvents Column1 As DataGridViewTextBoxColumn
    Friend WithEvents Column2 As DataGridViewTextBoxColumn
    Friend WithEvents Column3 As DataGridViewTextBoxColumn
    Friend WithEvents Column4 As DataGridViewTextBoxColumn
    Friend WithEvents NCOLOR As DataGridViewTextBoxColumn
    Friend WithEvents NSSIZE As DataGridViewTextBoxColumn
    Friend WithEvents ZAIKO As DataGridViewTextBoxColumn
    Friend WithEvents Data As DataGridViewTextBoxColumn
    Friend WithEvents 消化率 As DataGridViewTextBoxColumn
    Friend WithEvents ZAN As DataGridViewTextBoxColumn
    Friend WithEvents TEIKA As DataGridViewTextBoxColumn
    Friend WithEvents UKIN As DataGridViewTextBoxColumn
    Friend WithEvents BUMON As DataGridViewTextBoxColumn
    Friend WithEvents maker As DataGridViewTextBoxColumn
    Friend WithEvents SIIRE As DataGridViewTextBoxColumn
    Friend WithEvents KEY As DataGridViewTextBoxColumn
End Class
