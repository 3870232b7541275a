Imports System.Data.SQLite
Imports System.IO

''' <summary>
''' メイン画面。設定の読み込み、起動パスワード、設定・登録画面、検索とリスト保存をつなぐ。
''' </summary>
Public Class HelloForm

    ' 電話帳データ（スキーマは schema.sql）の検索。パターンは正規表現（関数 regexp）で照合する
    Const SEARCH_SQL As String = "SELECT name AS 氏名, first_name AS 名, address AS 住所, tel AS 電話番号 FROM tel " & _
        "WHERE name REGEXP @pattern OR first_name REGEXP @pattern OR address REGEXP @pattern OR tel REGEXP @pattern"

    ' SplitFile（cmbSplitNumber の番号）ごとの1ファイルの件数。0 は分割しない
    Private ReadOnly SplitRecords() As Integer = {0, 10000, 30000, 60000, 100000, 500000, 1000000}

    Private info As New UserInfo
    Private manipulate As ManipulateUserInfo
    Private db As da_free.dbCommon
    ''' <summary>
    ''' Kept for the form's lifetime and reused on every save. Only its Confirm after each
    ''' ShowDialog decides whether saving goes on.
    ''' </summary>
    Private privacyForm As New Privacy

    Private Sub HelloForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' manipulate works on the same info instance, so saveUserInfoToFile in btnSetting_Click
        ' writes whatever the Setting dialog changed in it.
        manipulate = New ManipulateUserInfo(info, GetType(UserInfo))
        db = New da_free.dbCommon

        If db.isSetPassword() Then
            Dim pass As New InputPassword
            If pass.ShowDialog() <> Windows.Forms.DialogResult.OK OrElse _
                Not db.checkValidAuth(System.Text.Encoding.UTF8.GetBytes(pass.tbPassword.Text)) Then
                MessageBox.Show("起動パスワードが違うため終了します。", "申し訳ございません", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.Close()
            End If
        End If
    End Sub

    Private Sub btnSetting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetting.Click
        ' Remembered before the dialog so a changed data folder can be detected afterwards.
        info.OldDataPath = info.DataPath
        Dim dlg As New Setting(info)
        dlg.ShowDialog(Me)
        ' Saved whether the dialog was confirmed or cancelled. setDataPath runs only when the
        ' folder changed, and the tests then read it from HKCU.
        manipulate.saveUserInfoToFile()
        If info.DataPath <> info.OldDataPath Then
            info.setDataPath()
        End If
    End Sub

    Private Sub btnRegist_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRegist.Click
        Dim dlg As New Regist
        ' AndAlso skips the purchase check when the dialog is cancelled, so the refusal shows only
        ' for an OK that left the program unpurchased.
        If dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK AndAlso Not db.isPurchased() Then
            MessageBox.Show(Me, "この登録キーは受け付けられませんでした。", "申し訳ございません", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        Dim conn As SQLiteConnection = Nothing
        Dim adp As SQLiteDataAdapter = Nothing
        Dim dt As DataTable = Nothing
        Dim ds As DataSet = Nothing
        Try
            ' The pattern is one parameter matched by REGEXP against all four columns, and nudPref
            ' picks the prefecture file. A False return shows db.Exception. An SQLiteException
            ' thrown instead, as for an empty folder name, is shown too.
            If db.setDBObjects(conn, adp, dt, info.DataPath, SEARCH_SQL, _
                    New SQLiteParameter() {New SQLiteParameter("@pattern", tbPattern.Text)}, CInt(nudPref.Value)) Then
                dgvResult.DataSource = dt
            Else
                MessageBox.Show(Me, db.Exception.Message, "申し訳ございません", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Catch ex As SQLiteException
            MessageBox.Show(Me, ex.Message, "申し訳ございません", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ' Runs on every path. dt is not passed, so the grid keeps the rows it was given.
            db.cleanUpDBObjects(conn, adp, ds)
        End Try
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim dt As DataTable = TryCast(dgvResult.DataSource, DataTable)
        If dt Is Nothing Then Exit Sub

        If Not info.NoWarningDisplay Then
            privacyForm.ShowDialog(Me)
            If Not privacyForm.Confirm Then Exit Sub
        End If
        ' The limit check comes after the privacy prompt and before the folder picker.
        If db.isOverLimit() Then
            MessageBox.Show(Me, "保存できる件数の上限を超えています。", "申し訳ございません", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        If fbdSave.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then Exit Sub

        Dim saved As Integer = saveList(dt, fbdSave.SelectedPath)
        db.addCounter(CUInt(saved))
        MessageBox.Show(Me, saved & "件を保存しました。", "操作の確認", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' 設定（SaveFilePattern、AppendColumnName、SaveFirstName、Overwrite、SplitFile）に従って
    ''' 行を CSV（シフトJIS）に書き出し、書き出した件数を返す。
    ''' </summary>
    Private Function saveList(ByVal dt As DataTable, ByVal folder As String) As Integer
        Dim limit As Integer = 0
        ' SplitFile indexes SplitRecords, so 1 gives 10000 rows per file. A 0 or an index outside
        ' the table leaves limit 0, meaning one file per key.
        If info.SplitFile > 0 AndAlso info.SplitFile < SplitRecords.Length Then limit = SplitRecords(info.SplitFile)
        Dim writers As New Dictionary(Of String, StreamWriter)
        Dim counts As New Dictionary(Of String, Integer)
        Dim saved As Integer = 0
        ' 名前（個人の名）の列は SaveFirstName のときだけ書き出す
        Dim columns() As DataColumn = dt.Columns.Cast(Of DataColumn)().Where(Function(c) c.ColumnName <> "名" OrElse info.SaveFirstName).ToArray()

        Try
            For Each row As DataRow In dt.Rows
                ' A number such as 03-3200-1234 splits into 03, 3200 and 1234. Pattern 0 keys on
                ' 03 and pattern 1 on 03-3200; any other pattern puts every row in one list file.
                ' A number with no hyphen gets the whole number plus "-" as its pattern 1 key.
                Dim tel() As String = db.getStringFromReader(row("電話番号")).Split("-"c)
                Dim key As String
                Select Case info.SaveFilePattern
                    Case 0 : key = tel(0)
                    Case 1 : key = tel(0) & "-" & If(tel.Length > 1, tel(1), "")
                    Case Else : key = "リスト"
                End Select

                Dim n As Integer = 0
                counts.TryGetValue(key, n)
                ' 分割件数に達したら次のファイル（03_2.csv …）に移る
                If limit > 0 AndAlso n > 0 AndAlso n Mod limit = 0 Then
                    writers(key).Close()
                    writers.Remove(key)
                End If
                If Not writers.ContainsKey(key) Then
                    Dim name As String = If(limit > 0 AndAlso n >= limit, key & "_" & (n \ limit + 1), key)
                    Dim path As String = System.IO.Path.Combine(folder, name & ".csv")
                    ' Without Overwrite the writer appends to an existing file. The header goes
                    ' only into a file that is new or being overwritten, so appending never
                    ' repeats it mid-file.
                    Dim isNew As Boolean = info.Overwrite OrElse Not File.Exists(path)
                    writers(key) = New StreamWriter(path, Not info.Overwrite, System.Text.Encoding.GetEncoding(932))
                    If info.AppendColumnName AndAlso isNew Then
                        writers(key).WriteLine(toCsv(columns.Select(Function(c) c.ColumnName)))
                    End If
                End If

                ' Values go through getStringFromReader, which turns a database null into an empty
                ' string.
                writers(key).WriteLine(toCsv(columns.Select(Function(c) db.getStringFromReader(row(c)))))
                counts(key) = n + 1
                saved += 1
            Next
        Finally
            ' Closes every open writer even when a write throws, so what was written is flushed.
            For Each w As StreamWriter In writers.Values
                w.Close()
            Next
        End Try
        Return saved
    End Function

    Private Function toCsv(ByVal fields As IEnumerable(Of String)) As String
        ' Every field is quoted and inner quotes are doubled, so a"b becomes "a""b", and commas
        ' inside a field stay inside the quotes.
        Return String.Join(",", fields.Select(Function(f) """" & f.Replace("""", """""") & """").ToArray())
    End Function

End Class
