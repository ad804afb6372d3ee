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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Me.cmsList = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiListSearch = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiListFilterSet = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiListFilterClear = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiListSaveList = New System.Windows.Forms.ToolStripMenuItem()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.fbdSelectFolder = New System.Windows.Forms.FolderBrowserDialog()
        Me.stsBar = New System.Windows.Forms.StatusStrip()
        Me.tsbConnect = New System.Windows.Forms.ToolStripButton()
        Me.tscbConnectSet = New System.Windows.Forms.ToolStripComboBox()
        Me.tsslMessage = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tspbRunning = New System.Windows.Forms.ToolStripProgressBar()
        Me.pnlLists = New System.Windows.Forms.Panel()
        Me.pnlStoredView = New System.Windows.Forms.Panel()
        Me.slgList2 = New Global.DbAdmin.SystemListGrid()
        Me.SplitterLists1 = New System.Windows.Forms.Splitter()
        Me.slgList1 = New Global.DbAdmin.SystemListGrid()
        Me.SplitterPanels = New System.Windows.Forms.Splitter()
        Me.pnlObjects = New System.Windows.Forms.Panel()
        Me.silObjects = New Global.DbAdmin.SystemInfoTreeView()
        Me.lblObjects = New System.Windows.Forms.Label()
        Me.fdSelectFont = New System.Windows.Forms.FontDialog()
        Me.tsmiFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiFileNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiFileOpen = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiFileSaveAsList = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiQuit = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiFind = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiView = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiFilterConfig = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiFilterSet = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiFilterClear = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiViewObjects = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiViewStoreds = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiViewViews = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiSetting = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiSettingConnect = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiFontChange = New System.Windows.Forms.ToolStripMenuItem()
        Me.WindowsMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.CascadeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TileVerticalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TileHorizontalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CloseAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.msMain = New System.Windows.Forms.MenuStrip()
        Me.SystemListGrid1 = New Global.DbAdmin.SystemListGrid()
        Me.cmsList.SuspendLayout()
        Me.stsBar.SuspendLayout()
        Me.pnlLists.SuspendLayout()
        Me.pnlStoredView.SuspendLayout()
        Me.pnlObjects.SuspendLayout()
        Me.msMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmsList
        '
        Me.cmsList.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiListSearch, Me.ToolStripSeparator8, Me.tsmiListFilterSet, Me.tsmiListFilterClear, Me.ToolStripSeparator7, Me.tsmiListSaveList})
        Me.cmsList.Name = "cmsNamesList"
        Me.cmsList.Size = New System.Drawing.Size(149, 104)
        '
        'tsmiListSearch
        '
        Me.tsmiListSearch.Name = "tsmiListSearch"
        Me.tsmiListSearch.Size = New System.Drawing.Size(148, 22)
        Me.tsmiListSearch.Text = "文字列検索"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(145, 6)
        '
        'tsmiListFilterSet
        '
        Me.tsmiListFilterSet.Name = "tsmiListFilterSet"
        Me.tsmiListFilterSet.Size = New System.Drawing.Size(148, 22)
        Me.tsmiListFilterSet.Text = "フィルタ"
        '
        'tsmiListFilterClear
        '
        Me.tsmiListFilterClear.Name = "tsmiListFilterClear"
        Me.tsmiListFilterClear.Size = New System.Drawing.Size(148, 22)
        Me.tsmiListFilterClear.Text = "フィルタ解除"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(145, 6)
        '
        'tsmiListSaveList
        '
        Me.tsmiListSaveList.Name = "tsmiListSaveList"
        Me.tsmiListSaveList.Size = New System.Drawing.Size(148, 22)
        Me.tsmiListSaveList.Text = "一覧保存"
        '
        'Splitter1
        '
        Me.Splitter1.BackColor = System.Drawing.Color.Gray
        Me.Splitter1.Location = New System.Drawing.Point(320, 26)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(3, 627)
        Me.Splitter1.TabIndex = 9
        Me.Splitter1.TabStop = False
        '
        'stsBar
        '
        Me.stsBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbConnect, Me.tscbConnectSet, Me.tsslMessage, Me.tspbRunning})
        Me.stsBar.Location = New System.Drawing.Point(0, 653)
        Me.stsBar.Name = "stsBar"
        Me.stsBar.Size = New System.Drawing.Size(1008, 30)
        Me.stsBar.TabIndex = 14
        Me.stsBar.Text = "StatusStrip1"
        '
        'tsbConnect
        '
        Me.tsbConnect.AutoSize = False
        Me.tsbConnect.CheckOnClick = True
        Me.tsbConnect.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbConnect.Image = CType(resources.GetObject("tsbConnect.Image"), System.Drawing.Image)
        Me.tsbConnect.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbConnect.Name = "tsbConnect"
        Me.tsbConnect.Size = New System.Drawing.Size(36, 28)
        Me.tsbConnect.Text = "接続"
        '
        'tscbConnectSet
        '
        Me.tscbConnectSet.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tscbConnectSet.Name = "tscbConnectSet"
        Me.tscbConnectSet.Size = New System.Drawing.Size(250, 30)
        '
        'tsslMessage
        '
        Me.tsslMessage.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsslMessage.Name = "tsslMessage"
        Me.tsslMessage.Size = New System.Drawing.Size(705, 25)
        Me.tsslMessage.Spring = True
        Me.tsslMessage.Text = "tsslMessage"
        Me.tsslMessage.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tspbRunning
        '
        Me.tspbRunning.Name = "tspbRunning"
        Me.tspbRunning.Size = New System.Drawing.Size(100, 24)
        Me.tspbRunning.Visible = False
        '
        'pnlLists
        '
        Me.pnlLists.Controls.Add(Me.pnlStoredView)
        Me.pnlLists.Controls.Add(Me.SplitterPanels)
        Me.pnlLists.Controls.Add(Me.pnlObjects)
        Me.pnlLists.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlLists.Location = New System.Drawing.Point(0, 26)
        Me.pnlLists.Name = "pnlLists"
        Me.pnlLists.Size = New System.Drawing.Size(320, 627)
        Me.pnlLists.TabIndex = 16
        Me.pnlLists.Visible = False
        '
        'pnlStoredView
        '
        Me.pnlStoredView.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.pnlStoredView.Controls.Add(Me.slgList2)
        Me.pnlStoredView.Controls.Add(Me.SplitterLists1)
        Me.pnlStoredView.Controls.Add(Me.slgList1)
        Me.pnlStoredView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlStoredView.Location = New System.Drawing.Point(163, 0)
        Me.pnlStoredView.Name = "pnlStoredView"
        Me.pnlStoredView.Size = New System.Drawing.Size(157, 627)
        Me.pnlStoredView.TabIndex = 19
        Me.pnlStoredView.Visible = False
        '
        'slgList2
        '
        Me.slgList2.ContextMenuStrip = Me.cmsList
        Me.slgList2.DataSource = Nothing
        Me.slgList2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.slgList2.Location = New System.Drawing.Point(0, 234)
        Me.slgList2.Name = "slgList2"
        Me.slgList2.Size = New System.Drawing.Size(157, 393)
        Me.slgList2.TabIndex = 16
        '
        'SplitterLists1
        '
        Me.SplitterLists1.BackColor = System.Drawing.Color.Gray
        Me.SplitterLists1.Dock = System.Windows.Forms.DockStyle.Top
        Me.SplitterLists1.Location = New System.Drawing.Point(0, 231)
        Me.SplitterLists1.Name = "SplitterLists1"
        Me.SplitterLists1.Size = New System.Drawing.Size(157, 3)
        Me.SplitterLists1.TabIndex = 18
        Me.SplitterLists1.TabStop = False
        '
        'slgList1
        '
        Me.slgList1.ContextMenuStrip = Me.cmsList
        Me.slgList1.DataSource = Nothing
        Me.slgList1.Dock = System.Windows.Forms.DockStyle.Top
        Me.slgList1.Location = New System.Drawing.Point(0, 0)
        Me.slgList1.Name = "slgList1"
        Me.slgList1.Size = New System.Drawing.Size(157, 231)
        Me.slgList1.TabIndex = 17
        '
        'SplitterPanels
        '
        Me.SplitterPanels.BackColor = System.Drawing.Color.Gray
        Me.SplitterPanels.Location = New System.Drawing.Point(160, 0)
        Me.SplitterPanels.Name = "SplitterPanels"
        Me.SplitterPanels.Size = New System.Drawing.Size(3, 627)
        Me.SplitterPanels.TabIndex = 19
        Me.SplitterPanels.TabStop = False
        '
        'pnlObjects
        '
        Me.pnlObjects.Controls.Add(Me.silObjects)
        Me.pnlObjects.Controls.Add(Me.lblObjects)
        Me.pnlObjects.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlObjects.Location = New System.Drawing.Point(0, 0)
        Me.pnlObjects.Name = "pnlObjects"
        Me.pnlObjects.Size = New System.Drawing.Size(160, 627)
        Me.pnlObjects.TabIndex = 19
        Me.pnlObjects.Visible = False
        '
        'silObjects
        '
        Me.silObjects.Dock = System.Windows.Forms.DockStyle.Fill
        Me.silObjects.Location = New System.Drawing.Point(0, 14)
        Me.silObjects.Name = "silObjects"
        Me.silObjects.Size = New System.Drawing.Size(160, 613)
        Me.silObjects.TabIndex = 2
        '
        'lblObjects
        '
        Me.lblObjects.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblObjects.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblObjects.Location = New System.Drawing.Point(0, 0)
        Me.lblObjects.Name = "lblObjects"
        Me.lblObjects.Size = New System.Drawing.Size(160, 14)
        Me.lblObjects.TabIndex = 1
        Me.lblObjects.Text = "オブジェクト一覧"
        '
        'fdSelectFont
        '
        Me.fdSelectFont.AllowVerticalFonts = False
        Me.fdSelectFont.ShowEffects = False
        '
        'tsmiFile
        '
        Me.tsmiFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiFileNew, Me.tsmiFileOpen, Me.ToolStripSeparator1, Me.tsmiFileSaveAsList, Me.ToolStripSeparator3, Me.tsmiQuit})
        Me.tsmiFile.Name = "tsmiFile"
        Me.tsmiFile.Size = New System.Drawing.Size(85, 22)
        Me.tsmiFile.Text = "ファイル(&F)"
        '
        'tsmiFileNew
        '
        Me.tsmiFileNew.Image = CType(resources.GetObject("tsmiFileNew.Image"), System.Drawing.Image)
        Me.tsmiFileNew.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsmiFileNew.Name = "tsmiFileNew"
        Me.tsmiFileNew.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.tsmiFileNew.Size = New System.Drawing.Size(172, 22)
        Me.tsmiFileNew.Text = "新規作成"
        '
        'tsmiFileOpen
        '
        Me.tsmiFileOpen.Image = CType(resources.GetObject("tsmiFileOpen.Image"), System.Drawing.Image)
        Me.tsmiFileOpen.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsmiFileOpen.Name = "tsmiFileOpen"
        Me.tsmiFileOpen.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.tsmiFileOpen.Size = New System.Drawing.Size(172, 22)
        Me.tsmiFileOpen.Text = "開く"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(169, 6)
        '
        'tsmiFileSaveAsList
        '
        Me.tsmiFileSaveAsList.Name = "tsmiFileSaveAsList"
        Me.tsmiFileSaveAsList.Size = New System.Drawing.Size(172, 22)
        Me.tsmiFileSaveAsList.Text = "一覧を保存"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(169, 6)
        '
        'tsmiQuit
        '
        Me.tsmiQuit.Name = "tsmiQuit"
        Me.tsmiQuit.Size = New System.Drawing.Size(172, 22)
        Me.tsmiQuit.Text = "終了"
        '
        'tsmiEdit
        '
        Me.tsmiEdit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiFind})
        Me.tsmiEdit.Name = "tsmiEdit"
        Me.tsmiEdit.Size = New System.Drawing.Size(61, 22)
        Me.tsmiEdit.Text = "編集(&E)"
        '
        'tsmiFind
        '
        Me.tsmiFind.Name = "tsmiFind"
        Me.tsmiFind.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.tsmiFind.Size = New System.Drawing.Size(163, 22)
        Me.tsmiFind.Text = "検索(&F)"
        '
        'tsmiView
        '
        Me.tsmiView.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiFilterConfig, Me.ToolStripSeparator9, Me.tsmiViewObjects, Me.tsmiViewStoreds, Me.tsmiViewViews})
        Me.tsmiView.Name = "tsmiView"
        Me.tsmiView.Size = New System.Drawing.Size(62, 22)
        Me.tsmiView.Text = "表示(&V)"
        '
        'tsmiFilterConfig
        '
        Me.tsmiFilterConfig.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiFilterSet, Me.tsmiFilterClear})
        Me.tsmiFilterConfig.Name = "tsmiFilterConfig"
        Me.tsmiFilterConfig.Size = New System.Drawing.Size(172, 22)
        Me.tsmiFilterConfig.Text = "フィルタ"
        '
        'tsmiFilterSet
        '
        Me.tsmiFilterSet.Name = "tsmiFilterSet"
        Me.tsmiFilterSet.Size = New System.Drawing.Size(100, 22)
        Me.tsmiFilterSet.Text = "設定"
        '
        'tsmiFilterClear
        '
        Me.tsmiFilterClear.Name = "tsmiFilterClear"
        Me.tsmiFilterClear.Size = New System.Drawing.Size(100, 22)
        Me.tsmiFilterClear.Text = "解除"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(169, 6)
        '
        'tsmiViewObjects
        '
        Me.tsmiViewObjects.Name = "tsmiViewObjects"
        Me.tsmiViewObjects.Size = New System.Drawing.Size(172, 22)
        Me.tsmiViewObjects.Text = "オブジェクト一覧"
        '
        'tsmiViewStoreds
        '
        Me.tsmiViewStoreds.Checked = True
        Me.tsmiViewStoreds.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tsmiViewStoreds.Name = "tsmiViewStoreds"
        Me.tsmiViewStoreds.Size = New System.Drawing.Size(172, 22)
        Me.tsmiViewStoreds.Text = "ストアド一覧"
        '
        'tsmiViewViews
        '
        Me.tsmiViewViews.Name = "tsmiViewViews"
        Me.tsmiViewViews.Size = New System.Drawing.Size(172, 22)
        Me.tsmiViewViews.Text = "ビュー一覧"
        '
        'tsmiSetting
        '
        Me.tsmiSetting.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiSettingConnect, Me.tsmiFontChange})
        Me.tsmiSetting.Name = "tsmiSetting"
        Me.tsmiSetting.Size = New System.Drawing.Size(62, 22)
        Me.tsmiSetting.Text = "設定(&S)"
        '
        'tsmiSettingConnect
        '
        Me.tsmiSettingConnect.Name = "tsmiSettingConnect"
        Me.tsmiSettingConnect.Size = New System.Drawing.Size(148, 22)
        Me.tsmiSettingConnect.Text = "接続(&C)"
        '
        'tsmiFontChange
        '
        Me.tsmiFontChange.Name = "tsmiFontChange"
        Me.tsmiFontChange.Size = New System.Drawing.Size(148, 22)
        Me.tsmiFontChange.Text = "フォント変更"
        '
        'WindowsMenu
        '
        Me.WindowsMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CascadeToolStripMenuItem, Me.TileVerticalToolStripMenuItem, Me.TileHorizontalToolStripMenuItem, Me.CloseAllToolStripMenuItem, Me.ToolStripSeparator2})
        Me.WindowsMenu.Name = "WindowsMenu"
        Me.WindowsMenu.Size = New System.Drawing.Size(102, 22)
        Me.WindowsMenu.Text = "ウィンドウ(&W)"
        '
        'CascadeToolStripMenuItem
        '
        Me.CascadeToolStripMenuItem.Name = "CascadeToolStripMenuItem"
        Me.CascadeToolStripMenuItem.Size = New System.Drawing.Size(191, 22)
        Me.CascadeToolStripMenuItem.Text = "重ねて表示(&C)"
        '
        'TileVerticalToolStripMenuItem
        '
        Me.TileVerticalToolStripMenuItem.Name = "TileVerticalToolStripMenuItem"
        Me.TileVerticalToolStripMenuItem.Size = New System.Drawing.Size(191, 22)
        Me.TileVerticalToolStripMenuItem.Text = "左右に並べて表示(&V)"
        '
        'TileHorizontalToolStripMenuItem
        '
        Me.TileHorizontalToolStripMenuItem.Name = "TileHorizontalToolStripMenuItem"
        Me.TileHorizontalToolStripMenuItem.Size = New System.Drawing.Size(191, 22)
        Me.TileHorizontalToolStripMenuItem.Text = "上下に並べて表示(&H)"
        '
        'CloseAllToolStripMenuItem
        '
        Me.CloseAllToolStripMenuItem.Name = "CloseAllToolStripMenuItem"
        Me.CloseAllToolStripMenuItem.Size = New System.Drawing.Size(191, 22)
        Me.CloseAllToolStripMenuItem.Text = "すべて閉じる(&L)"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(188, 6)
        '
        'msMain
        '
        Me.msMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiFile, Me.tsmiEdit, Me.tsmiView, Me.tsmiSetting, Me.WindowsMenu})
        Me.msMain.Location = New System.Drawing.Point(0, 0)
        Me.msMain.MdiWindowListItem = Me.WindowsMenu
        Me.msMain.Name = "msMain"
        Me.msMain.Size = New System.Drawing.Size(1008, 26)
        Me.msMain.TabIndex = 11
        Me.msMain.Text = "msMain"
        '
        'SystemListGrid1
        '
        Me.SystemListGrid1.DataSource = Nothing
        Me.SystemListGrid1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SystemListGrid1.Location = New System.Drawing.Point(0, 0)
        Me.SystemListGrid1.Name = "SystemListGrid1"
        Me.SystemListGrid1.Size = New System.Drawing.Size(202, 231)
        Me.SystemListGrid1.TabIndex = 17
        Me.SystemListGrid1.Visible = False
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1008, 683)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.pnlLists)
        Me.Controls.Add(Me.stsBar)
        Me.Controls.Add(Me.msMain)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.msMain
        Me.Name = "MainForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "SQL Server Tool"
        Me.cmsList.ResumeLayout(False)
        Me.stsBar.ResumeLayout(False)
        Me.stsBar.PerformLayout()
        Me.pnlLists.ResumeLayout(False)
        Me.pnlStoredView.ResumeLayout(False)
        Me.pnlObjects.ResumeLayout(False)
        Me.msMain.ResumeLayout(False)
        Me.msMain.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents fbdSelectFolder As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents stsBar As System.Windows.Forms.StatusStrip
    Friend WithEvents tsslMessage As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tspbRunning As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents tsbConnect As System.Windows.Forms.ToolStripButton
    Friend WithEvents tscbConnectSet As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents cmsList As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmiListSearch As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiListFilterSet As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiListFilterClear As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmiListSaveList As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pnlLists As System.Windows.Forms.Panel
    Friend WithEvents slgList1 As Global.DbAdmin.SystemListGrid
    Friend WithEvents SplitterLists1 As System.Windows.Forms.Splitter
    Friend WithEvents slgList2 As Global.DbAdmin.SystemListGrid
    Friend WithEvents SystemListGrid1 As Global.DbAdmin.SystemListGrid
    Friend WithEvents pnlObjects As System.Windows.Forms.Panel
    Friend WithEvents SplitterPanels As System.Windows.Forms.Splitter
    Friend WithEvents pnlStoredView As System.Windows.Forms.Panel
    Friend WithEvents silObjects As Global.DbAdmin.SystemInfoTreeView
    Friend WithEvents lblObjects As System.Windows.Forms.Label
    Friend WithEvents fdSelectFont As System.Windows.Forms.FontDialog
    Friend WithEvents tsmiFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiFileNew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiFileOpen As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmiFileSaveAsList As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmiQuit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiFind As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiFilterConfig As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiFilterSet As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiFilterClear As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmiViewObjects As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiViewStoreds As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiViewViews As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiSetting As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiSettingConnect As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiFontChange As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WindowsMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CascadeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TileVerticalToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TileHorizontalToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CloseAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents msMain As System.Windows.Forms.MenuStrip
End Class
