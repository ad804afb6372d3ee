' Runs the main MDI window of a database browsing tool: it picks a saved connection setting,
' connects, fills two lists from DbTools.SystemData (procedures and functions, and views) plus an
' object tree, and opens SQL text child windows for what is double-clicked in them. Connection
' state is kept in line three ways: the settings combo sets DbTools.DataAccess.ConnectionString,
' the connect button calls DbConnect or DbDisconnect, and OnConnectionStateChange pulls the combo
' and button back in line when a connection opens. Searching, filtering and the export to a folder
' all work through the grids' DataTable DefaultView, so they see only the rows a grid shows.
' Layout and menu state are written to DbOpt.IniXml on close and read back in Load, before
' CheckViewPanels arranges the panes.
Imports System.IO
Imports System.Data.Common

Public Class MainForm
    ''' <summary>
    ''' Writes the window and pane layout, the three view menu checks, the SQL font and the save
    ''' folder, so LoadView can restore them at the next start. WindowState is skipped when the
    ''' window is minimized, and Location and Size are stored only in the Normal state, so closing
    ''' while maximized keeps the last restored bounds.
    ''' </summary>
    Private Sub SaveView()
        Using ini As New DbOpt.IniXml
            If Me.WindowState <> FormWindowState.Minimized Then ini.WriteObject("MainForm", "WindowState", Me.WindowState)
            If Me.WindowState = FormWindowState.Normal Then
                ini.WriteObject("MainForm", "Location", Me.Location)
                ini.WriteObject("MainForm", "Size", Me.Size)
            End If
            ini.WriteObject("pnlLists", "Width", Me.pnlLists.Width)
            ' The section and key names here must stay identical to the ones LoadView reads, or
            ' the value is silently lost. Docked Fill (both lists hidden), the object pane is
            ' stretched; docked Left for the moment, it has the width it takes when a list returns.
            Dim objectsDock As DockStyle = Me.pnlObjects.Dock
            Me.pnlObjects.Dock = DockStyle.Left
            ini.WriteObject("pnlTable", "Width", Me.pnlObjects.Width)
            Me.pnlObjects.Dock = objectsDock
            ini.WriteObject("slgList1", "Height", Me.slgList1.Height)
            ini.WriteObject("slgList2", "Height", Me.slgList2.Height)
            ini.WriteObject("tsmiViewObjects", "Checked", Me.tsmiViewObjects.Checked)
            ini.WriteObject("tsmiViewStoreds", "Checked", Me.tsmiViewStoreds.Checked)
            ini.WriteObject("tsmiViewViews", "Checked", Me.tsmiViewViews.Checked)
            ini.WriteFont("Variable", "SqlTextFont", Variable.SqlTextFont)
            ini.WriteString("Variable", "SavePath", Variable.SavePath)
        End Using
    End Sub

    ''' <summary>
    ''' Reads back what SaveView wrote. ReadObject is given the type of the current value, and a
    ''' Nothing result leaves that property as it is. Location and Size are applied before
    ''' WindowState, so a window restored maximized still has its normal bounds to return to.
    ''' </summary>
    Private Sub LoadView()
        Dim value As Object
        Using ini As New DbOpt.IniXml
            value = ini.ReadObject("MainForm", "Location", Me.Location.GetType)
            If value IsNot Nothing Then Me.Location = CType(value, Point)
            value = ini.ReadObject("MainForm", "Size", Me.Size.GetType)
            If value IsNot Nothing Then Me.Size = CType(value, Size)
            value = ini.ReadObject("MainForm", "WindowState", Me.WindowState.GetType)
            If value IsNot Nothing Then Me.WindowState = CType(value, FormWindowState)
            value = ini.ReadObject("pnlLists", "Width", Me.pnlLists.Width.GetType)
            If value IsNot Nothing Then Me.pnlLists.Width = CType(value, Integer)
            value = ini.ReadObject("pnlTable", "Width", Me.pnlObjects.Width.GetType)
            If value IsNot Nothing Then Me.pnlObjects.Width = CType(value, Integer)
            value = ini.ReadObject("slgList1", "Height", Me.slgList1.Height.GetType)
            If value IsNot Nothing Then Me.slgList1.Height = CType(value, Integer)
            value = ini.ReadObject("slgList2", "Height", Me.slgList2.Height.GetType)
            If value IsNot Nothing Then Me.slgList2.Height = CType(value, Integer)
            value = ini.ReadObject("tsmiViewObjects", "Checked", Me.tsmiViewObjects.Checked.GetType)
            If value IsNot Nothing Then Me.tsmiViewObjects.Checked = CType(value, Boolean)
            value = ini.ReadObject("tsmiViewStoreds", "Checked", Me.tsmiViewStoreds.Checked.GetType)
            If value IsNot Nothing Then Me.tsmiViewStoreds.Checked = CType(value, Boolean)
            value = ini.ReadObject("tsmiViewViews", "Checked", Me.tsmiViewViews.Checked.GetType)
            If value IsNot Nothing Then Me.tsmiViewViews.Checked = CType(value, Boolean)
            value = ini.ReadFont("Variable", "SqlTextFont")
            If value IsNot Nothing Then Variable.SqlTextFont = CType(value, Font)
            ' An empty SavePath, or one naming a folder that no longer exists, falls back to the
            ' user's Personal special folder.
            Variable.SavePath = ini.ReadString("Variable", "SavePath", "")
            If Variable.SavePath = "" OrElse Not IO.Directory.Exists(Variable.SavePath) Then
                Variable.SavePath = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Personal)
            End If
        End Using
    End Sub

    Private Sub MainForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        SaveView()
    End Sub

    ''' <summary>
    ''' Order matters: the settings combo is bound before LoadView, and LoadView restores the view
    ''' menu checks before those checks decide which grids are visible.
    ''' </summary>
    Private Sub MainForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        DbTools.SqlTextBox.InitCheckWords()
        DbTools.DataAccess.ConnectionString = ""
        ' The handler stays attached for the life of the form, so OnConnectionStateChange sees
        ' every connection that opens.
        AddHandler DbTools.DataAccess.ConnectionStateChange, AddressOf OnConnectionStateChange
        ' 接続設定一覧コンボボックスリスト作成
        SettingConnectForm.InitializeClass()
        With Me.tscbConnectSet.ComboBox
            .DisplayMember = "Name"
            .ValueMember = "Data"
            ' Binding the source and selecting index 0 can raise
            ' tscbConnectSet_SelectedIndexChanged, which loads the first setting's connection
            ' string.
            .DataSource = SettingConnectForm.SettingList
            If .Items.Count > 0 Then .SelectedIndex = 0
        End With
        ' メインダミー表示クリア
        Me.tsslMessage.Text = ""

        ' リストタイトル
        Me.slgList1.Text = "ストアド一覧"
        Me.slgList2.Text = "ビュー一覧"

        ' Viewパラメータ復元
        LoadView()
        ' 画面表示
        Me.pnlLists.Visible = True
        Me.pnlStoredView.Visible = True
        Me.pnlObjects.Visible = True
        ' メニューに応じて表示
        With tsmiViewObjects
            ' Each view menu item's Tag holds the control it toggles, and tsmiViewChange_Click
            ' reads it from there.
            .Tag = Me.pnlObjects
            If .Checked Then Me.pnlObjects.Visible() = True Else Me.pnlObjects.Visible() = False
        End With
        With tsmiViewStoreds
            .Tag = Me.slgList1
            If .Checked Then Me.slgList1.Visible() = True Else Me.slgList1.Visible() = False
        End With
        With tsmiViewViews
            .Tag = Me.slgList2
            If .Checked Then Me.slgList2.Visible() = True Else Me.slgList2.Visible() = False
        End With
        CheckViewPanels()

    End Sub

    ''' <summary>
    ''' Both grids raise ListDoubleClick with their DataGridView as sender. The current row's
    ''' clmnObjectId and clmnName cells name the object, which is opened with alter left at its
    ''' default of True.
    ''' </summary>
    Private Sub slgListDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles slgList2.ListDoubleClick, slgList1.ListDoubleClick
        Dim dgv As DataGridView = CType(sender, DataGridView)
        If dgv.CurrentRow Is Nothing Then Exit Sub
        Dim objId As Integer
        Dim objName As String
        With dgv.CurrentRow
            objId = CInt(.Cells("clmnObjectId").Value)
            objName = CStr(.Cells("clmnName").Value)
        End With
        OpenObjectWindow(objId, objName)
    End Sub

    ''' <summary>
    ''' The object tree passes its own alter flag, and OpenObjectWindow hands it on to
    ''' GetRegistString.
    ''' </summary>
    Private Sub silObjects_ObjectDblClick(ByVal objId As Integer, ByVal objName As String, ByVal alter As Boolean) Handles silObjects.ObjectDblClick
        OpenObjectWindow(objId, objName, alter)
    End Sub

    Private Sub silObjects_TableDblClick(ByVal tblName As String, ByVal sql As String) Handles silObjects.TableDblClick
        OpenTableWindow(tblName, sql)
    End Sub

    ''' <summary>
    ''' 表示要求されたストアドもしくはビュー表示用テキストエディタを開く
    ''' </summary>
    ''' <param name="objId">オブジェクトID</param>
    ''' <param name="objName">オブジェクト名</param>
    Private Sub OpenObjectWindow(ByVal objId As Integer, ByVal objName As String, Optional ByVal alter As Boolean = True)
        ' A child is found by its caption equalling objName & ".sql", the same name handed to
        ' Open, so reopening an object finds its window. A window that is already open is only
        ' brought forward, and its text is not fetched again.
        Dim form As SqlTextForm = Nothing
        Dim childForm As Form
        ' 既開チェック
        Dim findName As String = objName & ".sql"
        For Each childForm In MdiChildren
            If childForm.Text = findName Then
                form = CType(childForm, SqlTextForm)
                Exit For
            End If
        Next
        ' 未開なら開く
        If form Is Nothing Then
            form = New SqlTextForm
            form.MdiParent = Me
            ' The definition text is fetched from the database only when a new window is made.
            Dim regist As String = DbTools.SystemData.GetRegistString(objId, alter)
            form.Open(findName, regist)
        Else
            ' 既開ならアクティブ化
            ActivateMdiChild(form)
            form.Activate()
        End If
    End Sub

    ''' <summary>
    ''' Works like OpenObjectWindow, but the SQL comes from the caller, and an already open window
    ''' has its text replaced by it.
    ''' </summary>
    Private Sub OpenTableWindow(ByVal tblName As String, ByVal sql As String)
        Dim form As SqlTextForm = Nothing
        Dim childForm As Form
        ' 既開チェック
        Dim findName As String = tblName & ".sql"
        For Each childForm In MdiChildren
            If childForm.Text = findName Then
                form = CType(childForm, SqlTextForm)
                Exit For
            End If
        Next
        ' 未開なら開く
        If form Is Nothing Then
            form = New SqlTextForm
            form.MdiParent = Me
            form.Open(findName, sql)
        Else
            ' 既開ならアクティブ化
            ActivateMdiChild(form)
            form.Activate()
            form.SqlText = sql
        End If
    End Sub

    ''' <summary>
    ''' The button's Checked value already reflects the click, so checked means connect and
    ''' unchecked means disconnect.
    ''' </summary>
    Private Sub tsbConnect_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbConnect.Click
        Dim tsb As ToolStripButton
        tsb = CType(sender, ToolStripButton)
        If tsb.Checked Then
            DbConnect()
        Else
            DbDisconnect()
        End If
    End Sub

    ''' <summary>
    ''' Returns Nothing unless both lists are loaded, and callers treat that as no data. The rows
    ''' each list shows, through its filter, are merged into a new table, so both grid sources stay
    ''' untouched.
    ''' </summary>
    Private Function GetMergeDataTable(ByVal dt1 As System.Data.DataTable, ByVal dt2 As System.Data.DataTable) As System.Data.DataTable
        Dim dt As System.Data.DataTable = Nothing
        If dt1 Is Nothing Then Return dt
        If dt2 Is Nothing Then Return dt
        dt = New DataTable
        ' ToTable copies only the rows that pass each list's current RowFilter. Merging into the
        ' empty table takes its columns from the first copy.
        dt.Merge(dt1.DefaultView.ToTable())
        dt.Merge(dt2.DefaultView.ToTable())
        Return dt
    End Function

    ''' <summary>
    ''' Filters the grid rows by the names picked in FindStringForm. tsmiFind works on both lists at
    ''' once. Other senders use the grid in their owner's Tag, which slgList_MouseDown sets on
    ''' cmsList to the grid last pressed, and they do nothing when that Tag is empty.
    ''' </summary>
    Private Sub ListFind(ByVal sender As Object)
        Dim tsmi As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        Dim slg As SystemListGrid = CType(tsmi.Owner.Tag, SystemListGrid)
        Dim dt As System.Data.DataTable = Nothing
        Dim title As String = "ストアド＆ビュー一覧絞込検索" ' デフォルト値
        If tsmi Is tsmiFind Then
            dt = GetMergeDataTable(CType(Me.slgList1.DataSource, System.Data.DataTable), CType(Me.slgList2.DataSource, System.Data.DataTable))
        ElseIf slg IsNot Nothing Then
            title = slg.Text & "絞込検索"
            dt = CType(slg.DataSource, DataTable)
        End If
        If dt IsNot Nothing Then
            Dim dc As Collections.IDictionary = FindStringForm.ShowFind(dt, title)
            ' Nothing from ShowFind means the dialog was cancelled, and an empty result means no
            ' match. For keys A and B the filter becomes "name In ('A','B')"; a quote in a name is
            ' doubled, so O'B gives 'O''B'.
            If dc IsNot Nothing AndAlso dc.Count > 0 Then
                Dim filter As String = "name In ("
                Dim first As Boolean = True
                For Each de As DictionaryEntry In dc
                    If first Then
                        filter += "'" & CStr(de.Key).Replace("'", "''") & "'"
                        first = False
                    Else
                        filter += ",'" & CStr(de.Key).Replace("'", "''") & "'"
                    End If
                Next
                filter += ")"
                ' The same filter goes to both lists, so each shows its own rows among the chosen
                ' names. Names from the other list simply match nothing, and any earlier filter is
                ' replaced.
                If tsmi Is tsmiFind Then
                    dt = CType(slgList1.DataSource, System.Data.DataTable)
                    dt.DefaultView.RowFilter = filter
                    dt = CType(slgList2.DataSource, System.Data.DataTable)
                    dt.DefaultView.RowFilter = filter
                Else
                    dt.DefaultView.RowFilter = filter
                End If
            ElseIf dc IsNot Nothing AndAlso dc.Count = 0 Then
                MessageBox.Show("見つかりませんでした。", title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End If
    End Sub

    ''' <summary>
    ''' On success the two lists and the object tree are reloaded from the new connection. On
    ''' failure the button is unchecked so that it matches the state, and the cursor is reset before
    ''' the message box so the box does not show a wait cursor. Finally resets it on every path,
    ''' exceptions included.
    ''' </summary>
    Private Sub DbConnect()
        Try
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            If DbTools.DataAccess.Connect() Then
                Dim data As System.Data.DataTable
                data = DbTools.SystemData.GetListForProceduresAndFunctions()
                Me.slgList1.DataSource = data
                data = DbTools.SystemData.GetListForViews()
                Me.slgList2.DataSource = data
                Me.silObjects.RefreshView()
            Else
                Me.tsbConnect.Checked = False
                Dim msg As String = "接続できませんでした"
                System.Windows.Forms.Cursor.Current = Nothing
                msg += vbCrLf & vbCrLf & DbTools.DataAccess.LastException.Message
                MessageBox.Show(msg, "接続エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Finally
            System.Windows.Forms.Cursor.Current = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' The grids and the tree are emptied before the active connection is closed.
    ''' </summary>
    Private Sub DbDisconnect()
        Me.slgList1.DataSource = Nothing
        Me.slgList2.DataSource = Nothing
        Me.silObjects.ClearView()
        DbTools.DataAccess.ActiveConnection.Close()
    End Sub

    ''' <summary>
    ''' Remembers in cmsList.Tag which grid was pressed, so context menu handlers that read
    ''' tsmi.Owner.Tag act on that grid.
    ''' </summary>
    Private Sub slgList_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles slgList1.MouseDown, slgList2.MouseDown
        Me.cmsList.Tag = sender
    End Sub

    ''' <summary>
    ''' SelectedValue is the setting's Data member, which GetConnect turns into a connection string.
    ''' If that fails, the connection string is emptied, so connecting says so.
    ''' </summary>
    Private Sub tscbConnectSet_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tscbConnectSet.SelectedIndexChanged
        Dim cb As ToolStripComboBox = CType(sender, ToolStripComboBox)
        Dim combo As ComboBox = cb.ComboBox
        ' Mono raises this again, with the same setting still selected, each time the settings
        ' table accepts changes (保存, 名称変更 and 削除 in SettingConnectForm): only another
        ' setting reconnects; the same one, perhaps saved with other values, takes them for the
        ' next connection.
        Static shown As DataRowView = Nothing
        If combo.SelectedItem Is shown Then
            If shown IsNot Nothing Then DbTools.DataAccess.ConnectionString = SettingConnectForm.GetConnect(CType(combo.SelectedValue, String))
            Exit Sub
        End If
        shown = CType(combo.SelectedItem, DataRowView)
        ' A real selection loads that setting and makes it active. If GetConnect fails,
        ' ChangeActiveSetting is still called, with an empty string. No selection (index -1)
        ' empties the string and unchecks the button.
        If combo.SelectedIndex <> -1 Then
            Try
                DbTools.DataAccess.ConnectionString = SettingConnectForm.GetConnect(CType(combo.SelectedValue, String))
                DbTools.DataAccess.ChangeActiveSetting()
            Catch ex As Exception
                DbTools.DataAccess.ConnectionString = ""
                DbTools.DataAccess.ChangeActiveSetting()
            End Try
        Else
            DbTools.DataAccess.ConnectionString = ""
            If tsbConnect.Checked Then tsbConnect.Checked = False
        End If
        ' The button decides the outcome: while connected, choosing another setting reconnects at
        ' once with the new string; otherwise the lists are cleared.
        If Me.tsbConnect.Checked Then
            DbConnect()
        Else
            DbDisconnect()
        End If

    End Sub

    ''' <summary>
    ''' Runs on every connection state change, but only an opening matters. It selects the setting
    ''' matching the current string (SetConnect maps the string to a combo value, and the first
    ''' setting is taken when none matches). Then, if the button is off, it checks the button and
    ''' loads the lists.
    ''' </summary>
    Private Sub OnConnectionStateChange(ByVal sender As Object, ByVal e As System.Data.StateChangeEventArgs)
        Dim conn As DbConnection = CType(sender, DbConnection)
        If conn.State = System.Data.ConnectionState.Open Then
            ' Selecting a setting raises tscbConnectSet_SelectedIndexChanged, which can connect
            ' and so open a connection again. The Static locked flag keeps that nested call from
            ' re-entering this block.
            Static locked As Boolean = False
            Dim connStr As String = DbTools.DataAccess.ConnectionString
            Dim combo As ComboBox = Me.tscbConnectSet.ComboBox
            If Not locked Then
                locked = True
                combo.SelectedValue = SettingConnectForm.SetConnect(connStr)
                If combo.SelectedIndex = -1 AndAlso combo.Items.Count > 0 Then
                    combo.SelectedIndex = 0
                End If
                locked = False
            End If
            If Not Me.tsbConnect.Checked Then
                Me.tsbConnect.Checked = True
                DbConnect()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Arranges the panes from the grids' Visible values, which callers set beforehand.
    ''' </summary>
    Private Sub CheckViewPanels()
        ' 表示ルール
        ' ・一覧表示はストアド一覧・ビュー一覧がいずれか表示する場合表示する
        ' ・オブジェクト一覧はいずれか表示なら表示する

        ' 一覧ペインが表示オフなら表示
        Me.pnlLists.Visible = True
        ' With only the first list shown, it fills the pane. In every other case the first list is
        ' docked Top above the splitter and the second fills the rest.
        If Me.slgList1.Visible And Not Me.slgList2.Visible Then
            Me.slgList1.Dock = DockStyle.Fill
            Me.SplitterLists1.Dock = DockStyle.Bottom
            Me.slgList2.Dock = DockStyle.Bottom
        Else
            Me.slgList1.Dock = DockStyle.Top
            Me.SplitterLists1.Dock = DockStyle.Top
            Me.slgList2.Dock = DockStyle.Fill
            If Not Me.slgList1.Visible And Not Me.slgList2.Visible Then
                ' ストアド一覧・ビュー一覧が閉じている
                ' 一覧ペインを非表示
                Me.pnlStoredView.Visible = False
            End If
            ' With both lists shown, a first list as tall as the pane would hide the second, so it
            ' is cut to leave room for the splitter's MinSize. With a 400 pixel pane and a MinSize
            ' of 25 it becomes 375.
            If Me.slgList1.Visible And Me.slgList2.Visible Then
                If Me.slgList1.Height >= Me.pnlStoredView.Height Then
                    Me.slgList1.Height = Me.pnlStoredView.Height - Me.SplitterLists1.MinSize
                End If
            End If
        End If
        If Not Me.pnlStoredView.Visible Then
            ' ビュー一覧ペインが閉じている
            ' オブジェクト一覧パネル固定サイズ解除
            Me.pnlObjects.Dock = DockStyle.Fill
            ' スプリッターを消す
            Me.SplitterPanels.Visible = False
        Else
            ' オブジェクト一覧パネル固定
            Me.pnlObjects.Dock = DockStyle.Left
            ' スプリッター復活
            Me.SplitterPanels.Visible = True
        End If
        If Not Me.pnlStoredView.Visible And Not Me.pnlObjects.Visible Then
            ' ビュー一覧・オブジェクト一覧が閉じている場合、一覧パネル自身を消す
            Me.pnlLists.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' New and Open share this handler, and both give an empty child because Open gets an empty
    ''' name and empty text.
    ''' </summary>
    Private Sub tsmiFileNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiFileNew.Click, tsmiFileOpen.Click

        Dim form As New SqlTextForm()
        form.Text = ""
        form.MdiParent = Me

        form.Open("", "")
    End Sub

    ''' <summary>
    ''' Exports one .sql file per object, named after its name column and holding the text
    ''' GetRegistString returns with alter True. tsmiFileSaveAsList takes both lists merged, and
    ''' other senders take the grid in their owner's Tag. Only rows that pass the current filters
    ''' are written.
    ''' </summary>
    Private Sub tsmiFileSaveAsList_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiFileSaveAsList.Click, tsmiListSaveList.Click

        Dim tsmi As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        Dim slg As SystemListGrid = CType(tsmi.Owner.Tag, SystemListGrid)
        Dim data As System.Data.DataTable = Nothing
        If tsmi Is tsmiFileSaveAsList Then
            data = GetMergeDataTable(CType(Me.slgList1.DataSource, System.Data.DataTable), CType(Me.slgList2.DataSource, System.Data.DataTable))
            Me.fbdSelectFolder.Description = "一覧に表示されている全ストアド＆ビューを保存します。"
        ElseIf slg IsNot Nothing Then
            data = CType(slg.DataSource, System.Data.DataTable)
            Me.fbdSelectFolder.Description = String.Format("{0}に表示されている全オブジェクトを保存します。", slg.Text)
        End If

        If data Is Nothing Then
            MessageBox.Show("保存対象が指定されていません", "処理不良", MessageBoxButtons.OK, MessageBoxIcon.Question)
            Exit Sub
        End If
        If Me.fbdSelectFolder.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub
        Dim folder As String = Me.fbdSelectFolder.SelectedPath
        '--- パス準備
        If Not IO.Directory.Exists(folder) Then
            Try
                IO.Directory.CreateDirectory(folder)
            Catch ex As Exception
                Exit Sub
            End Try
        End If
        Me.tspbRunning.Value = 0
        ' The progress bar's Maximum is the filtered row count and also bounds the loop, so an
        ' empty view writes nothing.
        Me.tspbRunning.Maximum = data.DefaultView.Count
        Me.tspbRunning.Visible = True

        For dataIdx As Integer = 0 To Me.tspbRunning.Maximum - 1
            Dim dr As DataRowView = data.DefaultView.Item(dataIdx)
            Dim objId As Integer = CInt(dr("object_id"))
            Dim filename As String = CStr(dr("name") + ".sql")
            Dim registString As String = DbTools.SystemData.GetRegistString(objId, True)
            Me.tsslMessage.Text = filename
            DbTools.File.CreateText(IO.Path.Combine(folder, filename), registString)
            Me.tspbRunning.Value += 1
            ' The loop runs on the UI thread, so the status bar is repainted by hand to show each
            ' file name and the progress.
            Me.stsBar.Refresh()
        Next
        Me.tsslMessage.Text = ""
        Me.tspbRunning.Visible = False

    End Sub

    Private Sub tsmiQuit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiQuit.Click
        ' Closing the main form ends the program and raises FormClosed, which saves the layout.
        Me.Close()
    End Sub

    ''' <summary>
    ''' When the active SQL child has focus, the search runs inside it, starting from its selected
    ''' text. Anywhere else the search goes to the lists through ListFind.
    ''' </summary>
    Private Sub tsmiFind_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiFind.Click, tsmiListSearch.Click
        Dim form As Form = Me.ActiveMdiChild
        If Me.ActiveControl IsNot form Then
            ' アクティブなMDI子ウィンドウが無いかフォーカスがフォームにない場合はリスト検索
            ListFind(sender)
        Else
            ' フォーカスがMDI子ウィンドウにある場合、子ウィンドウで検索処理実行
            Dim findForm As SqlFormInterface = CType(form, SqlFormInterface)
            If findForm IsNot Nothing Then
                Dim findstr As String = findForm.TextControl.SelectedText
                If FindStringForm.SelectFindString(findstr) = DialogResult.OK Then
                    findForm.FindNext(findstr)
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' The main menu item always filters the first list. The context menu item filters the grid in
    ''' its owner's Tag. A grid with no data does nothing.
    ''' </summary>
    Private Sub tsmiFilterSet_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiFilterSet.Click, tsmiListFilterSet.Click
        Dim tsmi As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        Dim slg As SystemListGrid = CType(tsmi.Owner.Tag, SystemListGrid)
        If tsmi Is tsmiFilterSet Then slg = Me.slgList1
        If slg IsNot Nothing Then
            If slg.DataSource Is Nothing Then Exit Sub
            Dim dt As DataTable = CType(slg.DataSource, DataTable)
            FilterDialog.ShowSet(dt)
        End If
    End Sub

    ''' <summary>
    ''' Emptying RowFilter shows all rows again. The main menu item clears both lists, and the
    ''' context item clears only the grid in its owner's Tag.
    ''' </summary>
    Private Sub tsmiFilterClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiFilterClear.Click, tsmiListFilterClear.Click
        Dim tsmi As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        Dim slg As SystemListGrid = CType(tsmi.Owner.Tag, SystemListGrid)
        If tsmi Is tsmiFilterClear Then
            slg = Me.slgList1
            Dim dt As DataTable = CType(slg.DataSource, DataTable)
            If dt IsNot Nothing Then
                dt.DefaultView.RowFilter = ""
            End If
            slg = Me.slgList2
            dt = CType(slg.DataSource, DataTable)
            If dt IsNot Nothing Then
                dt.DefaultView.RowFilter = ""
            End If
        ElseIf slg IsNot Nothing Then
            Dim dt As DataTable = CType(slg.DataSource, DataTable)
            If dt IsNot Nothing Then
                dt.DefaultView.RowFilter = ""
            End If
        End If

    End Sub

    ''' <summary>
    ''' The code flips Checked itself, after the old value has decided whether the Tag control is
    ''' hidden or shown. The parent panels are shown first so CheckViewPanels reads the grids' real
    ''' Visible values, and it can hide the panels again.
    ''' </summary>
    Private Sub tsmiViewChange_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiViewObjects.Click, tsmiViewStoreds.Click, tsmiViewViews.Click
        ' 複数項目で同じハンドラなので、senderからどの項目かを判断する
        Dim tsmi As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        Dim cntl As Control = CType(tsmi.Tag, Control)
        Me.pnlLists.Visible = True
        Me.pnlStoredView.Visible = True
        ' 表示反転処理
        If tsmi.Checked Then
            cntl.Visible = False
        Else
            cntl.Visible = True
        End If
        tsmi.Checked = Not tsmi.Checked
        CheckViewPanels()
    End Sub

    Private Sub tsmiSettingConnect_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiSettingConnect.Click
        SettingConnectForm.ShowModal()
        ' Mono's combo also loses its selection, with no event, when the settings table accepts
        ' changes: the setting in use is selected again.
        If Me.tscbConnectSet.SelectedIndex = -1 Then
            Me.tscbConnectSet.ComboBox.SelectedValue = SettingConnectForm.SetConnect(DbTools.DataAccess.ConnectionString)
        End If
    End Sub

    ''' <summary>
    ''' The dialog starts at the current SQL font. Any result other than Cancel stores the chosen
    ''' font for later windows and passes it to each open child through FontChange.
    ''' </summary>
    Private Sub tsmiFontChange_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmiFontChange.Click
        If Variable.SqlTextFont IsNot Nothing Then Me.fdSelectFont.Font = Variable.SqlTextFont
        If Me.fdSelectFont.ShowDialog <> Windows.Forms.DialogResult.Cancel Then
            Variable.SqlTextFont = Me.fdSelectFont.Font()
            Dim childForm As Form
            Dim findForm As SqlFormInterface
            For Each childForm In Me.MdiChildren
                findForm = CType(childForm, SqlFormInterface)
                If findForm IsNot Nothing Then
                    findForm.FontChange(Me.fdSelectFont.Font)
                End If
            Next
        End If
    End Sub

    Private Sub CascadeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CascadeToolStripMenuItem.Click
        Me.LayoutMdi(MdiLayout.Cascade)
    End Sub

    Private Sub TileVerticalToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TileVerticalToolStripMenuItem.Click
        Me.LayoutMdi(MdiLayout.TileVertical)
    End Sub

    Private Sub TileHorizontalToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TileHorizontalToolStripMenuItem.Click
        Me.LayoutMdi(MdiLayout.TileHorizontal)
    End Sub

    Private Sub ArrangeIconsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.LayoutMdi(MdiLayout.ArrangeIcons)
    End Sub

    ''' <summary>
    ''' MdiChildren returns an array that For Each reads once, so closing children inside the loop
    ''' does not disturb the iteration.
    ''' </summary>
    Private Sub CloseAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseAllToolStripMenuItem.Click
        Dim ChildForm As Form
        For Each ChildForm In Me.MdiChildren
            ChildForm.Close()
        Next
    End Sub

End Class
