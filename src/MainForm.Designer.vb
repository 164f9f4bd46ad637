<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MainForm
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
        Me.components = New System.ComponentModel.Container
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Me.DataSet0 = New System.Data.DataSet
        Me.DataTable0 = New System.Data.DataTable
        Me.DataColumn1 = New System.Data.DataColumn
        Me.DataColumn2 = New System.Data.DataColumn
        Me.DataColumn3 = New System.Data.DataColumn
        Me.DataColumn4 = New System.Data.DataColumn
        Me.DataColumn5 = New System.Data.DataColumn
        Me.DataColumn6 = New System.Data.DataColumn
        Me.DataColumn7 = New System.Data.DataColumn
        Me.DataColumn8 = New System.Data.DataColumn
        Me.DataColumn9 = New System.Data.DataColumn
        Me.DataColumn10 = New System.Data.DataColumn
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblGuide = New System.Windows.Forms.Label
        Me.btnPrint = New System.Windows.Forms.Button
        Me.btnClear = New System.Windows.Forms.Button
        Me.btnQuit = New System.Windows.Forms.Button
        Me.btnSetup = New System.Windows.Forms.Button
        Me.btnInput = New System.Windows.Forms.Button
        Me.btnOutput = New System.Windows.Forms.Button
        Me.btnListout = New System.Windows.Forms.Button
        Me.btnVersion = New System.Windows.Forms.Button
        Me.btnMailsend = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.dgvMeisai = New ATENAKUN.DataGridViewEx
        Me.番号 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.郵便番号 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.住所１ = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.住所２ = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.住所３ = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.宛名１ = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.宛名２ = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.宛名３ = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.備考 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.メールアドレス = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.lblFormTitle = New System.Windows.Forms.Label
        Me.lblErrMsg = New System.Windows.Forms.Label
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem0 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripMenuItem
        Me.lblName = New System.Windows.Forms.Label
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        CType(Me.DataSet0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataTable0, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.dgvMeisai, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'DataSet0
        '
        Me.DataSet0.DataSetName = "NewDataSet"
        Me.DataSet0.Tables.AddRange(New System.Data.DataTable() {Me.DataTable0})
        '
        'DataTable0
        '
        Me.DataTable0.Columns.AddRange(New System.Data.DataColumn() {Me.DataColumn1, Me.DataColumn2, Me.DataColumn3, Me.DataColumn4, Me.DataColumn5, Me.DataColumn6, Me.DataColumn7, Me.DataColumn8, Me.DataColumn9, Me.DataColumn10})
        Me.DataTable0.TableName = "Table1"
        '
        'DataColumn1
        '
        Me.DataColumn1.ColumnName = "番号"
        '
        'DataColumn2
        '
        Me.DataColumn2.ColumnName = "郵便番号"
        '
        'DataColumn3
        '
        Me.DataColumn3.ColumnName = "住所１"
        '
        'DataColumn4
        '
        Me.DataColumn4.ColumnName = "住所２"
        '
        'DataColumn5
        '
        Me.DataColumn5.ColumnName = "住所３"
        '
        'DataColumn6
        '
        Me.DataColumn6.ColumnName = "宛名１"
        '
        'DataColumn7
        '
        Me.DataColumn7.ColumnName = "宛名２"
        '
        'DataColumn8
        '
        Me.DataColumn8.ColumnName = "宛名３"
        '
        'DataColumn9
        '
        Me.DataColumn9.Caption = "備考"
        Me.DataColumn9.ColumnName = "備考"
        '
        'DataColumn10
        '
        Me.DataColumn10.ColumnName = "メールアドレス"
        '
        'lblGuide
        '
        Me.lblGuide.AutoSize = True
        Me.lblGuide.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblGuide.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblGuide.Location = New System.Drawing.Point(721, 44)
        Me.lblGuide.Name = "lblGuide"
        Me.lblGuide.Size = New System.Drawing.Size(397, 13)
        Me.lblGuide.TabIndex = 10
        Me.lblGuide.Text = "『宛名くん』はプログラムに組み込んでご利用いただけます。詳細はこちらから。"
        Me.ToolTip1.SetToolTip(Me.lblGuide, "プログラムへの組み込み方法（ご利用手引き）をHtmlにて表示します。")
        '
        'btnPrint
        '
        Me.btnPrint.BackColor = System.Drawing.Color.Green
        Me.btnPrint.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnPrint.ForeColor = System.Drawing.Color.White
        Me.btnPrint.Location = New System.Drawing.Point(1074, 626)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(145, 50)
        Me.btnPrint.TabIndex = 7
        Me.btnPrint.Text = "F12 宛名印刷"
        Me.ToolTip1.SetToolTip(Me.btnPrint, "宛名ラベル印刷設定画面を表示します。")
        Me.btnPrint.UseVisualStyleBackColor = False
        '
        'btnClear
        '
        Me.btnClear.BackColor = System.Drawing.Color.DeepSkyBlue
        Me.btnClear.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnClear.ForeColor = System.Drawing.Color.White
        Me.btnClear.Location = New System.Drawing.Point(923, 626)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(145, 50)
        Me.btnClear.TabIndex = 6
        Me.btnClear.Text = "F11 クリア"
        Me.ToolTip1.SetToolTip(Me.btnClear, "表示している宛名データをクリアします。")
        Me.btnClear.UseVisualStyleBackColor = False
        '
        'btnQuit
        '
        Me.btnQuit.BackColor = System.Drawing.Color.HotPink
        Me.btnQuit.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnQuit.ForeColor = System.Drawing.Color.White
        Me.btnQuit.Location = New System.Drawing.Point(18, 626)
        Me.btnQuit.Name = "btnQuit"
        Me.btnQuit.Size = New System.Drawing.Size(145, 50)
        Me.btnQuit.TabIndex = 2
        Me.btnQuit.Text = "F1 終了"
        Me.ToolTip1.SetToolTip(Me.btnQuit, "『宛名くん』を終了します。")
        Me.btnQuit.UseVisualStyleBackColor = False
        '
        'btnSetup
        '
        Me.btnSetup.BackColor = System.Drawing.Color.DeepSkyBlue
        Me.btnSetup.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnSetup.ForeColor = System.Drawing.Color.White
        Me.btnSetup.Location = New System.Drawing.Point(168, 626)
        Me.btnSetup.Name = "btnSetup"
        Me.btnSetup.Size = New System.Drawing.Size(145, 50)
        Me.btnSetup.TabIndex = 3
        Me.btnSetup.Text = "F3 様式設定"
        Me.ToolTip1.SetToolTip(Me.btnSetup, "csvおよびExcelと『宛名くん』の関連付けを行います。")
        Me.btnSetup.UseVisualStyleBackColor = False
        '
        'btnInput
        '
        Me.btnInput.BackColor = System.Drawing.Color.DeepSkyBlue
        Me.btnInput.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnInput.ForeColor = System.Drawing.Color.White
        Me.btnInput.Location = New System.Drawing.Point(319, 626)
        Me.btnInput.Name = "btnInput"
        Me.btnInput.Size = New System.Drawing.Size(145, 50)
        Me.btnInput.TabIndex = 4
        Me.btnInput.Text = "F5 データ取込"
        Me.ToolTip1.SetToolTip(Me.btnInput, "csv形式、またはExcelよりデータを取り込むことができます。")
        Me.btnInput.UseVisualStyleBackColor = False
        '
        'btnOutput
        '
        Me.btnOutput.BackColor = System.Drawing.Color.DeepSkyBlue
        Me.btnOutput.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnOutput.ForeColor = System.Drawing.Color.White
        Me.btnOutput.Location = New System.Drawing.Point(470, 626)
        Me.btnOutput.Name = "btnOutput"
        Me.btnOutput.Size = New System.Drawing.Size(145, 50)
        Me.btnOutput.TabIndex = 5
        Me.btnOutput.Text = "F6 ＣＳＶ保存"
        Me.ToolTip1.SetToolTip(Me.btnOutput, "csv形式で、データを保存します。")
        Me.btnOutput.UseVisualStyleBackColor = False
        '
        'btnListout
        '
        Me.btnListout.BackColor = System.Drawing.Color.DeepSkyBlue
        Me.btnListout.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnListout.ForeColor = System.Drawing.Color.White
        Me.btnListout.Location = New System.Drawing.Point(621, 626)
        Me.btnListout.Name = "btnListout"
        Me.btnListout.Size = New System.Drawing.Size(145, 50)
        Me.btnListout.TabIndex = 6
        Me.btnListout.Text = "F8 住所録作成"
        Me.ToolTip1.SetToolTip(Me.btnListout, "住所録（Excel）を作成します。")
        Me.btnListout.UseVisualStyleBackColor = False
        '
        'btnVersion
        '
        Me.btnVersion.BackColor = System.Drawing.Color.Red
        Me.btnVersion.ForeColor = System.Drawing.Color.White
        Me.btnVersion.Location = New System.Drawing.Point(1125, 31)
        Me.btnVersion.Name = "btnVersion"
        Me.btnVersion.Size = New System.Drawing.Size(95, 25)
        Me.btnVersion.TabIndex = 11
        Me.btnVersion.Text = "バージョン情報"
        Me.ToolTip1.SetToolTip(Me.btnVersion, "バージョン情報を表示します。")
        Me.btnVersion.UseVisualStyleBackColor = False
        '
        'btnMailsend
        '
        Me.btnMailsend.BackColor = System.Drawing.Color.Yellow
        Me.btnMailsend.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnMailsend.ForeColor = System.Drawing.Color.Black
        Me.btnMailsend.Location = New System.Drawing.Point(772, 626)
        Me.btnMailsend.Name = "btnMailsend"
        Me.btnMailsend.Size = New System.Drawing.Size(145, 50)
        Me.btnMailsend.TabIndex = 6
        Me.btnMailsend.Text = "F10 メール送信"
        Me.ToolTip1.SetToolTip(Me.btnMailsend, "メールを一括して送信します。")
        Me.btnMailsend.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.dgvMeisai)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 53)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1218, 571)
        Me.GroupBox1.TabIndex = 8
        Me.GroupBox1.TabStop = False
        '
        'dgvMeisai
        '
        Me.dgvMeisai.AllowDrop = True
        Me.dgvMeisai.AllowUserToResizeRows = False
        Me.dgvMeisai.AutoGenerateColumns = False
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvMeisai.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvMeisai.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvMeisai.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.番号, Me.郵便番号, Me.住所１, Me.住所２, Me.住所３, Me.宛名１, Me.宛名２, Me.宛名３, Me.備考, Me.メールアドレス})
        Me.dgvMeisai.DataSource = Me.DataSet0
        Me.dgvMeisai.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.dgvMeisai.Location = New System.Drawing.Point(6, 13)
        Me.dgvMeisai.Name = "dgvMeisai"
        Me.dgvMeisai.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.dgvMeisai.RowHeadersWidth = 24
        Me.dgvMeisai.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvMeisai.RowTemplate.Height = 21
        Me.dgvMeisai.Size = New System.Drawing.Size(1205, 550)
        Me.dgvMeisai.TabIndex = 1
        '
        '番号
        '
        Me.番号.DataPropertyName = "番号"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.番号.DefaultCellStyle = DataGridViewCellStyle2
        Me.番号.Frozen = True
        Me.番号.HeaderText = "No"
        Me.番号.MaxInputLength = 5
        Me.番号.Name = "番号"
        Me.番号.ReadOnly = True
        Me.番号.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.番号.Width = 50
        '
        '郵便番号
        '
        Me.郵便番号.DataPropertyName = "郵便番号"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.郵便番号.DefaultCellStyle = DataGridViewCellStyle3
        Me.郵便番号.HeaderText = "郵便番号"
        Me.郵便番号.MaxInputLength = 60
        Me.郵便番号.Name = "郵便番号"
        Me.郵便番号.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.郵便番号.Width = 65
        '
        '住所１
        '
        Me.住所１.DataPropertyName = "住所１"
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.住所１.DefaultCellStyle = DataGridViewCellStyle4
        Me.住所１.HeaderText = "住所１"
        Me.住所１.MaxInputLength = 60
        Me.住所１.Name = "住所１"
        Me.住所１.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.住所１.Width = 190
        '
        '住所２
        '
        Me.住所２.DataPropertyName = "住所２"
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.住所２.DefaultCellStyle = DataGridViewCellStyle5
        Me.住所２.HeaderText = "住所２"
        Me.住所２.MaxInputLength = 60
        Me.住所２.Name = "住所２"
        Me.住所２.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.住所２.Width = 190
        '
        '住所３
        '
        Me.住所３.DataPropertyName = "住所３"
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.住所３.DefaultCellStyle = DataGridViewCellStyle6
        Me.住所３.HeaderText = "住所３"
        Me.住所３.MaxInputLength = 60
        Me.住所３.Name = "住所３"
        Me.住所３.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.住所３.Width = 190
        '
        '宛名１
        '
        Me.宛名１.DataPropertyName = "宛名１"
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.宛名１.DefaultCellStyle = DataGridViewCellStyle7
        Me.宛名１.HeaderText = "宛名１"
        Me.宛名１.MaxInputLength = 60
        Me.宛名１.Name = "宛名１"
        Me.宛名１.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.宛名１.Width = 190
        '
        '宛名２
        '
        Me.宛名２.DataPropertyName = "宛名２"
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.宛名２.DefaultCellStyle = DataGridViewCellStyle8
        Me.宛名２.HeaderText = "宛名２"
        Me.宛名２.MaxInputLength = 60
        Me.宛名２.Name = "宛名２"
        Me.宛名２.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.宛名２.Width = 190
        '
        '宛名３
        '
        Me.宛名３.DataPropertyName = "宛名３"
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.宛名３.DefaultCellStyle = DataGridViewCellStyle9
        Me.宛名３.HeaderText = "宛名３"
        Me.宛名３.MaxInputLength = 60
        Me.宛名３.Name = "宛名３"
        Me.宛名３.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.宛名３.Width = 190
        '
        '備考
        '
        Me.備考.DataPropertyName = "備考"
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.備考.DefaultCellStyle = DataGridViewCellStyle10
        Me.備考.HeaderText = "備考"
        Me.備考.MaxInputLength = 60
        Me.備考.Name = "備考"
        Me.備考.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.備考.Width = 175
        '
        'メールアドレス
        '
        Me.メールアドレス.DataPropertyName = "メールアドレス"
        DataGridViewCellStyle11.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.メールアドレス.DefaultCellStyle = DataGridViewCellStyle11
        Me.メールアドレス.HeaderText = "メールアドレス"
        Me.メールアドレス.MaxInputLength = 60
        Me.メールアドレス.Name = "メールアドレス"
        Me.メールアドレス.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.メールアドレス.Width = 175
        '
        'lblFormTitle
        '
        Me.lblFormTitle.Font = New System.Drawing.Font("HG丸ｺﾞｼｯｸM-PRO", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblFormTitle.ForeColor = System.Drawing.Color.Black
        Me.lblFormTitle.Location = New System.Drawing.Point(146, 9)
        Me.lblFormTitle.Name = "lblFormTitle"
        Me.lblFormTitle.Size = New System.Drawing.Size(946, 43)
        Me.lblFormTitle.TabIndex = 9
        Me.lblFormTitle.Text = "簡単ラベル印刷『宛名くん Plus』"
        Me.lblFormTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblErrMsg
        '
        Me.lblErrMsg.AutoSize = True
        Me.lblErrMsg.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblErrMsg.ForeColor = System.Drawing.Color.Red
        Me.lblErrMsg.Location = New System.Drawing.Point(37, 43)
        Me.lblErrMsg.Name = "lblErrMsg"
        Me.lblErrMsg.Size = New System.Drawing.Size(397, 13)
        Me.lblErrMsg.TabIndex = 10
        Me.lblErrMsg.Text = "『宛名くん』はプログラムに組み込んでご利用いただけます。詳細はこちらから。"
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem0, Me.ToolStripMenuItem1, Me.ToolStripMenuItem2, Me.ToolStripMenuItem3, Me.ToolStripMenuItem4, Me.ToolStripMenuItem5})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip2"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(137, 136)
        '
        'ToolStripMenuItem0
        '
        Me.ToolStripMenuItem0.Enabled = False
        Me.ToolStripMenuItem0.Name = "ToolStripMenuItem0"
        Me.ToolStripMenuItem0.Size = New System.Drawing.Size(136, 22)
        Me.ToolStripMenuItem0.Text = "切り取り"
        Me.ToolStripMenuItem0.Visible = False
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.ShortcutKeyDisplayString = ""
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(136, 22)
        Me.ToolStripMenuItem1.Text = "コピー"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(136, 22)
        Me.ToolStripMenuItem2.Text = "貼り付け"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(136, 22)
        Me.ToolStripMenuItem3.Text = "空白行挿入"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(136, 22)
        Me.ToolStripMenuItem4.Text = "行削除"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(136, 22)
        Me.ToolStripMenuItem5.Text = "メール送信"
        '
        'lblName
        '
        Me.lblName.AutoSize = True
        Me.lblName.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblName.ForeColor = System.Drawing.Color.Magenta
        Me.lblName.Location = New System.Drawing.Point(14, 20)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(81, 19)
        Me.lblName.TabIndex = 12
        Me.lblName.Text = "お試し版"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LinkLabel1.Location = New System.Drawing.Point(836, 21)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(253, 19)
        Me.LinkLabel1.TabIndex = 13
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "正規版のご購入はこちらから！"
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.AliceBlue
        Me.ClientSize = New System.Drawing.Size(1232, 682)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.lblName)
        Me.Controls.Add(Me.btnVersion)
        Me.Controls.Add(Me.lblErrMsg)
        Me.Controls.Add(Me.lblGuide)
        Me.Controls.Add(Me.lblFormTitle)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnListout)
        Me.Controls.Add(Me.btnOutput)
        Me.Controls.Add(Me.btnQuit)
        Me.Controls.Add(Me.btnInput)
        Me.Controls.Add(Me.btnClear)
        Me.Controls.Add(Me.btnPrint)
        Me.Controls.Add(Me.btnMailsend)
        Me.Controls.Add(Me.btnSetup)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(1248, 720)
        Me.MinimumSize = New System.Drawing.Size(1248, 720)
        Me.Name = "MainForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "『宛名くん』 Simple（Ver 0.0）"
        CType(Me.DataSet0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataTable0, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.dgvMeisai, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents DataSet0 As System.Data.DataSet
    Friend WithEvents DataTable0 As System.Data.DataTable
    Friend WithEvents DataColumn1 As System.Data.DataColumn
    Friend WithEvents DataColumn2 As System.Data.DataColumn
    Friend WithEvents DataColumn3 As System.Data.DataColumn
    Friend WithEvents DataColumn4 As System.Data.DataColumn
    Friend WithEvents DataColumn5 As System.Data.DataColumn
    Friend WithEvents DataColumn6 As System.Data.DataColumn
    Friend WithEvents DataColumn7 As System.Data.DataColumn
    Friend WithEvents DataColumn8 As System.Data.DataColumn
    Friend WithEvents DataColumn9 As System.Data.DataColumn
    Friend WithEvents btnPrint As System.Windows.Forms.Button
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents btnQuit As System.Windows.Forms.Button
    Friend WithEvents btnSetup As System.Windows.Forms.Button
    Friend WithEvents btnInput As System.Windows.Forms.Button
    Friend WithEvents btnOutput As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblFormTitle As System.Windows.Forms.Label
    Friend WithEvents lblGuide As System.Windows.Forms.Label
    Friend WithEvents lblErrMsg As System.Windows.Forms.Label
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripMenuItem0 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnListout As System.Windows.Forms.Button
    Friend WithEvents btnVersion As System.Windows.Forms.Button
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents dgvMeisai As ATENAKUN.DataGridViewEx
    Friend WithEvents btnMailsend As System.Windows.Forms.Button
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DataColumn10 As System.Data.DataColumn
    Friend WithEvents 番号 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 郵便番号 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 住所１ As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 住所２ As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 住所３ As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 宛名１ As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 宛名２ As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 宛名３ As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents 備考 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents メールアドレス As System.Windows.Forms.DataGridViewTextBoxColumn


End Class
