<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FilterDialog
    Inherits System.Windows.Forms.Form

    'Form は Dispose をオーバーライドしてコンポーネントの一覧をクリーンアップします。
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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.tlpnlDefault = New System.Windows.Forms.TableLayoutPanel
        Me.OK_Button = New System.Windows.Forms.Button
        Me.Cancel_Button = New System.Windows.Forms.Button
        Me.tlpnlMain = New System.Windows.Forms.TableLayoutPanel
        Me.tabcSettings = New System.Windows.Forms.TabControl
        Me.tabpDate = New System.Windows.Forms.TabPage
        Me.tlpnlDateModifyMode = New System.Windows.Forms.TableLayoutPanel
        Me.chkDateModifyMode0 = New System.Windows.Forms.CheckBox
        Me.chkDateModifyMode1 = New System.Windows.Forms.CheckBox
        Me.tlpnlDateCreateMode = New System.Windows.Forms.TableLayoutPanel
        Me.chkDateCreateMode0 = New System.Windows.Forms.CheckBox
        Me.chkDateCreateMode1 = New System.Windows.Forms.CheckBox
        Me.nudDateModifyValue = New System.Windows.Forms.NumericUpDown
        Me.lblDate32 = New System.Windows.Forms.Label
        Me.lblDate30 = New System.Windows.Forms.Label
        Me.dtpDateModifyBase = New System.Windows.Forms.DateTimePicker
        Me.lblDate31 = New System.Windows.Forms.Label
        Me.nudDateCreateValue = New System.Windows.Forms.NumericUpDown
        Me.lblDate22 = New System.Windows.Forms.Label
        Me.lblDate20 = New System.Windows.Forms.Label
        Me.lblDate10 = New System.Windows.Forms.Label
        Me.dtpDateCreateBase = New System.Windows.Forms.DateTimePicker
        Me.lblDate21 = New System.Windows.Forms.Label
        Me.lblDate12 = New System.Windows.Forms.Label
        Me.lblDate11 = New System.Windows.Forms.Label
        Me.txtDateModify = New System.Windows.Forms.TextBox
        Me.btnDateToday = New System.Windows.Forms.Button
        Me.txtDateCreate = New System.Windows.Forms.TextBox
        Me.tabpName = New System.Windows.Forms.TabPage
        Me.btnNameListClear = New System.Windows.Forms.Button
        Me.txtName = New System.Windows.Forms.TextBox
        Me.lstNames = New System.Windows.Forms.ListBox
        Me.cmsNamesList = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiNameDelete = New System.Windows.Forms.ToolStripMenuItem
        Me.btnNameAddName = New System.Windows.Forms.Button
        Me.tabpDirect = New System.Windows.Forms.TabPage
        Me.btnDirectGet = New System.Windows.Forms.Button
        Me.btnDirectAddModifyDate = New System.Windows.Forms.Button
        Me.btnDirectAddCreateDate = New System.Windows.Forms.Button
        Me.btnDirectAddName = New System.Windows.Forms.Button
        Me.lblDirect1 = New System.Windows.Forms.Label
        Me.txtFilterString = New System.Windows.Forms.TextBox
        Me.dgvList = New System.Windows.Forms.DataGridView
        Me.btnTmpClear = New System.Windows.Forms.Button
        Me.btnTmpSet = New System.Windows.Forms.Button
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.clmnObjectId = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clmnName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clmnType = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clmnCreate = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.clmnModify = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.btnDirectAddType = New System.Windows.Forms.Button
        Me.tlpnlDefault.SuspendLayout()
        Me.tlpnlMain.SuspendLayout()
        Me.tabcSettings.SuspendLayout()
        Me.tabpDate.SuspendLayout()
        Me.tlpnlDateModifyMode.SuspendLayout()
        Me.tlpnlDateCreateMode.SuspendLayout()
        CType(Me.nudDateModifyValue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nudDateCreateValue, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabpName.SuspendLayout()
        Me.cmsNamesList.SuspendLayout()
        Me.tabpDirect.SuspendLayout()
        CType(Me.dgvList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpnlDefault
        '
        Me.tlpnlDefault.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tlpnlDefault.ColumnCount = 2
        Me.tlpnlDefault.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpnlDefault.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpnlDefault.Controls.Add(Me.OK_Button, 0, 0)
        Me.tlpnlDefault.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.tlpnlDefault.Location = New System.Drawing.Point(447, 409)
        Me.tlpnlDefault.Name = "tlpnlDefault"
        Me.tlpnlDefault.RowCount = 1
        Me.tlpnlDefault.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpnlDefault.Size = New System.Drawing.Size(146, 27)
        Me.tlpnlDefault.TabIndex = 0
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 21)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(76, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 21)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "キャンセル"
        '
        'tlpnlMain
        '
        Me.tlpnlMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tlpnlMain.ColumnCount = 2
        Me.tlpnlMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpnlMain.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 300.0!))
        Me.tlpnlMain.Controls.Add(Me.tabcSettings, 1, 0)
        Me.tlpnlMain.Controls.Add(Me.dgvList, 0, 0)
        Me.tlpnlMain.Location = New System.Drawing.Point(12, 12)
        Me.tlpnlMain.Name = "tlpnlMain"
        Me.tlpnlMain.RowCount = 1
        Me.tlpnlMain.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpnlMain.Size = New System.Drawing.Size(581, 394)
        Me.tlpnlMain.TabIndex = 1
        '
        'tabcSettings
        '
        Me.tabcSettings.Controls.Add(Me.tabpDate)
        Me.tabcSettings.Controls.Add(Me.tabpName)
        Me.tabcSettings.Controls.Add(Me.tabpDirect)
        Me.tabcSettings.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabcSettings.Location = New System.Drawing.Point(284, 3)
        Me.tabcSettings.Name = "tabcSettings"
        Me.tabcSettings.SelectedIndex = 0
        Me.tabcSettings.Size = New System.Drawing.Size(294, 388)
        Me.tabcSettings.TabIndex = 5
        '
        'tabpDate
        '
        Me.tabpDate.Controls.Add(Me.tlpnlDateModifyMode)
        Me.tabpDate.Controls.Add(Me.tlpnlDateCreateMode)
        Me.tabpDate.Controls.Add(Me.nudDateModifyValue)
        Me.tabpDate.Controls.Add(Me.lblDate32)
        Me.tabpDate.Controls.Add(Me.lblDate30)
        Me.tabpDate.Controls.Add(Me.dtpDateModifyBase)
        Me.tabpDate.Controls.Add(Me.lblDate31)
        Me.tabpDate.Controls.Add(Me.nudDateCreateValue)
        Me.tabpDate.Controls.Add(Me.lblDate22)
        Me.tabpDate.Controls.Add(Me.lblDate20)
        Me.tabpDate.Controls.Add(Me.lblDate10)
        Me.tabpDate.Controls.Add(Me.dtpDateCreateBase)
        Me.tabpDate.Controls.Add(Me.lblDate21)
        Me.tabpDate.Controls.Add(Me.lblDate12)
        Me.tabpDate.Controls.Add(Me.lblDate11)
        Me.tabpDate.Controls.Add(Me.txtDateModify)
        Me.tabpDate.Controls.Add(Me.btnDateToday)
        Me.tabpDate.Controls.Add(Me.txtDateCreate)
        Me.tabpDate.Location = New System.Drawing.Point(4, 22)
        Me.tabpDate.Name = "tabpDate"
        Me.tabpDate.Padding = New System.Windows.Forms.Padding(3)
        Me.tabpDate.Size = New System.Drawing.Size(286, 362)
        Me.tabpDate.TabIndex = 2
        Me.tabpDate.Text = "日付"
        '
        'tlpnlDateModifyMode
        '
        Me.tlpnlDateModifyMode.ColumnCount = 2
        Me.tlpnlDateModifyMode.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpnlDateModifyMode.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpnlDateModifyMode.Controls.Add(Me.chkDateModifyMode0, 0, 0)
        Me.tlpnlDateModifyMode.Controls.Add(Me.chkDateModifyMode1, 1, 0)
        Me.tlpnlDateModifyMode.Location = New System.Drawing.Point(35, 304)
        Me.tlpnlDateModifyMode.Name = "tlpnlDateModifyMode"
        Me.tlpnlDateModifyMode.RowCount = 1
        Me.tlpnlDateModifyMode.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpnlDateModifyMode.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.tlpnlDateModifyMode.Size = New System.Drawing.Size(198, 26)
        Me.tlpnlDateModifyMode.TabIndex = 35
        '
        'chkDateModifyMode0
        '
        Me.chkDateModifyMode0.AutoSize = True
        Me.chkDateModifyMode0.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chkDateModifyMode0.Location = New System.Drawing.Point(3, 3)
        Me.chkDateModifyMode0.Name = "chkDateModifyMode0"
        Me.chkDateModifyMode0.Size = New System.Drawing.Size(93, 20)
        Me.chkDateModifyMode0.TabIndex = 36
        Me.chkDateModifyMode0.Tag = "0"
        Me.chkDateModifyMode0.Text = "指定日以降"
        Me.chkDateModifyMode0.UseVisualStyleBackColor = True
        '
        'chkDateModifyMode1
        '
        Me.chkDateModifyMode1.AutoSize = True
        Me.chkDateModifyMode1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chkDateModifyMode1.Location = New System.Drawing.Point(102, 3)
        Me.chkDateModifyMode1.Name = "chkDateModifyMode1"
        Me.chkDateModifyMode1.Size = New System.Drawing.Size(93, 20)
        Me.chkDateModifyMode1.TabIndex = 37
        Me.chkDateModifyMode1.Tag = "1"
        Me.chkDateModifyMode1.Text = "日数範囲"
        Me.chkDateModifyMode1.UseVisualStyleBackColor = True
        '
        'tlpnlDateCreateMode
        '
        Me.tlpnlDateCreateMode.ColumnCount = 2
        Me.tlpnlDateCreateMode.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpnlDateCreateMode.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlpnlDateCreateMode.Controls.Add(Me.chkDateCreateMode0, 0, 0)
        Me.tlpnlDateCreateMode.Controls.Add(Me.chkDateCreateMode1, 1, 0)
        Me.tlpnlDateCreateMode.Location = New System.Drawing.Point(35, 191)
        Me.tlpnlDateCreateMode.Name = "tlpnlDateCreateMode"
        Me.tlpnlDateCreateMode.RowCount = 1
        Me.tlpnlDateCreateMode.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpnlDateCreateMode.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 26.0!))
        Me.tlpnlDateCreateMode.Size = New System.Drawing.Size(198, 26)
        Me.tlpnlDateCreateMode.TabIndex = 34
        '
        'chkDateCreateMode0
        '
        Me.chkDateCreateMode0.AutoSize = True
        Me.chkDateCreateMode0.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chkDateCreateMode0.Location = New System.Drawing.Point(3, 3)
        Me.chkDateCreateMode0.Name = "chkDateCreateMode0"
        Me.chkDateCreateMode0.Size = New System.Drawing.Size(93, 20)
        Me.chkDateCreateMode0.TabIndex = 36
        Me.chkDateCreateMode0.Tag = "0"
        Me.chkDateCreateMode0.Text = "指定日以降"
        Me.chkDateCreateMode0.UseVisualStyleBackColor = True
        '
        'chkDateCreateMode1
        '
        Me.chkDateCreateMode1.AutoSize = True
        Me.chkDateCreateMode1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.chkDateCreateMode1.Location = New System.Drawing.Point(102, 3)
        Me.chkDateCreateMode1.Name = "chkDateCreateMode1"
        Me.chkDateCreateMode1.Size = New System.Drawing.Size(93, 20)
        Me.chkDateCreateMode1.TabIndex = 37
        Me.chkDateCreateMode1.Tag = "1"
        Me.chkDateCreateMode1.Text = "日数範囲"
        Me.chkDateCreateMode1.UseVisualStyleBackColor = True
        '
        'nudDateModifyValue
        '
        Me.nudDateModifyValue.Location = New System.Drawing.Point(82, 279)
        Me.nudDateModifyValue.Maximum = New Decimal(New Integer() {365, 0, 0, 0})
        Me.nudDateModifyValue.Minimum = New Decimal(New Integer() {365, 0, 0, -2147483648})
        Me.nudDateModifyValue.Name = "nudDateModifyValue"
        Me.nudDateModifyValue.Size = New System.Drawing.Size(83, 19)
        Me.nudDateModifyValue.TabIndex = 28
        Me.nudDateModifyValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblDate32
        '
        Me.lblDate32.AutoSize = True
        Me.lblDate32.Location = New System.Drawing.Point(33, 281)
        Me.lblDate32.Name = "lblDate32"
        Me.lblDate32.Size = New System.Drawing.Size(29, 12)
        Me.lblDate32.TabIndex = 27
        Me.lblDate32.Text = "日数"
        '
        'lblDate30
        '
        Me.lblDate30.AutoSize = True
        Me.lblDate30.Location = New System.Drawing.Point(3, 235)
        Me.lblDate30.Name = "lblDate30"
        Me.lblDate30.Size = New System.Drawing.Size(65, 12)
        Me.lblDate30.TabIndex = 26
        Me.lblDate30.Text = "更新日範囲"
        '
        'dtpDateModifyBase
        '
        Me.dtpDateModifyBase.CustomFormat = "yyyy'/'MM'/'dd"
        Me.dtpDateModifyBase.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpDateModifyBase.Location = New System.Drawing.Point(82, 254)
        Me.dtpDateModifyBase.Name = "dtpDateModifyBase"
        Me.dtpDateModifyBase.Size = New System.Drawing.Size(83, 19)
        Me.dtpDateModifyBase.TabIndex = 25
        '
        'lblDate31
        '
        Me.lblDate31.AutoSize = True
        Me.lblDate31.Location = New System.Drawing.Point(33, 259)
        Me.lblDate31.Name = "lblDate31"
        Me.lblDate31.Size = New System.Drawing.Size(41, 12)
        Me.lblDate31.TabIndex = 24
        Me.lblDate31.Text = "基準日"
        '
        'nudDateCreateValue
        '
        Me.nudDateCreateValue.Location = New System.Drawing.Point(82, 166)
        Me.nudDateCreateValue.Maximum = New Decimal(New Integer() {365, 0, 0, 0})
        Me.nudDateCreateValue.Minimum = New Decimal(New Integer() {365, 0, 0, -2147483648})
        Me.nudDateCreateValue.Name = "nudDateCreateValue"
        Me.nudDateCreateValue.Size = New System.Drawing.Size(83, 19)
        Me.nudDateCreateValue.TabIndex = 21
        Me.nudDateCreateValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblDate22
        '
        Me.lblDate22.AutoSize = True
        Me.lblDate22.Location = New System.Drawing.Point(33, 168)
        Me.lblDate22.Name = "lblDate22"
        Me.lblDate22.Size = New System.Drawing.Size(29, 12)
        Me.lblDate22.TabIndex = 20
        Me.lblDate22.Text = "日数"
        '
        'lblDate20
        '
        Me.lblDate20.AutoSize = True
        Me.lblDate20.Location = New System.Drawing.Point(3, 122)
        Me.lblDate20.Name = "lblDate20"
        Me.lblDate20.Size = New System.Drawing.Size(65, 12)
        Me.lblDate20.TabIndex = 19
        Me.lblDate20.Text = "作成日範囲"
        '
        'lblDate10
        '
        Me.lblDate10.AutoSize = True
        Me.lblDate10.Location = New System.Drawing.Point(3, 3)
        Me.lblDate10.Name = "lblDate10"
        Me.lblDate10.Size = New System.Drawing.Size(65, 12)
        Me.lblDate10.TabIndex = 18
        Me.lblDate10.Text = "現在行情報"
        '
        'dtpDateCreateBase
        '
        Me.dtpDateCreateBase.CustomFormat = "yyyy'/'MM'/'dd"
        Me.dtpDateCreateBase.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpDateCreateBase.Location = New System.Drawing.Point(82, 141)
        Me.dtpDateCreateBase.Name = "dtpDateCreateBase"
        Me.dtpDateCreateBase.Size = New System.Drawing.Size(83, 19)
        Me.dtpDateCreateBase.TabIndex = 16
        '
        'lblDate21
        '
        Me.lblDate21.AutoSize = True
        Me.lblDate21.Location = New System.Drawing.Point(33, 146)
        Me.lblDate21.Name = "lblDate21"
        Me.lblDate21.Size = New System.Drawing.Size(41, 12)
        Me.lblDate21.TabIndex = 14
        Me.lblDate21.Text = "基準日"
        '
        'lblDate12
        '
        Me.lblDate12.AutoSize = True
        Me.lblDate12.Location = New System.Drawing.Point(33, 50)
        Me.lblDate12.Name = "lblDate12"
        Me.lblDate12.Size = New System.Drawing.Size(41, 12)
        Me.lblDate12.TabIndex = 11
        Me.lblDate12.Text = "更新日"
        '
        'lblDate11
        '
        Me.lblDate11.AutoSize = True
        Me.lblDate11.Location = New System.Drawing.Point(33, 25)
        Me.lblDate11.Name = "lblDate11"
        Me.lblDate11.Size = New System.Drawing.Size(41, 12)
        Me.lblDate11.TabIndex = 10
        Me.lblDate11.Text = "作成日"
        '
        'txtDateModify
        '
        Me.txtDateModify.Location = New System.Drawing.Point(80, 47)
        Me.txtDateModify.Name = "txtDateModify"
        Me.txtDateModify.ReadOnly = True
        Me.txtDateModify.Size = New System.Drawing.Size(89, 19)
        Me.txtDateModify.TabIndex = 9
        '
        'btnDateToday
        '
        Me.btnDateToday.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDateToday.Location = New System.Drawing.Point(196, 338)
        Me.btnDateToday.Name = "btnDateToday"
        Me.btnDateToday.Size = New System.Drawing.Size(84, 21)
        Me.btnDateToday.TabIndex = 8
        Me.btnDateToday.Tag = "1"
        Me.btnDateToday.Text = "本日指定"
        '
        'txtDateCreate
        '
        Me.txtDateCreate.Location = New System.Drawing.Point(80, 22)
        Me.txtDateCreate.Name = "txtDateCreate"
        Me.txtDateCreate.ReadOnly = True
        Me.txtDateCreate.Size = New System.Drawing.Size(89, 19)
        Me.txtDateCreate.TabIndex = 7
        '
        'tabpName
        '
        Me.tabpName.Controls.Add(Me.btnNameListClear)
        Me.tabpName.Controls.Add(Me.txtName)
        Me.tabpName.Controls.Add(Me.lstNames)
        Me.tabpName.Controls.Add(Me.btnNameAddName)
        Me.tabpName.Location = New System.Drawing.Point(4, 22)
        Me.tabpName.Name = "tabpName"
        Me.tabpName.Padding = New System.Windows.Forms.Padding(3)
        Me.tabpName.Size = New System.Drawing.Size(286, 362)
        Me.tabpName.TabIndex = 0
        Me.tabpName.Text = "名前"
        '
        'btnNameListClear
        '
        Me.btnNameListClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnNameListClear.Location = New System.Drawing.Point(196, 33)
        Me.btnNameListClear.Name = "btnNameListClear"
        Me.btnNameListClear.Size = New System.Drawing.Size(84, 21)
        Me.btnNameListClear.TabIndex = 6
        Me.btnNameListClear.Tag = "2"
        Me.btnNameListClear.Text = "一覧クリア"
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(6, 8)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(178, 19)
        Me.txtName.TabIndex = 5
        '
        'lstNames
        '
        Me.lstNames.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstNames.ContextMenuStrip = Me.cmsNamesList
        Me.lstNames.FormattingEnabled = True
        Me.lstNames.ItemHeight = 12
        Me.lstNames.Location = New System.Drawing.Point(6, 65)
        Me.lstNames.Name = "lstNames"
        Me.lstNames.Size = New System.Drawing.Size(274, 280)
        Me.lstNames.TabIndex = 4
        '
        'cmsNamesList
        '
        Me.cmsNamesList.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiNameDelete})
        Me.cmsNamesList.Name = "cmsNamesList"
        Me.cmsNamesList.Size = New System.Drawing.Size(101, 26)
        '
        'tsmiNameDelete
        '
        Me.tsmiNameDelete.Name = "tsmiNameDelete"
        Me.tsmiNameDelete.Size = New System.Drawing.Size(100, 22)
        Me.tsmiNameDelete.Text = "削除"
        '
        'btnNameAddName
        '
        Me.btnNameAddName.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnNameAddName.Location = New System.Drawing.Point(196, 6)
        Me.btnNameAddName.Name = "btnNameAddName"
        Me.btnNameAddName.Size = New System.Drawing.Size(84, 21)
        Me.btnNameAddName.TabIndex = 3
        Me.btnNameAddName.Tag = "1"
        Me.btnNameAddName.Text = "追加"
        '
        'tabpDirect
        '
        Me.tabpDirect.Controls.Add(Me.btnDirectAddType)
        Me.tabpDirect.Controls.Add(Me.btnDirectGet)
        Me.tabpDirect.Controls.Add(Me.btnDirectAddModifyDate)
        Me.tabpDirect.Controls.Add(Me.btnDirectAddCreateDate)
        Me.tabpDirect.Controls.Add(Me.btnDirectAddName)
        Me.tabpDirect.Controls.Add(Me.lblDirect1)
        Me.tabpDirect.Controls.Add(Me.txtFilterString)
        Me.tabpDirect.Location = New System.Drawing.Point(4, 22)
        Me.tabpDirect.Name = "tabpDirect"
        Me.tabpDirect.Padding = New System.Windows.Forms.Padding(3)
        Me.tabpDirect.Size = New System.Drawing.Size(286, 362)
        Me.tabpDirect.TabIndex = 1
        Me.tabpDirect.Text = "直接指定"
        '
        'btnDirectGet
        '
        Me.btnDirectGet.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDirectGet.Location = New System.Drawing.Point(196, 99)
        Me.btnDirectGet.Name = "btnDirectGet"
        Me.btnDirectGet.Size = New System.Drawing.Size(84, 21)
        Me.btnDirectGet.TabIndex = 7
        Me.btnDirectGet.Tag = ""
        Me.btnDirectGet.Text = "現在値取得"
        '
        'btnDirectAddModifyDate
        '
        Me.btnDirectAddModifyDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDirectAddModifyDate.Location = New System.Drawing.Point(196, 70)
        Me.btnDirectAddModifyDate.Name = "btnDirectAddModifyDate"
        Me.btnDirectAddModifyDate.Size = New System.Drawing.Size(84, 21)
        Me.btnDirectAddModifyDate.TabIndex = 4
        Me.btnDirectAddModifyDate.Tag = "4"
        Me.btnDirectAddModifyDate.Text = "更新日追加"
        '
        'btnDirectAddCreateDate
        '
        Me.btnDirectAddCreateDate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDirectAddCreateDate.Location = New System.Drawing.Point(196, 49)
        Me.btnDirectAddCreateDate.Name = "btnDirectAddCreateDate"
        Me.btnDirectAddCreateDate.Size = New System.Drawing.Size(84, 21)
        Me.btnDirectAddCreateDate.TabIndex = 3
        Me.btnDirectAddCreateDate.Tag = "3"
        Me.btnDirectAddCreateDate.Text = "作成日追加"
        '
        'btnDirectAddName
        '
        Me.btnDirectAddName.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDirectAddName.Location = New System.Drawing.Point(196, 7)
        Me.btnDirectAddName.Name = "btnDirectAddName"
        Me.btnDirectAddName.Size = New System.Drawing.Size(84, 21)
        Me.btnDirectAddName.TabIndex = 2
        Me.btnDirectAddName.Tag = "1"
        Me.btnDirectAddName.Text = "名前追加"
        '
        'lblDirect1
        '
        Me.lblDirect1.AutoSize = True
        Me.lblDirect1.Location = New System.Drawing.Point(6, 7)
        Me.lblDirect1.Name = "lblDirect1"
        Me.lblDirect1.Size = New System.Drawing.Size(179, 84)
        Me.lblDirect1.TabIndex = 1
        Me.lblDirect1.Text = "行フィルタ文字列を直接指定します。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "各フィールド名は" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "　　　　名前 = '" & _
            "name'" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "　　　　タイプ  = 'type'" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & _
            "　　　　作成日 = 'create_date'" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "　　　　更新日 = 'modify_date'" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "になります。"
        '
        'txtFilterString
        '
        Me.txtFilterString.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFilterString.Location = New System.Drawing.Point(6, 129)
        Me.txtFilterString.Multiline = True
        Me.txtFilterString.Name = "txtFilterString"
        Me.txtFilterString.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtFilterString.Size = New System.Drawing.Size(277, 227)
        Me.txtFilterString.TabIndex = 0
        '
        'dgvList
        '
        Me.dgvList.AllowUserToAddRows = False
        Me.dgvList.AllowUserToDeleteRows = False
        Me.dgvList.AllowUserToResizeRows = False
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvList.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.clmnObjectId, Me.clmnName, Me.clmnType, Me.clmnCreate, Me.clmnModify})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvList.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgvList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvList.Location = New System.Drawing.Point(3, 3)
        Me.dgvList.Name = "dgvList"
        Me.dgvList.ReadOnly = True
        Me.dgvList.RowHeadersVisible = False
        Me.dgvList.RowTemplate.Height = 21
        Me.dgvList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvList.Size = New System.Drawing.Size(275, 388)
        Me.dgvList.TabIndex = 3
        '
        'btnTmpClear
        '
        Me.btnTmpClear.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnTmpClear.Location = New System.Drawing.Point(79, 3)
        Me.btnTmpClear.Name = "btnTmpClear"
        Me.btnTmpClear.Size = New System.Drawing.Size(70, 21)
        Me.btnTmpClear.TabIndex = 5
        Me.btnTmpClear.Tag = ""
        Me.btnTmpClear.Text = "一時クリア"
        '
        'btnTmpSet
        '
        Me.btnTmpSet.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnTmpSet.Location = New System.Drawing.Point(3, 3)
        Me.btnTmpSet.Name = "btnTmpSet"
        Me.btnTmpSet.Size = New System.Drawing.Size(70, 21)
        Me.btnTmpSet.TabIndex = 6
        Me.btnTmpSet.Tag = ""
        Me.btnTmpSet.Text = "一時適用"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 5
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.btnTmpSet, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnTmpClear, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(12, 409)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(384, 27)
        Me.TableLayoutPanel1.TabIndex = 2
        '
        'clmnObjectId
        '
        Me.clmnObjectId.DataPropertyName = "object_id"
        Me.clmnObjectId.HeaderText = "ID"
        Me.clmnObjectId.Name = "clmnObjectId"
        Me.clmnObjectId.ReadOnly = True
        Me.clmnObjectId.Visible = False
        '
        'clmnName
        '
        Me.clmnName.DataPropertyName = "name"
        Me.clmnName.HeaderText = "名前"
        Me.clmnName.Name = "clmnName"
        Me.clmnName.ReadOnly = True
        Me.clmnName.Width = 130
        '
        'clmnType
        '
        Me.clmnType.DataPropertyName = "type"
        Me.clmnType.HeaderText = "タイプ"
        Me.clmnType.Name = "clmnType"
        Me.clmnType.ReadOnly = True
        '
        'clmnCreate
        '
        Me.clmnCreate.DataPropertyName = "create_date"
        Me.clmnCreate.HeaderText = "作成日"
        Me.clmnCreate.Name = "clmnCreate"
        Me.clmnCreate.ReadOnly = True
        Me.clmnCreate.Width = 131
        '
        'clmnModify
        '
        Me.clmnModify.DataPropertyName = "modify_date"
        Me.clmnModify.HeaderText = "更新日"
        Me.clmnModify.Name = "clmnModify"
        Me.clmnModify.ReadOnly = True
        Me.clmnModify.Width = 130
        '
        'btnDirectAddType
        '
        Me.btnDirectAddType.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDirectAddType.Location = New System.Drawing.Point(196, 28)
        Me.btnDirectAddType.Name = "btnDirectAddType"
        Me.btnDirectAddType.Size = New System.Drawing.Size(84, 21)
        Me.btnDirectAddType.TabIndex = 8
        Me.btnDirectAddType.Tag = "2"
        Me.btnDirectAddType.Text = "タイプ追加"
        '
        'FilterDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(605, 447)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.tlpnlMain)
        Me.Controls.Add(Me.tlpnlDefault)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(621, 484)
        Me.Name = "FilterDialog"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "フィルタ設定"
        Me.tlpnlDefault.ResumeLayout(False)
        Me.tlpnlMain.ResumeLayout(False)
        Me.tabcSettings.ResumeLayout(False)
        Me.tabpDate.ResumeLayout(False)
        Me.tabpDate.PerformLayout()
        Me.tlpnlDateModifyMode.ResumeLayout(False)
        Me.tlpnlDateModifyMode.PerformLayout()
        Me.tlpnlDateCreateMode.ResumeLayout(False)
        Me.tlpnlDateCreateMode.PerformLayout()
        CType(Me.nudDateModifyValue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nudDateCreateValue, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabpName.ResumeLayout(False)
        Me.tabpName.PerformLayout()
        Me.cmsNamesList.ResumeLayout(False)
        Me.tabpDirect.ResumeLayout(False)
        Me.tabpDirect.PerformLayout()
        CType(Me.dgvList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tlpnlDefault As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents tlpnlMain As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents dgvList As System.Windows.Forms.DataGridView
    Friend WithEvents tabcSettings As System.Windows.Forms.TabControl
    Friend WithEvents tabpName As System.Windows.Forms.TabPage
    Friend WithEvents tabpDirect As System.Windows.Forms.TabPage
    Friend WithEvents txtFilterString As System.Windows.Forms.TextBox
    Friend WithEvents lblDirect1 As System.Windows.Forms.Label
    Friend WithEvents btnDirectAddName As System.Windows.Forms.Button
    Friend WithEvents btnDirectAddModifyDate As System.Windows.Forms.Button
    Friend WithEvents btnDirectAddCreateDate As System.Windows.Forms.Button
    Friend WithEvents btnTmpClear As System.Windows.Forms.Button
    Friend WithEvents btnTmpSet As System.Windows.Forms.Button
    Friend WithEvents btnDirectGet As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnNameAddName As System.Windows.Forms.Button
    Friend WithEvents lstNames As System.Windows.Forms.ListBox
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents btnNameListClear As System.Windows.Forms.Button
    Friend WithEvents cmsNamesList As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmiNameDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tabpDate As System.Windows.Forms.TabPage
    Friend WithEvents txtDateCreate As System.Windows.Forms.TextBox
    Friend WithEvents btnDateToday As System.Windows.Forms.Button
    Friend WithEvents txtDateModify As System.Windows.Forms.TextBox
    Friend WithEvents lblDate12 As System.Windows.Forms.Label
    Friend WithEvents lblDate11 As System.Windows.Forms.Label
    Friend WithEvents lblDate10 As System.Windows.Forms.Label
    Friend WithEvents dtpDateCreateBase As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblDate21 As System.Windows.Forms.Label
    Friend WithEvents lblDate20 As System.Windows.Forms.Label
    Friend WithEvents lblDate22 As System.Windows.Forms.Label
    Friend WithEvents nudDateCreateValue As System.Windows.Forms.NumericUpDown
    Friend WithEvents nudDateModifyValue As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblDate32 As System.Windows.Forms.Label
    Friend WithEvents lblDate30 As System.Windows.Forms.Label
    Friend WithEvents dtpDateModifyBase As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblDate31 As System.Windows.Forms.Label
    Friend WithEvents tlpnlDateModifyMode As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents chkDateModifyMode0 As System.Windows.Forms.CheckBox
    Friend WithEvents chkDateModifyMode1 As System.Windows.Forms.CheckBox
    Friend WithEvents tlpnlDateCreateMode As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents chkDateCreateMode0 As System.Windows.Forms.CheckBox
    Friend WithEvents chkDateCreateMode1 As System.Windows.Forms.CheckBox
    Friend WithEvents clmnObjectId As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clmnName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clmnType As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clmnCreate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents clmnModify As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnDirectAddType As System.Windows.Forms.Button

End Class
