''' <summary>
''' Tests Form重複検索 over two folders registered under one 管理名. same.txt is in both folders with
''' different content, p.txt and q.txt share the same content, and s1.txt and s2.txt are the same
''' size with different text. 開く sets KanriID, caption and mode before showing the form and pumps
''' messages so loading completes. 名前 reads the file name column.
''' </summary>
Public Class 重複テスト
    Private ReadOnly db As Class共通＿DB = 新しいDB()
    Private Const Top As String = "/tmp/flnm_dup"

    Sub New()
        If Directory.Exists(Top) Then Directory.Delete(Top, True)
        For Each d In {"x", "y"}
            Directory.CreateDirectory(Top & "/" & d)
        Next
        File.WriteAllText(Top & "/x/same.txt", "aaa")
        File.WriteAllText(Top & "/y/same.txt", "bbbb")
        File.WriteAllText(Top & "/x/p.txt", "hello")
        File.WriteAllText(Top & "/y/q.txt", "hello")
        File.WriteAllText(Top & "/x/s1.txt", "12345")
        File.WriteAllText(Top & "/y/s2.txt", "abcde")
        ' The name is passed as a parameter, so its apostrophe needs no escaping.
        db.DbCmmSQL("Insert Into M管理名 (管理ID, 管理名, 表示順) Values (1, ?, 1)", "Tom's DVD")
        登録("Tom's DVD", "\\tmp\flnm_dup\x" & vbCrLf & "\\tmp\flnm_dup\y").Close()
    End Sub

    '重複検索の画面を開く
    Private Function 開く(ByVal sw As String) As Form重複検索
        Dim f As New Form重複検索 With {.KanriID = 1}
        f.Disp("[重複チェック]")
        f.SW = sw
        f.Show()
        ' DoEvents lets the form finish loading before the grid is read.
        Application.DoEvents()
        Return f
    End Function

    Private Function 名前(ByVal f As Form重複検索) As String()
        Return f.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(2).Value)).ToArray
    End Function

    <Fact>
    Sub ファイル名が同じ物を並べる()
        Directory.CreateDirectory(Top & "/empty")
        ' Registering an empty folder adds no rows to the name comparison.
        Using m As New 応答
            登録("空", "\\tmp\flnm_dup\empty").Close()
        End Using
        Dim f As Form重複検索 = 開く("F")
        Assert.Equal({"same.txt", "same.txt"}, 名前(f))
        Assert.Equal("[重複チェック]", f.Text)
        f.Close()
    End Sub

    <Fact>
    Sub 準備でサイズと先頭が同じ物のSHA1を算出し結果で並べ非表示を保存する()
        Using m As New 応答
            Dim f As Form重複検索 = 開く("SHA1")
            ' No SHA1 is stored yet, so SHA1 mode reports no duplicates.
            Assert.Equal("[重複チェック]|重複しているファイルは有りません。", m.文.Last)
            f = 開く("MD5")
            Assert.Equal("Network", f.DataGridView1(3, 0).Value)
            Assert.Equal("接続", f.DataGridView1(1, 0).Value)
            f.Button2.PerformClick()
            ' Two hashes are computed, for p.txt and q.txt, which share size and head. s1 and s2
            ' share only their size, and the two same.txt files differ in size.
            Assert.Equal("[重複チェック]|SHA1(ハッシュ値)を 2 件 算出しました。", m.文.Last)
            Assert.Equal(0, f.DataGridView1.Rows.Count)
            f.Close()
            ' The expected value is the lowercase hex SHA-1 of "hello".
            Dim sha As String = BitConverter.ToString(Security.Cryptography.SHA1.Create().ComputeHash(Text.Encoding.ASCII.GetBytes("hello"))).Replace("-", "").ToLower
            Assert.Equal("2", 値("Select COUNT(*) From T4ファイル名 Where SHA1 = '" & sha & "'"))
            Assert.Equal("0", 値("Select COUNT(*) From T4ファイル名 Where ファイル名 = 's1.txt' And SHA1 Is Not Null"))
            f = 開く("SHA1")
            Assert.Equal({"p.txt", "q.txt"}, 名前(f).OrderBy(Function(x) x))
            f.DataGridView1.CurrentCell = f.DataGridView1(1, 1)
            ' Ticking the column-1 box marks the row as ignored, and this is saved to T2パス as
            ' 重複無視.
            f.DataGridView1(1, 1).Value = True
            f.Close()
            Assert.Equal("1", 値("Select COUNT(*) From T2パス Where 重複無視 = True"))
            Dim n As Integer = m.文.Count
            開く("SHA1")
            ' Reopening adds exactly one message once the pair is ignored.
            Assert.Equal(n + 1, m.文.Count)
        End Using
    End Sub
End Class
