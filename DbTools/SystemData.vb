Option Explicit On
Option Strict On

Imports System.Text.RegularExpressions

''' <summary>
''' システムデータ取得クラス
''' </summary>
''' <remarks></remarks>
Public Class SystemData

    ''' <summary>
    ''' オブジェクトインスタンス
    ''' </summary>
    ''' <remarks></remarks>
    Private Shared objInstance As SystemData = Nothing

    ''' <summary>
    ''' Without Multiline, ^ only matches at the start of the text, so only the first whole word
    ''' "create" is replaced. Only blank space and comments, which the first group keeps, may come
    ''' before it, so a "create" inside a leading comment ("-- Create date: ...") stays. Example: "--
    ''' x" + newline + "CREATE VIEW v" becomes "-- x" + newline + "ALTER VIEW v". The word "created"
    ''' does not match.
    ''' </summary>
    Private Shared ReadOnly _regAlter As New Regex("^((?>\s+|--[^\n]*|/\*.*?\*/)*)(\bcreate\b)", RegexOptions.Singleline Or RegexOptions.IgnoreCase Or RegexOptions.Compiled)

    ''' <summary>
    ''' インスタンス取得
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function GetInstance() As SystemData
        If objInstance Is Nothing Then
            objInstance = New SystemData
        End If
        Return objInstance
    End Function

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub New()
    End Sub

    ''' <summary>
    ''' プロシージャ/ファンクション情報リストを返す
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetListForProceduresAndFunctions() As DataTable
        Dim ds As DataSet = Nothing
        Dim dt As DataTable = Nothing
        Dim s As String = ""
        s = "select object_id, name, type, create_date, modify_date from sys.objects "
        ' Type codes: P procedure, RF replication-filter procedure, TR trigger, FN scalar
        ' function, IF inline table-valued function, TF table-valued function.
        s = s & "where type In ('P','RF','TR','FN','IF','TF') order by name"
        ds = DataAccess.SelectSql(s)
        ' Returns Nothing when the query could not run.
        If Not ds Is Nothing AndAlso ds.Tables.Count > 0 Then
            dt = ds.Tables(0)
        End If
        Return dt
    End Function
    ''' <summary>
    ''' プロシージャ情報リストを返す
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetListForProcedures() As DataTable
        Dim ds As DataSet = Nothing
        Dim dt As DataTable = Nothing
        Dim s As String = ""
        s = "select object_id, name, type, create_date, modify_date from sys.objects "
        s = s & "where type In ('P','RF','TR') order by name"
        ds = DataAccess.SelectSql(s)
        If Not ds Is Nothing AndAlso ds.Tables.Count > 0 Then
            dt = ds.Tables(0)
        End If
        Return dt
    End Function

    ''' <summary>
    ''' ファンクション情報リストを返す
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetListForFunctions() As DataTable
        Dim ds As DataSet = Nothing
        Dim dt As DataTable = Nothing
        Dim s As String = ""
        s = "select object_id, name, type, create_date, modify_date from sys.objects "
        s = s & "where type In ('FN','IF','TF') order by name"
        ds = DataAccess.SelectSql(s)
        If Not ds Is Nothing AndAlso ds.Tables.Count > 0 Then
            dt = ds.Tables(0)
        End If
        Return dt
    End Function

    ''' <summary>
    ''' ビュー情報リストを返す
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetListForViews() As DataTable
        Dim ds As DataSet = Nothing
        Dim dt As DataTable = Nothing
        Dim s As String = ""
        s = "select object_id, name, type, create_date, modify_date from sys.objects "
        s = s & "where type In ('V') order by name"
        ds = DataAccess.SelectSql(s)
        If Not ds Is Nothing AndAlso ds.Tables.Count > 0 Then
            dt = ds.Tables(0)
        End If
        Return dt
    End Function

    Public Shared Function GetTableInfo() As DataSet
        Dim ds As DataSet = Nothing
        Dim s As String = ""
        s = "select object_id, name, type, create_date, modify_date from sys.tables "
        ' Two statements in one batch give two result tables: the tables first, then their
        ' columns.
        s = s & "order by name" + vbCrLf
        s = s & "select object_id, c.name, column_id, t.name as type_name from sys.columns c" + vbCrLf
        ' Joining on both type ids keeps one type row per column, including for user-defined
        ' types.
        s = s & "inner join sys.types t on (t.user_type_id = c.user_type_id and t.system_type_id = c.system_type_id)"
        s = s & "where exists(select * from sys.tables where object_id= c.object_id)"
        s = s & "order by object_id, column_id"
        ds = DataAccess.SelectSql(s)
        If Not ds Is Nothing Then
            ' Assumes both result tables are present whenever a DataSet comes back.
            ds.Tables(0).TableName = "Tables"
            ds.Tables(1).TableName = "Columns"
        End If
        Return ds
    End Function

    ''' <summary>
    ''' 登録用文字列を取得
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetRegistString(ByVal id As Integer, Optional ByVal alter As Boolean = True) As String
        Dim s As String = ""
        Dim ds As DataSet = Nothing
        Dim dr As DataRow
        Dim cmd As String = ""
        Dim dt As DataTable = Nothing
        cmd = "select object_id, definition from sys.sql_modules "
        ' id is an Integer, so only digits go into the statement.
        cmd += "where object_id=" & CStr(id)
        ds = DataAccess.SelectSql(cmd)
        If Not ds Is Nothing AndAlso ds.Tables.Count > 0 Then
            dt = ds.Tables(0)
            ' Returns an empty string when the id has no row in sys.sql_modules, or no definition
            ' (an encrypted module).
            If dt.Rows.Count = 1 Then
                dr = dt.Rows(0)
                s = Convert.ToString(dr("definition"))
                If alter Then
                    s = _regAlter.Replace(s, "$1ALTER")
                End If
            End If
        End If
        Return s
    End Function

End Class
