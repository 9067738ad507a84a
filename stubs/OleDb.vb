' スタブ: System.Data.OleDb の後ろの Jet 4.0 エンジン（Access の .mdb）の代わり。
' 作業は Mono.Data.Sqlite（SQLite）に渡します。同じファイルへの接続は一本の SQLite 接続を共有し、
' 重なったトランザクションはセーブポイントになるので、登録処理の複数接続が互いを締め出しません。
' プログラムの Jet SQL はそのまま受け付けます: #日付# リテラル、テーブルごとのインデックス名、
' 派生テーブル ( Select * … ) As 別名 の外からの元テーブル名による列の修飾、大文字小文字を区別しない文字列。
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public NotInheritable Class OleDbSchemaGuid
        Public Shared ReadOnly Tables As New Guid("c8b52229-5cf3-11ce-ade5-00aa0044773d")
    End Class

    Friend Class JetFile
        Friend Sq As SqliteConnection
        Friend Users As Integer
        Friend Trans As New List(Of OleDbTransaction)
        Friend Shared Files As New Dictionary(Of String, JetFile)

        Friend Sub Exec(ByVal sql As String)
            Using c As New SqliteCommand(sql, Sq)
                c.ExecuteNonQuery()
            End Using
        End Sub
    End Class

    Public Class OleDbConnection
        Implements IDisposable
        Private ReadOnly FilePath As String
        Friend File As JetFile

        Public Sub New(ByVal connectionString As String)
            FilePath = Regex.Match(connectionString, "Data Source=([^;]*)", RegexOptions.IgnoreCase).Groups(1).Value.Replace("\"c, "/"c)
        End Sub

        Public Sub Open()
            If File IsNot Nothing Then Throw New InvalidOperationException("接続は既に開いています。")
            If Not JetFile.Files.TryGetValue(FilePath, File) Then
                If Not IO.File.Exists(FilePath) Then Throw New IO.FileNotFoundException("データベースが見つかりません。", FilePath)
                File = New JetFile With {.Sq = New SqliteConnection("Data Source=" & FilePath & ";Version=3")}
                File.Sq.Open()
                JetFile.Files(FilePath) = File
            End If
            File.Users += 1
        End Sub

        '自分の未確定のトランザクションを戻してから閉じる。二度目は何もしない
        Public Sub Close()
            If File Is Nothing Then Return
            For i As Integer = File.Trans.Count - 1 To 0 Step -1
                If i < File.Trans.Count AndAlso File.Trans(i).Connection Is Me Then File.Trans(i).Rollback()
            Next
            File.Users -= 1
            If File.Users = 0 Then
                File.Sq.Close()
                JetFile.Files.Remove(FilePath)
            End If
            File = Nothing
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub

        Public Function BeginTransaction() As OleDbTransaction
            Return New OleDbTransaction(Me)
        End Function

        Public Function CreateCommand() As OleDbCommand
            Return New OleDbCommand("", Me)
        End Function

        ''' <summary>
        ''' This stub ignores schema and restrictions and lists every SQLite table with four
        ''' columns. OleDb filters by the restrictions and returns more columns.
        ''' </summary>
        Public Function GetOleDbSchemaTable(ByVal schema As Guid, ByVal restrictions() As Object) As DataTable
            Dim dt As New DataTable("Tables")
            For Each c As String In {"TABLE_CATALOG", "TABLE_SCHEMA", "TABLE_NAME", "TABLE_TYPE"}
                dt.Columns.Add(c)
            Next
            Using c As New SqliteCommand("Select name From sqlite_master Where type = 'table'", File.Sq), r As SqliteDataReader = c.ExecuteReader()
                While r.Read()
                    dt.Rows.Add(Nothing, Nothing, r.GetString(0), "TABLE")
                End While
            End Using
            Return dt
        End Function
    End Class

    Public Class OleDbTransaction
        Implements IDisposable
        Private Shared Seq As Integer
        Private ReadOnly Name As String
        Public ReadOnly Property Connection As OleDbConnection
        Private Done As Boolean

        Friend Sub New(ByVal cn As OleDbConnection)
            Connection = cn
            Seq += 1
            Name = "sp" & Seq
            ' A second transaction on the same file becomes a savepoint here, whereas
            ' OleDbConnection throws InvalidOperationException while a transaction is pending.
            cn.File.Exec(If(cn.File.Trans.Count = 0, "BEGIN", "SAVEPOINT " & Name))
            cn.File.Trans.Add(Me)
        End Sub

        Private Sub Owari(ByVal kakutei As Boolean)
            If Done Then Throw New InvalidOperationException("このトランザクションは既に終了しています。")
            Dim f As JetFile = Connection.File
            Dim i As Integer = f.Trans.IndexOf(Me)
            If i = 0 Then
                f.Exec(If(kakutei, "COMMIT", "ROLLBACK"))
            Else
                If Not kakutei Then f.Exec("ROLLBACK TO " & Name)
                f.Exec("RELEASE " & Name)
            End If
            For Each t As OleDbTransaction In f.Trans.GetRange(i, f.Trans.Count - i)
                t.Done = True
            Next
            f.Trans.RemoveRange(i, f.Trans.Count - i)
        End Sub

        Public Sub Commit()
            Owari(True)
        End Sub

        Public Sub Rollback()
            Owari(False)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            If Not Done AndAlso Connection.File IsNot Nothing Then Rollback()
        End Sub
    End Class

    Public Class OleDbCommand
        Implements IDisposable
        Public Property CommandText As String
        Public Property Connection As OleDbConnection
        ''' <summary>
        ''' This stub never reads Transaction. OleDb throws InvalidOperationException when a command
        ''' runs on a connection with a pending transaction and Transaction is not set.
        ''' </summary>
        Public Property Transaction As OleDbTransaction
        Public ReadOnly Property Parameters As New OleDbParameterCollection

        Public Sub New()
        End Sub

        Public Sub New(ByVal sql As String, Optional ByVal cn As OleDbConnection = Nothing)
            CommandText = sql
            Connection = cn
        End Sub

        Private Function Sq() As SqliteCommand
            Dim c As New SqliteCommand(JetSql.ToSqlite(CommandText), Connection.File.Sq)
            For Each p As SqliteParameter In Parameters.List
                c.Parameters.Add(p)
            Next
            Return c
        End Function

        Public Function ExecuteNonQuery() As Integer
            Using c As SqliteCommand = Sq()
                Return c.ExecuteNonQuery()
            End Using
        End Function

        Public Function ExecuteScalar() As Object
            Using c As SqliteCommand = Sq()
                Dim v As Object = c.ExecuteScalar()
                ' An empty result gives DBNull.Value in this stub, unlike OleDbCommand, which
                ' returns Nothing.
                Return If(v, DBNull.Value)
            End Using
        End Function

        Public Function ExecuteReader() As OleDbDataReader
            Return New OleDbDataReader(Sq().ExecuteReader())
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    '新しい SQL の値は ? の位置の順に渡す
    Public Class OleDbParameterCollection
        Friend ReadOnly List As New List(Of SqliteParameter)

        Public Sub AddWithValue(ByVal name As String, ByVal value As Object)
            List.Add(New SqliteParameter With {.Value = value})
        End Sub
    End Class

    Public Class OleDbDataReader
        Implements IDisposable
        Private ReadOnly R As SqliteDataReader

        Friend Sub New(ByVal r As SqliteDataReader)
            Me.R = r
        End Sub

        Public Function Read() As Boolean
            Return R.Read()
        End Function

        Public Function GetInt32(ByVal i As Integer) As Integer
            Return R.GetInt32(i)
        End Function

        Public Function GetBoolean(ByVal i As Integer) As Boolean
            Return R.GetBoolean(i)
        End Function

        Public Function GetDecimal(ByVal i As Integer) As Decimal
            Return R.GetDecimal(i)
        End Function

        '日付は Date.ToString の文字列で書かれている
        Public Function GetDateTime(ByVal i As Integer) As DateTime
            Return DateTime.Parse(R.GetString(i))
        End Function

        Public Function GetValue(ByVal i As Integer) As Object
            If R.IsDBNull(i) Then Return DBNull.Value
            If R.GetDataTypeName(i).ToUpper.Contains("DATE") Then Return GetDateTime(i)
            Return R.GetValue(i)
        End Function

        Public Function IsDBNull(ByVal i As Integer) As Boolean
            Return R.IsDBNull(i)
        End Function

        Public Sub Close()
            R.Close()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            R.Close()
        End Sub
    End Class

    ' Jet の SQL を SQLite が受け付ける形にする
    Friend Module JetSql
        Private ReadOnly Moji As New Regex("'(?:[^']|'')*'")

        Friend Function ToSqlite(ByVal sql As String) As String
            '文字列リテラルを退避してから書き換える
            Dim lits As New List(Of String)
            Dim s As String = Moji.Replace(sql, Function(m)
                                                     lits.Add(m.Value)
                                                     Return ChrW(&HE000) & (lits.Count - 1) & ChrW(&HE001)
                                                 End Function)
            s = Regex.Replace(s, "#([^#]*)#", "'$1'")
            s = Regex.Replace(s, "\bCREATE\s+(UNIQUE\s+)?INDEX\s+(\w+)\s+ON\s+(\w+)", "CREATE $1INDEX $3_$2 ON $3", RegexOptions.IgnoreCase)
            If Regex.IsMatch(s, "^\s*(CREATE|ALTER)\s+TABLE\b", RegexOptions.IgnoreCase) Then
                s = Regex.Replace(s, "\b(TEXT|CHAR|VARCHAR)(\s*\(\s*\d+\s*\))?", "$0 COLLATE NOCASE", RegexOptions.IgnoreCase)
            End If
            s = Hasei(s)
            Return Regex.Replace(s, ChrW(&HE000) & "(\d+)" & ChrW(&HE001), Function(m) lits(CInt(m.Groups(1).Value)))
        End Function

        ' ( Select … ) As 別名 の中にしか無いテーブル名で修飾された外側の列を、別名で修飾し直す
        Private Function Hasei(ByVal s As String) As String
            Dim soto As New Text.StringBuilder
            Dim naka As New List(Of KeyValuePair(Of String, String))   '別名, 中身
            Dim i As Integer = 0
            While i < s.Length
                If s(i) = "("c Then
                    Dim d As Integer = 0, j As Integer = i
                    Do
                        If s(j) = "("c Then d += 1
                        If s(j) = ")"c Then d -= 1
                        j += 1
                    Loop Until d = 0 OrElse j >= s.Length
                    Dim body As String = s.Substring(i + 1, j - i - 2)
                    Dim m As Match = Regex.Match(s.Substring(j), "^\s*As\s+(\w+)", RegexOptions.IgnoreCase)
                    If m.Success AndAlso Regex.IsMatch(body, "^\s*Select\b", RegexOptions.IgnoreCase) Then
                        naka.Add(New KeyValuePair(Of String, String)(m.Groups(1).Value, Hasei(body)))
                        soto.Append(ChrW(&HE002) & (naka.Count - 1) & ChrW(&HE003))
                    Else
                        soto.Append("(" & Hasei(body) & ")")
                    End If
                    i = j
                Else
                    soto.Append(s(i))
                    i += 1
                End If
            End While
            Dim o As String = soto.ToString()
            Dim mieru As List(Of String) = Hyou(o)
            For Each kv As KeyValuePair(Of String, String) In naka
                mieru.Add(kv.Key.ToUpper)
            Next
            For Each kv As KeyValuePair(Of String, String) In naka
                For Each t As String In Hyou(kv.Value)
                    If Not mieru.Contains(t) Then
                        o = Regex.Replace(o, "(?<![\w.])" & Regex.Escape(t) & "\.", kv.Key & ".", RegexOptions.IgnoreCase)
                    End If
                Next
            Next
            Return Regex.Replace(o, ChrW(&HE002) & "(\d+)" & ChrW(&HE003), Function(m)
                                                                            Dim kv = naka(CInt(m.Groups(1).Value))
                                                                            Return "(" & kv.Value & ")"
                                                                        End Function)
        End Function

        ' From / Join / As の後のテーブル名と別名
        Private Function Hyou(ByVal s As String) As List(Of String)
            Dim l As New List(Of String)
            For Each m As Match In Regex.Matches(s, "\b(?:From|Join|As)\s+(\w+)", RegexOptions.IgnoreCase)
                l.Add(m.Groups(1).Value.ToUpper)
            Next
            Return l
        End Function
    End Module

End Namespace
