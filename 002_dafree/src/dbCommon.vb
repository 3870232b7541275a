' Builds SQLite connection strings from a folder path and a numeric code, and wraps the creation,
' filling and disposal of ADO.NET connection, command and adapter objects around them. Both
' setDBObjects overloads call getConnectionStringSQLite, which gets its password from
' getPasswordForDB. They then open the connection or fill a table, and store any SQLiteException
' in the public Exception field instead of rethrowing it. Callers pass the same ByRef variables to
' the matching cleanUpDBObjects overload, which closes them and sets them to Nothing. The limit,
' counter and purchase queries return fixed values, and the constructor stores the limit from
' getLimit.
Imports System.Data.SQLite

Public Class dbCommon
    ' メソッドの返り値
    ' -1 失敗、0 成功、1 以上 正常終了だが異常あり
    ' --- 戻り値 成功・失敗  --------------------------------------
    Protected LimitOfSave As UInteger
    ''' <summary>
    ''' These status values are only read here to add diagnostic numbers to exception messages.
    ''' </summary>
    Public KeyStatus As Integer
    Public PasswordStatus As Integer
    Public PrefStatus As Integer
    ''' <summary>
    ''' Holds the SQLiteException caught by the last setDBObjects call; each call resets it to
    ''' Nothing first, so it stays empty after a successful call.
    ''' </summary>
    Public Exception As SQLiteException

    Public Sub New()
        '保存制限数（LimitOfSave）を取得
        getLimit(LimitOfSave)
    End Sub
    Public Function resetBootPass(ByVal oldpass As Byte(), ByVal newpass As Byte(), ByVal useBootPass As Boolean) As Boolean

    End Function
    ''' <summary>
    ''' Compares a byte by byte with the UTF-8 bytes of a fixed string; a length mismatch or the
    ''' first differing byte gives False, and passing Nothing throws at a.Length.
    ''' </summary>
    Public Function checkValidAuth(ByVal a As Byte()) As Boolean
        Dim b As Byte() = System.Text.Encoding.UTF8.GetBytes("freeuser")
        Dim result As Boolean
        Dim i As Integer
        Dim alen As Integer = a.Length
        result = False
        If (a.Length = b.Length) Then
            For i = 0 To a.Length - 1
                If (a(i) <> b(i)) Then
                    Return result
                End If
            Next
            result = True
        End If
        Return result
    End Function
    ''' <summary>
    ''' Returns a Boolean boxed as Object. The connection string is built outside the Try, so an
    ''' empty db_path raises SQLiteException to the caller rather than setting Exception.
    ''' </summary>
    Public Function setDBObjects(ByRef conn As SQLiteConnection, ByRef cmd As SQLiteCommand, ByVal db_path As String, Optional ByVal code_pref As Integer = 0) As Object
        '■I■機能：
        'データベース接続ファイル名パスをもとに、引数のコネクションオブジェクト、コマンドオブジェクトを生成、返す。
        'コネクションオブジェクト、コマンドオブジェクトをNew(生成）する
        If conn Is Nothing Then
            conn = New SQLiteConnection()
        End If
        If cmd Is Nothing Then
            cmd = New SQLiteCommand()
        End If
        Exception = Nothing
        '■E■返り値：データベース接続の成否
        Dim resultIsSuccess As Object = False

        conn.ConnectionString = getConnectionStringSQLite(db_path, code_pref)
        If conn.ConnectionString <> "" Then

            Try
                'データベース接続を開始する
                conn.Open()
                'コマンドを生成する
                cmd.Dispose()
                ' The incoming command is disposed and replaced by one bound to the now-open
                ' connection, so on success the caller's cmd refers to a command of conn.
                cmd = conn.CreateCommand
                resultIsSuccess = True

            Catch ex As SQLiteException
                Exception = ex
            End Try
        End If
        Return resultIsSuccess

    End Function
    ''' <summary>
    ''' Unlike the other overload, this one does not open conn itself; SQLiteDataAdapter.Fill opens
    ''' a closed connection and closes it again after reading.
    ''' </summary>
    Public Function setDBObjects(ByRef conn As SQLiteConnection, ByRef adp As SQLiteDataAdapter, ByRef dt As DataTable, ByVal db_path As String, ByVal Sql As String, Optional ByVal Parameters As SQLiteParameter() = Nothing, Optional ByVal code_pref As Integer = 0) As Boolean
        '■I■機能：
        'データベース接続ファイル名パスをもとに、引数のコネクションオブジェクト、データアダプタを生成し、データテーブルに読み込む。
        'コネクションオブジェクトをNew(生成）する
        If conn Is Nothing Then
            conn = New SQLiteConnection()
        End If

        Exception = Nothing
        '■E■返り値：データベース接続の成否
        Dim resultIsSuccess As Boolean = False

        conn.ConnectionString = getConnectionStringSQLite(db_path, code_pref)
        If conn.ConnectionString = "" Then
            Throw New SQLiteException(String.Format("{0}\{1:D02}.dbが開けませんでした（{2} : {3} : {4}）。", db_path, code_pref, KeyStatus, PasswordStatus, PrefStatus))
        End If
        ' An adapter from an earlier call is disposed, so each call starts with a fresh
        ' SelectCommand.
        If (adp IsNot Nothing) Then adp.Dispose() : adp = Nothing
        adp = New SQLiteDataAdapter()
        adp.SelectCommand = New SQLiteCommand()
        If Parameters IsNot Nothing Then
            Dim i As Integer
            For i = 0 To Parameters.Length - 1
                ' Parameters are added in array order, so positional placeholders in Sql must
                ' follow that order.
                adp.SelectCommand.Parameters.Add(Parameters(i))
            Next
        End If
        adp.SelectCommand.CommandText = Sql
        adp.SelectCommand.Connection = conn
        ' An existing table is reused, so Fill adds the new rows to rows already in dt.
        If dt Is Nothing Then
            dt = New DataTable()
        End If

        Try
            'データベース接続を開始し、メソッドの結果を返す
            adp.Fill(dt)
            resultIsSuccess = True

        Catch ex As SQLiteException
            Exception = ex
        End Try
        ' Only the select command is disposed; the adapter and connection stay with the caller for
        ' cleanUpDBObjects.
        adp.SelectCommand.Dispose()
        Return resultIsSuccess

    End Function
    Public Sub cleanUpDBObjects(ByRef conn As SQLiteConnection, ByRef cmd As SQLiteCommand, Optional ByRef Rdr As SQLiteDataReader = Nothing)
        '■I■機能：
        'データベース接続系のオブジェクトのクリーンアップ
        '■I■パラメータ：
        'ByRef conn As SQLiteConnection
        'ADO.NETコネクション
        'ByRef cmd As SQLiteCommand
        'ADO.NETコマンド
        'ByRef Rdr As SQLiteDataReader
        '呼出元にて生成したSQLiteDataReader。デフォルトNothing
        '■E■返り値：無し
        On Error Resume Next
        ' Because of On Error Resume Next, the remaining disposals still run when an object is
        ' Nothing or already closed; the reader is closed before its command and connection.
        If Rdr IsNot Nothing Then Rdr.Close()
        cmd.Dispose()
        conn.Close()
        conn.Dispose()
        On Error GoTo 0
        ' Clearing the ByRef variables drops the caller's references to the disposed objects.
        Rdr = Nothing
        cmd = Nothing
        conn = Nothing
    End Sub
    Public Sub cleanUpDBObjects(ByRef conn As SQLiteConnection, ByRef adp As SQLiteDataAdapter, ByRef ds As DataSet)
        On Error Resume Next
        ' Rows are cleared before the data set is disposed, and the resume-next handling lets
        ' later steps run if any argument is Nothing.
        ds.Clear()
        ds.Dispose()
        adp.Dispose()
        conn.Close()
        conn.Dispose()
        On Error GoTo 0
        ds = Nothing
        adp = Nothing
        conn = Nothing
    End Sub
    Public Function getStringFromReader(ByVal obj As Object) As String
        '■I■機能：
        'IDataReaderオブジェクトからデータを取得するメソッドの共通部分
        'DBNullだった場合は長さゼロの文字列とする
        '■I■パラメータ：
        'obj As Object
        '読み込んだ値（のハズ）
        '■E■返り値
        'objのString表現。objがDBNullの場合はゼロ長文字列。
        If IsDBNull(obj) Then
            Return ""
        Else
            ' Non-string values are converted, for example an integer 42 becomes "42".
            Return CStr(obj)
        End If
    End Function
    'パスワードの取得
    Protected Function getPasswordForDB(ByRef password As String) As Boolean
        ' Always succeeds with a fixed password, so every connection string carries a Password
        ' entry.
        password = "YOUR_DB_PASSWORD"
        Return True
    End Function
    '■I■機能
    'ユーザーの電話帳(. db)の文字列（データベースファイル名、パスワードなど）を設定して返す
    '
    Public Function getConnectionStringSQLite(ByVal db_path As String, Optional ByVal code_pref As Integer = 0) As String
        'データベース接続文字列の生成を行う
        'データベース接続文字列を記録するStringBuilderを生成
        Dim sb As New Text.StringBuilder
        'パスワード設定処理
        Dim password As String = ""
        '
        getPasswordForDB(password)
        'ファイル名、ファイル名の拡張子、ファイルパス、を取得する
        If db_path = "" Then
            Throw New SQLiteException(String.Format("電話帳データのフォルダを指定してください（{0} : {1} : {2}）。", KeyStatus, PasswordStatus, PrefStatus))
        Else
            ' The code is zero-padded to at least two digits: db_path C:\data with code_pref 3
            ' gives Data Source=C:\data\03.db, while 123 stays 123.db.
            sb.AppendFormat("Data Source={0}\{1:0#}.db", db_path, code_pref)
        End If
        Return sb.AppendFormat("; Password={0}", password).ToString
    End Function
    Public Function getLimit(ByRef limit As UInteger) As Integer
        ' Returns 0, the success code, after setting the value the constructor stores in
        ' LimitOfSave.
        limit = 1000000UI
        Return 0
    End Function
    Public Function getCounter(ByRef counter As UInteger) As Integer
        counter = 0UI
        Return 0
    End Function
    Public Function addCounter(ByVal counter As UInteger) As Integer
        ' The counter argument is ignored and 0 is returned.
        Return 0
    End Function
    Public Function isPurchased() As Boolean
        Return False
    End Function
    Public Function isOverLimit() As Boolean
        Return False
    End Function
    Public Function isSetPassword() As Boolean
        ' getStatus returns True for any n, so this reports True.
        Return getStatus(4)
    End Function
    Private Function getStatus(ByVal n As Integer) As Boolean
        Return True
    End Function

End Class
