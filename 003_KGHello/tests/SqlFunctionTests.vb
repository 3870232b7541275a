''' <summary>
''' Checks that concat, to_char, REGEXP and regexp_search work on a fresh in-memory SQLite
''' connection with no setup, comparing one row's columns as text.
''' </summary>
Public Class SqlFunctionTests
    <Fact> Public Sub ProjectFunctionsRunInAnyQuery()
        Using conn As New SQLiteConnection("Data Source=:memory:")
            conn.Open()
            Using cmd As New SQLiteCommand("SELECT concat('03', NULL, '-', 3200), to_char(5, '{0:D3}'), '03-3200-1234' REGEXP '^03-', " & _
                    "'abc' REGEXP '^b', regexp_search('03-1234-5678', '(\d+)-(\d+)', 2), regexp_search('abc', '(\d+)', 1)", conn)
                Using r As SQLiteDataReader = cmd.ExecuteReader()
                    Assert.True(r.Read())
                    ' concat skips NULL, giving "03-3200"; Convert.ToString turns DBNull into "",
                    ' so the unmatched regexp_search reads "".
                    Assert.Equal({"03-3200", "005", "1", "0", "1234", ""}, Enumerable.Range(0, 6).Select(Function(i) Convert.ToString(r(i))))
                    ' Tells a real NULL apart from an empty string.
                    Assert.True(r.IsDBNull(5))
                End Using
            End Using
        End Using
    End Sub
End Class
