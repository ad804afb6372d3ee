<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FindStringForm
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
        Me.OK_Button = New System.Windows.Forms.Button
        Me.Cancel_Button = New System.Windows.Forms.Button
        Me.pnlSetting = New System.Windows.Forms.Panel
        Me.lblFindString = New System.Windows.Forms.Label
        Me.txtFindString = New System.Windows.Forms.TextBox
        Me.pbRunning = New System.Windows.Forms.ProgressBar
        Me.chkRegex = New System.Windows.Forms.CheckBox
        Me.chkIgnoreCase = New System.Windows.Forms.CheckBox
        Me.TableLayoutPanel1.SuspendLayout()
        Me.pnlSetting.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(271, 133)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 27)
        Me.TableLayoutPanel1.TabIndex = 0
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
        'pnlSetting
        '
        Me.pnlSetting.Controls.Add(Me.lblFindString)
        Me.pnlSetting.Controls.Add(Me.txtFindString)
        Me.pnlSetting.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlSetting.Location = New System.Drawing.Point(0, 0)
        Me.pnlSetting.Name = "pnlSetting"
        Me.pnlSetting.Size = New System.Drawing.Size(429, 55)
        Me.pnlSetting.TabIndex = 4
        '
        'lblFindString
        '
        Me.lblFindString.AutoSize = True
        Me.lblFindString.Location = New System.Drawing.Point(6, 7)
        Me.lblFindString.Name = "lblFindString"
        Me.lblFindString.Size = New System.Drawing.Size(65, 12)
        Me.lblFindString.TabIndex = 3
        Me.lblFindString.Text = "検索文字列"
        '
        'txtFindString
        '
        Me.txtFindString.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFindString.Location = New System.Drawing.Point(2, 22)
        Me.txtFindString.Name = "txtFindString"
        Me.txtFindString.Size = New System.Drawing.Size(424, 19)
        Me.txtFindString.TabIndex = 0
        '
        'pbRunning
        '
        Me.pbRunning.Location = New System.Drawing.Point(8, 136)
        Me.pbRunning.Name = "pbRunning"
        Me.pbRunning.Size = New System.Drawing.Size(260, 23)
        Me.pbRunning.TabIndex = 5
        Me.pbRunning.Visible = False
        '
        'chkRegex
        '
        Me.chkRegex.AutoSize = True
        Me.chkRegex.Checked = True
        Me.chkRegex.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkRegex.Enabled = False
        Me.chkRegex.Location = New System.Drawing.Point(23, 61)
        Me.chkRegex.Name = "chkRegex"
        Me.chkRegex.Size = New System.Drawing.Size(72, 16)
        Me.chkRegex.TabIndex = 6
        Me.chkRegex.Text = "正規表現"
        Me.chkRegex.UseVisualStyleBackColor = True
        '
        'chkIgnoreCase
        '
        Me.chkIgnoreCase.AutoSize = True
        Me.chkIgnoreCase.Location = New System.Drawing.Point(23, 83)
        Me.chkIgnoreCase.Name = "chkIgnoreCase"
        Me.chkIgnoreCase.Size = New System.Drawing.Size(166, 16)
        Me.chkIgnoreCase.TabIndex = 7
        Me.chkIgnoreCase.Text = "大文字、小文字を区別しない"
        Me.chkIgnoreCase.UseVisualStyleBackColor = True
        '
        'FindStringForm
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(429, 171)
        Me.Controls.Add(Me.chkIgnoreCase)
        Me.Controls.Add(Me.chkRegex)
        Me.Controls.Add(Me.pbRunning)
        Me.Controls.Add(Me.pnlSetting)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FindStringForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "検索"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.pnlSetting.ResumeLayout(False)
        Me.pnlSetting.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents pnlSetting As System.Windows.Forms.Panel
    Friend WithEvents lblFindString As System.Windows.Forms.Label
    Friend WithEvents txtFindString As System.Windows.Forms.TextBox
    Friend WithEvents pbRunning As System.Windows.Forms.ProgressBar
    Friend WithEvents chkRegex As System.Windows.Forms.CheckBox
    Friend WithEvents chkIgnoreCase As System.Windows.Forms.CheckBox
End Class
