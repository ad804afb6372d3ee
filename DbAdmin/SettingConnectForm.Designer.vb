<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SettingConnectForm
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
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.btnNew = New System.Windows.Forms.Button
        Me.btnClose = New System.Windows.Forms.Button
        Me.btnSave = New System.Windows.Forms.Button
        Me.btnDelete = New System.Windows.Forms.Button
        Me.pnlSetting = New System.Windows.Forms.Panel
        Me.pnlParameter = New System.Windows.Forms.Panel
        Me.pnlUserPassword = New System.Windows.Forms.Panel
        Me.lblPassword = New System.Windows.Forms.Label
        Me.txtPassword = New System.Windows.Forms.TextBox
        Me.lblUser = New System.Windows.Forms.Label
        Me.txtUserId = New System.Windows.Forms.TextBox
        Me.txtConnectString = New System.Windows.Forms.TextBox
        Me.grbIntegratedSecurity = New System.Windows.Forms.GroupBox
        Me.rbIS_SQL = New System.Windows.Forms.RadioButton
        Me.rbIS_Win = New System.Windows.Forms.RadioButton
        Me.txtDataSource = New System.Windows.Forms.TextBox
        Me.lblCatalog = New System.Windows.Forms.Label
        Me.txtCatalog = New System.Windows.Forms.TextBox
        Me.lblDataSource = New System.Windows.Forms.Label
        Me.lblConnectString = New System.Windows.Forms.Label
        Me.pnlName = New System.Windows.Forms.Panel
        Me.btnNameChange = New System.Windows.Forms.Button
        Me.txtSettingName = New System.Windows.Forms.TextBox
        Me.lblSettingName = New System.Windows.Forms.Label
        Me.lstList = New System.Windows.Forms.ListBox
        Me.pnlList = New System.Windows.Forms.Panel
        Me.TableLayoutPanel1.SuspendLayout()
        Me.pnlSetting.SuspendLayout()
        Me.pnlParameter.SuspendLayout()
        Me.pnlUserPassword.SuspendLayout()
        Me.grbIntegratedSecurity.SuspendLayout()
        Me.pnlName.SuspendLayout()
        Me.pnlList.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 5
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 55.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.btnNew, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnClose, 4, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnSave, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnDelete, 2, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(8, 329)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(393, 27)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'btnNew
        '
        Me.btnNew.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnNew.Location = New System.Drawing.Point(8, 3)
        Me.btnNew.Name = "btnNew"
        Me.btnNew.Size = New System.Drawing.Size(67, 21)
        Me.btnNew.TabIndex = 6
        Me.btnNew.Text = "新規作成"
        '
        'btnClose
        '
        Me.btnClose.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnClose.Location = New System.Drawing.Point(316, 3)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(67, 21)
        Me.btnClose.TabIndex = 0
        Me.btnClose.Text = "閉じる"
        '
        'btnSave
        '
        Me.btnSave.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnSave.Location = New System.Drawing.Point(92, 3)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(67, 21)
        Me.btnSave.TabIndex = 4
        Me.btnSave.Text = "保存"
        '
        'btnDelete
        '
        Me.btnDelete.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnDelete.Location = New System.Drawing.Point(176, 3)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(67, 21)
        Me.btnDelete.TabIndex = 5
        Me.btnDelete.Text = "削除"
        '
        'pnlSetting
        '
        Me.pnlSetting.Controls.Add(Me.pnlParameter)
        Me.pnlSetting.Controls.Add(Me.pnlName)
        Me.pnlSetting.Controls.Add(Me.TableLayoutPanel1)
        Me.pnlSetting.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlSetting.Location = New System.Drawing.Point(165, 0)
        Me.pnlSetting.Name = "pnlSetting"
        Me.pnlSetting.Size = New System.Drawing.Size(413, 365)
        Me.pnlSetting.TabIndex = 4
        '
        'pnlParameter
        '
        Me.pnlParameter.Controls.Add(Me.pnlUserPassword)
        Me.pnlParameter.Controls.Add(Me.txtConnectString)
        Me.pnlParameter.Controls.Add(Me.grbIntegratedSecurity)
        Me.pnlParameter.Controls.Add(Me.txtDataSource)
        Me.pnlParameter.Controls.Add(Me.lblCatalog)
        Me.pnlParameter.Controls.Add(Me.txtCatalog)
        Me.pnlParameter.Controls.Add(Me.lblDataSource)
        Me.pnlParameter.Controls.Add(Me.lblConnectString)
        Me.pnlParameter.Location = New System.Drawing.Point(0, 46)
        Me.pnlParameter.Name = "pnlParameter"
        Me.pnlParameter.Size = New System.Drawing.Size(413, 274)
        Me.pnlParameter.TabIndex = 8
        '
        'pnlUserPassword
        '
        Me.pnlUserPassword.Controls.Add(Me.lblPassword)
        Me.pnlUserPassword.Controls.Add(Me.txtPassword)
        Me.pnlUserPassword.Controls.Add(Me.lblUser)
        Me.pnlUserPassword.Controls.Add(Me.txtUserId)
        Me.pnlUserPassword.Location = New System.Drawing.Point(8, 171)
        Me.pnlUserPassword.Name = "pnlUserPassword"
        Me.pnlUserPassword.Size = New System.Drawing.Size(389, 92)
        Me.pnlUserPassword.TabIndex = 10
        '
        'lblPassword
        '
        Me.lblPassword.AutoSize = True
        Me.lblPassword.Location = New System.Drawing.Point(5, 48)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(52, 12)
        Me.lblPassword.TabIndex = 9
        Me.lblPassword.Text = "パスワード"
        '
        'txtPassword
        '
        Me.txtPassword.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPassword.Location = New System.Drawing.Point(17, 63)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Size = New System.Drawing.Size(363, 19)
        Me.txtPassword.TabIndex = 8
        '
        'lblUser
        '
        Me.lblUser.AutoSize = True
        Me.lblUser.Location = New System.Drawing.Point(5, 11)
        Me.lblUser.Name = "lblUser"
        Me.lblUser.Size = New System.Drawing.Size(45, 12)
        Me.lblUser.TabIndex = 7
        Me.lblUser.Text = "ユーザー"
        '
        'txtUserId
        '
        Me.txtUserId.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtUserId.Location = New System.Drawing.Point(17, 26)
        Me.txtUserId.Name = "txtUserId"
        Me.txtUserId.Size = New System.Drawing.Size(363, 19)
        Me.txtUserId.TabIndex = 6
        '
        'txtConnectString
        '
        Me.txtConnectString.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtConnectString.Location = New System.Drawing.Point(15, 21)
        Me.txtConnectString.Name = "txtConnectString"
        Me.txtConnectString.Size = New System.Drawing.Size(386, 19)
        Me.txtConnectString.TabIndex = 7
        '
        'grbIntegratedSecurity
        '
        Me.grbIntegratedSecurity.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grbIntegratedSecurity.Controls.Add(Me.rbIS_SQL)
        Me.grbIntegratedSecurity.Controls.Add(Me.rbIS_Win)
        Me.grbIntegratedSecurity.Location = New System.Drawing.Point(8, 125)
        Me.grbIntegratedSecurity.Name = "grbIntegratedSecurity"
        Me.grbIntegratedSecurity.Size = New System.Drawing.Size(393, 43)
        Me.grbIntegratedSecurity.TabIndex = 9
        Me.grbIntegratedSecurity.TabStop = False
        Me.grbIntegratedSecurity.Text = "認証方法"
        '
        'rbIS_SQL
        '
        Me.rbIS_SQL.AutoSize = True
        Me.rbIS_SQL.Location = New System.Drawing.Point(139, 18)
        Me.rbIS_SQL.Name = "rbIS_SQL"
        Me.rbIS_SQL.Size = New System.Drawing.Size(109, 16)
        Me.rbIS_SQL.TabIndex = 9
        Me.rbIS_SQL.Text = "SQL Server 認証"
        Me.rbIS_SQL.UseVisualStyleBackColor = True
        '
        'rbIS_Win
        '
        Me.rbIS_Win.AutoSize = True
        Me.rbIS_Win.Checked = True
        Me.rbIS_Win.Location = New System.Drawing.Point(27, 18)
        Me.rbIS_Win.Name = "rbIS_Win"
        Me.rbIS_Win.Size = New System.Drawing.Size(95, 16)
        Me.rbIS_Win.TabIndex = 8
        Me.rbIS_Win.TabStop = True
        Me.rbIS_Win.Text = "Windows 認証"
        Me.rbIS_Win.UseVisualStyleBackColor = True
        '
        'txtDataSource
        '
        Me.txtDataSource.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDataSource.Location = New System.Drawing.Point(15, 60)
        Me.txtDataSource.Name = "txtDataSource"
        Me.txtDataSource.Size = New System.Drawing.Size(386, 19)
        Me.txtDataSource.TabIndex = 2
        '
        'lblCatalog
        '
        Me.lblCatalog.AutoSize = True
        Me.lblCatalog.Location = New System.Drawing.Point(3, 85)
        Me.lblCatalog.Name = "lblCatalog"
        Me.lblCatalog.Size = New System.Drawing.Size(33, 12)
        Me.lblCatalog.TabIndex = 5
        Me.lblCatalog.Text = "DB名"
        '
        'txtCatalog
        '
        Me.txtCatalog.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCatalog.Location = New System.Drawing.Point(15, 100)
        Me.txtCatalog.Name = "txtCatalog"
        Me.txtCatalog.Size = New System.Drawing.Size(386, 19)
        Me.txtCatalog.TabIndex = 3
        '
        'lblDataSource
        '
        Me.lblDataSource.AutoSize = True
        Me.lblDataSource.Location = New System.Drawing.Point(3, 45)
        Me.lblDataSource.Name = "lblDataSource"
        Me.lblDataSource.Size = New System.Drawing.Size(41, 12)
        Me.lblDataSource.TabIndex = 4
        Me.lblDataSource.Text = "接続先"
        '
        'lblConnectString
        '
        Me.lblConnectString.AutoSize = True
        Me.lblConnectString.Location = New System.Drawing.Point(3, 6)
        Me.lblConnectString.Name = "lblConnectString"
        Me.lblConnectString.Size = New System.Drawing.Size(65, 12)
        Me.lblConnectString.TabIndex = 3
        Me.lblConnectString.Text = "接続文字列"
        '
        'pnlName
        '
        Me.pnlName.Controls.Add(Me.btnNameChange)
        Me.pnlName.Controls.Add(Me.txtSettingName)
        Me.pnlName.Controls.Add(Me.lblSettingName)
        Me.pnlName.Location = New System.Drawing.Point(0, 3)
        Me.pnlName.Name = "pnlName"
        Me.pnlName.Size = New System.Drawing.Size(413, 40)
        Me.pnlName.TabIndex = 11
        '
        'btnNameChange
        '
        Me.btnNameChange.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnNameChange.Location = New System.Drawing.Point(334, 16)
        Me.btnNameChange.Name = "btnNameChange"
        Me.btnNameChange.Size = New System.Drawing.Size(67, 21)
        Me.btnNameChange.TabIndex = 7
        Me.btnNameChange.Text = "名称変更"
        '
        'txtSettingName
        '
        Me.txtSettingName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtSettingName.Location = New System.Drawing.Point(18, 18)
        Me.txtSettingName.Name = "txtSettingName"
        Me.txtSettingName.Size = New System.Drawing.Size(315, 19)
        Me.txtSettingName.TabIndex = 1
        '
        'lblSettingName
        '
        Me.lblSettingName.AutoSize = True
        Me.lblSettingName.Location = New System.Drawing.Point(6, 3)
        Me.lblSettingName.Name = "lblSettingName"
        Me.lblSettingName.Size = New System.Drawing.Size(53, 12)
        Me.lblSettingName.TabIndex = 6
        Me.lblSettingName.Text = "設定名称"
        '
        'lstList
        '
        Me.lstList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstList.ItemHeight = 12
        Me.lstList.Location = New System.Drawing.Point(0, 0)
        Me.lstList.Name = "lstList"
        Me.lstList.Size = New System.Drawing.Size(165, 364)
        Me.lstList.TabIndex = 8
        '
        'pnlList
        '
        Me.pnlList.Controls.Add(Me.lstList)
        Me.pnlList.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlList.Location = New System.Drawing.Point(0, 0)
        Me.pnlList.Name = "pnlList"
        Me.pnlList.Size = New System.Drawing.Size(165, 365)
        Me.pnlList.TabIndex = 7
        '
        'SettingConnectForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(578, 365)
        Me.Controls.Add(Me.pnlSetting)
        Me.Controls.Add(Me.pnlList)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SettingConnectForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "接続設定"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.pnlSetting.ResumeLayout(False)
        Me.pnlParameter.ResumeLayout(False)
        Me.pnlParameter.PerformLayout()
        Me.pnlUserPassword.ResumeLayout(False)
        Me.pnlUserPassword.PerformLayout()
        Me.grbIntegratedSecurity.ResumeLayout(False)
        Me.grbIntegratedSecurity.PerformLayout()
        Me.pnlName.ResumeLayout(False)
        Me.pnlName.PerformLayout()
        Me.pnlList.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents pnlSetting As System.Windows.Forms.Panel
    Friend WithEvents lblCatalog As System.Windows.Forms.Label
    Friend WithEvents lblDataSource As System.Windows.Forms.Label
    Friend WithEvents lblConnectString As System.Windows.Forms.Label
    Friend WithEvents txtCatalog As System.Windows.Forms.TextBox
    Friend WithEvents txtDataSource As System.Windows.Forms.TextBox
    Friend WithEvents txtConnectString As System.Windows.Forms.TextBox
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents lstList As System.Windows.Forms.ListBox
    Friend WithEvents pnlList As System.Windows.Forms.Panel
    Friend WithEvents txtSettingName As System.Windows.Forms.TextBox
    Friend WithEvents lblSettingName As System.Windows.Forms.Label
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnNew As System.Windows.Forms.Button
    Friend WithEvents grbIntegratedSecurity As System.Windows.Forms.GroupBox
    Friend WithEvents rbIS_SQL As System.Windows.Forms.RadioButton
    Friend WithEvents rbIS_Win As System.Windows.Forms.RadioButton
    Friend WithEvents pnlUserPassword As System.Windows.Forms.Panel
    Friend WithEvents lblPassword As System.Windows.Forms.Label
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents lblUser As System.Windows.Forms.Label
    Friend WithEvents txtUserId As System.Windows.Forms.TextBox
    Friend WithEvents pnlName As System.Windows.Forms.Panel
    Friend WithEvents btnNameChange As System.Windows.Forms.Button
    Friend WithEvents pnlParameter As System.Windows.Forms.Panel
End Class
