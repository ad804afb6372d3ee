' A user control that shows a database's tables with their columns, its views, and its stored
' procedures and functions as a tree under three fixed folders. RefreshView starts a
' BackgroundWorker that fetches three result sets into the fields and reports numbered steps. The
' ProgressChanged handler runs on the UI thread and clears the tree, then fills one folder per
' step. Each context menu stores the node under the mouse in its own Tag when it opens, and the
' item handlers read it back to copy names, build SQL skeletons, raise events or open the backup
' dialog. Users can also add folders by label editing, which gathers matching sibling nodes, and
' delete them to release their children.
Imports DbTools
Imports DbOpt

Public Class SystemInfoTreeView

    ''' <summary>
    ''' The Tables folder made by the latest ClearTreeView; it is replaced on every rebuild.
    ''' </summary>
    Private _TableNode As TreeNode
    ''' <summary>
    ''' Written on the worker thread before step 1 is reported and read on the UI thread by
    ''' SetTables: Tables(0) lists tables and Tables(1) lists columns.
    ''' </summary>
    Private _Tables As DataSet
    ''' <summary>
    ''' Written by the worker before step 2 and passed to SetObjects for folder index 1.
    ''' </summary>
    Private _Views As DataTable
    ''' <summary>
    ''' Written by the worker before step 3 and passed to SetObjects for folder index 2.
    ''' </summary>
    Private _Storeds As DataTable

    ''' <summary>コントロールを初期化状態に戻し描画データをかかえなくする</summary>
    Public Sub ClearView()
        ' Only the three empty folders are rebuilt; the data fields from the last load stay set.
        ClearTreeView()
    End Sub

    ''' <summary>通信で情報を取得してコントロールの描画データを差し替える</summary>
    Public Sub RefreshView()
        ' A call made while a load is running is dropped rather than queued, since RunWorkerAsync
        ' throws on a busy worker.
        If bwSetTreeView.IsBusy Then Return
        ' Mono's Invoke on a control with no window handle yet runs on the calling worker and
        ' makes the handle there, so every later worker's Invoke waits on that ended thread. The
        ' hidden bar's handle is made here, on the UI thread, where Windows' Invoke would run.
        Dim barHandle As IntPtr = pbProgress.Handle
        bwSetTreeView.RunWorkerAsync()
    End Sub

    'オブジェクトをダブルクリックすると発生するイベント
    Public Event ObjectDblClick(ByVal objId As Integer, ByVal objName As String, ByVal alter As Boolean)
    'テーブルログ
    Public Event TableDblClick(ByVal tblName As String, ByVal sql As String)

    ''' <summary>Treeviewに分類情報を設定</summary>
    Private Sub ClearTreeView()
        tvTables.ShowNodeToolTips = True
        tvTables.Nodes.Clear()

        Dim node As TreeNode

        ' All three folders share the key "1", so Nodes.Find("1", False) returns them in insertion
        ' order: 0 tables, 1 views, 2 stored. SetObjects indexes depend on that order. State image
        ' 2 is the collapsed-folder image that AfterCollapseOrExpand swaps with 3.
        node = tvTables.Nodes.Add("1", "テーブル")
        node.ContextMenuStrip = Me.cmsFolder
        node.StateImageIndex = 2
        node.Expand()
        node.Tag = 0

        _TableNode = node

        node = tvTables.Nodes.Add("1", "ビュー")
        node.ContextMenuStrip = Me.cmsFolder
        node.StateImageIndex = 2
        node.Expand()
        node.Tag = 1

        node = tvTables.Nodes.Add("1", "ストアド")
        node.ContextMenuStrip = Me.cmsFolder
        node.StateImageIndex = 2
        node.Expand()
        node.Tag = 2

    End Sub

    ''' <summary>Treeviewを初期化してテーブル情報を設定する</summary>
    Private Sub SetTreeView()
        Dim ds As DataSet = _Tables

        ' Clearing first rebuilds the Tables folder instead of appending to it, which is what sets
        ' this apart from SetTables.
        ClearTreeView()

        If ds Is Nothing Then Return

        Dim nodes() As TreeNode = tvTables.Nodes.Find("1", False)
        If nodes.Length = 3 Then
            CreateTableNodes(ds, nodes(0)) 'テーブルと列を廻って展開する
            nodes(0).Expand() '展開する
        End If

    End Sub

    ''' <summary>Treeviewにテーブル情報を設定する</summary>
    Private Sub SetTables()
        ' Nodes are appended to whatever the folder already holds, so this relies on step 0 having
        ' run ClearTreeView before step 1.
        Dim ds As DataSet = _Tables

        If ds Is Nothing Then Return

        Dim nodes() As TreeNode = tvTables.Nodes.Find("1", False)
        ' The count check skips filling when the tree's top level is not the three folders.
        If nodes.Length = 3 Then
            CreateTableNodes(ds, nodes(0)) 'テーブルと列を廻って展開する
            nodes(0).Expand() '展開する
        End If

    End Sub

    ''' <summary>テーブルと列を廻って展開する</summary>
    Private Sub CreateTableNodes(ByVal ds As DataSet, ByVal ParentNode As TreeNode)
        If ds Is Nothing Then Return

        Dim rws() As DataRow

        Dim dt, dt2 As DataTable

        Try
            dt = ds.Tables(0)
            ' A data set with only one table gives table nodes with no column children.
            If ds.Tables.Count >= 2 Then dt2 = ds.Tables(1) Else dt2 = Nothing
            For Each row As DataRow In dt.Rows
                Dim tbl_name As String = CType(row.Item("name"), String)
                Dim object_id As Object = row.Item("object_id")
                Dim node As TreeNode
                node = ParentNode.Nodes.Add(tbl_name)
                node.StateImageIndex = 0
                node.ContextMenuStrip = Me.cmsTable
                ' A Nothing Tag makes double-click copy the name, and it lets AfterLabelEdit move
                ' the node into a user folder.
                node.Tag = Nothing

                '指定したテーブルの列名を検索する
                Dim fld_name As String
                Dim fld_id As Object
                If dt2 IsNot Nothing Then
                    ' The id goes into the filter as is, so object_id 245575913 gives "object_id =
                    ' 245575913", and each table gets only its own columns, in dt2's row order.
                    rws = dt2.Select(String.Format("object_id = {0}", object_id)) 'オブジェクトIDで検索する
                    For Each rw As DataRow In rws
                        fld_name = CType(rw.Item("name"), String)
                        fld_id = rw.Item("column_id")
                        Dim fNode As TreeNode
                        ' The key is the column_id and the text is the column name; the tooltip
                        ' shows the type name.
                        fNode = node.Nodes.Add(CType(fld_id, String), fld_name)
                        fNode.StateImageIndex = 1
                        fNode.ContextMenuStrip = Me.cmsField
                        fNode.ToolTipText = CType(rw.Item("type_name"), String)
                        fNode.Tag = Nothing
                    Next
                End If
            Next row

        Catch ex As Exception
            ' Any failure, such as a missing column or a DBNull name, ends the loop silently, and
            ' the nodes added so far stay.
            Exit Sub

        End Try
    End Sub

    ''' <summary>Treeviewにオブジェクト情報を設定する</summary>
    Private Sub SetObjects(ByVal idx As Integer, ByVal dt As DataTable)
        If dt Is Nothing Then Return

        Dim nodes() As TreeNode = tvTables.Nodes.Find("1", False)
        ' Index 1 is Views and 2 is Stored; a shorter Find result skips the fill.
        If nodes.Length > idx Then
            CreateObjectNodes(dt, nodes(idx)) 'オブジェクトを設定する
            nodes(idx).Expand() '展開する
        End If

    End Sub

    ''' <summary>オブジェクトを設定する</summary>
    Private Sub CreateObjectNodes(ByVal dt As DataTable, ByVal ParentNode As TreeNode)
        If dt Is Nothing Then Return

        Try
            For Each row As DataRow In dt.Rows
                Dim obj_name As String = CType(row.Item("name"), String)
                Dim object_id As Object = row.Item("object_id")
                Dim node As TreeNode
                node = ParentNode.Nodes.Add(obj_name)
                node.StateImageIndex = 0
                node.ContextMenuStrip = Me.cmsObject
                ' The Tag keeps object_id, which the double-click and create/alter handlers cast
                ' to Integer and pass on through ObjectDblClick.
                node.Tag = object_id
            Next row

        Catch ex As Exception
        End Try

    End Sub

    Private Sub tvTables_NodeMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles tvTables.NodeMouseDoubleClick
        Dim tv As TreeView = CType(sender, TreeView)
        ' Only a double-click on the selected node acts; one that lands elsewhere is ignored.
        If e.Node IsNot tv.SelectedNode Then Exit Sub

        ' The three top folders do nothing on double-click.
        If e.Node.Level = 0 Then Exit Sub
        ' The Tag decides the action: Nothing (tables, columns) copies the text, String (user
        ' folders) does nothing, and anything else is an object id.
        If e.Node.Tag Is Nothing Then
            'ノードをダブルクリックするとクリップボードに追加する
            Try
                System.Windows.Forms.Clipboard.Clear()
                System.Windows.Forms.Clipboard.SetText(e.Node.Text)
            Catch ex As Exception
            End Try
        ElseIf TypeOf (e.Node.Tag) Is String Then
            'テーブル

        Else
            '作成/変更イベントを実行
            RaiseEvent ObjectDblClick(CType(e.Node.Tag, Integer), e.Node.Text, True)
        End If

    End Sub

    Private Sub tvTables_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tvTables.KeyDown
        Try
            If e.Control Then
                ' With Ctrl held, the key press is left unsuppressed; the actual copy happens in
                ' PreviewKeyDown.
                e.SuppressKeyPress = False
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub tvTables_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles tvTables.PreviewKeyDown
        Try
            If e.Control Then
                Select Case e.KeyCode
                    Case System.Windows.Forms.Keys.C
                        System.Windows.Forms.Clipboard.Clear()
                        ' With no selected node this access throws, and the exception is
                        ' swallowed.
                        System.Windows.Forms.Clipboard.SetText(tvTables.SelectedNode.Text)
                End Select
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub tsmiNameCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiTblNameCopy.Click, tsmiFieldNameCopy.Click
        Try
            '選択したテーブル名をクリップボードに設定する
            Dim tsmi As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
            ' The Owner is the ContextMenuStrip whose Tag cms_Opened set to the node under the
            ' mouse.
            Dim node As TreeNode = CType(tsmi.Owner.Tag, TreeNode)
            System.Windows.Forms.Clipboard.Clear()
            System.Windows.Forms.Clipboard.SetText(node.Text)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub tsmiTblCommand_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiTblSelect.Click, tsmiTblInsert.Click, tsmiTblUpdate.Click
        Try
            ' The menu item's Tag picks the statement: 1 SELECT, 2 INSERT, 3 UPDATE; any other
            ' value leaves s empty.
            Dim n As Integer = CType(CType(sender, ToolStripMenuItem).Tag, Integer)
            Dim node As TreeNode = CType(CType(sender, ToolStripMenuItem).Owner.Tag, TreeNode)
            Dim s As String
            s = ""
            Select Case n
                Case 1
                    ' With columns A and B on table T, this yields "SELECT", then "  [A]", ", [B]"
                    ' on separate lines, then "FROM T".
                    For Each chldNode As TreeNode In node.Nodes
                        If s = "" Then
                            s = "SELECT " & vbCrLf
                            s &= "  "
                        Else
                            s &= ", "
                        End If
                        s &= "[" & chldNode.Text & "]" & vbCrLf
                    Next
                    s &= "FROM " & node.Text
                Case 2
                    Dim flds As String = ""
                    Dim prms As String = ""
                    ' Column names and "<name>" placeholders build in parallel, e.g. "(  [A],
                    ' [B])" then "VALUES (  <A>, <B>)", each entry on its own line.
                    For Each chldNode As TreeNode In node.Nodes
                        If s = "" Then
                            s = "INSERT INTO " & node.Text & vbCrLf
                            flds &= "(" & vbCrLf
                            flds &= "  "
                            prms &= "(" & vbCrLf
                            prms &= "  "
                        Else
                            flds &= ", "
                            prms &= ", "
                        End If
                        flds &= "[" & chldNode.Text & "]" & vbCrLf
                        prms &= "<" & chldNode.Text & ">" & vbCrLf
                    Next
                    flds &= ")" & vbCrLf
                    prms &= ")" & vbCrLf
                    s &= flds & "VALUES " & vbCrLf & prms
                Case 3
                    For Each chldNode As TreeNode In node.Nodes
                        If s = "" Then
                            s = "UPDATE " & node.Text & vbCrLf
                            s &= "SET " & vbCrLf
                            s &= "  "
                        Else
                            s &= ", "
                        End If
                        ' Pairs are not separated by line breaks: A and B give "  [A] = <A>, [B] =
                        ' <B>".
                        s &= String.Format("[{0}] = <{0}>", chldNode.Text)
                    Next
            End Select

            ' s stays empty only for an unmatched Tag or an UPDATE on a table with no columns;
            ' SELECT and INSERT always produce text.
            If s <> "" Then RaiseEvent TableDblClick(node.Text, s)

        Catch ex As Exception
        End Try
    End Sub

    '展開/折りたたみ時に画像を変更する
    Private Sub tvTables_AfterCollapseOrExpand(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvTables.AfterCollapse, tvTables.AfterExpand
        ' Top folders and level-1 nodes with a Tag (user folders, object nodes) toggle between
        ' image 3 when expanded and image 2 when collapsed.
        If e.Node.Level = 0 OrElse _
            (e.Node.Level = 1 And e.Node.Tag IsNot Nothing) Then
            If e.Node.IsExpanded Then
                e.Node.StateImageIndex = 3
            Else
                e.Node.StateImageIndex = 2
            End If
        End If
    End Sub

    Private Sub cms_Opened(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmsField.Opened, cmsTable.Opened, cmsObject.Opened, cmsEdit.Opened, cmsFolder.Opened
        Dim cms As ToolStrip = CType(sender, ToolStrip)
        Dim nd As TreeNode
        ' The node is taken from the pointer position, so it is Nothing when the pointer is over
        ' no node.
        nd = tvTables.GetNodeAt(tvTables.PointToClient(System.Windows.Forms.Control.MousePosition))
        cms.Tag = nd
    End Sub

    'フォルダ単位でのオブジェクト追加
    Private Sub tsmiFolderMake_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiFolderMake.Click
        Dim tsmi As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        Dim node As TreeNode = CType(tsmi.Owner.Tag, TreeNode)
        Dim nd As TreeNode
        ' The empty node tagged "Edit" is the only kind BeforeLabelEdit lets the user rename.
        nd = node.Nodes.Insert(0, "")
        nd.Tag = "Edit"
        ' LabelEdit is switched on for the whole tree, and BeforeLabelEdit cancels every edit
        ' except on "Edit" nodes.
        nd.TreeView.LabelEdit = True
        nd.StateImageIndex = 2
        nd.ContextMenuStrip = cmsEdit
        nd.BeginEdit()
    End Sub

    Private Sub tvTables_AfterLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.NodeLabelEditEventArgs) Handles tvTables.AfterLabelEdit
        Dim tv As TreeView = CType(sender, TreeView)
        Dim hWin As IntPtr
        Try
            hWin = New System.Runtime.InteropServices.HandleRef(tv, tv.Handle).Handle
            Win32.LockWindowUpdate(hWin)
            ' The label is Nothing when editing ends without a change, so a still-blank new folder
            ' is removed.
            If e.Label Is Nothing Then
                '入力せずにEnterキーをおしたので
                If e.Node.Text.Trim = "" Then e.Node.Parent.Nodes.Remove(e.Node)
                e.CancelEdit = True
                Exit Sub
            End If
            ' Being Static, the flag persists across calls, so an AfterLabelEdit raised during the
            ' move skips the move.
            Static LabelEditBusy As Boolean = False
            If Not LabelEditBusy Then
                LabelEditBusy = True
                Try
                    '入力した名称で始まるオブジェクトを分類の下に移動する
                    Dim reg As New System.Text.RegularExpressions.Regex("^" & System.Text.RegularExpressions.Regex.Escape(e.Label))
                    Dim nodeP As TreeNode = e.Node.Parent
                    Dim nodeF As TreeNode = e.Node
                    Dim last As Integer = nodeP.Nodes.Count - 1
                    For idx As Integer = 0 To last
                        ' Removals shrink the collection while the upper bound stays fixed, so
                        ' this check stops the loop once idx passes the end.
                        If nodeP.Nodes.Count <= idx Then Exit For
                        Dim nd As TreeNode = nodeP.Nodes(idx)
                        ' String-tagged nodes are never moved, which keeps the new folder and
                        ' other folders where they are.
                        If Not TypeOf nd.Tag Is String AndAlso reg.IsMatch(nd.Text) Then
                            nodeP.Nodes.Remove(nd)
                            nodeF.Nodes.Add(nd)
                            ' Removing shifts the next sibling into the current index, so idx
                            ' steps back to examine it.
                            idx -= 1
                        End If
                    Next
                Finally
                    LabelEditBusy = False
                End Try
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "AfterLabelEdit", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Win32.LockWindowUpdate(IntPtr.Zero)
        End Try
    End Sub

    Private Sub tsmiDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiDelete.Click
        Try
            Dim tsmi As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
            Dim nodeChild As TreeNode
            Dim nodeF As TreeNode = CType(tsmi.Owner.Tag, TreeNode)
            Dim nodeP As TreeNode = nodeF.Parent
            ' Redraw stays locked while the children move, and the Finally unlocks it.
            Dim hWin As New System.Runtime.InteropServices.HandleRef(nodeF, nodeF.TreeView.Handle)
            Win32.LockWindowUpdate(hWin.Handle)
            ' Children are appended to the end of the parent, not returned to their earlier
            ' positions.
            Do Until nodeF.Nodes.Count = 0
                nodeChild = nodeF.Nodes(0)
                nodeF.Nodes.Remove(nodeChild)
                nodeP.Nodes.Add(nodeChild)
            Loop
            nodeP.Nodes.Remove(nodeF)
        Finally
            Win32.LockWindowUpdate(IntPtr.Zero)
        End Try
    End Sub

    Private Sub pbProgressVisible()
        pbProgress.Value = 0
        pbProgress.Visible = True
    End Sub

    Private Sub bwSetTreeView_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bwSetTreeView.DoWork
        Dim worker As System.ComponentModel.BackgroundWorker = CType(sender, System.ComponentModel.BackgroundWorker)

        ' Invoke runs the bar reset on the UI thread, since DoWork runs on the worker.
        pbProgress.Invoke(New MethodInvoker(AddressOf pbProgressVisible))

        ' UserState carries the step number that ProgressChanged dispatches on; each field is
        ' written before its step is reported.
        worker.ReportProgress(0, 0)

        ' An exception here or in the later calls ends DoWork, skips the remaining steps, and
        ' reaches RunWorkerCompleted as e.Error.
        _Tables = SystemData.GetTableInfo()
        worker.ReportProgress(33, 1)

        _Views = SystemData.GetListForViews()
        worker.ReportProgress(66, 2)

        _Storeds = SystemData.GetListForProceduresAndFunctions()
        worker.ReportProgress(99, 3)

    End Sub

    Private Sub bwSetTreeView_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bwSetTreeView.RunWorkerCompleted
        ' Scrolls back to the first folder after the fill.
        tvTables.TopNode = tvTables.Nodes(0)
        pbProgress.Visible = False
        ' A load that failed on its way (the server went away, say) says why.
        If e.Error IsNot Nothing Then
            MessageBox.Show(e.Error.Message, "接続エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    Private Sub bwSetTreeView_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bwSetTreeView.ProgressChanged
        ' The percentages sent are 0, 33, 66 and 99.
        pbProgress.Value = e.ProgressPercentage

        ' Step 0 clears the tree, 1 fills tables, 2 fills views, and 3 fills stored objects.
        Select Case e.UserState
            Case 0
                ClearTreeView()
            Case 1
                SetTables()
            Case 2
                SetObjects(1, _Views)
            Case 3
                SetObjects(2, _Storeds)
        End Select
    End Sub

    Private Sub tsmiAlterCreate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiCreate.Click, tsmiAlter.Click
        Dim alter As Boolean
        Dim tsmi As ToolStripMenuItem
        Dim node As TreeNode
        Dim itemid As Integer

        Try
            tsmi = CType(sender, ToolStripMenuItem)
            node = CType(tsmi.Owner.Tag, TreeNode)
            ' alter is True only when the Alter item was clicked; Create passes False.
            alter = sender Is Me.tsmiAlter
            ' User folders carry a String Tag and raise no event.
            If TypeOf node.Tag Is String Then Exit Sub
            itemid = CType(node.Tag, Integer)
            'オブジェクトのプロパティを表示する
            RaiseEvent ObjectDblClick(itemid, node.Text, alter)

        Catch ex As Exception
        End Try

    End Sub

    Private Sub tvTables_BeforeLabelEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.NodeLabelEditEventArgs) Handles tvTables.BeforeLabelEdit
        ' Any node not tagged with the string "Edit" cannot be renamed.
        If Not ((TypeOf e.Node.Tag Is String) AndAlso (e.Node.Tag = "Edit")) Then
            e.CancelEdit = True '文字列でテーブル作成の時は変更不可
        End If
    End Sub


    '挿入される場所を検索するためのクラス
    Friend Class NodeSorter
        Implements IComparer
        ' ノードが Tag プロパティを持つ（＝フォルダ名）の場合、
        ' True。フォルダ名を持たない場合、False。
        Public Function Compare(ByVal obj1 As Object, ByVal obj2 As Object) As Integer Implements IComparer.Compare
            Dim tn1 As TreeNode = DirectCast(obj1, TreeNode)
            Dim tn2 As TreeNode = DirectCast(obj2, TreeNode)
            ' A String Tag marks a user folder.
            Dim bTn1IsFolder As Boolean = TypeOf tn1.Tag Is String
            Dim bTn2IsFolder As Boolean = TypeOf tn2.Tag Is String
            Dim objectsCompare As Integer = 0
            ' スコープが「全てのデータベースオブジェクト」をトップの基準として
            ' フォルダの階層を調べる
            If tn1.Level = 0 Or tn2.Level = 0 Then
                If tn1.Level > tn2.Level Then objectsCompare = 1
                If tn1.Level < tn2.Level Then objectsCompare = -1
                Return objectsCompare
            End If
            If tn1.Level = tn2.Level Then
                ' tn1 のほうが tn2 よりもフォルダが上にくるように判断する。
                If bTn1IsFolder And Not bTn2IsFolder Then
                    objectsCompare = -1
                End If
                If Not bTn1IsFolder And bTn2IsFolder Then
                    objectsCompare = 1
                End If
                ' オブジェクトフォルダ直下に、オブジェクトを追加しようとする場合
                If tn2.Text = String.Empty Then objectsCompare = -1
                If objectsCompare = 0 Then
                    ' The arguments are reversed, so names sort descending: "A" against "B" gives
                    ' String.Compare("B", "A") = 1, placing "A" after "B".
                    objectsCompare = String.Compare(tn2.Text, tn1.Text)
                End If
            Else
                ' 階層を調べ、tn1 のほうが tn2 よりも深い場合、
                ' tn1 のほうが上になるように判断する。
                If tn1.Level > tn2.Level Then objectsCompare = -1
                If tn1.Level < tn2.Level Then objectsCompare = 1
            End If
            Return objectsCompare
        End Function
    End Class

    ''' <summary>
    ''' Clearing the sorter keeps insertion order, so a folder inserted at index 0 stays first while
    ''' it is renamed.
    ''' </summary>
    Private Sub SystemInfoTreeView_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '自動ソート解除（名称変更操作を考慮）
        tvTables.TreeViewNodeSorter = Nothing
    End Sub

    Private Sub tsmiTblNameExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiTblNameExport.Click
        Dim sqlSelect As String
        Dim node As TreeNode = CType(CType(sender, ToolStripMenuItem).Owner.Tag, TreeNode)

        'SELECT 文の部分
        sqlSelect = ""
        ' This builds the same column list as SELECT without the keyword, e.g. "[A]" then ", [B]"
        ' on separate lines.
        For Each chldNode As TreeNode In node.Nodes
            If sqlSelect = "" Then
                '最初
            Else
                sqlSelect &= ", "
            End If
            sqlSelect &= "[" & chldNode.Text & "]" & vbCrLf
        Next

        'バックアップ画面を開く前に設定すべき事
        ' バックアップ・リストア画面を設定する
        BackupStatusDialog._fieldName = sqlSelect
        ' The dialog's fields are set before Show so it opens with the table and its columns.
        BackupStatusDialog._tableName = node.Text
        BackupStatusDialog._isExport = True
        BackupStatusDialog.Show()

    End Sub

    Private Sub tsmiTblNameImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiTblNameImport.Click
        Dim node As TreeNode = CType(CType(sender, ToolStripMenuItem).Owner.Tag, TreeNode)

        'バックアップ画面を開く前に設定すべき事
        ' バックアップ・リストア画面を設定する
        BackupStatusDialog._tableName = node.Text
        ' For an import the field list is not set.
        BackupStatusDialog._isExport = False
        ' The fields are already set when the user answers No; the dialog just isn't shown.
        If MsgBox("現在のデータは削除されます。続行しますか？", vbYesNo, "インポート確認") = vbYes Then
            BackupStatusDialog.Show()
        End If

    End Sub

End Class
