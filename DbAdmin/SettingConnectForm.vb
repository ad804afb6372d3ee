''' <summary>
''' A dialog that keeps named SQL Server connection strings in a shared DataTable. It loads the
''' table once from an IniXml store (section "Connect", key "Settings") and writes the whole table
''' back after each save or delete. ShowModal loads the list, binds it to the list box and selects
''' the entry matching the application's current connection string, or starts a new entry. Text
''' boxes and radio buttons feed one builder, _connect, which drives both the displayed string and
''' the encrypted value that Save stores. EditMode tracks browsing (0), creating (1) or renaming
''' (2), enables the matching controls and decides how Save finds its row.
''' </summary>
Public Class SettingConnectForm

    Private Shared _isInit As Boolean = False
    ''' <summary>
    ''' One shared instance encrypts and decrypts every entry. DispCurrentSetting matches entries by
    ''' ciphertext, so a match is found only if EncryptData returns the same text for the same
    ''' input.
    ''' </summary>
    Private Shared _crypt As New DbTools.Crypt("CRYPT_KEY_PLACEHOLDER")
    ''' <summary>
    ''' Has a Name column, which is displayed, and a Data column, which holds the encrypted
    ''' connection string. It stays Nothing until InitializeClass runs and is then shared by every
    ''' dialog opened afterwards.
    ''' </summary>
    Public Shared SettingList As DataTable = Nothing

    Public Shared Function GetConnect(ByVal data As String) As String
        Return _crypt.DecryptData(data)
    End Function

    Public Shared Function SetConnect(ByVal data As String) As String
        Return _crypt.EncryptData(data)
    End Function

    Private Sub DispCurrentSetting()
        lstList.DisplayMember = "Name"
        lstList.ValueMember = "Data"
        lstList.DataSource = SettingList

        Dim cs As String = DbTools.DataAccess.ConnectionString
        ' The list values are ciphertext, so the current string is encrypted before it is compared
        ' with them.
        lstList.SelectedValue = SetConnect(cs)

        If lstList.SelectedIndex = -1 Then
            Me.btnNew_Click(Me.btnNew, Nothing)
        End If
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' The constructor is private, so instances come only from ShowModal.
    ''' </summary>
    Private Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub

    Public Shared Sub InitializeClass()

        ' The list loads once per process, and later calls reuse the table already in memory.
        If _isInit = True Then Exit Sub

        _isInit = True

        Dim data As Object
        Using ini As New DbOpt.IniXml
            data = ini.ReadObject("Connect", "Settings", GetType(DataTable))
        End Using

        ' With nothing stored yet, an empty two-column table is built so that binding and Select
        ' still work.
        If data Is Nothing Then
            SettingList = New DataTable("ConnectSettings")
            With SettingList
                .Columns.Add("Name")
                .Columns.Add("Data")
                .AcceptChanges()
            End With
        Else
            SettingList = DirectCast(data, DataTable)
        End If

    End Sub

    Public Shared Function ShowModal() As DialogResult
        Dim dlg As New SettingConnectForm

        If _isInit = False Then
            InitializeClass()
        End If

        dlg.DispCurrentSetting()
        ' The form is disposed explicitly, because closing a form shown with ShowDialog does not
        ' dispose it.
        Dim result As DialogResult = dlg.ShowDialog
        dlg.Dispose()
        Return result
    End Function

    ''' <summary>
    ''' Holds the full settings, credentials included, and is the value encrypted on save.
    ''' </summary>
    Private _connect As New SqlClient.SqlConnectionStringBuilder
    ''' <summary>
    ''' Scratch builder used only to produce the credential-free string shown in txtConnectString.
    ''' </summary>
    Private _work As New SqlClient.SqlConnectionStringBuilder

    Private Sub txtCatalog_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCatalog.Validated
        _connect.InitialCatalog = Me.txtCatalog.Text
        RefreshConnectString()
    End Sub

    Private Sub txtDataSource_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDataSource.Validated
        _connect.DataSource = Me.txtDataSource.Text
        RefreshConnectString()
    End Sub

    ''' <summary>
    ''' Credentials are left out of the displayed string, so this handler does not refresh it.
    ''' </summary>
    Private Sub txtUserId_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUserId.Validated
        _connect.UserID = Me.txtUserId.Text
    End Sub

    Private Sub txtPassword_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPassword.Validated
        _connect.Password = Me.txtPassword.Text
    End Sub

    Private Sub txtConnectString_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtConnectString.Validated
        Try
            ' A string the builder rejects is ignored. Assigning the whole string replaces every
            ' key; the shown string leaves out User ID and Password, so those in their own boxes
            ' are kept unless the string gives others.
            _connect.ConnectionString = Me.txtConnectString.Text
        Catch ex As Exception

        End Try
        If _connect.UserID = "" AndAlso txtUserId.Text <> "" Then _connect.UserID = txtUserId.Text
        If _connect.Password = "" AndAlso txtPassword.Text <> "" Then _connect.Password = txtPassword.Text

        ' Pushes the parsed values back into the separate boxes so that both views agree.
        SetControlValues()

    End Sub

    Private Sub SetControlValues()

        With Me._connect
            txtDataSource.Text = .DataSource
            txtCatalog.Text = .InitialCatalog
            ' Setting Checked raises rbIS_CheckedChanged, which writes IntegratedSecurity back
            ' into _connect and refreshes the shown string.
            rbIS_Win.Checked = .IntegratedSecurity
            rbIS_SQL.Checked = Not .IntegratedSecurity
            txtUserId.Text = .UserID
            txtPassword.Text = .Password
        End With

    End Sub

    Private Sub RefreshConnectString()

        ' Works on a copy so _connect keeps its credentials. Example: "Data Source=srv;Initial
        ' Catalog=db;User ID=u;Password=p" is shown as "Data Source=srv;Initial Catalog=db".
        Me._work.ConnectionString = Me._connect.ConnectionString
        With Me._work
            .Remove("User ID")
            .Remove("Password")
            Me.txtConnectString.Text = .ConnectionString
        End With

    End Sub

    Private Sub rbIS_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbIS_SQL.CheckedChanged, rbIS_Win.CheckedChanged

        ' The handler runs for both buttons, once as one unchecks and once as the other checks, so
        ' it tests the current state rather than the sender.
        If Me.rbIS_Win.Checked Then
            Me._connect.IntegratedSecurity = True
        End If
        If Me.rbIS_SQL.Checked Then
            Me._connect.IntegratedSecurity = False
            Me.pnlUserPassword.Enabled = True
        Else
            Me.pnlUserPassword.Enabled = False
        End If
        RefreshConnectString()
    End Sub

    Private _EditMode As Integer
    Private Property EditMode() As Integer
        Get
            Return Me._EditMode
        End Get
        Set(ByVal value As Integer)
            Me._EditMode = value
            ' A value outside 0 to 2 is stored, but the controls are left as they were.
            Select Case value
                Case 0
                    'リスト選択状態
                    Me.pnlName.Enabled = True
                    Me.txtSettingName.Enabled = False
                    Me.btnNameChange.Enabled = True
                    Me.pnlParameter.Enabled = True
                    Me.btnNew.Enabled = True
                    Me.btnSave.Enabled = True
                    Me.btnDelete.Enabled = True
                Case 1
                    '新規作成中
                    Me.pnlName.Enabled = True
                    Me.txtSettingName.Enabled = True
                    Me.btnNameChange.Enabled = False
                    Me.pnlParameter.Enabled = True
                    Me.btnNew.Enabled = False
                    Me.btnSave.Enabled = True
                    Me.btnDelete.Enabled = False
                Case 2
                    '名称変更中
                    Me.pnlName.Enabled = True
                    Me.txtSettingName.Enabled = True
                    Me.btnNameChange.Enabled = False
                    Me.pnlParameter.Enabled = False
                    Me.btnNew.Enabled = False
                    Me.btnSave.Enabled = True
                    Me.btnDelete.Enabled = False
            End Select
        End Set
    End Property

    Private Sub lstList_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstList.SelectedIndexChanged

        Dim lstList As ListBox = CType(sender, ListBox)

        ' With no selection, the handler picks the first item. The static flag stops the nested
        ' SelectedIndexChanged raised by that assignment from doing the same again. An empty list
        ' leaves the handler here.
        If lstList.SelectedIndex = -1 Then

            Static _InSelectedIndexChanged As Boolean = False
            If _InSelectedIndexChanged = False Then
                _InSelectedIndexChanged = True
                If lstList.Items.Count > 0 Then
                    Me.lstList.SelectedIndex = 0
                End If
                _InSelectedIndexChanged = False
            End If
            If lstList.SelectedIndex = -1 Then Exit Sub

        End If

        Try

            Dim view As DataRowView = CType(Me.lstList.SelectedItem, DataRowView)
            ' Deleted rows are skipped so their values are never read.
            If view.Row.RowState = DataRowState.Deleted Then
                Exit Sub
            End If

            If lstList.SelectedValue Is Nothing Then
                Exit Sub
            End If

            Me.txtSettingName.Text = lstList.Text

            ' If decrypting or parsing fails, the empty Catch keeps the previous field values, but
            ' EditMode still returns to 0.
            _connect.ConnectionString = _crypt.DecryptData(CStr(lstList.SelectedValue))

            SetControlValues()
            RefreshConnectString()

        Catch ex As Exception
        End Try

        Me.EditMode = 0

    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click

        Dim name As String = ""
        Dim row As System.Data.DataRow = Nothing
        Dim rows() As System.Data.DataRow
        Dim msg As String

        If Me.txtSettingName.Text = String.Empty Then
            MessageBox.Show("設定名は必須です。", "入力違反", _
                            MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        Else
            name = Me.txtSettingName.Text
            ' Apostrophes are doubled to make a valid filter literal. For example, O'Hara becomes
            ' Name ='O''Hara'.
            rows = SettingList.Select(String.Format("Name ='{0}'", name.Replace("'", "''")))
            ' A name match is rejected only when creating or renaming. In mode 0 the match is the
            ' row about to be overwritten.
            If rows.Length > 0 Then
                Select Case EditMode
                    Case 1, 2
                        msg = "設定名が重複しています。" & vbCrLf & _
                               "変更してください。"
                        MessageBox.Show(msg, "入力違反", _
                            MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                End Select

            End If

        End If
        With SettingList

            Dim connectString As String
            connectString = Me._connect.ConnectionString

            Select Case EditMode
                Case 0
                    ' Mode 0 overwrites the row named in txtSettingName, which is disabled in this
                    ' mode and so holds the selected entry's name. If no row has that name, row
                    ' stays Nothing and the error below is shown.
                    If rows.Length = 1 Then
                        row = rows(0)
                    End If

                Case 1
                    ' Added at once to the shared table, and therefore to the bound list, before
                    ' Data is set below.
                    row = .NewRow
                    ' Named before it is added: adding the first row selects it in the list, and
                    ' the list then copies the row's name into txtSettingName.
                    row("Name") = Me.txtSettingName.Text
                    .Rows.Add(row)

                Case 2
                    ' Looks up the row by its old name from the list, because txtSettingName
                    ' already holds the new one.
                    name = Me.lstList.Text
                    rows = .Select(String.Format("Name ='{0}'", name.Replace("'", "''")))
                    If rows.Length = 1 Then
                        row = rows(0)
                    End If

            End Select

            If row Is Nothing Then
                msg = "変更レコードが見つかりません"
                MessageBox.Show(msg, "エラー", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            row("Name") = Me.txtSettingName.Text
            ' Data is stored encrypted, and this is the value DispCurrentSetting compares against.
            row("Data") = _crypt.EncryptData(connectString)


            ' Commits the edit so that no row is left in the Added or Modified state.
            .AcceptChanges()

        End With

        ' Each save rewrites the entire list to the store.
        Using ini As New DbOpt.IniXml
            ini.WriteObject("Connect", "Settings", SettingList)
        End Using

        EditMode = 0
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click

        If Me.txtSettingName.Text <> String.Empty Then

            With SettingList

                Dim rows() As System.Data.DataRow
                rows = .Select(String.Format("Name ='{0}'", Me.txtSettingName.Text.Replace("'", "''")))
                If rows.Length = 1 Then

                    If MessageBox.Show(String.Format("設定'{0}'を一覧から削除します。", Me.txtSettingName.Text), _
                                       "確認", _
                                       MessageBoxButtons.OKCancel) = DialogResult.Cancel Then
                        Exit Sub
                    End If

                    ' Rows.Remove detaches the row outright instead of marking it Deleted.
                    .Rows.Remove(rows(0))
                    .AcceptChanges()

                    ' Removing the selected row can leave nothing selected, so the first remaining
                    ' entry is picked.
                    If Me.lstList.SelectedIndex = -1 AndAlso lstList.Items.Count > 0 Then
                        Me.lstList.SelectedIndex = 0
                    End If
                End If

            End With

            Using ini As New DbOpt.IniXml
                ini.WriteObject("Connect", "Settings", SettingList)
            End Using

        End If

        ' An empty list drops into new-entry mode, so the form always has an entry being edited.
        If Me.lstList.Items.Count = 0 Then
            Me.btnNew_Click(Me.btnNew, Nothing)
        Else
            Me.EditMode = 0
        End If

    End Sub

    Private Sub btnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click

        btnDelete.Enabled = False
        ' The builder starts as a copy of the application's current connection string with Windows
        ' authentication forced on. Clearing the boxes below does not change the builder; only
        ' validating a box does.
        Me._connect.ConnectionString = DbTools.DataAccess.ConnectionString
        Me._connect.IntegratedSecurity = True
        Me.txtSettingName.Text = "新規接続"
        Me.txtConnectString.Text = ""
        Me.txtDataSource.Text = ""
        Me.txtCatalog.Text = ""
        Me.rbIS_Win.Checked = True
        Me.txtUserId.Text = ""
        Me.txtPassword.Text = ""
        Me.EditMode = 1
    End Sub

    Private Sub btnNameChange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNameChange.Click
        ' Renaming disables the parameter panel, so the save changes only the name of the row
        ' found through the list.
        EditMode = 2
    End Sub

End Class
