''' <summary>
''' MDI child that edits one SQL script, runs it, and shows each result table in its own grid and
''' the server messages in a tab.
''' </summary>
Public Class SqlTextForm
    Implements SqlFormInterface

    Private Sub SqlTextForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Without a saved font the designer font stays.
        If Variable.SqlTextFont IsNot Nothing Then
            rtbSQL.Font = Variable.SqlTextFont
        End If
    End Sub

    ''' <summary>
    ''' Last search text, reused by F3 and Shift+F3.
    ''' </summary>
    Private _findTarget As String

    ''' <summary>
    ''' ファイル名の取得
    ''' フルパスではないので注意
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property FileName() As String Implements DbAdmin.SqlFormInterface.FileName
        Get
            Return _fileName
        End Get
        Set(ByVal value As String)
            'ブランクの場合
            If value = "" Then
                'ブランクの場合、新規(no).sqlを返す
                Dim no As Integer = 1
                ' A blank name becomes 新規1.sql, and the number goes up by one for each open window
                ' whose name matches the current candidate.
                value = "新規" & no & ".sql"

                'すでにファイル名が存在する場合、連番を上げる
                '(子画面に自身が含まれていないため)
                ' The windows are walked again after each raise, as an earlier one may hold the new
                ' name.
                Dim raised As Boolean = True
                Do While raised
                    raised = False
                    For Each frmCld As DbAdmin.SqlFormInterface In MdiParent.MdiChildren
                        Dim fname As String = System.IO.Path.GetFileName(frmCld.FileName)
                        If value = fname Then
                            no += 1
                            value = "新規" & no & ".sql"
                            raised = True
                        End If
                    Next
                Loop
            End If

            _fileName = value
            Me.Text = System.IO.Path.GetFileName(_fileName)
        End Set
    End Property
    Private _fileName As String

    ''' <summary>
    ''' Folder this script was last saved to with Save As; Nothing until then.
    ''' </summary>
    Private _savePath As String

    ''' <summary>
    ''' SQL文
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property SqlText() As String Implements DbAdmin.SqlFormInterface.SqlText
        Get
            Return rtbSQL.Text
        End Get
        Set(ByVal value As String)
            With rtbSQL
                .Text = value
            End With
        End Set
    End Property

    ''' <summary>
    ''' 入力窓の取得
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property TextControl() As System.Windows.Forms.TextBoxBase Implements DbAdmin.SqlFormInterface.TextControl
        Get
            Return rtbSQL
        End Get
    End Property

    ''' <summary>
    ''' フォーム表示
    ''' </summary>
    ''' <param name="fname"></param>
    ''' <param name="sql"></param>
    ''' <remarks></remarks>
    Public Sub Open(ByVal fname As String, ByVal sql As String) Implements DbAdmin.SqlFormInterface.Open
        FileName = fname
        SqlText = sql

        ' Sizes the grid panel to the result tab before the form is first shown.
        pnlBottom_Resize(Me, Nothing)

        Me.Show()
    End Sub

    ''' <summary>
    ''' SQL実行
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Execute() Implements DbAdmin.SqlFormInterface.Execute
        Dim dgv As DataGridView = Nothing

        Try
            rtbMessage.Clear()
            ' Subscribed only around SelectSql so that just the messages raised by this run are
            ' appended to this form's message box.
            AddHandler DbTools.DataAccess.ConnectionInfoMessage, AddressOf OnInfoMessage

            Dim ds As DataSet = DbTools.DataAccess.SelectSql(rtbSQL.Text)

            RemoveHandler DbTools.DataAccess.ConnectionInfoMessage, AddressOf OnInfoMessage

            pnlGrid.Controls.Clear()

            'スクロールを先頭に戻す
            pnlBottom.AutoScrollPosition = New System.Drawing.Size(0, 0)

            For Each dt As DataTable In ds.Tables
                dgv = New DataGridView()

                ' A splitter goes in before every grid except the first.
                If pnlGrid.Controls.Count <> 0 Then
                    'スプリット追加
                    Dim splitter1 As New Splitter()
                    splitter1.Dock = DockStyle.Bottom
                    pnlGrid.Controls.Add(splitter1)
                End If

                dgv.AllowUserToAddRows = False
                dgv.AllowUserToDeleteRows = False
                dgv.AllowUserToOrderColumns = False
                dgv.AllowUserToResizeRows = False
                dgv.ReadOnly = False
                dgv.RowHeadersVisible = False

                dgv.DataSource = dt
                dgv.AutoResizeColumns()

                dgv.Dock = DockStyle.Bottom

                AddHandler dgv.DataError, AddressOf Me.dgv_DataError

                ''最初のテーブルは最大化する
                If pnlGrid.Controls.Count = 0 Then
                    dgv.Dock = DockStyle.Fill
                End If

                pnlGrid.Controls.Add(dgv)
            Next

            If dgv IsNot Nothing Then
                ' Reserves room for every grid at the last grid's height; three tables with a
                ' 150-pixel grid give a 450-pixel minimum.
                pnlGrid.MinimumSize = New System.Drawing.Size(0, dgv.Height * ds.Tables.Count)
            Else
                ' No result tables came back, so the grid panel falls back to the bottom panel's
                ' minimum height.
                pnlGrid.MinimumSize = New System.Drawing.Size(0, pnlBottom.MinimumSize.Height)
            End If

        Catch ex As Exception
            ' A failed run unsubscribes too, or every later run would show its messages twice, and
            ' leaves no grid of the run before.
            RemoveHandler DbTools.DataAccess.ConnectionInfoMessage, AddressOf OnInfoMessage
            pnlGrid.Controls.Clear()
            ' Errors go to the message tab instead of propagating, after any info messages already
            ' received.
            rtbMessage.Text &= ex.Message
        End Try

        '使用可能なコントロールにする
        tcMain.TabPages.Clear()
        If pnlGrid.Controls.Count > 0 Then
            tcMain.TabPages.Add(tpResult)
        End If
        ' The completion text appears only when nothing else came back and the script is not
        ' blank, so a non-blank run always leaves at least one tab.
        If (tcMain.TabPages.Count = 0 _
                AndAlso rtbMessage.TextLength = 0) _
                AndAlso Trim(rtbSQL.Text) <> "" Then
            'DDLなどのメッセージが無く、SQL文が入っている場合
            '実行終了のメッセージを出す
            rtbMessage.Text &= "実行しました。"
        End If
        ' The message tab is added after the result tab so results come first.
        If rtbMessage.TextLength > 0 Then
            tcMain.TabPages.Add(tpMessage)
        End If

        If tcMain.TabPages.Count > 0 Then
            pnlBottom.Visible = True
            If pnlBottom.Height < pnlBottom.MinimumSize.Height Then
                pnlBottom.Height = pnlBottom.MinimumSize.Height
            End If
        End If
    End Sub

    ''' <summary>
    ''' メッセージ受信
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub OnInfoMessage(ByVal sender As Object, ByVal e As SqlClient.SqlInfoMessageEventArgs)
        rtbMessage.Text = rtbMessage.Text & e.Message & vbNewLine
    End Sub

    ''' <summary>
    ''' データエラー
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub dgv_DataError(ByVal sender As Object, ByVal e As DataGridViewDataErrorEventArgs)
        ' Handling this event keeps the grid from showing its default error dialog for cell values
        ' it cannot format or parse.
        e.Cancel = True
    End Sub

    ''' <summary>
    ''' リサイズイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub pnlBottom_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlBottom.Resize
        ' pnlGrid is not docked, so it is sized to the result tab here.
        With tpResult.ClientSize
            pnlGrid.Width = .Width
            pnlGrid.Height = .Height
        End With
    End Sub

    ''' <summary>
    ''' フォームのサイズ変更
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub SqlTextForm_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Keeps at least 50 pixels of the form's height above the result panel for the editor.
        If pnlBottom.Height > Me.Height - 50 Then
            pnlBottom.Height = Me.Height - 50
        End If
    End Sub

    ''' <summary>
    ''' 文字の検索
    ''' </summary>
    ''' <param name="tgt"></param>
    ''' <remarks></remarks>
    Public Sub FindBefore(ByVal tgt As String) Implements DbAdmin.SqlFormInterface.FindBefore
        _findTarget = tgt

        FindBefore()
    End Sub

    ''' <summary>
    ''' 文字の検索(前)
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub FindBefore()
        ' With no stored search text, F3 does nothing and shows no message.
        If (String.IsNullOrEmpty(_findTarget)) Then
            Return
        End If

        'カーソル位置を保持
        Dim strt As Integer = rtbSQL.SelectionStart

        ' With Reverse, Find looks only in the text before the caret and selects the last match
        ' found there.
        If rtbSQL.Find(_findTarget, 0, strt, RichTextBoxFinds.Reverse) = -1 Then
            MsgBox("見つかりませんでした。")
        End If
    End Sub

    ''' <summary>
    ''' 文字の検索
    ''' </summary>
    ''' <param name="tgt"></param>
    ''' <remarks></remarks>
    Public Sub FindNext(ByVal tgt As String) Implements DbAdmin.SqlFormInterface.FindNext
        _findTarget = tgt

        FindNext()
    End Sub

    ''' <summary>
    ''' 文字の検索(後)
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub FindNext()
        If (String.IsNullOrEmpty(_findTarget)) Then
            Return
        End If

        'カーソル位置を保持
        Dim strt As Integer = rtbSQL.SelectionStart

        ' Searches from the caret to the end of the text; a match becomes the new selection.
        If rtbSQL.Find(_findTarget, strt, RichTextBoxFinds.None) = -1 Then
            MsgBox("見つかりませんでした。")
        End If
    End Sub

    ''' <summary>
    ''' キー動作
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub rtbSQL_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles rtbSQL.KeyDown
        Dim tbx As TextBoxBase = sender

        Select Case e.KeyCode
                '検索
            Case Keys.F3
                If e.Shift = False Then
                    ' Collapsing the selection to its end makes repeated F3 step past the current
                    ' match instead of finding it again.
                    tbx.Select(tbx.SelectionStart + tbx.SelectionLength, 0)
                    FindNext()
                Else
                    ' Collapsing to the start keeps the current match outside the backward search
                    ' range.
                    tbx.Select(tbx.SelectionStart, 0)
                    FindBefore()
                End If

        End Select
    End Sub

    ''' <summary>
    ''' フォント変更
    ''' </summary>
    ''' <param name="fnt"></param>
    ''' <remarks></remarks>
    Public Sub FontChange(ByRef fnt As System.Drawing.Font) Implements DbAdmin.SqlFormInterface.FontChange
        With rtbSQL
            .Font = fnt
        End With
    End Sub

    ''' <summary>
    ''' 名前を付けて保存
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tsmiFileSaveAsName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiFileSaveAsName.Click
        Dim fname As String = Me.FileName
        With ofdSelectFile
            .Title = "名前を付けて保存"
            .Filter = "SQLファイル|*.sql|すべてのファイル|*.*"
            .DefaultExt = "sql" 'デフォルトの拡張子
            .AddExtension = True  '自動拡張子有効
            .InitialDirectory = Variable.SavePath
            .FileName = fname
        End With
        If ofdSelectFile.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            'SQL文の保存
            fname = ofdSelectFile.FileName
            ' The chosen directory becomes the save path, and this script's own folder, that
            ' overwrite saves use.
            Variable.SavePath = IO.Path.GetDirectoryName(fname)
            _savePath = Variable.SavePath
            fname = IO.Path.GetFileName(fname)
            ' The name is not blank here, so the numbering in the FileName setter does not apply.
            Me.FileName = fname
            Try
                DbTools.File.CreateText(ofdSelectFile.FileName, Me.SqlText)
            Catch ex As Exception
                'ファイル書き込み失敗
                MsgBox(ex.Message, MsgBoxStyle.Critical, "名前を付けて保存")
            End Try
        End If
    End Sub

    ''' <summary>
    ''' 上書き保存
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tsmiFileOverwrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiFileOverwrite.Click
        ' Only the bare file name is kept: a script saved with Save As goes back to that folder,
        ' any other into Variable.SavePath, the directory last chosen in Save As.
        Dim fname As String = System.IO.Path.Combine(If(_savePath, Variable.SavePath), Me.FileName)
        Try
            DbTools.File.CreateText(fname, Me.SqlText)
        Catch ex As Exception
            'ファイル書き込み失敗
            MsgBox(ex.Message, MsgBoxStyle.Critical, "上書き保存")
        End Try
    End Sub

    ''' <summary>
    ''' 編集処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tsmiEditSub_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiUndo.Click, tsmiCut.Click, tsmiCopy.Click, tsmiPaste.Click, tsmiSelectAll.Click, tsmiRedo.Click
        Dim actl As Control = Me.ActiveControl
        If Not (actl Is Nothing) Then
            If actl Is rtbSQL Then
                With rtbSQL
                    If sender Is tsmiUndo Then
                        .Undo()     'アンドゥの実行
                    ElseIf sender Is tsmiRedo Then
                        .Redo()     'やり直し
                    ElseIf sender Is tsmiCut Then
                        .Cut()      '切り取り
                    ElseIf sender Is tsmiCopy Then
                        .Copy()     'コピー
                    ElseIf sender Is tsmiPaste Then
                        .Paste()    'ペースト
                    ElseIf sender Is tsmiSelectAll Then
                        .SelectAll() 'すべて選択
                    End If
                End With

            ElseIf GetType(DataGridView).IsAssignableFrom(actl.GetType) = True Then
                With CType(actl, DataGridView)
                    If sender Is tsmiCopy Then
                        System.Windows.Forms.Clipboard.SetDataObject(.GetClipboardContent)
                    End If
                End With

            ElseIf actl Is rtbMessage Then
                With rtbMessage
                    If sender Is tsmiCopy Then
                        .Copy()             'コピー
                    ElseIf sender Is tsmiSelectAll Then
                        .SelectAll()        'すべて選択
                    End If
                End With
            End If
        End If

    End Sub

    ''' <summary>
    ''' This editor's shortcuts act on this editor. Mono gives a shortcut to the first opened
    ''' editor's menu item, active or not; on Windows the active editor's merged items take it.
    ''' 実行 (Ctrl+E) has a sub-menu, so its shortcut is left as it is.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
        For Each item As ToolStripMenuItem In New ToolStripMenuItem() {tsmiFileOverwrite, tsmiUndo, tsmiRedo, tsmiCut, tsmiCopy, tsmiPaste, tsmiSelectAll, tsmiResultHide}
            If item.ShortcutKeys = keyData Then
                item.PerformClick()
                Return True
            End If
        Next
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    ''' <summary>
    ''' 実行
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tsmiExecute_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiExecute.Click
        ' Blank or whitespace-only scripts are not executed.
        If Trim(rtbSQL.Text) = String.Empty Then
            Exit Sub
        End If
        Execute()
    End Sub

    ''' <summary>
    ''' 結果非表示
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tsmiResultHide_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiResultHide.Click
        ' Execute shows the panel again whenever it adds a tab.
        pnlBottom.Visible = Not pnlBottom.Visible
    End Sub
End Class
