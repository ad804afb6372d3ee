''' <summary>
''' Runs a regular expression over the text fetched for each row of a table's default view and
''' returns the matches, keyed by row name. ShowFind sets the table before showing the dialog and
''' clears it afterwards. The OK handler searches and closes the dialog only if the search
''' completes. SelectFindString reuses the same default form instance with no table set, so it only
''' edits the search text.
''' </summary>
Public Class FindStringForm
    Private _srcDataTable As DataTable
    Private _srcText As String
    ''' <summary>
    ''' Holds only rows with at least one match. It keeps its contents between runs unless a search
    ''' with a table clears it.
    ''' </summary>
    Private _dstData As New Dictionary(Of String, System.Text.RegularExpressions.MatchCollection)

    Private Sub FindDataSet()
        If _srcDataTable Is Nothing Then
            Return
        End If

        Dim dr As DataRowView
        Dim dv As DataView

        Dim rgOpt As System.Text.RegularExpressions.RegexOptions = System.Text.RegularExpressions.RegexOptions.None
        If chkIgnoreCase.Checked Then
            rgOpt = rgOpt Or System.Text.RegularExpressions.RegexOptions.IgnoreCase
        End If
        ' An invalid pattern throws ArgumentException here, before any row is read. The OK handler
        ' turns it into a message.
        Dim rg As New System.Text.RegularExpressions.Regex(txtFindString.Text, rgOpt)
        ' Walking the view rather than the rows means the view's current sort and filter decide
        ' the order and set of rows searched.
        dv = _srcDataTable.DefaultView

        pbRunning.Value = 0
        pbRunning.Maximum = dv.Count
        pbRunning.Visible = True

        _dstData.Clear()
        For i As Integer = 0 To dv.Count - 1
            dr = dv(i)
            Dim object_id As Integer = CInt(dr("object_id"))
            Dim name As String = CStr(dr("name"))
            Dim txt As String = DbTools.SystemData.GetRegistString(object_id, True)
            Dim m As System.Text.RegularExpressions.MatchCollection = rg.Matches(txt)
            If 0 < m.Count Then
                _dstData.Add(name, m)
            End If
            pbRunning.Value += 1
            ' The loop runs on the UI thread without yielding, so the bar repaints only through
            ' this call.
            pbRunning.Refresh()
        Next i

        pbRunning.Visible = False
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' Empty text ignores the click and keeps the dialog open.
        If txtFindString.Text = String.Empty Then
            Return
        End If

        Try
            FindDataSet()
        Catch ex As ArgumentException
            ' Text that is not a regular expression leaves the dialog open, with the reason.
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End Try
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Public Shared Function ShowFind(ByVal dt As DataTable, ByVal title As String) As IDictionary
        Dim d As FindStringForm = My.Forms.FindStringForm
        Dim retVal As IDictionary = Nothing

        d.Text = title
        d._srcDataTable = dt
        If d.ShowDialog = Windows.Forms.DialogResult.OK Then
            retVal = d._dstData
        End If
        ' Dropping the table means a later SelectFindString cannot search it.
        d._srcDataTable = Nothing

        Return retVal
    End Function

    Public Shared Function SelectFindString(ByRef val As String) As DialogResult
        Dim d As FindStringForm = My.Forms.FindStringForm

        ' A null or empty value keeps whatever text the shared form instance last held.
        If String.IsNullOrEmpty(val) = False Then
            d.txtFindString.Text = val
        End If

        d.Text = "テキスト内検索"

        Dim retVal As DialogResult = d.ShowDialog
        If retVal = Windows.Forms.DialogResult.OK Then
            ' The edited text is written back through the ByRef argument only on OK.
            val = d.txtFindString.Text
        End If

        Return retVal
    End Function
End Class
