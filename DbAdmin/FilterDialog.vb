' Lets the user build a DataView row filter for a DataTable and commit it to the table's
' DefaultView. The filter comes from one of three tabs: date ranges on the creation and
' modification columns, a list of names, or expression text typed directly. ShowSet binds the
' table to the default form instance, shows it modally, then unbinds it. Through srcTable, the
' grid shows a separate preview view that btnTmpSet and btnTmpClear filter. TmpFilterStringGet
' builds the expression for the selected tab, and both the preview and OK use it.
Imports System.Data

Public Class FilterDialog
    ''' <summary>
    ''' Table whose DefaultView receives the committed filter; it is set only through srcTable.
    ''' </summary>
    Private _srcTable As DataTable
    ''' <summary>
    ''' A second view over the same table, so trying out filters never changes DefaultView until OK.
    ''' </summary>
    Private _srcView As DataView
    Private Property srcTable() As DataTable
        Get
            Return _srcTable
        End Get
        Set(ByVal value As DataTable)
            _srcTable = value
            If value IsNot Nothing Then
                _srcView = New DataView(value)
                ' Seeds the preview with the filter already in force, so the grid first shows the
                ' rows the caller currently sees.
                _srcView.RowFilter = value.DefaultView.RowFilter
            Else
                _srcView = Nothing
            End If
            Me.dgvList.DataSource = _srcView

            Me.dgvList.AutoResizeColumns()
        End Set
    End Property

    Private Sub FilterDialog_Load(ByVal sender As System.Object, _
                                  ByVal e As System.EventArgs) Handles MyBase.Load
        ' The grid uses its designed columns; GetAddString and dgvList_RowEnter depend on their
        ' names, data property names and positions.
        Me.dgvList.AutoGenerateColumns = False
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, _
                                ByVal e As System.EventArgs) Handles OK_Button.Click
        Try
            ' Only OK writes the built filter to the table's DefaultView; a rejected expression
            ' shows its message here and leaves the dialog open.
            _srcTable.DefaultView.RowFilter = TmpFilterStringGet()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "エラー", _
                MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End Try

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, _
                                    ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' The table is only read and filtered, never replaced. Clearing srcTable after the modal loop
    ''' releases it from the reused default instance.
    ''' </summary>
    Public Shared Sub ShowSet(ByRef dt As DataTable)
        With My.Forms.FilterDialog
            .srcTable = dt
            .ShowDialog()
            .srcTable = Nothing
        End With
    End Sub

    ''' <summary>
    ''' Builds a clause from the current row's cell in column idx: {0} gets the column's
    ''' DataPropertyName and {1} its value with quotes doubled. For example, with "{0} = '{1}'", a
    ''' property of name and a value of O'Neil give name = 'O''Neil'. It returns "" when there is no
    ''' current row.
    ''' </summary>
    Private Function GetAddString(ByVal idx As Integer, ByVal frmt As String) As String
        Dim row As DataGridViewRow = Me.dgvList.CurrentRow
        Dim propName As String = Me.dgvList.Columns.Item(idx).Name
        Dim dataPropName As String = Me.dgvList.Columns.Item(idx).DataPropertyName
        Dim res As String = ""
        If row IsNot Nothing Then
            res = String.Format(frmt, dataPropName, Convert.ToString(row.Cells(propName).Value).Replace("'", "''"))
        End If
        Return res
    End Function

    Private Sub btnDirect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                                Handles btnDirectAddName.Click, btnDirectAddModifyDate.Click, btnDirectAddCreateDate.Click, btnDirectAddType.Click
        Dim btn As Control = DirectCast(sender, Control)
        ' The button's Tag is taken as the grid column index passed to GetAddString.
        Dim Idx As Integer = CType(btn.Tag, Integer)

        Dim s As String = Me.GetAddString(Idx, "{0} = '{1}'")

        ' Added clauses are joined with " or ", so each addition widens the match; with no current
        ' row nothing is added.
        If Not String.IsNullOrEmpty(txtFilterString.Text) AndAlso s <> "" Then
            txtFilterString.Text &= " or "
        End If
        txtFilterString.Text &= s
    End Sub

    Private Sub btnDirectGet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDirectGet.Click
        ' Loads the committed DefaultView filter, not the preview one, into the text box for
        ' editing.
        txtFilterString.Text = _srcTable.DefaultView.RowFilter
    End Sub

    Private Function TmpFilterStringGet() As String
        ' The tab is matched by its Name. An unmatched tab, an empty name list or an empty date
        ' selection yields "", which removes the filter wherever it is applied.
        Dim curTabName As String = Me.tabcSettings.SelectedTab.Name
        Dim rflt As String = ""
        Select Case curTabName
            Case "tabpDate"
                rflt = GetDateFilter()
            Case "tabpName"
                ' Produces an IN list, with each item quoted and its quotes doubled. Items a and
                ' b'c give name In ('a','b''c').
                If Me.lstNames.Items.Count > 0 Then
                    Dim sep As Boolean = False
                    rflt &= "name In ("
                    For Each item As Object In Me.lstNames.Items
                        If sep Then
                            rflt &= ","
                        Else
                            sep = True
                        End If
                        rflt &= "'" & item.ToString().Replace("'", "''") & "'"
                    Next item
                    rflt &= ")"
                End If
            Case "tabpDirect"
                rflt = txtFilterString.Text
            Case Else
        End Select

        Return rflt
    End Function

    Private Sub btnTmpSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTmpSet.Click
        Try
            ' Affects only the preview view. An invalid expression is reported and the dialog
            ' stays usable.
            _srcView.RowFilter = TmpFilterStringGet()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "エラー", _
                MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Private Sub btnTmpClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTmpClear.Click
        ' Clears only the preview; the committed filter is untouched until OK.
        _srcView.RowFilter = ""
    End Sub

    Private Sub btnNameList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                                Handles btnNameAddName.Click, btnNameListClear.Click
        Dim ctrl As Control = DirectCast(sender, Control)
        Dim cno As Integer = CType(ctrl.Tag, Integer)
        Select Case cno
            Case 1
                'add name
                Dim itm As String = Me.txtName.Text
                ' With several grid rows selected, their clmnName cells are added and txtName is
                ' ignored. Walking from the last index reverses SelectedRows order. With one row
                ' or none, the text box supplies the name. Empty names and duplicates are skipped
                ' either way.
                If Me.dgvList.SelectedRows.Count > 1 Then
                    For i As Integer = Me.dgvList.SelectedRows.Count - 1 To 0 Step -1
                        Dim r As DataGridViewRow = Me.dgvList.SelectedRows.Item(i)

                        itm = CType(r.Cells.Item("clmnName").Value, String)
                        If Not String.IsNullOrEmpty(itm) Then
                            With Me.lstNames.Items
                                If Not .Contains(itm) Then
                                    .Add(itm)
                                End If
                            End With
                        End If
                    Next i
                Else
                    itm = Me.txtName.Text
                    If Not String.IsNullOrEmpty(itm) Then
                        With Me.lstNames.Items
                            If Not .Contains(itm) Then
                                .Add(itm)
                            End If
                        End With
                    End If
                End If
            Case 2
                'list clear
                Me.lstNames.Items.Clear()
        End Select
    End Sub

    Private Sub dgvList_RowEnter(ByVal sender As System.Object, _
                          ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvList.RowEnter
        Dim dgv As DataGridView = DirectCast(sender, DataGridView)
        ' The row being entered: CurrentRow is still the one left.
        Dim row As DataGridViewRow = dgv.Rows(e.RowIndex)
        If row Is Nothing Then Exit Sub

        ' Cells are read by position: 1 fills the name box, and 3 and 4 are parsed as dates and
        ' shown as yyyy/MM/dd in the creation and modification boxes.
        Dim dateString As String = CStr(row.Cells(1).Value)
        Me.txtName.Text = dateString

        dateString = CStr(row.Cells(3).Value)
        Me.txtDateCreate.Text = String.Format("{0:yyyy/MM/dd}", Convert.ToDateTime(dateString))

        dateString = CStr(row.Cells(4).Value)
        Me.txtDateModify.Text = String.Format("{0:yyyy/MM/dd}", Convert.ToDateTime(dateString))
    End Sub

    Private Sub btnDateToday_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDateToday.Click
        ' Resets both base dates to today's midnight, so the date tab counts from today.
        Me.dtpDateCreateBase.Value = DateTime.Today
        Me.dtpDateModifyBase.Value = DateTime.Today
    End Sub

    Private Sub tsmiNameDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiNameDelete.Click
        Me.lstNames.Items.Remove(Me.lstNames.SelectedItem)
    End Sub

    ''' <summary>
    ''' Makes the check boxes in one panel act as a choose-one-or-none group. Checking a box
    ''' unchecks its siblings; each controls in the panel is converted to CheckBox by the loop.
    ''' </summary>
    Private Sub chkDateMode_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDateModifyMode1.CheckedChanged, chkDateCreateMode1.CheckedChanged, chkDateModifyMode0.CheckedChanged, chkDateCreateMode0.CheckedChanged
        Dim chk As CheckBox = DirectCast(sender, CheckBox)
        Dim pnl As TableLayoutPanel = DirectCast(chk.Parent, TableLayoutPanel)

        ' Unchecking siblings raises this handler again. The Static flag persists between calls,
        ' so those nested calls return at once instead of recursing.
        Static busy As Boolean = False
        If busy Then Exit Sub

        busy = True
        For Each chk In pnl.Controls
            If chk IsNot sender Then
                chk.Checked = False
            End If
        Next chk
        busy = False
    End Sub


    'make filter string.
    Private Function GetDateFilter() As String
        ' Runs twice, first for creation (panel, base date, day count) and then for modification.
        ' Each pass emits at most one clause from the checked box in its panel. Clauses are
        ' wrapped in parentheses and joined with " or ", so a row matching either date condition
        ' passes.
        Dim res As String = ""
        For i As Integer = 0 To 1
            Dim tgtDt As DateTime
            Dim val As Integer
            Dim dirCol As String = "" 'c'reate or 'm'odify
            Dim chk As CheckBox = Nothing
            Dim tmod As String = ""
            Dim pnl As TableLayoutPanel = Nothing

            Select Case i
                Case 0
                    pnl = tlpnlDateCreateMode
                    tgtDt = dtpDateCreateBase.Value
                    val = Convert.ToInt32(nudDateCreateValue.Value)
                    dirCol = "create_date"
                Case 1
                    pnl = tlpnlDateModifyMode
                    tgtDt = dtpDateModifyBase.Value
                    val = Convert.ToInt32(nudDateModifyValue.Value)
                    dirCol = "modify_date"
            End Select

            For Each chk In pnl.Controls
                If chk.Checked Then
                    ' Tag 0 means "on or after base plus days". A base of B with days -7 gives
                    ' dirCol >= 'B-7'. Formatting as yyyy/MM/dd drops any time of day, so bounds
                    ' fall at midnight.
                    Select Case chk.Tag
                        Case 0
                            tgtDt = tgtDt.AddDays(val)
                            tmod = dirCol & " >= '" & _
                                    String.Format("{0:yyyy/MM/dd}", tgtDt) & "'"
                        Case 1
                            Dim fdt As DateTime = tgtDt.AddDays(val)
                            Dim sdt As DateTime = tgtDt
                            ' The bounds are swapped so the lower date comes first whatever the
                            ' sign: days 5 gives base to base+5, days -5 gives base-5 to base.
                            ' The upper bound is the next day's midnight, so the last day counts
                            ' whole.
                            If sdt < fdt Then
                                ' Swaps the two bounds.
                                sdt = fdt : fdt = tgtDt
                            End If
                            tmod = dirCol & " >= '" & _
                                        String.Format("{0:yyyy/MM/dd}", fdt) & "' and " & _
                                   dirCol & " <'" & _
                                        String.Format("{0:yyyy/MM/dd}", sdt.AddDays(1)) & "'"
                        Case Else
                    End Select
                End If
            Next chk
            ' A panel with no box checked adds nothing. If neither panel has a check, the result
            ' is "".
            If Not String.IsNullOrEmpty(tmod) Then
                If Not String.IsNullOrEmpty(res) Then
                    res &= " or "
                End If
                res &= String.Format("({0})", tmod)
            End If
        Next i
        Return res
    End Function
End Class
