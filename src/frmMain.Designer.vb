<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cmbLastDay = New WakoCombBoxEx.WakoComboBoxEx()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txtLDay = New System.Windows.Forms.DateTimePicker()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.optSort3 = New System.Windows.Forms.RadioButton()
        Me.optSort2 = New System.Windows.Forms.RadioButton()
        Me.optSort1 = New System.Windows.Forms.RadioButton()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtKiseiTel = New WakoTextBoxEx.WakoTextBoxEx()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.cmbKiseiName = New WakoCombBoxEx.WakoComboBoxEx()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtKiseiName = New WakoTextBoxEx.WakoTextBoxEx()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtOfficeTel = New WakoTextBoxEx.WakoTextBoxEx()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.cmbOfficeName = New WakoCombBoxEx.WakoComboBoxEx()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtOfficeName = New WakoTextBoxEx.WakoTextBoxEx()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.cmbBirthMonth = New WakoCombBoxEx.WakoComboBoxEx()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtBirthday2 = New WakoTextBoxEx.WakoTextBoxEx()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtBirthday1 = New WakoTextBoxEx.WakoTextBoxEx()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cmbKashira2 = New WakoCombBoxEx.WakoComboBoxEx()
        Me.cmbKashira1 = New WakoCombBoxEx.WakoComboBoxEx()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cmbName = New WakoCombBoxEx.WakoComboBoxEx()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtName = New WakoTextBoxEx.WakoTextBoxEx()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmbSex = New WakoCombBoxEx.WakoComboBoxEx()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmbCode = New WakoCombBoxEx.WakoComboBoxEx()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtCode = New WakoTextBoxEx.WakoTextBoxEx()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.XlsReportCtrl1 = New VBReport.XlsReportCtrl.XlsReportCtrl()
        Me.cmdSearch = New System.Windows.Forms.Button()
        Me.cmdEnd = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.cmdPrint = New System.Windows.Forms.Button()
        Me.cmdOut = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.dgvData = New System.Windows.Forms.DataGridView()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileEnd = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTool = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolORCA = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHelpManual = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuHelpAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmbNyukin = New WakoCombBoxEx.WakoComboBoxEx()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.dgvData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 133.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.GroupBox1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel1, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Panel2, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.GroupBox2, 0, 1)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(0, 26)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(4)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 229.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(963, 506)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cmbNyukin)
        Me.GroupBox1.Controls.Add(Me.Label19)
        Me.GroupBox1.Controls.Add(Me.cmbLastDay)
        Me.GroupBox1.Controls.Add(Me.Label18)
        Me.GroupBox1.Controls.Add(Me.txtLDay)
        Me.GroupBox1.Controls.Add(Me.Label17)
        Me.GroupBox1.Controls.Add(Me.optSort3)
        Me.GroupBox1.Controls.Add(Me.optSort2)
        Me.GroupBox1.Controls.Add(Me.optSort1)
        Me.GroupBox1.Controls.Add(Me.Label16)
        Me.GroupBox1.Controls.Add(Me.txtKiseiTel)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.cmbKiseiName)
        Me.GroupBox1.Controls.Add(Me.Label14)
        Me.GroupBox1.Controls.Add(Me.txtKiseiName)
        Me.GroupBox1.Controls.Add(Me.Label15)
        Me.GroupBox1.Controls.Add(Me.txtOfficeTel)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.cmbOfficeName)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.txtOfficeName)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.cmbBirthMonth)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.txtBirthday2)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.txtBirthday1)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.cmbKashira2)
        Me.GroupBox1.Controls.Add(Me.cmbKashira1)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.cmbName)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.txtName)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.cmbSex)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.cmbCode)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.txtCode)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Location = New System.Drawing.Point(4, 4)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(4)
        Me.GroupBox1.Size = New System.Drawing.Size(822, 221)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "検索条件"
        '
        'cmbLastDay
        '
        Me.cmbLastDay.BackColor = System.Drawing.Color.White
        Me.cmbLastDay.FormattingEnabled = True
        Me.cmbLastDay.Items.AddRange(New Object() {"無視", "以前", "完全一致", "年月一致", "以後"})
        Me.cmbLastDay.Location = New System.Drawing.Point(284, 166)
        Me.cmbLastDay.Name = "cmbLastDay"
        Me.cmbLastDay.OnBackColor = System.Drawing.Color.LemonChiffon
        Me.cmbLastDay.OutBackColor = System.Drawing.Color.White
        Me.cmbLastDay.Size = New System.Drawing.Size(94, 23)
        Me.cmbLastDay.TabIndex = 34
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(223, 170)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(55, 19)
        Me.Label18.TabIndex = 33
        Me.Label18.Text = "条件"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtLDay
        '
        Me.txtLDay.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.txtLDay.Location = New System.Drawing.Point(100, 168)
        Me.txtLDay.Name = "txtLDay"
        Me.txtLDay.Size = New System.Drawing.Size(117, 22)
        Me.txtLDay.TabIndex = 32
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(8, 167)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(86, 23)
        Me.Label17.TabIndex = 31
        Me.Label17.Text = "最終来院"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'optSort3
        '
        Me.optSort3.AutoSize = True
        Me.optSort3.Location = New System.Drawing.Point(275, 196)
        Me.optSort3.Name = "optSort3"
        Me.optSort3.Size = New System.Drawing.Size(194, 19)
        Me.optSort3.TabIndex = 40
        Me.optSort3.Text = "患者番号(ターミナルデジット)"
        Me.optSort3.UseVisualStyleBackColor = True
        '
        'optSort2
        '
        Me.optSort2.AutoSize = True
        Me.optSort2.Location = New System.Drawing.Point(184, 196)
        Me.optSort2.Name = "optSort2"
        Me.optSort2.Size = New System.Drawing.Size(85, 19)
        Me.optSort2.TabIndex = 39
        Me.optSort2.Text = "患者番号"
        Me.optSort2.UseVisualStyleBackColor = True
        '
        'optSort1
        '
        Me.optSort1.AutoSize = True
        Me.optSort1.Checked = True
        Me.optSort1.Location = New System.Drawing.Point(100, 197)
        Me.optSort1.Name = "optSort1"
        Me.optSort1.Size = New System.Drawing.Size(78, 19)
        Me.optSort1.TabIndex = 38
        Me.optSort1.TabStop = True
        Me.optSort1.Text = "カナ氏名"
        Me.optSort1.UseVisualStyleBackColor = True
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(17, 198)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(77, 19)
        Me.Label16.TabIndex = 37
        Me.Label16.Text = "表示順"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtKiseiTel
        '
        Me.txtKiseiTel.BackColor = System.Drawing.Color.White
        Me.txtKiseiTel.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtKiseiTel.Location = New System.Drawing.Point(666, 136)
        Me.txtKiseiTel.Name = "txtKiseiTel"
        Me.txtKiseiTel.OnBackColor = System.Drawing.Color.LemonChiffon
        Me.txtKiseiTel.OutBackColor = System.Drawing.Color.White
        Me.txtKiseiTel.Size = New System.Drawing.Size(138, 22)
        Me.txtKiseiTel.TabIndex = 30
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(575, 139)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(93, 26)
        Me.Label13.TabIndex = 29
        Me.Label13.Text = "帰省先電話"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmbKiseiName
        '
        Me.cmbKiseiName.BackColor = System.Drawing.Color.White
        Me.cmbKiseiName.FormattingEnabled = True
        Me.cmbKiseiName.Items.AddRange(New Object() {"完全一致", "先頭一致", "最後一致", "部分一致"})
        Me.cmbKiseiName.Location = New System.Drawing.Point(402, 136)
        Me.cmbKiseiName.Name = "cmbKiseiName"
        Me.cmbKiseiName.OnBackColor = System.Drawing.Color.LemonChiffon
        Me.cmbKiseiName.OutBackColor = System.Drawing.Color.White
        Me.cmbKiseiName.Size = New System.Drawing.Size(167, 23)
        Me.cmbKiseiName.TabIndex = 28
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(273, 140)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(123, 26)
        Me.Label14.TabIndex = 27
        Me.Label14.Text = "帰省先名の条件"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtKiseiName
        '
        Me.txtKiseiName.BackColor = System.Drawing.Color.White
        Me.txtKiseiName.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.txtKiseiName.Location = New System.Drawing.Point(100, 137)
        Me.txtKiseiName.Name = "txtKiseiName"
        Me.txtKiseiName.OnBackColor = System.Drawing.Color.LemonChiffon
        Me.txtKiseiName.OutBackColor = System.Drawing.Color.White
        Me.txtKiseiName.Size = New System.Drawing.Size(156, 22)
        Me.txtKiseiName.TabIndex = 26
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(17, 141)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(77, 26)
        Me.Label15.TabIndex = 25
        Me.Label15.Text = "帰省先名"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtOfficeTel
        '
        Me.txtOfficeTel.BackColor = System.Drawing.Color.White
        Me.txtOfficeTel.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtOfficeTel.Location = New System.Drawing.Point(666, 108)
        Me.txtOfficeTel.Name = "txtOfficeTel"
        Me.txtOfficeTel.OnBackColor = System.Drawing.Color.LemonChiffon
        Me.txtOfficeTel.OutBackColor = System.Drawing.Color.White
        Me.txtOfficeTel.Size = New System.Drawing.Size(138, 22)
        Me.txtOfficeTel.TabIndex = 24
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(575, 111)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(93, 26)
        Me.Label12.TabIndex = 23
        Me.Label12.Text = "勤務先電話"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmbOfficeName
        '
        Me.cmbOfficeName.BackColor = System.Drawing.Color.White
        Me.cmbOfficeName.FormattingEnabled = True
        Me.cmbOfficeName.Items.AddRange(New Object() {"完全一致", "先頭一致", "最後一致", "部分一致"})
        Me.cmbOfficeName.Location = New System.Drawing.Point(402, 108)
        Me.cmbOfficeName.Name = "cmbOfficeName"
        Me.cmbOfficeName.OnBackColor = System.Drawing.Color.LemonChiffon
        Me.cmbOfficeName.OutBackColor = System.Drawing.Color.White
        Me.cmbOfficeName.Size = New System.Drawing.Size(167, 23)
        Me.cmbOfficeName.TabIndex = 22
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(273, 112)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(123, 26)
        Me.Label10.TabIndex = 21
        Me.Label10.Text = "勤務先名の条件"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtOfficeName
        '
        Me.txtOfficeName.BackColor = System.Drawing.Color.White
        Me.txtOfficeName.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.txtOfficeName.Location = New System.Drawing.Point(100, 109)
        Me.txtOfficeName.Name = "txtOfficeName"
        Me.txtOfficeName.OnBackColor = System.Drawing.Color.LemonChiffon
        Me.txtOfficeName.OutBackColor = System.Drawing.Color.White
        Me.txtOfficeName.Size = New System.Drawing.Size(156, 22)
        Me.txtOfficeName.TabIndex = 20
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(17, 113)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(77, 26)
        Me.Label11.TabIndex = 19
        Me.Label11.Text = "勤務先名"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmbBirthMonth
        '
        Me.cmbBirthMonth.BackColor = System.Drawing.Color.White
        Me.cmbBirthMonth.FormattingEnabled = True
        Me.cmbBirthMonth.Items.AddRange(New Object() {" 1月", " 2月", " 3月", " 4月", " 5月", " 6月", " 7月", " 8月", " 9月", "10月", "11月", "12月"})
        Me.cmbBirthMonth.Location = New System.Drawing.Point(559, 79)
        Me.cmbBirthMonth.Name = "cmbBirthMonth"
        Me.cmbBirthMonth.OnBackColor = System.Drawing.Color.LemonChiffon
        Me.cmbBirthMonth.OutBackColor = System.Drawing.Color.White
        Me.cmbBirthMonth.Size = New System.Drawing.Size(60, 23)
        Me.cmbBirthMonth.TabIndex = 18
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(472, 83)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(81, 26)
        Me.Label9.TabIndex = 17
        Me.Label9.Text = "誕生月"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtBirthday2
        '
        Me.txtBirthday2.BackColor = System.Drawing.Color.White
        Me.txtBirthday2.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtBirthday2.Location = New System.Drawing.Point(295, 79)
        Me.txtBirthday2.Name = "txtBirthday2"
        Me.txtBirthday2.OnBackColor = System.Drawing.Color.LemonChiffon
        Me.txtBirthday2.OutBackColor = System.Drawing.Color.White
        Me.txtBirthday2.Size = New System.Drawing.Size(156, 22)
        Me.txtBirthday2.TabIndex = 16
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(262, 79)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(27, 26)
        Me.Label8.TabIndex = 15
        Me.Label8.Text = "～"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtBirthday1
        '
        Me.txtBirthday1.BackColor = System.Drawing.Color.White
        Me.txtBirthday1.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtBirthday1.Location = New System.Drawing.Point(100, 79)
        Me.txtBirthday1.Name = "txtBirthday1"
        Me.txtBirthday1.OnBackColor = System.Drawing.Color.LemonChiffon
        Me.txtBirthday1.OutBackColor = System.Drawing.Color.White
        Me.txtBirthday1.Size = New System.Drawing.Size(156, 22)
        Me.txtBirthday1.TabIndex = 14
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(17, 79)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(77, 26)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "生年月日"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmbKashira2
        '
        Me.cmbKashira2.BackColor = System.Drawing.Color.White
        Me.cmbKashira2.FormattingEnabled = True
        Me.cmbKashira2.Items.AddRange(New Object() {"ア", "イ", "ウ", "エ", "オ", "カ", "キ", "ク", "ケ", "コ", "サ", "シ", "ス", "セ", "ソ", "タ", "チ", "ツ", "テ", "ト", "ナ", "ニ", "ヌ", "ネ", "ノ", "ハ", "ヒ", "フ", "ヘ", "ホ", "ヤ", "ユ", "ヨ", "ラ", "リ", "ル", "レ", "ロ", "ワ", "ン"})
        Me.cmbKashira2.Location = New System.Drawing.Point(728, 48)
        Me.cmbKashira2.Name = "cmbKashira2"
        Me.cmbKashira2.OnBackColor = System.Drawing.Color.LemonChiffon
        Me.cmbKashira2.OutBackColor = System.Drawing.Color.White
        Me.cmbKashira2.Size = New System.Drawing.Size(60, 23)
        Me.cmbKashira2.TabIndex = 12
        '
        'cmbKashira1
        '
        Me.cmbKashira1.BackColor = System.Drawing.Color.White
        Me.cmbKashira1.FormattingEnabled = True
        Me.cmbKashira1.Items.AddRange(New Object() {"ア", "イ", "ウ", "エ", "オ", "カ", "キ", "ク", "ケ", "コ", "サ", "シ", "ス", "セ", "ソ", "タ", "チ", "ツ", "テ", "ト", "ナ", "ニ", "ヌ", "ネ", "ノ", "ハ", "ヒ", "フ", "ヘ", "ホ", "ヤ", "ユ", "ヨ", "ラ", "リ", "ル", "レ", "ロ", "ワ", "ン"})
        Me.cmbKashira1.Location = New System.Drawing.Point(649, 48)
        Me.cmbKashira1.Name = "cmbKashira1"
        Me.cmbKashira1.OnBackColor = System.Drawing.Color.LemonChiffon
        Me.cmbKashira1.OutBackColor = System.Drawing.Color.White
        Me.cmbKashira1.Size = New System.Drawing.Size(60, 23)
        Me.cmbKashira1.TabIndex = 11
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(575, 52)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(68, 26)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "頭文字"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmbName
        '
        Me.cmbName.BackColor = System.Drawing.Color.White
        Me.cmbName.FormattingEnabled = True
        Me.cmbName.Items.AddRange(New Object() {"完全一致", "先頭一致", "最後一致", "部分一致"})
        Me.cmbName.Location = New System.Drawing.Point(402, 48)
        Me.cmbName.Name = "cmbName"
        Me.cmbName.OnBackColor = System.Drawing.Color.LemonChiffon
        Me.cmbName.OutBackColor = System.Drawing.Color.White
        Me.cmbName.Size = New System.Drawing.Size(167, 23)
        Me.cmbName.TabIndex = 9
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(273, 52)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(123, 26)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "患者名の条件"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtName
        '
        Me.txtName.BackColor = System.Drawing.Color.White
        Me.txtName.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.txtName.Location = New System.Drawing.Point(100, 49)
        Me.txtName.Name = "txtName"
        Me.txtName.OnBackColor = System.Drawing.Color.LemonChiffon
        Me.txtName.OutBackColor = System.Drawing.Color.White
        Me.txtName.Size = New System.Drawing.Size(156, 22)
        Me.txtName.TabIndex = 7
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(17, 53)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(77, 26)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "患者名"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmbSex
        '
        Me.cmbSex.BackColor = System.Drawing.Color.White
        Me.cmbSex.FormattingEnabled = True
        Me.cmbSex.Items.AddRange(New Object() {"男", "女"})
        Me.cmbSex.Location = New System.Drawing.Point(649, 21)
        Me.cmbSex.Name = "cmbSex"
        Me.cmbSex.OnBackColor = System.Drawing.Color.LemonChiffon
        Me.cmbSex.OutBackColor = System.Drawing.Color.White
        Me.cmbSex.Size = New System.Drawing.Size(60, 23)
        Me.cmbSex.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(602, 25)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(41, 26)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "性別"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmbCode
        '
        Me.cmbCode.BackColor = System.Drawing.Color.White
        Me.cmbCode.FormattingEnabled = True
        Me.cmbCode.Items.AddRange(New Object() {"完全一致", "先頭一致", "最後一致", "部分一致"})
        Me.cmbCode.Location = New System.Drawing.Point(402, 20)
        Me.cmbCode.Name = "cmbCode"
        Me.cmbCode.OnBackColor = System.Drawing.Color.LemonChiffon
        Me.cmbCode.OutBackColor = System.Drawing.Color.White
        Me.cmbCode.Size = New System.Drawing.Size(167, 23)
        Me.cmbCode.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(273, 24)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(123, 26)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "患者番号の条件"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtCode
        '
        Me.txtCode.BackColor = System.Drawing.Color.White
        Me.txtCode.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtCode.Location = New System.Drawing.Point(100, 21)
        Me.txtCode.Name = "txtCode"
        Me.txtCode.OnBackColor = System.Drawing.Color.LemonChiffon
        Me.txtCode.OutBackColor = System.Drawing.Color.White
        Me.txtCode.Size = New System.Drawing.Size(156, 22)
        Me.txtCode.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(17, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(77, 26)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "患者番号"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.XlsReportCtrl1)
        Me.Panel1.Controls.Add(Me.cmdSearch)
        Me.Panel1.Controls.Add(Me.cmdEnd)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(833, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(127, 223)
        Me.Panel1.TabIndex = 1
        '
        'XlsReportCtrl1
        '
        Me.XlsReportCtrl1.BackColor = System.Drawing.SystemColors.Window
        Me.XlsReportCtrl1.CtrlMode = VBReport.XlsReportCtrl.xlCtrlMode.Closed
        Me.XlsReportCtrl1.Location = New System.Drawing.Point(21, 68)
        Me.XlsReportCtrl1.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.XlsReportCtrl1.Name = "XlsReportCtrl1"
        Me.XlsReportCtrl1.Size = New System.Drawing.Size(85, 34)
        Me.XlsReportCtrl1.TabIndex = 9
        '
        'cmdSearch
        '
        Me.cmdSearch.Location = New System.Drawing.Point(11, 148)
        Me.cmdSearch.Name = "cmdSearch"
        Me.cmdSearch.Size = New System.Drawing.Size(106, 39)
        Me.cmdSearch.TabIndex = 1
        Me.cmdSearch.Text = "検索(&S)"
        Me.cmdSearch.UseVisualStyleBackColor = True
        '
        'cmdEnd
        '
        Me.cmdEnd.Location = New System.Drawing.Point(11, 13)
        Me.cmdEnd.Name = "cmdEnd"
        Me.cmdEnd.Size = New System.Drawing.Size(106, 39)
        Me.cmdEnd.TabIndex = 0
        Me.cmdEnd.Text = "終了(&X)"
        Me.cmdEnd.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.cmdPrint)
        Me.Panel2.Controls.Add(Me.cmdOut)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(833, 232)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(127, 271)
        Me.Panel2.TabIndex = 2
        '
        'cmdPrint
        '
        Me.cmdPrint.Location = New System.Drawing.Point(10, 87)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.Size = New System.Drawing.Size(107, 39)
        Me.cmdPrint.TabIndex = 2
        Me.cmdPrint.Text = "発行(&P)"
        Me.cmdPrint.UseVisualStyleBackColor = True
        '
        'cmdOut
        '
        Me.cmdOut.Location = New System.Drawing.Point(10, 16)
        Me.cmdOut.Name = "cmdOut"
        Me.cmdOut.Size = New System.Drawing.Size(107, 39)
        Me.cmdOut.TabIndex = 1
        Me.cmdOut.Text = "CSV出力(&O)"
        Me.cmdOut.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.dgvData)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox2.Location = New System.Drawing.Point(3, 232)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(824, 271)
        Me.GroupBox2.TabIndex = 3
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "検索結果"
        '
        'dgvData
        '
        Me.dgvData.AllowUserToAddRows = False
        Me.dgvData.AllowUserToDeleteRows = False
        Me.dgvData.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvData.Location = New System.Drawing.Point(3, 18)
        Me.dgvData.Name = "dgvData"
        Me.dgvData.ReadOnly = True
        Me.dgvData.RowTemplate.Height = 21
        Me.dgvData.Size = New System.Drawing.Size(818, 250)
        Me.dgvData.TabIndex = 0
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuTool, Me.mnuHelp})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Padding = New System.Windows.Forms.Padding(8, 2, 0, 2)
        Me.MenuStrip1.Size = New System.Drawing.Size(963, 26)
        Me.MenuStrip1.TabIndex = 1
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFileEnd})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(85, 22)
        Me.mnuFile.Text = "ファイル(&F)"
        '
        'mnuFileEnd
        '
        Me.mnuFileEnd.Name = "mnuFileEnd"
        Me.mnuFileEnd.Size = New System.Drawing.Size(118, 22)
        Me.mnuFileEnd.Text = "終了(&X)"
        '
        'mnuTool
        '
        Me.mnuTool.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuToolORCA})
        Me.mnuTool.Name = "mnuTool"
        Me.mnuTool.Size = New System.Drawing.Size(74, 22)
        Me.mnuTool.Text = "ツール(&T)"
        '
        'mnuToolORCA
        '
        Me.mnuToolORCA.Name = "mnuToolORCA"
        Me.mnuToolORCA.Size = New System.Drawing.Size(152, 22)
        Me.mnuToolORCA.Text = "ORCA設定(&O)"
        '
        'mnuHelp
        '
        Me.mnuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHelpManual, Me.ToolStripMenuItem1, Me.mnuHelpAbout})
        Me.mnuHelp.Name = "mnuHelp"
        Me.mnuHelp.Size = New System.Drawing.Size(75, 22)
        Me.mnuHelp.Text = "ヘルプ(&H)"
        '
        'mnuHelpManual
        '
        Me.mnuHelpManual.Name = "mnuHelpManual"
        Me.mnuHelpManual.Size = New System.Drawing.Size(216, 22)
        Me.mnuHelpManual.Text = "オンラインマニュアル(&M)"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(213, 6)
        '
        'mnuHelpAbout
        '
        Me.mnuHelpAbout.Name = "mnuHelpAbout"
        Me.mnuHelpAbout.Size = New System.Drawing.Size(216, 22)
        Me.mnuHelpAbout.Text = "バージョン情報(&A)"
        '
        'cmbNyukin
        '
        Me.cmbNyukin.BackColor = System.Drawing.Color.White
        Me.cmbNyukin.FormattingEnabled = True
        Me.cmbNyukin.Location = New System.Drawing.Point(527, 167)
        Me.cmbNyukin.Name = "cmbNyukin"
        Me.cmbNyukin.OnBackColor = System.Drawing.Color.LemonChiffon
        Me.cmbNyukin.OutBackColor = System.Drawing.Color.White
        Me.cmbNyukin.Size = New System.Drawing.Size(182, 23)
        Me.cmbNyukin.TabIndex = 36
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(450, 168)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(71, 21)
        Me.Label19.TabIndex = 35
        Me.Label19.Text = "入金方法"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(963, 532)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "frmMain"
        Me.Text = "ORCA 患者検索"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.dgvData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuFileEnd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTool As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuToolORCA As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHelpManual As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuHelpAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents cmdEnd As System.Windows.Forms.Button
    Friend WithEvents cmbCode As WakoCombBoxEx.WakoComboBoxEx
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtCode As WakoTextBoxEx.WakoTextBoxEx
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents cmdOut As System.Windows.Forms.Button
    Friend WithEvents txtName As WakoTextBoxEx.WakoTextBoxEx
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmbSex As WakoCombBoxEx.WakoComboBoxEx
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmbKashira1 As WakoCombBoxEx.WakoComboBoxEx
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cmbName As WakoCombBoxEx.WakoComboBoxEx
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtBirthday2 As WakoTextBoxEx.WakoTextBoxEx
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtBirthday1 As WakoTextBoxEx.WakoTextBoxEx
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cmbKashira2 As WakoCombBoxEx.WakoComboBoxEx
    Friend WithEvents cmbBirthMonth As WakoCombBoxEx.WakoComboBoxEx
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cmbOfficeName As WakoCombBoxEx.WakoComboBoxEx
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtOfficeName As WakoTextBoxEx.WakoTextBoxEx
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtOfficeTel As WakoTextBoxEx.WakoTextBoxEx
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtKiseiTel As WakoTextBoxEx.WakoTextBoxEx
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents cmbKiseiName As WakoCombBoxEx.WakoComboBoxEx
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtKiseiName As WakoTextBoxEx.WakoTextBoxEx
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents dgvData As System.Windows.Forms.DataGridView
    Friend WithEvents cmdSearch As System.Windows.Forms.Button
    Friend WithEvents optSort2 As System.Windows.Forms.RadioButton
    Friend WithEvents optSort1 As System.Windows.Forms.RadioButton
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents optSort3 As System.Windows.Forms.RadioButton
    Friend WithEvents txtLDay As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents cmbLastDay As WakoCombBoxEx.WakoComboBoxEx
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents cmdPrint As System.Windows.Forms.Button
    Friend WithEvents XlsReportCtrl1 As VBReport.XlsReportCtrl.XlsReportCtrl
    Friend WithEvents cmbNyukin As WakoCombBoxEx.WakoComboBoxEx
    Friend WithEvents Label19 As System.Windows.Forms.Label

End Class
