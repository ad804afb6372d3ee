<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SystemInfoTreeView
    Inherits System.Windows.Forms.UserControl

    'UserControl はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SystemInfoTreeView))
        Me.tvTables = New System.Windows.Forms.TreeView()
        Me.ilTables = New System.Windows.Forms.ImageList(Me.components)
        Me.cmsTable = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiTblNameCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiTblSelect = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiTblInsert = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiTblUpdate = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiTblNameExport = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiTblNameImport = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsField = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiFieldNameCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsFolder = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiFolderMake = New System.Windows.Forms.ToolStripMenuItem()
        Me.bwSetTreeView = New System.ComponentModel.BackgroundWorker()
        Me.pbProgress = New System.Windows.Forms.ProgressBar()
        Me.cmsObject = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiAlter = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsEdit = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiCreate = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsTable.SuspendLayout()
        Me.cmsField.SuspendLayout()
        Me.cmsFolder.SuspendLayout()
        Me.cmsObject.SuspendLayout()
        Me.cmsEdit.SuspendLayout()
        Me.SuspendLayout()
        '
        'tvTables
        '
        Me.tvTables.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvTables.Location = New System.Drawing.Point(0, 0)
        Me.tvTables.Name = "tvTables"
        Me.tvTables.ShowNodeToolTips = True
        Me.tvTables.Size = New System.Drawing.Size(121, 130)
        Me.tvTables.StateImageList = Me.ilTables
        Me.tvTables.TabIndex = 2
        '
        'ilTables
        '
        Me.ilTables.ImageStream = CType(resources.GetObject("ilTables.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilTables.TransparentColor = System.Drawing.Color.Transparent
        Me.ilTables.Images.SetKeyName(0, "TableHS.png")
        Me.ilTables.Images.SetKeyName(1, "PropertiesHS.png")
        Me.ilTables.Images.SetKeyName(2, "CLSDFOLD.BMP")
        Me.ilTables.Images.SetKeyName(3, "OPENFOLD.BMP")
        '
        'cmsTable
        '
        Me.cmsTable.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiTblNameCopy, Me.ToolStripSeparator1, Me.tsmiTblSelect, Me.tsmiTblInsert, Me.tsmiTblUpdate, Me.tsmiTblNameExport, Me.tsmiTblNameImport})
        Me.cmsTable.Name = "cmsNamesList"
        Me.cmsTable.Size = New System.Drawing.Size(149, 142)
        '
        'tsmiTblNameCopy
        '
        Me.tsmiTblNameCopy.Name = "tsmiTblNameCopy"
        Me.tsmiTblNameCopy.Size = New System.Drawing.Size(148, 22)
        Me.tsmiTblNameCopy.Text = "名称コピー"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(145, 6)
        '
        'tsmiTblSelect
        '
        Me.tsmiTblSelect.Name = "tsmiTblSelect"
        Me.tsmiTblSelect.Size = New System.Drawing.Size(148, 22)
        Me.tsmiTblSelect.Tag = "1"
        Me.tsmiTblSelect.Text = "Select"
        '
        'tsmiTblInsert
        '
        Me.tsmiTblInsert.Name = "tsmiTblInsert"
        Me.tsmiTblInsert.Size = New System.Drawing.Size(148, 22)
        Me.tsmiTblInsert.Tag = "2"
        Me.tsmiTblInsert.Text = "Insert"
        '
        'tsmiTblUpdate
        '
        Me.tsmiTblUpdate.Name = "tsmiTblUpdate"
        Me.tsmiTblUpdate.Size = New System.Drawing.Size(148, 22)
        Me.tsmiTblUpdate.Tag = "3"
        Me.tsmiTblUpdate.Text = "Update"
        '
        'tsmiTblNameExport
        '
        Me.tsmiTblNameExport.Name = "tsmiTblNameExport"
        Me.tsmiTblNameExport.Size = New System.Drawing.Size(148, 22)
        Me.tsmiTblNameExport.Text = "エクスポート"
        '
        'tsmiTblNameImport
        '
        Me.tsmiTblNameImport.Name = "tsmiTblNameImport"
        Me.tsmiTblNameImport.Size = New System.Drawing.Size(148, 22)
        Me.tsmiTblNameImport.Text = "インポート"
        '
        'cmsField
        '
        Me.cmsField.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiFieldNameCopy})
        Me.cmsField.Name = "cmsNamesList"
        Me.cmsField.Size = New System.Drawing.Size(137, 26)
        '
        'tsmiFieldNameCopy
        '
        Me.tsmiFieldNameCopy.Name = "tsmiFieldNameCopy"
        Me.tsmiFieldNameCopy.Size = New System.Drawing.Size(136, 22)
        Me.tsmiFieldNameCopy.Text = "名称コピー"
        '
        'cmsFolder
        '
        Me.cmsFolder.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiFolderMake})
        Me.cmsFolder.Name = "cmsNamesList"
        Me.cmsFolder.Size = New System.Drawing.Size(125, 26)
        '
        'tsmiFolderMake
        '
        Me.tsmiFolderMake.Name = "tsmiFolderMake"
        Me.tsmiFolderMake.Size = New System.Drawing.Size(124, 22)
        Me.tsmiFolderMake.Text = "分類作成"
        '
        'bwSetTreeView
        '
        Me.bwSetTreeView.WorkerReportsProgress = True
        '
        'pbProgress
        '
        Me.pbProgress.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pbProgress.Location = New System.Drawing.Point(0, 130)
        Me.pbProgress.Name = "pbProgress"
        Me.pbProgress.Size = New System.Drawing.Size(121, 13)
        Me.pbProgress.TabIndex = 3
        Me.pbProgress.Visible = False
        '
        'cmsObject
        '
        Me.cmsObject.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiAlter, Me.tsmiCreate})
        Me.cmsObject.Name = "cmsNamesList"
        Me.cmsObject.Size = New System.Drawing.Size(153, 70)
        '
        'tsmiAlter
        '
        Me.tsmiAlter.Name = "tsmiAlter"
        Me.tsmiAlter.Size = New System.Drawing.Size(152, 22)
        Me.tsmiAlter.Text = "Alter"
        '
        'cmsEdit
        '
        Me.cmsEdit.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiDelete})
        Me.cmsEdit.Name = "cmsNamesList"
        Me.cmsEdit.Size = New System.Drawing.Size(101, 26)
        '
        'tsmiDelete
        '
        Me.tsmiDelete.Name = "tsmiDelete"
        Me.tsmiDelete.Size = New System.Drawing.Size(100, 22)
        Me.tsmiDelete.Text = "削除"
        '
        'tsmiCreate
        '
        Me.tsmiCreate.Name = "tsmiCreate"
        Me.tsmiCreate.Size = New System.Drawing.Size(152, 22)
        Me.tsmiCreate.Text = "Create"
        '
        'SystemInfoTreeView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.tvTables)
        Me.Controls.Add(Me.pbProgress)
        Me.Name = "SystemInfoTreeView"
        Me.Size = New System.Drawing.Size(121, 143)
        Me.cmsTable.ResumeLayout(False)
        Me.cmsField.ResumeLayout(False)
        Me.cmsFolder.ResumeLayout(False)
        Me.cmsObject.ResumeLayout(False)
        Me.cmsEdit.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tvTables As System.Windows.Forms.TreeView
    Friend WithEvents ilTables As System.Windows.Forms.ImageList
    Friend WithEvents cmsTable As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmiTblSelect As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiTblInsert As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiTblUpdate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiTblNameExport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiTblNameImport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsField As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmiFieldNameCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiTblNameCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmsFolder As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmiFolderMake As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents bwSetTreeView As System.ComponentModel.BackgroundWorker
    Friend WithEvents pbProgress As System.Windows.Forms.ProgressBar
    Friend WithEvents cmsObject As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmiAlter As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsEdit As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmiDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiCreate As System.Windows.Forms.ToolStripMenuItem

End Class
