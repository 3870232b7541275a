' One short example of a caller's use of da_free.dbCommon:
'   DbCommonExample <data folder> <prefecture number> [telephone prefix, default 03-]
' prints every row of {folder}\{pref:00}.db, then how many rows start with the prefix.
Module DbCommonExample

    Sub Main(ByVal args() As String)
        Dim db As New da_free.dbCommon
        Dim folder As String = args(0)
        Dim pref As Integer = CInt(args(1))
        Dim prefix As String = If(args.Length > 2, args(2), "03-")

        ' The reader path
        Dim conn As SQLiteConnection = Nothing
        Dim cmd As SQLiteCommand = Nothing
        Dim rdr As SQLiteDataReader = Nothing
        If Not db.setDBObjects(conn, cmd, folder, pref) Then
            Console.WriteLine(db.Exception.Message)
            Return
        End If
        Try
            cmd.CommandText = "SELECT * FROM tel"
            rdr = cmd.ExecuteReader()
            While rdr.Read()
                Dim fields(rdr.FieldCount - 1) As String
                For i As Integer = 0 To rdr.FieldCount - 1
                    fields(i) = db.getStringFromReader(rdr(i))
                Next
                Console.WriteLine(String.Join(vbTab, fields))
            End While
        Catch ex As SQLiteException
            ' An opened file that holds no phone data fails here, on the first read
            Console.WriteLine(ex.Message)
        End Try
        db.cleanUpDBObjects(conn, cmd, rdr)

        ' The adapter path, with a parameter
        Dim adp As SQLiteDataAdapter = Nothing
        Dim dt As DataTable = Nothing
        Dim ds As DataSet = Nothing
        If db.setDBObjects(conn, adp, dt, folder, "SELECT * FROM tel WHERE tel LIKE @prefix || '%'", _
                           New SQLiteParameter() {New SQLiteParameter("@prefix", prefix)}, pref) Then
            Console.WriteLine(prefix & ": " & dt.Rows.Count)
        Else
            Console.WriteLine(db.Exception.Message)
        End If
        db.cleanUpDBObjects(conn, adp, ds)
    End Sub

End Module
