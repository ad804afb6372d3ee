<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SqlTextForm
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

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SqlTextForm))
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.pnlBottom = New System.Windows.Forms.Panel()
        Me.pnlGrid = New System.Windows.Forms.Panel()
        Me.msChild = New System.Windows.Forms.MenuStrip()
        Me.tsmiFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiFileOverwrite = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiFileSaveAsName = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiFilePreview = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiFilePrint = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiUndo = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiRedo = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiCut = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiPaste = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiSelectAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiExecute = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiResultHide = New System.Windows.Forms.ToolStripMenuItem()
        Me.ofdSelectFile = New System.Windows.Forms.OpenFileDialog()
        Me.rtbSQL = New DbTools.SqlTextBox()
        Me.tcMain = New System.Windows.Forms.TabControl()
        Me.tpResult = New System.Windows.Forms.TabPage()
        Me.tpMessage = New System.Windows.Forms.TabPage()
        Me.rtbMessage = New System.Windows.Forms.RichTextBox()
        Me.pnlBottom.SuspendLayout()
        Me.msChild.SuspendLayout()
        Me.tcMain.SuspendLayout()
        Me.tpResult.SuspendLayout()
        Me.tpMessage.SuspendLayout()
        Me.SuspendLayout()
        '
        'Splitter1
        '
        Me.Splitter1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Splitter1.Location = New System.Drawing.Point(0, 299)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(612, 3)
        Me.Splitter1.TabIndex = 5
        Me.Splitter1.TabStop = False
        '
        'pnlBottom
        '
        Me.pnlBottom.AutoScroll = True
        Me.pnlBottom.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.pnlBottom.Controls.Add(Me.tcMain)
        Me.pnlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBottom.Location = New System.Drawing.Point(0, 302)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(612, 121)
        Me.pnlBottom.TabIndex = 6
        Me.pnlBottom.Visible = False
        '
        'pnlGrid
        '
        Me.pnlGrid.Location = New System.Drawing.Point(0, 0)
        Me.pnlGrid.Name = "pnlGrid"
        Me.pnlGrid.Size = New System.Drawing.Size(598, 95)
        Me.pnlGrid.TabIndex = 7
        '
        'msChild
        '
        Me.msChild.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiFile, Me.tsmiEdit, Me.tsmiExecute})
        Me.msChild.Location = New System.Drawing.Point(0, 0)
        Me.msChild.Name = "msChild"
        Me.msChild.Size = New System.Drawing.Size(612, 26)
        Me.msChild.TabIndex = 12
        Me.msChild.Text = "msChild"
        Me.msChild.Visible = False
        '
        'tsmiFile
        '
        Me.tsmiFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiFileOverwrite, Me.tsmiFileSaveAsName, Me.ToolStripSeparator2, Me.tsmiFilePreview, Me.tsmiFilePrint})
        Me.tsmiFile.MergeAction = System.Windows.Forms.MergeAction.MatchOnly
        Me.tsmiFile.MergeIndex = 3
        Me.tsmiFile.Name = "tsmiFile"
        Me.tsmiFile.Size = New System.Drawing.Size(85, 22)
        Me.tsmiFile.Text = "ファイル(&F)"
        '
        'tsmiFileOverwrite
        '
        Me.tsmiFileOverwrite.Image = CType(resources.GetObject("tsmiFileOverwrite.Image"), System.Drawing.Image)
        Me.tsmiFileOverwrite.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsmiFileOverwrite.MergeAction = System.Windows.Forms.MergeAction.Insert
        Me.tsmiFileOverwrite.MergeIndex = 3
        Me.tsmiFileOverwrite.Name = "tsmiFileOverwrite"
        Me.tsmiFileOverwrite.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.tsmiFileOverwrite.Size = New System.Drawing.Size(183, 22)
        Me.tsmiFileOverwrite.Text = "上書き保存"
        '
        'tsmiFileSaveAsName
        '
        Me.tsmiFileSaveAsName.MergeAction = System.Windows.Forms.MergeAction.Insert
        Me.tsmiFileSaveAsName.MergeIndex = 4
        Me.tsmiFileSaveAsName.Name = "tsmiFileSaveAsName"
        Me.tsmiFileSaveAsName.Size = New System.Drawing.Size(183, 22)
        Me.tsmiFileSaveAsName.Text = "名前を付けて保存"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.MergeAction = System.Windows.Forms.MergeAction.Insert
        Me.ToolStripSeparator2.MergeIndex = 5
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(180, 6)
        Me.ToolStripSeparator2.Visible = False
        '
        'tsmiFilePreview
        '
        Me.tsmiFilePreview.Image = CType(resources.GetObject("tsmiFilePreview.Image"), System.Drawing.Image)
        Me.tsmiFilePreview.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsmiFilePreview.MergeAction = System.Windows.Forms.MergeAction.Insert
        Me.tsmiFilePreview.MergeIndex = 6
        Me.tsmiFilePreview.Name = "tsmiFilePreview"
        Me.tsmiFilePreview.Size = New System.Drawing.Size(183, 22)
        Me.tsmiFilePreview.Text = "印刷プレビュー"
        Me.tsmiFilePreview.Visible = False
        '
        'tsmiFilePrint
        '
        Me.tsmiFilePrint.Image = CType(resources.GetObject("tsmiFilePrint.Image"), System.Drawing.Image)
        Me.tsmiFilePrint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsmiFilePrint.MergeAction = System.Windows.Forms.MergeAction.Insert
        Me.tsmiFilePrint.MergeIndex = 7
        Me.tsmiFilePrint.Name = "tsmiFilePrint"
        Me.tsmiFilePrint.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.tsmiFilePrint.Size = New System.Drawing.Size(183, 22)
        Me.tsmiFilePrint.Text = "印刷"
        Me.tsmiFilePrint.Visible = False
        '
        'tsmiEdit
        '
        Me.tsmiEdit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator1, Me.tsmiUndo, Me.tsmiRedo, Me.ToolStripSeparator4, Me.tsmiCut, Me.tsmiCopy, Me.tsmiPaste, Me.ToolStripSeparator6, Me.tsmiSelectAll})
        Me.tsmiEdit.MergeAction = System.Windows.Forms.MergeAction.MatchOnly
        Me.tsmiEdit.Name = "tsmiEdit"
        Me.tsmiEdit.Size = New System.Drawing.Size(61, 22)
        Me.tsmiEdit.Text = "編集(&E)"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.MergeIndex = 0
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(198, 6)
        Me.ToolStripSeparator1.Visible = False
        '
        'tsmiUndo
        '
        Me.tsmiUndo.Image = CType(resources.GetObject("tsmiUndo.Image"), System.Drawing.Image)
        Me.tsmiUndo.ImageTransparentColor = System.Drawing.Color.Black
        Me.tsmiUndo.Name = "tsmiUndo"
        Me.tsmiUndo.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Z), System.Windows.Forms.Keys)
        Me.tsmiUndo.Size = New System.Drawing.Size(201, 22)
        Me.tsmiUndo.Text = "元に戻す(&U)"
        Me.tsmiUndo.Visible = False
        '
        'tsmiRedo
        '
        Me.tsmiRedo.Image = CType(resources.GetObject("tsmiRedo.Image"), System.Drawing.Image)
        Me.tsmiRedo.ImageTransparentColor = System.Drawing.Color.Black
        Me.tsmiRedo.MergeIndex = 0
        Me.tsmiRedo.Name = "tsmiRedo"
        Me.tsmiRedo.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Y), System.Windows.Forms.Keys)
        Me.tsmiRedo.Size = New System.Drawing.Size(201, 22)
        Me.tsmiRedo.Text = "やり直し(&R)"
        Me.tsmiRedo.Visible = False
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(198, 6)
        '
        'tsmiCut
        '
        Me.tsmiCut.Image = CType(resources.GetObject("tsmiCut.Image"), System.Drawing.Image)
        Me.tsmiCut.ImageTransparentColor = System.Drawing.Color.Black
        Me.tsmiCut.Name = "tsmiCut"
        Me.tsmiCut.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.tsmiCut.Size = New System.Drawing.Size(201, 22)
        Me.tsmiCut.Text = "切り取り(&T)"
        '
        'tsmiCopy
        '
        Me.tsmiCopy.Image = CType(resources.GetObject("tsmiCopy.Image"), System.Drawing.Image)
        Me.tsmiCopy.ImageTransparentColor = System.Drawing.Color.Black
        Me.tsmiCopy.Name = "tsmiCopy"
        Me.tsmiCopy.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.tsmiCopy.Size = New System.Drawing.Size(201, 22)
        Me.tsmiCopy.Text = "コピー(&C)"
        '
        'tsmiPaste
        '
        Me.tsmiPaste.Image = CType(resources.GetObject("tsmiPaste.Image"), System.Drawing.Image)
        Me.tsmiPaste.ImageTransparentColor = System.Drawing.Color.Black
        Me.tsmiPaste.Name = "tsmiPaste"
        Me.tsmiPaste.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V), System.Windows.Forms.Keys)
        Me.tsmiPaste.Size = New System.Drawing.Size(201, 22)
        Me.tsmiPaste.Text = "貼り付け(&P)"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(198, 6)
        '
        'tsmiSelectAll
        '
        Me.tsmiSelectAll.Name = "tsmiSelectAll"
        Me.tsmiSelectAll.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.tsmiSelectAll.Size = New System.Drawing.Size(201, 22)
        Me.tsmiSelectAll.Text = "すべて選択(&A)"
        '
        'tsmiExecute
        '
        Me.tsmiExecute.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiResultHide})
        Me.tsmiExecute.MergeAction = System.Windows.Forms.MergeAction.Insert
        Me.tsmiExecute.MergeIndex = 4
        Me.tsmiExecute.Name = "tsmiExecute"
        Me.tsmiExecute.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.E), System.Windows.Forms.Keys)
        Me.tsmiExecute.Size = New System.Drawing.Size(44, 22)
        Me.tsmiExecute.Text = "実行"
        '
        'tsmiResultHide
        '
        Me.tsmiResultHide.Name = "tsmiResultHide"
        Me.tsmiResultHide.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.R), System.Windows.Forms.Keys)
        Me.tsmiResultHide.Size = New System.Drawing.Size(183, 22)
        Me.tsmiResultHide.Text = "結果非表示"
        Me.tsmiResultHide.Visible = False
        '
        'ofdSelectFile
        '
        Me.ofdSelectFile.CheckFileExists = False
        Me.ofdSelectFile.FileName = "OpenFileDialog1"
        Me.ofdSelectFile.Filter = "SQLファイル|*.sql|すべてのファイル|*.*"
        Me.ofdSelectFile.RestoreDirectory = True
        Me.ofdSelectFile.ValidateNames = False
        '
        'rtbSQL
        '
        Me.rtbSQL.AcceptsTab = True
        Me.rtbSQL.CausesValidation = False
        Me.rtbSQL.DefaultTabs = 4
        Me.rtbSQL.DetectUrls = False
        Me.rtbSQL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rtbSQL.Font = New System.Drawing.Font("メイリオ", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.rtbSQL.HideSelection = False
        Me.rtbSQL.Location = New System.Drawing.Point(0, 0)
        Me.rtbSQL.Name = "rtbSQL"
        Me.rtbSQL.ShowSelectionMargin = True
        Me.rtbSQL.Size = New System.Drawing.Size(612, 299)
        Me.rtbSQL.TabIndex = 4
        Me.rtbSQL.Text = ""
        Me.rtbSQL.WordWrap = False
        '
        'tcMain
        '
        Me.tcMain.Controls.Add(Me.tpResult)
        Me.tcMain.Controls.Add(Me.tpMessage)
        Me.tcMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcMain.ItemSize = New System.Drawing.Size(65, 18)
        Me.tcMain.Location = New System.Drawing.Point(0, 0)
        Me.tcMain.Name = "tcMain"
        Me.tcMain.SelectedIndex = 0
        Me.tcMain.Size = New System.Drawing.Size(612, 121)
        Me.tcMain.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.tcMain.TabIndex = 8
        '
        'tpResult
        '
        Me.tpResult.Controls.Add(Me.pnlGrid)
        Me.tpResult.Location = New System.Drawing.Point(4, 22)
        Me.tpResult.Name = "tpResult"
        Me.tpResult.Padding = New System.Windows.Forms.Padding(3)
        Me.tpResult.Size = New System.Drawing.Size(604, 95)
        Me.tpResult.TabIndex = 0
        Me.tpResult.Text = "結果"
        Me.tpResult.UseVisualStyleBackColor = True
        '
        'tpMessage
        '
        Me.tpMessage.Controls.Add(Me.rtbMessage)
        Me.tpMessage.Location = New System.Drawing.Point(4, 22)
        Me.tpMessage.Name = "tpMessage"
        Me.tpMessage.Padding = New System.Windows.Forms.Padding(3)
        Me.tpMessage.Size = New System.Drawing.Size(604, 95)
        Me.tpMessage.TabIndex = 1
        Me.tpMessage.Text = "メッセージ"
        Me.tpMessage.UseVisualStyleBackColor = True
        '
        'rtbMessage
        '
        Me.rtbMessage.BackColor = System.Drawing.SystemColors.Window
        Me.rtbMessage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rtbMessage.Location = New System.Drawing.Point(3, 3)
        Me.rtbMessage.Name = "rtbMessage"
        Me.rtbMessage.ReadOnly = True
        Me.rtbMessage.Size = New System.Drawing.Size(598, 89)
        Me.rtbMessage.TabIndex = 0
        Me.rtbMessage.Text = ""
        Me.rtbMessage.WordWrap = False
        '
        'SqlTextForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(612, 423)
        Me.Controls.Add(Me.msChild)
        Me.Controls.Add(Me.rtbSQL)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.pnlBottom)
        Me.Name = "SqlTextForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = "SqlTextForm"
        Me.pnlBottom.ResumeLayout(False)
        Me.msChild.ResumeLayout(False)
        Me.msChild.PerformLayout()
        Me.tcMain.ResumeLayout(False)
        Me.tpResult.ResumeLayout(False)
        Me.tpMessage.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents rtbSQL As DbTools.SqlTextBox
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents pnlBottom As System.Windows.Forms.Panel
    Friend WithEvents pnlGrid As System.Windows.Forms.Panel
    Friend WithEvents tsmiUndo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiRedo As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmiCut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiPaste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmiSelectAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents msChild As System.Windows.Forms.MenuStrip
    Friend WithEvents tsmiFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiFileOverwrite As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiFileSaveAsName As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsmiFilePreview As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiFilePrint As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiExecute As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiResultHide As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ofdSelectFile As System.Windows.Forms.OpenFileDialog
    Private WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tcMain As System.Windows.Forms.TabControl
    Friend WithEvents tpResult As System.Windows.Forms.TabPage
    Friend WithEvents tpMessage As System.Windows.Forms.TabPage
    Friend WithEvents rtbMessage As System.Windows.Forms.RichTextBox
End Class
