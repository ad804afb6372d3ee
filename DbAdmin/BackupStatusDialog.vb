' Writes a table out to a UTF-8 SQL script, or runs such a script back against the database; which
' one depends on _isExport, and the work starts when the dialog is first shown. Export selects
' _fieldName from _tableName and writes a DELETE, one INSERT per row, and IDENTITY_INSERT lines
' around the inserts. The row loop calls DoEvents, so the stop button can set modeCancel and end
' it early. Import reads the chosen file whole and hands it to ExecuteSql in one call.
Imports DbTools.DataAccess
Imports System.IO
Imports System.Text

Public Class BackupStatusDialog
    ''' <summary>
    ''' The caller sets these three fields before showing the dialog, since the Shown handler reads
    ''' them straight away.
    ''' </summary>
    Public _tableName As String
    ''' <summary>
    ''' The same column list goes into the SELECT and into each INSERT, so the values of each row
    ''' come out in the INSERT's column order.
    ''' </summary>
    Public _fieldName As String
    Public _isExport As Boolean
    ''' <summary>
    ''' Set only by the stop button; the export loop checks it before each row.
    ''' </summary>
    Private modeCancel As Boolean = False
    ''' <summary>
    ''' テーブルをエクスポートする
    ''' </summary>
    ''' <param name="fileName">エクスポートファイル名</param>
    Private Sub ExportTable(ByVal fileName As String)
        Try
            Dim sql As String = ""
            sql = "SELECT "
            sql += _fieldName
            sql += ("FROM " & _tableName)
            'テーブルデータ取得
            Dim ds As DataSet = SelectSql(sql)
            ' The rows are taken from the first table of the result set.
            Dim dt As DataTable = ds.Tables(0)

            Dim c1 As String
            Dim strSQL As String

            c1 = ""
            strSQL = ("DELETE FROM " & _tableName) + vbCrLf

            ' Lets the inserts below carry explicit values for an identity column; only a table
            ' that has one takes the setting, and the script turns it off again at the end.
            Dim identityIf As String = "IF OBJECTPROPERTY(OBJECT_ID('" & _tableName.Replace("'", "''") & "'), 'TableHasIdentity') = 1 "
            strSQL += (identityIf & "SET IDENTITY_INSERT " & _tableName & " ON") + vbCrLf

            'ファイルに記録

            If (File.Exists(fileName)) Then
                ' The old file is deleted first, because every write below appends.
                File.Delete(fileName)
            End If
            Dim enc As Encoding = Encoding.GetEncoding("utf-8")
            ' The script's opening lines are written before any row is read.
            File.AppendAllText(fileName, strSQL, enc)

            ''レコード数表示、プログレスバー初期化
            Dim allCount As Long = dt.Rows.Count
            lblCount.Text = "0/" + allCount.ToString + "件"
            pgbStatus.Value = 0
            Dim lngI As Long
            Dim i As Integer
            ' With zero rows this loop never runs, so the percentage below is never divided by
            ' zero.
            For lngI = 0 To dt.Rows.Count - 1
                ' Lets a click on the stop button be handled during the loop.
                Application.DoEvents()
                If modeCancel Then
                    Exit For
                End If
                'SQL作成
                For i = 0 To dt.Columns.Count - 1
                    ' A comma goes before every value except the first one of a row.
                    If c1 <> "" Then
                        c1 += ", "
                    End If

                    ' Every value is written as a quoted string with single quotes doubled, so
                    ' O'Neil becomes 'O''Neil'; a DBNull value comes out as NULL, and a date as
                    ' '2024-01-31T13:45:00.000', which reads the same in every language setting.
                    Dim value As Object = dt.Rows(CInt(lngI))(i)
                    If value Is DBNull.Value Then
                        c1 += "NULL" + vbCrLf
                    ElseIf TypeOf value Is DateTime Then
                        c1 += ("'" & CDate(value).ToString("yyyy-MM-ddTHH:mm:ss.fff", Globalization.CultureInfo.InvariantCulture) & "'") + vbCrLf
                    Else
                        c1 += ("'" & value.ToString.Replace("'", "''") & "'") + vbCrLf
                    End If
                Next i
                ' strSQL is reset for each row, so each append writes only this row's INSERT.
                strSQL = ("INSERT INTO " & _tableName) + vbCrLf

                'フィールド名
                strSQL += ("(" & _fieldName & ")") + vbCrLf
                strSQL += "    values" + vbCrLf
                strSQL += ("(" & c1 & ")") + vbCrLf
                ' Cleared so that the next row starts its value list empty.
                c1 = ""

                ''ファイルに記録
                File.AppendAllText(fileName, strSQL, enc)

                ''レコード数表示、プログレスバー更新
                lblCount.Text = CStr(lngI + 1) + "/" + allCount.ToString + "件"
                ' The bar shows the share of rows written as a percent: after row 3 of 4 it is 75.
                pgbStatus.Value = CInt((CDbl((lngI + 1)) / allCount) * 100)
            Next lngI
            ' Also written after a cancel, since Exit For leads here as well.
            File.AppendAllText(fileName, (identityIf & "SET IDENTITY_INSERT " & _tableName & " OFF") + vbCrLf, enc)

            ' After a cancel there is no completion message.
            If modeCancel = False Then
                MsgBox("エクスポート完了", MsgBoxStyle.Information, "エクスポート確認")
            End If
            Me.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The export is stopped only after the user confirms with Yes.
    ''' </summary>
    Private Sub btnStop_Click(sender As Object, e As EventArgs) Handles btnStop.Click
        If MsgBox("中止しますか？", MsgBoxStyle.YesNo, "中止") = MsgBoxResult.Yes Then
            modeCancel = True
            Me.Close()
        End If
    End Sub

    Private Sub BackupStatusDialog_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        If _isExport Then  'エクスポートの場合
            ' The file name offered is the table name with _Export.sql added, so Orders gives
            ' Orders_Export.sql.
            Dim initFileName As String = _tableName & "_Export.sql"
            With sfdSaveFile
                'ダイアログのタイトルを指定する
                .Title = "名前を付けて保存"
                .Filter = "SQLファイル (*.sql)|*.sql|すべてのファイル (*.*)|*.*"
                '拡張子を指定する
                .DefaultExt = "sql"
                'ユーザーが拡張子を付けなかったとき
                '自動的に拡張子を付ける
                .AddExtension = True
                'ファイル名
                .FileName = initFileName
                ' If the save dialog is cancelled, the form closes and nothing is written.
                If .ShowDialog() = System.Windows.Forms.DialogResult.Cancel Then
                    Me.Close()
                    Exit Sub
                End If
                'ダイアログの後処理を行う
            End With
            Dim fileName As String = sfdSaveFile.FileName
            If fileName <> "" Then
                ExportTable(fileName)
            End If
        Else 'インポートの場合
            ' Import shows no progress, so the bar, the count and the stop button are hidden.
            lblName.Text = "インポート中"
            pgbStatus.Visible = False
            lblCount.Visible = False
            btnStop.Visible = False
            With ofdSelectFile
                'ダイアログのタイトルを指定する
                .Title = "ファイルを開く"
                .Filter = "SQLファイル (*.sql)|*.sql|すべてのファイル (*.*)|*.*"
                '拡張子を指定する
                .DefaultExt = "sql"
                'ユーザーが拡張子を付けなかったとき
                '自動的に拡張子を付ける
                .AddExtension = True
                'はじめに「ファイル名」で表示される文字列を指定する
                .FileName = ""
                '「読み取り専用ファイルとして開く」チェックボックスを表示
                .ReadOnlyChecked = True
                If .ShowDialog() = System.Windows.Forms.DialogResult.Cancel Then
                    Me.Close()
                End If
                'ダイアログの後処理を行う
            End With

            Dim fileName As String = ofdSelectFile.FileName
            If fileName <> "" Then
                ' A file that cannot be read, or a script the server rejects, is reported too.
                Try
                    Dim allSql As String = File.ReadAllText(fileName)
                    ' The whole file goes to ExecuteSql in one call, and its Boolean result picks
                    ' the message.
                    Dim runsql As Boolean = ExecuteSql(allSql)
                    If runsql Then
                        MsgBox("インポート完了", MsgBoxStyle.Information, "インポート確認")
                    Else
                        MsgBox("インポート失敗", MsgBoxStyle.Critical, "インポート確認")
                    End If
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Critical, "インポート確認")
                End Try
            End If
            ' The dialog closes after the import, whether it worked or not.
            Me.Close()
        End If

    End Sub
End Class
