' Loads, keeps and saves application settings as XML, and registers custom SQL functions for
' SQLite. UserInfo holds the settings: only its XmlElement fields are written to the file, and its
' XmlIgnore fields live only at run time. ManipulateUserInfo takes an object and a type,
' deserializes the hidden file into a fresh instance, and copies that into the caller's object
' through setData. Saving serializes that same object, so a load must come first to set the object
' and its type. The SQLiteFunction attributes register the four functions at the end by name,
' argument count and kind.
Imports System.Xml
Imports System.Xml.Serialization
Imports System.Security.Cryptography
Imports System.IO


<XmlRoot("UserInfo")> _
Public Class UserInfo
    ''' <summary>
    ''' Copies the persisted fields from a freshly deserialized instance into this one, so
    ''' references the caller already holds stay valid; DataPath is not in the file, so it is
    ''' fetched again.
    ''' </summary>
    Public Sub setData(ByVal data As UserInfo)
        SaveFilePattern = data.SaveFilePattern
        AppendColumnName = data.AppendColumnName
        SaveFirstName = data.SaveFirstName
        Overwrite = data.Overwrite
        SplitFile = data.SplitFile
        NoWarningDisplay = data.NoWarningDisplay
        KGFormat = data.KGFormat

        DataPath = getDataPath()

    End Sub

    ''' <summary>
    ''' Passes the executable's folder to DbCopyClass; any exception falls back to a relative folder
    ''' literal, which resolves against the current directory.
    ''' </summary>
    Public Function getDataPath() As String
        Try
            Dim instance As New DbCopy.DbCopyClass
            getDataPath = instance.getDataPath(System.IO.Path.GetDirectoryName(Application.ExecutablePath))
        Catch ex As Exception
            getDataPath = ".\電話帳データ"
        End Try
    End Function

    ''' <summary>
    ''' Passes the current DataPath on and turns any exception into False instead of letting it
    ''' propagate.
    ''' </summary>
    Public Function setDataPath() As Boolean
        Try
            Dim instance As New DbCopy.DbCopyClass
            setDataPath = instance.setDataPath(DataPath)
        Catch ex As Exception
            setDataPath = False
        End Try
    End Function

    ''' <summary>
    ''' Set by the loader to tell whether the settings file was found.
    ''' </summary>
    <XmlIgnore()> _
    Public FileExists As Boolean
    <XmlIgnore()> _
    Public DataPath As String
    <XmlIgnore()> _
    Public OldDataPath As String
    <XmlIgnore()> _
    Public UseBootPass As Boolean
    <XmlIgnore()> _
    Public BootPass As String

    <XmlElement("SaveFilePattern")> _
    Public SaveFilePattern As Integer

    <XmlElement("AppendColumnName")> _
    Public AppendColumnName As Boolean
    <XmlElement("SaveFirstName")> _
    Public SaveFirstName As Boolean
    <XmlElement("Overwrite")> _
    Public Overwrite As Boolean
    <XmlElement("SplitFile")> _
    Public SplitFile As Integer
    <XmlElement("NoWarningDisplay")> _
    Public NoWarningDisplay As Boolean
    <XmlElement("KGFormat")> _
    Public KGFormat As Boolean


End Class



Public Class ManipulateUserInfo


    ''' <summary>
    ''' Used when no non-empty file name is given to the constructor or loader.
    ''' </summary>
    Private sFileName As String = ".target.bin"


    Public Sub New()

    End Sub

    Public Sub New(ByRef data As Object, ByVal type As System.Type, Optional ByVal filename As String = "")
        loadUserInfoFromFile(data, type, filename)
    End Sub

    Public oData As Object
    Private tType As Type
    Public Sub loadUserInfoFromFile(ByRef data As Object, ByVal type As System.Type, Optional ByVal filename As String = "")

        If filename <> "" Then
            sFileName = filename
        End If

        ' Keeps a reference to the caller's object, so any later edits the caller makes are what
        ' saveUserInfoToFile writes.
        oData = data

        tType = type

        loadUserInfoFromFile()

    End Sub

    Private Sub loadUserInfoFromFile()
        Dim serializer As Xml.Serialization.XmlSerializer
        Try
            serializer = New Xml.Serialization.XmlSerializer(tType)
        Catch e As Exception
            ' If the serializer cannot be built, waits two seconds and calls itself again,
            ' retrying until construction succeeds.
            Threading.Thread.Sleep(2000)
            loadUserInfoFromFile()
            Exit Sub
        End Try

        Try
            ' oData is late-bound, so the object passed in must expose FileExists, setData,
            ' DataPath and getDataPath.
            oData.FileExists = System.IO.File.Exists(getConfigFolder() & "\" & sFileName)
            If oData.FileExists = True Then
                Using fs As New FileStream(getConfigFolder() & "\" & sFileName, FileMode.Open)

                    oData.setData(serializer.Deserialize(fs))
                End Using
            Else
                ' With no file yet, the folder is created so a later save can write into it, and
                ' DataPath comes from getDataPath.
                If System.IO.Directory.Exists(getConfigFolder()) = False Then
                    System.IO.Directory.CreateDirectory(getConfigFolder())
                End If
                oData.DataPath = oData.getDataPath()
            End If
        Catch excpt As Exception
            ' Load errors are only shown to the user and not rethrown; the hook below still runs.
            MessageBox.Show(excpt.Message)
        End Try

        AfterLoadLicenseInfoFromFile()
    End Sub

    Public Function saveUserInfoToFile() As Boolean

        Dim serializer As New Xml.Serialization.XmlSerializer(tType)

        BeforeSaveLicenseInfoToFile()

        Try
            ' Each save marks the file hidden, and on Windows opening an existing hidden file with
            ' FileMode.Create fails, so the old file is removed first.
            If System.IO.File.Exists(getConfigFolder() & "\" & sFileName) = True Then
                System.IO.File.Delete(getConfigFolder() & "\" & sFileName)
            End If
            Dim fs As New FileStream(getConfigFolder() & "\" & sFileName, FileMode.Create)

            serializer.Serialize(fs, oData)
            fs.Close()

            System.IO.File.SetAttributes(getConfigFolder() & "\" & sFileName, System.IO.FileAttributes.Hidden)

            saveUserInfoToFile = True
        Catch excpt As Exception
            ' Any failure, including a failed delete or write, is reported only through the False
            ' result.
            saveUserInfoToFile = False
        End Try

    End Function


    ''' <summary>
    ''' ライセンス情報ファイルの読み込み後処理
    ''' </summary>
    ''' <remarks>
    ''' この関数は、loadUserInfoFromFile()から呼ばれます。
    ''' </remarks>
    Protected Overridable Sub AfterLoadLicenseInfoFromFile()
    End Sub

    ''' <summary>
    ''' ライセンス情報ファイルの書き込み前処理
    ''' </summary>
    ''' <remarks>
    ''' この関数は、saveUserInfoToFile()の中で呼ばれます。
    ''' </remarks>
    Protected Overridable Sub BeforeSaveLicenseInfoToFile()
    End Sub

    Private Function getConfigFolder() As String
        ' The common application data folder is shared by all users of the machine.
        getConfigFolder = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\SyvoFen\KG-Hello"
    End Function
End Class


''' <summary>
''' Arguments -1 accepts any count; each value goes through Convert.ToString, where NULL becomes
''' empty, so concat('a', 1, NULL) gives "a1".
''' </summary>
<System.Data.SQLite.SQLiteFunction(Name:="concat", Arguments:=-1, FuncType:=System.Data.SQLite.FunctionType.Scalar)> _
Class concat
    Inherits System.Data.SQLite.SQLiteFunction

    Public Overrides Function Invoke(ByVal args() As Object) As Object

        Dim builder As New System.Text.StringBuilder()
        Dim arg As Object
        For Each arg In args
            builder.Append(System.Convert.ToString(arg))
        Next

        Invoke = builder.ToString()

    End Function

    Public Overrides Function Final(ByVal contextData As Object) As Object

        Final = contextData

    End Function

End Class


''' <summary>
''' Uses args(1) as a .NET format string and args(0) as an Integer, so to_char(7, '{0:D3}') gives
''' "007"; NULL in either argument yields NULL.
''' </summary>
<System.Data.SQLite.SQLiteFunction(Name:="to_char", Arguments:=2, FuncType:=System.Data.SQLite.FunctionType.Scalar)> _
Class to_char
    Inherits System.Data.SQLite.SQLiteFunction

    Public Overrides Function Invoke(ByVal args() As Object) As Object

        Dim builder As New System.Text.StringBuilder()

        Invoke = System.DBNull.Value
        If args.Length = 2 AndAlso Not IsDBNull(args(0)) AndAlso Not IsDBNull(args(1)) Then
            builder.AppendFormat(CStr(args(1)), CInt(args(0)))
            Invoke = builder.ToString()
        End If

    End Function

    Public Overrides Function Final(ByVal contextData As Object) As Object

        Final = contextData

    End Function

End Class

''' <summary>
''' SQLite rewrites "X REGEXP Y" as regexp(Y, X), so args(0) is the pattern and args(1) the text;
''' NULL values become empty strings before matching.
''' </summary>
<System.Data.SQLite.SQLiteFunction(Name:="regexp", Arguments:=2, FuncType:=System.Data.SQLite.FunctionType.Scalar)> _
Class regexp
    Inherits System.Data.SQLite.SQLiteFunction
    Public Overrides Function Invoke(ByVal args() As Object) As Object

        '２番目の引数が、１番目の正規表現にマッチすればtrueが返る
        Return System.Text.RegularExpressions.Regex.IsMatch( _
            System.Convert.ToString(args(1)), _
            System.Convert.ToString(args(0)))

    End Function

    Public Overrides Function Final(ByVal contextData As Object) As Object

        Final = contextData

    End Function

End Class

''' <summary>
''' For regexp_search('tel 03-1234', '(\d+)-(\d+)', 2) the result is "1234"; group 0 is the whole
''' match.
''' </summary>
<System.Data.SQLite.SQLiteFunction(Name:="regexp_search", Arguments:=3, FuncType:=System.Data.SQLite.FunctionType.Scalar)> _
Class regexp_search
    Inherits System.Data.SQLite.SQLiteFunction
    Public Overrides Function Invoke(ByVal args() As Object) As Object

        Invoke = System.DBNull.Value
        If args.Length = 3 Then

            '１番目の引数の文字列の中で、２番目の正規表現にマッチしたものの
            ' ３番目の引数番号のグループの文字列を返す
            Dim match As System.Text.RegularExpressions.Match = System.Text.RegularExpressions.Regex.Match( _
                System.Convert.ToString(args(0)), _
                System.Convert.ToString(args(1)))

            ' If there is no match, or the group number does not exist, the group reports failure
            ' and the result stays NULL.
            If match.Groups(System.Convert.ToInt32(args(2))).Success = True Then
                Invoke = _
                    match.Groups(System.Convert.ToInt32(args(2))).Value
            End If
        End If

    End Function

    Public Overrides Function Final(ByVal contextData As Object) As Object

        Final = contextData

    End Function
End Class
