' DataAccess keeps one shared SQL Server connection-string builder and a table of connections, and
' exposes them through shared members that all reach a single lazily created instance. The
' instance loads its settings once from the "AppConnectionString" configuration entry.
' ActiveConnection hands out the connection filed under My.Application and rebuilds it from the
' current builder settings whenever it is found closed. SelectSql and ExecuteSql open that
' connection through _Connect before running plain SQL text, and open failures are kept in
' LastException. Setting changes reach the database only after ChangeCatalog or
' ChangeActiveSetting closes the current connection.
Option Strict On
Option Explicit On

Imports System.Runtime.Remoting.Messaging
Imports System.Data.SqlClient

''' <summary>
''' データベースアクセスクラス
''' </summary>
''' <remarks></remarks>
Public Class DataAccess
    Implements IDisposable

#Region "定数/変数"

    ''' <summary>
    ''' オブジェクトインスタンス
    ''' </summary>
    ''' <remarks></remarks>
    Private Shared objInstance As DataAccess = Nothing

    ''' <summary>
    ''' 最終例外
    ''' </summary>
    ''' <remarks></remarks>
    Private Shared _LastException As Exception = Nothing

    ''' <summary>
    ''' 接続状態変更イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Public Shared Event ConnectionStateChange(ByVal sender As Object, ByVal e As StateChangeEventArgs)

    ''' <summary>
    ''' Infoメッセージ取得イベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Public Shared Event ConnectionInfoMessage(ByVal sender As Object, ByVal e As SqlInfoMessageEventArgs)

    '接続文字列定数
    Private Const CONNECT_NAME As String = "AppConnectionString"

#End Region

    ''' <summary>
    ''' 接続文字列ビルダー
    ''' </summary>
    ''' <remarks></remarks>
    Private _sqlConnectionSB As SqlConnectionStringBuilder

    Private disposedValue As Boolean = False

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub New()
        Dim ss As System.Configuration.ConnectionStringSettings

        ' Item gives Nothing when the entry is absent, so the builder starts empty; a later
        ' _Connect then fails at once with an ApplicationException until ConnectionString or the
        ' other properties are set.
        ss = System.Configuration.ConfigurationManager.ConnectionStrings.Item(CONNECT_NAME)
        If Not ss Is Nothing Then
            _sqlConnectionSB = New SqlConnectionStringBuilder(ss.ConnectionString)
        Else
            _sqlConnectionSB = New SqlConnectionStringBuilder
        End If
    End Sub

    ''' <summary>
    ''' オブジェクトインスタンス取得
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function GetInstance() As DataAccess
        ' Every shared property and method goes through here, so the constructor, and with it the
        ' configuration read, runs on first use only.
        If objInstance Is Nothing Then
            objInstance = New DataAccess
        End If
        Return objInstance
    End Function

    ''' <summary>
    ''' Dispose
    ''' </summary>
    ''' <param name="disposing"></param>
    ''' <remarks></remarks>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            Dim c As SqlConnection
            ' Tracked connections are closed but not disposed, so they stay in the table.
            For Each c In connections.Values
                c.Close()
            Next
        End If
        ' Set after the loop, so a second Dispose closes nothing again.
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "

    ' Visual Basic によって追加されたコード。
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

#End Region

    ''' <summary>
    ''' Maps an owner key to its SqlConnection; ActiveConnection always uses My.Application as the
    ''' key, giving one active connection per application.
    ''' </summary>
    Private connections As New Hashtable

    Private Function FindConnection(ByVal key As Object) As SqlConnection
        Dim con As SqlConnection = Nothing
        If connections.ContainsKey(key) Then
            con = CType(connections(key), SqlConnection)
        End If
        Return con
    End Function

    Private Function AddConnection(ByVal key As Object, ByVal connection As SqlConnection) As Boolean
        ' When the key is already taken, the connection itself becomes its key so Add cannot throw
        ' on a duplicate; FindConnection with the original key still returns the earlier entry.
        If connections.ContainsKey(key) Then key = connection

        connections.Add(key, connection)
        ' The forwarded events surface as the shared ConnectionInfoMessage and
        ' ConnectionStateChange events; the Disposed handler drops the entry, so a disposed
        ' connection is never handed out again.
        AddHandler connection.InfoMessage, AddressOf OnInfoMessage
        AddHandler connection.StateChange, AddressOf OnStateChange
        AddHandler connection.Disposed, AddressOf OnDisposed

        Return True
    End Function

    ''' <summary>
    ''' DB接続
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function _Connect(ByRef conn As SqlConnection) As Boolean
        Dim cRetry As Integer = 0
        ' An empty connection string makes no attempt and returns False at once.
        If (conn.ConnectionString = String.Empty) Then
            _LastException = New ApplicationException("接続文字列の指定がありません。")
            Return False
        End If

        ' Retries only on InvalidOperationException, for up to four attempts: cRetry reaches 1, 2
        ' and 3 and the loop goes on, then reaches 4 and stops. A SqlException sets cRetry to 3,
        ' so the increment below makes it 4 and the loop stops after that single try.
        Do While (conn.State <> ConnectionState.Open)
            Try
                conn.Open()
            Catch ex As InvalidOperationException
                _LastException = ex
                ' already open
                conn.Dispose()
                ' Disposing fires OnDisposed, which removes the entry, so ActiveConnection builds
                ' and registers a new connection; because conn is ByRef, the caller's variable now
                ' refers to that new object.
                conn = DataAccess.ActiveConnection

            Catch ex As SqlException
                _LastException = ex
                cRetry = 3

            End Try

            cRetry = cRetry + 1
            If cRetry > 3 Then
                ' Pools are cleared only after giving up, so the next attempt does not reuse
                ' pooled connections from the failed tries.
                SqlConnection.ClearAllPools()
                Exit Do
            End If
        Loop
        ' The result is the final state, so an exception followed by a later successful open still
        ' gives True.
        _Connect = conn.State = ConnectionState.Open
    End Function

    Public Shared Function Connect() As Boolean
        Dim conn As SqlConnection
        conn = DataAccess.ActiveConnection
        Connect = False
        If Not conn Is Nothing Then
            ' An open connection gives True without calling _Connect or touching LastException.
            If conn.State = ConnectionState.Open Then
                Connect = True
            Else
                Connect = _Connect(conn)
            End If
        End If
    End Function

    Private Sub OnStateChange(ByVal sender As Object, ByVal e As StateChangeEventArgs)
        RaiseEvent ConnectionStateChange(sender, e)
    End Sub

    Private Sub OnInfoMessage(ByVal sender As Object, ByVal e As SqlInfoMessageEventArgs)
        RaiseEvent ConnectionInfoMessage(sender, e)
    End Sub

    Private Sub OnDisposed(ByVal sender As Object, ByVal e As EventArgs)
        ' Finds the entry for the disposed connection. It uses the key directly when the
        ' connection was filed under itself (the duplicate case in AddConnection); otherwise it
        ' scans for the key whose value is the sender. Removal waits until after the loop so the
        ' table is not changed during enumeration.
        With DataAccess.GetInstance()
            Dim key As Object = sender
            With .connections
                If .ContainsKey(key) Then
                    .Remove(key)
                Else
                    Dim f As Boolean = False
                    For Each key In .Keys
                        If .Item(key) Is sender Then
                            f = True
                            Exit For
                        End If
                    Next
                    If f Then
                        .Remove(key)
                    End If
                End If
            End With
        End With
    End Sub

    ''' <summary>
    ''' 接続文字列
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public Shared Property ConnectionString() As String
        Get
            ' These properties change only the builder; an existing connection keeps its old
            ' string until it is closed and ActiveConnection creates a replacement.
            With DataAccess.GetInstance()._sqlConnectionSB
                Return .ConnectionString
            End With
        End Get
        Set(ByVal Value As String)
            With DataAccess.GetInstance()._sqlConnectionSB
                .ConnectionString = Value
            End With
        End Set
    End Property

    ''' <summary>
    ''' アクティブコネクション
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public Shared ReadOnly Property ActiveConnection() As SqlConnection
        Get
            Dim con As SqlConnection
            With DataAccess.GetInstance()
                con = .FindConnection(My.Application)
                ' A closed connection is disposed, which removes its entry through OnDisposed, so
                ' the new connection below can be added under the same key. Example: after
                ' ChangeCatalog closes the connection, the next call here builds one with the new
                ' catalog.
                If (Not (con) Is Nothing) AndAlso (con.State = ConnectionState.Closed) Then
                    con.Dispose()
                    con = Nothing
                End If

                If (con Is Nothing) Then
                    Dim cnString As String
                    cnString = DataAccess.ConnectionString
                    If (Not String.IsNullOrEmpty(cnString)) Then
                        con = New SqlConnection(cnString)
                    Else
                        con = New SqlConnection
                    End If
                    .AddConnection(My.Application, con)
                End If
                ' Never Nothing, but it may not be open yet; SelectSql, ExecuteSql and Connect
                ' open it through _Connect.
                Return con
            End With
        End Get
    End Property

    ''' <summary>
    ''' DB名
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public Shared Property InitialCatalog() As String
        Get
            With DataAccess.GetInstance()._sqlConnectionSB
                Return .InitialCatalog
            End With
        End Get
        Set(ByVal Value As String)
            With DataAccess.GetInstance()._sqlConnectionSB
                .InitialCatalog = Value
            End With
        End Set
    End Property

    ''' <summary>
    ''' データソース
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public Shared Property DataSource() As String
        Get
            With DataAccess.GetInstance()._sqlConnectionSB
                Return .DataSource
            End With
        End Get
        Set(ByVal Value As String)
            With DataAccess.GetInstance()._sqlConnectionSB
                .DataSource = Value
            End With
        End Set
    End Property

    ''' <summary>
    ''' DB接続ユーザID
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public Shared Property UserId() As String
        Get
            With DataAccess.GetInstance()._sqlConnectionSB
                Return .UserID
            End With
        End Get
        Set(ByVal Value As String)
            With DataAccess.GetInstance()._sqlConnectionSB
                .UserID = Value
            End With
        End Set
    End Property

    ''' <summary>
    ''' DB接続パスワード
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public Shared Property Password() As String
        Get
            With DataAccess.GetInstance()._sqlConnectionSB
                Return .Password
            End With
        End Get
        Set(ByVal Value As String)
            With DataAccess.GetInstance()._sqlConnectionSB
                .Password = Value
            End With
        End Set
    End Property

    ''' <summary>
    ''' 最終例外
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public Shared ReadOnly Property LastException() As Exception
        Get
            Return _LastException
        End Get
    End Property

    ''' <summary>
    ''' DB変更
    ''' </summary>
    ''' <param name="dbName">DB名</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ChangeCatalog(ByVal dbName As String) As Boolean
        '初期DBを変更
        DataAccess.InitialCatalog = dbName

        'データベースを閉じる
        With DataAccess.ActiveConnection
            ' Closing and then disposing removes the table entry, so the next ActiveConnection
            ' picks up the new InitialCatalog. Returns True in every case.
            .Close()
            .Dispose()
        End With
        Return True
    End Function

    ''' <summary>
    ''' 接続設定切り替え
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ChangeActiveSetting() As Boolean
        'データベースを閉じる
        With DataAccess.ActiveConnection
            ' Use this after changing DataSource, UserId, Password or ConnectionString so that the
            ' next ActiveConnection uses them.
            .Close()
            .Dispose()
        End With
        Return True
    End Function

    ''' <summary>
    ''' SQL Select実行
    ''' </summary>
    ''' <param name="sql">SQL</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function SelectSql(ByVal sql As String) As DataSet
        Dim ds As DataSet = Nothing
        ' conn is passed ByRef to _Connect, which may swap it for a new connection before it is
        ' used.
        Dim conn As SqlConnection = DataAccess.ActiveConnection
        Using da As SqlDataAdapter = New SqlDataAdapter()
            da.SelectCommand = New SqlCommand
            With da.SelectCommand
                .CommandText = sql
                .CommandType = CommandType.Text
                ' When the connection cannot be opened, the result is Nothing, with the reason in
                ' LastException. Otherwise each result set in the SQL text becomes its own table
                ' in order, as Tables(0), Tables(1) and so on. Because the connection is already
                ' open, Fill leaves it open afterwards.
                If DataAccess._Connect(conn) Then
                    .Connection = conn
                    ds = New DataSet
                    ds.RemotingFormat = SerializationFormat.Binary
                    da.Fill(ds)
                End If
            End With
        End Using
        Return ds
    End Function

    ''' <summary>
    ''' SQL実行
    ''' </summary>
    ''' <param name="sql">SQL</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ExecuteSql(ByVal sql As String) As Boolean
        ' Errors raised by the command itself are not caught here and reach the caller. False when
        ' the connection cannot be opened, with the reason in LastException.
        Dim conn As SqlConnection = DataAccess.ActiveConnection
        ' The adapter serves only as a holder for the command; the connection stays open after
        ' ExecuteNonQuery, ready for the next call.
        Using da As New SqlDataAdapter
            ExecuteSql = False
            da.SelectCommand = New SqlCommand
            With da.SelectCommand
                .CommandText = sql
                .CommandType = CommandType.Text
                If DataAccess._Connect(conn) Then
                    .Connection = conn
                    .ExecuteNonQuery()
                    ExecuteSql = True
                End If
            End With
        End Using
    End Function

End Class
