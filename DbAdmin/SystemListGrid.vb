''' <summary>
''' Object list with a title: a grid of object_id, name, type, create_date and modify_date, as
''' SystemData returns them.
''' </summary>
Public Class SystemListGrid
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' 行をダブルクリックすると発生するイベント (sender はグリッド)
    ''' </summary>
    Public Event ListDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)

    ''' <summary>
    ''' Title strip above the grid; the Text property reads and writes this label's text.
    ''' </summary>
    Friend lblTitle As New Label
    ''' <summary>
    ''' Declared WithEvents so the CellDoubleClick and MouseDown handlers below are attached to this
    ''' grid.
    ''' </summary>
    Friend WithEvents dgvList As New DataGridView
    Friend clmnObjectId As New DataGridViewTextBoxColumn
    Friend clmnName As New DataGridViewTextBoxColumn
    Friend clmnType As New DataGridViewTextBoxColumn
    Friend clmnCreate As New DataGridViewTextBoxColumn
    Friend clmnModify As New DataGridViewTextBoxColumn

    Public Sub New()
        ' Passing width 0 keeps the column's default width, because SetColumn sets a width only
        ' when it is above zero. The column stays bound to object_id while hidden, so each row
        ' still carries that value.
        SetColumn(clmnObjectId, "clmnObjectId", "object_id", "ID", 0)
        clmnObjectId.Visible = False
        SetColumn(clmnName, "clmnName", "name", "名前", 130)
        SetColumn(clmnType, "clmnType", "type", "タイプ", 50)
        SetColumn(clmnCreate, "clmnCreate", "create_date", "作成日", 130)
        SetColumn(clmnModify, "clmnModify", "modify_date", "更新日", 130)
        With dgvList
            ' With generation off, only the five columns added here appear, whatever other columns
            ' the bound table has.
            .AutoGenerateColumns = False
            .Columns.AddRange(New DataGridViewColumn() {clmnObjectId, clmnName, clmnType, clmnCreate, clmnModify})
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .ReadOnly = True
            .RowHeadersVisible = False
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .Dock = DockStyle.Fill
        End With
        With lblTitle
            .BackColor = SystemColors.ActiveCaption
            .Dock = DockStyle.Top
            .Height = 14
        End With
        ' Docking is laid out from the last added control back to the first, so the title added
        ' after the grid takes the top strip first and the grid fills the rest; in the other order
        ' the grid would cover the title.
        Me.Controls.Add(dgvList)
        Me.Controls.Add(lblTitle)
    End Sub

    Private Shared Sub SetColumn(ByVal clmn As DataGridViewTextBoxColumn, ByVal name As String, ByVal dataName As String, ByVal header As String, ByVal width As Integer)
        clmn.Name = name
        clmn.DataPropertyName = dataName
        clmn.HeaderText = header
        clmn.ReadOnly = True
        ' A width of zero or less leaves the column at its default width.
        If width > 0 Then clmn.Width = width
    End Sub

    ''' <summary>
    ''' 一覧のデータ (DataTable)
    ''' </summary>
    Public Property DataSource() As Object
        Get
            Return dgvList.DataSource
        End Get
        Set(ByVal value As Object)
            dgvList.DataSource = value
        End Set
    End Property

    ''' <summary>
    ''' タイトル
    ''' </summary>
    <System.ComponentModel.Browsable(True)> _
    Public Overrides Property Text() As String
        Get
            Return lblTitle.Text
        End Get
        Set(ByVal value As String)
            lblTitle.Text = value
        End Set
    End Property

    Private Sub dgvList_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgvList.CellDoubleClick
        ' RowIndex is -1 for a header cell, so double-clicking the header row raises nothing;
        ' sender is passed on unchanged, so handlers receive the grid, not this control.
        If e.RowIndex >= 0 Then RaiseEvent ListDoubleClick(sender, e)
    End Sub

    ''' <summary>
    ''' The grid's MouseEventArgs are passed on as they are, so their coordinates are relative to
    ''' the grid, not to this control.
    ''' </summary>
    Private Sub dgvList_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles dgvList.MouseDown
        ' The list's own MouseDown tells MainForm which list its context menu was opened on.
        Me.OnMouseDown(e)
    End Sub

End Class
