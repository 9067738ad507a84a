''' <summary>
''' Checks start-up, then Class共通＿DB's Jet data access. The start-up test deletes CfFlKanri.mdb
''' without calling 新しいDB and shows Form1, expecting the database to be recreated empty with a
''' prompt to register. JetテストClass starts from a fresh database and uses late-bound OleDb objects.
''' PutT4 writes a file row inside a transaction, GetT4 looks it up by name and timestamp on a new
''' connection, and GetPassF1Data fills a caller-built DataTable from rows inserted by DbCmm3SQL.
''' </summary>
Public Class 起動テスト

    <Fact>
    Sub 起動すると雛形からデータベースを作り初回登録を促す()
        File.Delete(Path.Combine(Dir, "CfFlKanri.mdb"))
        Dim f As Form1 = Form1
        f.Show()
        Try
            Assert.True(File.Exists(Path.Combine(Dir, "CfFlKanri.mdb")))
            Assert.Equal("0", 値("Select COUNT(*) From T5削除"))
            Assert.Equal("0", 値("Select COUNT(*) From T6ドライブ"))
            Assert.Equal("0", 値("Select COUNT(先頭64KB) From T4ファイル名"))
            Assert.StartsWith("識別名データがまだ登録されていません。", f.ToolStripStatusLabel1.Text)
            Assert.Equal("このソフトウエアはシェアウエアです。試用期間残り 15 日", f.Label2.Text)
            Assert.Equal(0, f.ComboBoxMOTO.Items.Count)
        Finally
            f.Close()
        End Try
    End Sub
End Class

''' <summary>Jet の規則を Class共通＿DB のメソッドで確かめる</summary>
Public Class JetテストClass
    Private ReadOnly db As Class共通＿DB = 新しいDB()
    ''' <summary>
    ''' The timestamp has whole seconds, so a one-second shift must miss.
    ''' </summary>
    Private ReadOnly hi As New Date(2023, 6, 20, 12, 34, 56)

    'OleDb の型はこの組立てと System.Data の両方にあるので、遅延バインドで使う
    Private Function 接続() As Object
        ' The connection type is resolved from the assembly that defines Class共通＿DB and is opened
        ' with its connection string. Typing it as Object makes later calls late-bound.
        Dim cn As Object = Activator.CreateInstance(GetType(Class共通＿DB).Assembly.GetType("System.Data.OleDb.OleDbConnection"), db.StrSetuzoku)
        cn.Open()
        Return cn
    End Function

    Private Function 登録(ByVal cn As Object, ByVal tr As Object) As Integer
        Dim id As Integer
        ' The asserts treat False as success, and the new ID comes back through id.
        Assert.False(db.PutT4(1234, hi, "Photo#1.JPG", "abc", id, cn, tr))
        Return id
    End Function

    Private Function 検索(ByVal name As String, ByVal d As Date) As Integer
        Dim id As Integer, s64 As String = ""
        Dim cn As Object = 接続()
        Assert.False(db.GetT4(1234, d, name, s64, id, cn))
        cn.Close()
        Return id
    End Function

    <Fact>
    Sub PutT4の行をGetT4が日付と大文字小文字を区別しない名前で見つける()
        Dim id As Integer
        Dim cn As Object = 接続()
        Dim tr As Object = cn.BeginTransaction()
        id = 登録(cn, tr)
        tr.Commit()
        cn.Close()
        Assert.Equal(1, id)
        Assert.Equal(id, 検索("photo#1.jpg", hi))
        ' Name case is ignored, but the timestamp must match to the second. An ID of 0 means no
        ' match.
        Assert.Equal(0, 検索("photo#1.jpg", hi.AddSeconds(1)))
    End Sub

    <Fact>
    Sub 書込み中のトランザクションがあっても別の接続で書けて確定しなければ戻る()
        Dim cn As Object = 接続()
        Dim tr As Object = cn.BeginTransaction()
        登録(cn, tr)
        Assert.False(db.DbCmmSQL("Insert Into M管理名 (管理ID, 管理名, 表示順) Values (1, '写真', 1)"))
        ' Disposing the transaction without Commit rolls it back, so the lookup then finds
        ' nothing.
        tr.Dispose()
        cn.Close()
        cn.Close()
        Assert.Equal(0, 検索("Photo#1.JPG", hi))
    End Sub

    <Fact>
    Sub 登録されたファイルをGetPassF1Dataが返す()
        Assert.False(db.DbCmm3SQL("Insert Into M管理名 (管理ID, 管理名, 表示順) Values (1, '写真', 1)",
            "Insert Into T1識別名 (識別ID, 識別名, 表示順, 管理ID, サブフォルダ, 隠しフォルダ) Values (1, '旅行', 1, 1, True, False)",
            "Insert Into T3フォルダ (フォルダID, 識別ID, ボリュームシリアル番号, フォルダ) Values (1, 1, 'Network', '\\tmp\photos\')",
            "Insert Into T4ファイル名 (ファイルID, ファイル名, 別名, サイズ, FL更新日時, SHA1) Values (1, 'a.jpg', '', 5, '" & hi.ToString & "', '')",
            "Insert Into T2パス (パスID, 識別ID, フォルダID, ファイルID, 重複無視) Values (1, 1, 1, 1, False)"))
        Dim dt As New DataTable
        For Each c As String In {"No", "ファイル名", "別名", "サイズ", "サイズ(Byte)", "更新日時分秒", "CRC32", "MD5", "SHA-1", "ボリュームシリアル番号", "フォルダ", "ファイルID", "識別ID", "別名ソート用", "識別名", "フォルダID", "削除ファイル"}
            ' Only サイズ and 削除ファイル get fixed types, and every other column is Object.
            dt.Columns.Add(c, If(c = "サイズ", GetType(Decimal), If(c = "削除ファイル", GetType(Boolean), GetType(Object))))
        Next
        Assert.False(db.GetPassF1Data(1, dt))
        Assert.Equal(1, dt.Rows.Count)
        Dim r As DataRow = dt.Rows(0)
        Assert.Equal("a.jpg", r("ファイル名"))
        Assert.Equal("旅行", r("識別名"))
        Assert.Equal("\\tmp\photos\", r("フォルダ"))
        ' The timestamp comes back as text in the general "G" format.
        Assert.Equal(hi.ToString("G"), r("更新日時分秒"))
    End Sub
End Class
