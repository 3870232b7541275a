Imports System.Text

Public Class SaveListTests
    Inherits ProgramTest

    ''' <summary>
    ''' Lies inside Work, so ProgramTest's Dispose removes it with the rest.
    ''' </summary>
    Private ReadOnly Output As String = Directory.CreateDirectory(Path.Combine(Work, "out")).FullName

    ''' <summary>Searches every row of the data and saves them as the settings say, confirming Privacy.</summary>
    Private Sub SaveAll(ByVal change As Action(Of UserInfo), Optional ByVal extraRows As String = "")
        ' The settings file is written before StartOnData, so the new form starts with these
        ' settings.
        Settings(change)
        Dim form As HelloForm = StartOnData(extraRows)
        ' The regular expression "." matches every row.
        Search(form, ".")
        form.fbdSave.SelectedPath = Output
        ' Three dialogs come in order. Privacy is confirmed, the folder picker is answered OK and
        ' keeps the pre-set SelectedPath, and the saved-count message is closed.
        Dialogs.Answer(Sub() form.btnSave.PerformClick(), Sub(f)
                                                              CType(f, Privacy).chkConfirm.Checked = True
                                                              CType(f, Privacy).btnOK.PerformClick()
                                                          End Sub, Dialogs.Reply(DialogResult.OK), Dialogs.Reply(DialogResult.OK))
        Assert.True(form.Enabled)
    End Sub

    Private Function Lines(ByVal name As String) As String()
        Return File.ReadAllLines(Path.Combine(Output, name), Encoding.GetEncoding(932))
    End Function

    ''' <summary>
    ''' The base data has five rows, three under 03 and two under 042. Pattern 1 splits them further
    ''' by the second part of the number.
    ''' </summary>
    <Theory>
    <InlineData(0, "03.csv:3 042.csv:2")>
    <InlineData(1, "03-3200.csv:2 03-3201.csv:1 042-521.csv:1 042-620.csv:1")>
    <InlineData(2, "リスト.csv:5")>
    Public Sub EachFilePatternNamesItsFiles(ByVal pattern As Integer, ByVal expected As String)
        SaveAll(Sub(u) u.SaveFilePattern = pattern)
        Dim files As IEnumerable(Of String) = Directory.GetFiles(Output).Select(Function(p) Path.GetFileName(p)).OrderBy(Function(n) n, StringComparer.Ordinal)
        Assert.Equal(expected, String.Join(" ", files.Select(Function(n) n & ":" & Lines(n).Length)))
    End Sub

    <Fact> Public Sub HeaderAndGivenNamesGoIntoEachSplitFile()
        SaveAll(Sub(u)
                    u.SaveFilePattern = 2
                    u.AppendColumnName = True
                    u.SaveFirstName = True
                    u.SplitFile = 1
                End Sub, "WITH RECURSIVE n(i) AS (SELECT 1 UNION ALL SELECT i + 1 FROM n WHERE i < 10000) " & _
                         "INSERT INTO tel SELECT '田中', '', '東京都', '03-3300-' || i FROM n;")
        Dim first() As String = Lines("リスト.csv")
        ' 10000 extra rows plus the five base rows make 10005. With 10000 per file, the first file
        ' holds the header and 10000 rows (10001 lines), and リスト_2.csv holds the header and the
        ' last 5 (6 lines).
        Assert.Equal(10001, first.Length)
        ' SaveFirstName keeps the 名 column in the header and rows.
        Assert.Equal("""氏名"",""名"",""住所"",""電話番号""", first(0))
        Assert.Equal("""山田"",""太郎"",""東京都新宿区西新宿1-1-1"",""03-3200-1234""", first(1))
        Assert.Equal(6, Lines("リスト_2.csv").Length)
    End Sub

    <Theory>
    <InlineData(True, """氏名"",""住所"",""電話番号""")>
    <InlineData(False, "old")>
    Public Sub ExistingFileIsOverwrittenOrAddedTo(ByVal overwrite As Boolean, ByVal firstLine As String)
        File.WriteAllLines(Path.Combine(Output, "リスト.csv"), {"old"}, Encoding.GetEncoding(932))
        SaveAll(Sub(u)
                    u.SaveFilePattern = 2
                    u.AppendColumnName = True
                    u.Overwrite = overwrite
                End Sub)
        Assert.Equal({firstLine, """山田"",""東京都新宿区西新宿1-1-1"",""03-3200-1234"""}, Lines("リスト.csv").Take(2))
        ' Overwrite replaces "old" with the header, while appending skips the header so "old"
        ' stays first. Either way, one line plus five rows gives 6.
        Assert.Equal(6, Lines("リスト.csv").Length)
    End Sub

    <Fact> Public Sub CancelledPrivacySavesNothing()
        Dim form As HelloForm = StartOnData()
        Search(form, ".")
        form.fbdSave.SelectedPath = Output
        Dialogs.Answer(Sub() form.btnSave.PerformClick(), Sub(f) CType(f, Privacy).btnCancel.PerformClick())
        ' Cancelling Privacy returns before the folder picker, so no file is made.
        Assert.Empty(Directory.GetFiles(Output))
    End Sub
End Class
