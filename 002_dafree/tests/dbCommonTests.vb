''' <summary>
''' Exercises da_free.dbCommon against a real encrypted SQLite file built for each test. The
''' constructor runs schema.sql and 13.sql through a connection from getConnectionStringSQLite, in a
''' fresh temp folder that Dispose deletes. The tests cover both setDBObjects paths, reader and
''' adapter, with their matching cleanUpDBObjects. They also check failures reported through the
''' Exception property against failures that throw, the connection string shape, and the
''' free-edition answers of the auth and limit methods.
''' </summary>
Public Class dbCommonTests
    Implements IDisposable

    Private ReadOnly Folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
    Private ReadOnly db As New da_free.dbCommon

    Public Sub New()
        ' Opening the connection creates 13.db in the new folder; both scripts then run as one
        ' multi-statement command.
        Using conn As New SQLiteConnection(db.getConnectionStringSQLite(Folder, 13))
            conn.Open()
            Using cmd As SQLiteCommand = conn.CreateCommand()
                cmd.CommandText = File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "schema.sql")) & _
                    File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "13.sql"))
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(Folder, True)
    End Sub

    <Fact> Public Sub ReaderPathOpensReadsAndCleansUp()
        Dim conn As SQLiteConnection = Nothing
        Dim cmd As SQLiteCommand = Nothing
        Assert.True(db.setDBObjects(conn, cmd, Folder, 13))
        cmd.CommandText = "SELECT name, first_name, NULL FROM tel"
        Dim rdr As SQLiteDataReader = cmd.ExecuteReader()
        Assert.True(rdr.Read())
        Assert.Equal({"山田", "太郎", ""}, {db.getStringFromReader(rdr(0)), db.getStringFromReader(rdr(1)), db.getStringFromReader(rdr(2))})
        db.cleanUpDBObjects(conn, cmd, rdr)
        ' cleanUpDBObjects sets all three ByRef variables to Nothing.
        Assert.Equal({Nothing, Nothing, Nothing}, New Object() {conn, cmd, rdr})
    End Sub

    <Fact> Public Sub AdapterPathFillsWithParameters()
        Dim conn As SQLiteConnection = Nothing
        Dim adp As SQLiteDataAdapter = Nothing
        Dim dt As DataTable = Nothing
        Dim ds As DataSet = Nothing
        Assert.True(db.setDBObjects(conn, adp, dt, Folder, "SELECT * FROM tel WHERE tel LIKE @prefix || '%'", _
                                    New SQLiteParameter() {New SQLiteParameter("@prefix", "042-")}, 13))
        Assert.Equal({"鈴木", "株式会社テスト工業"}, dt.Rows.Cast(Of DataRow)().Select(Function(r) r("name")))
        db.cleanUpDBObjects(conn, adp, ds)
        Assert.Null(conn)
        Assert.Null(adp)
    End Sub

    <Fact> Public Sub FileThatIsNotPhoneDataIsReported()
        File.WriteAllText(Path.Combine(Folder, "14.db"), "not phone data, but a text file of some length to fill a page")
        Dim conn As SQLiteConnection = Nothing
        Dim adp As SQLiteDataAdapter = Nothing
        ' A file that is not a database makes setDBObjects return False with the SQLite result
        ' code in db.Exception, rather than throw.
        Assert.False(db.setDBObjects(conn, adp, Nothing, Folder, "SELECT * FROM tel", Nothing, 14))
        Assert.Equal(SQLiteErrorCode.NotADb, db.Exception.ResultCode)
    End Sub

    <Fact> Public Sub MissingFolderNameIsThrown()
        ' An empty folder name, by contrast, throws from both overloads.
        Assert.Throws(Of SQLiteException)(Sub() db.setDBObjects(Nothing, Nothing, "", 13))
        Assert.Throws(Of SQLiteException)(Sub() db.setDBObjects(Nothing, Nothing, Nothing, "", "SELECT 1", Nothing, 13))
    End Sub

    <Fact> Public Sub ConnectionStringNamesTheFolderAndTwoDigitPrefecture()
        ' Prefecture 1 becomes 01.db inside the folder; the password part is not checked.
        Assert.StartsWith("Data Source=C:\data\01.db; Password=", db.getConnectionStringSQLite("C:\data", 1))
    End Sub

    <Fact> Public Sub FreeEditionTerms()
        Assert.True(db.checkValidAuth(Text.Encoding.UTF8.GetBytes("freeuser")))
        ' Only the exact bytes pass: empty, shorter, trailing space and changed case all fail.
        For Each wrong As String In {"", "freeuse", "freeuser ", "FreeUser"}
            Assert.False(db.checkValidAuth(Text.Encoding.UTF8.GetBytes(wrong)))
        Next
        Dim limit As UInteger
        db.getLimit(limit)
        Assert.Equal({True, False, False}, {db.isSetPassword(), db.isPurchased(), db.isOverLimit()})
        ' The free edition reports a password set, not purchased and not over its limit, with a
        ' limit of 1000000.
        Assert.Equal(1000000UI, limit)
    End Sub
End Class
