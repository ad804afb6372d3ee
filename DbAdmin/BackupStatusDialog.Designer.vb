<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BackupStatusDialog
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
        Me.pgbStatus = New System.Windows.Forms.ProgressBar()
        Me.btnStop = New System.Windows.Forms.Button()
        Me.lblName = New System.Windows.Forms.Label()
        Me.lblCount = New System.Windows.Forms.Label()
        Me.ofdSelectFile = New System.Windows.Forms.OpenFileDialog()
        Me.sfdSaveFile = New System.Windows.Forms.SaveFileDialog()
        Me.SuspendLayout()
        '
        'pgbStatus
        '
        Me.pgbStatus.Location = New System.Drawing.Point(37, 56)
        Me.pgbStatus.Name = "pgbStatus"
        Me.pgbStatus.Size = New System.Drawing.Size(389, 16)
        Me.pgbStatus.TabIndex = 0
        '
        'btnStop
        '
        Me.btnStop.Location = New System.Drawing.Point(190, 110)
        Me.btnStop.Name = "btnStop"
        Me.btnStop.Size = New System.Drawing.Size(70, 23)
        Me.btnStop.TabIndex = 1
        Me.btnStop.Text = "中止"
        Me.btnStop.UseVisualStyleBackColor = True
        '
        'lblName
        '
        Me.lblName.Location = New System.Drawing.Point(80, 18)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(295, 23)
        Me.lblName.TabIndex = 2
        Me.lblName.Text = "エクスポート中・・・"
        '
        'lblCount
        '
        Me.lblCount.AutoSize = True
        Me.lblCount.Location = New System.Drawing.Point(211, 85)
        Me.lblCount.Name = "lblCount"
        Me.lblCount.Size = New System.Drawing.Size(29, 12)
        Me.lblCount.TabIndex = 3
        Me.lblCount.Text = "件数"
        '
        'ofdSelectFile
        '
        Me.ofdSelectFile.CheckFileExists = False
        Me.ofdSelectFile.FileName = "OpenFileDialog1"
        Me.ofdSelectFile.Filter = "SQLファイル|*.sql|すべてのファイル|*.*"
        Me.ofdSelectFile.RestoreDirectory = True
        Me.ofdSelectFile.ValidateNames = False
        '
        'BackupStatusDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(465, 150)
        Me.Controls.Add(Me.lblCount)
        Me.Controls.Add(Me.lblName)
        Me.Controls.Add(Me.btnStop)
        Me.Controls.Add(Me.pgbStatus)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "BackupStatusDialog"
        Me.Text = "進捗状況"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pgbStatus As System.Windows.Forms.ProgressBar
    Friend WithEvents btnStop As System.Windows.Forms.Button
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents lblCount As System.Windows.Forms.Label
    Friend WithEvents ofdSelectFile As System.Windows.Forms.OpenFileDialog
    Friend WithEvents sfdSaveFile As System.Windows.Forms.SaveFileDialog
End Class
