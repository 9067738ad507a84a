''' <summary>
''' Drives the search, backup and restore, help, version and license dialogs through their controls.
''' Each test checks the results against the database and against the messages that the 応答 object
''' collects in 文. The 検索 helper arms 応答 with the form to act on and then clicks the menu item that
''' opens it. Tests that show Form1 close it in Finally.
''' </summary>
Public Class ダイアログテスト
    Inherits 識別名の準備

    '検索画面に語を入れて検索ボタンを押す
    Private Function 検索(ByVal m As 応答, ByVal menu As ToolStripMenuItem, ByVal go As String, ByVal daisyou As Boolean) As Form1検索
        ' Cleared first, so the form returned comes from this click rather than an earlier search.
        m.閉じた画面 = Nothing
        m.閉じる画面 = "Form1検索"
        m.操作 = Sub(k)
                   Dim s As Form1検索 = k
                   s.TextBox1.Text = go
                   s.CheckBox1.Checked = daisyou
                   s.Button2.PerformClick()
               End Sub
        menu.PerformClick()
        Return m.閉じた画面
    End Function

    <Fact>
    Sub ファイル名と別名を検索し一致を先頭に集める()
        Using m As New 応答
            ' Written before 登録, so ab.txt is registered with the docs folder and matches the
            ' search for "a".
            File.WriteAllText(Top & "/docs/ab.txt", "ab")
            登録("旅行", "\\tmp\flnm_test\photos" & vbCrLf & "\\tmp\flnm_test\docs").Close()
            db.DbCmmSQL("Update T4ファイル名 Set 別名 = 'Beach day' Where ファイル名 = 'c.txt'")
            Dim f As Form1 = Form1
            f.Show()
            Try
                選ぶ(f.ComboBoxMOTO, 0)
                Dim k As Form1検索 = 検索(m, f.ファイル名の検索XToolStripMenuItem1, "a", False)
                Assert.Equal({".jpg", ".txt", ".mp4"}, k.ComboBox1.Items.Cast(Of String))
                Assert.Equal("ファイル名の検索", k.Text)
                Assert.Equal({"a.jpg", "ab.txt"}, 列(f, 1).Take(2))
                検索(m, f.ファイル名の検索XToolStripMenuItem1, "B .JPG", False)
                ' Without the checkbox set, "B .JPG" still finds b.jpg first.
                Assert.Equal("b.jpg", 列(f, 1)(0))
                Assert.Equal(1, f.DataGridView1.SelectedRows.Count)
                検索(m, f.ファイル名の検索XToolStripMenuItem1, "B.JPG", True)
                ' With the checkbox set, "B.JPG" finds nothing even though b.jpg exists.
                Assert.Equal("検索結果 0件", m.文.Last.Split("|"c)(0))
                検索(m, f.別名の検索YToolStripMenuItem1, "beach DAY", False)
                Assert.Equal("c.txt", 列(f, 1)(0))
                ' n marks where the next message will land, so m.文(n) below is the first message
                ' the blank search raises.
                Dim n As Integer = m.文.Count
                Dim e As New Form1検索
                e.Show()
                e.ComboBox1.SelectedIndex = 1
                ' Index 1 of a fresh form's extension list is .txt, and choosing it fills
                ' TextBox1.
                Assert.Equal(".txt", e.TextBox1.Text)
                ' A full-width space on its own counts as blank.
                e.TextBox1.Text = "　"
                e.Button2.PerformClick()
                Assert.Equal("検索文字が空白です。|検索する文字を入力して下さい。", m.文(n))
                e.Close()
            Finally
                f.Close()
            End Try
        End Using
    End Sub

    <Fact>
    Sub バックアップして復元すると後から足した管理名が消える()
        Dim Saki As String = Top & "/backup"
        Directory.CreateDirectory(Saki)
        Using m As New 応答(DialogResult.OK, DialogResult.OK, DialogResult.Yes)
            Dim b As New FormBackUp With {.SW = "BACKUP"}
            b.Show()
            ' A missing folder is tried first, and its message is the first entry checked at the
            ' end.
            b.TextBox1.Text = Top & "/nai"
            b.Button2.PerformClick()
            b.TextBox1.Text = Saki
            b.Button2.PerformClick()
            Dim BkFL As String = Directory.GetFiles(Saki).Single
            Assert.Matches("CfFlKanri_\d{8}_\d{6}\.mdb$", BkFL)
            ' Added after the backup, so the restore must remove it, leaving one row in M管理名.
            db.DbCmmSQL("Insert Into M管理名 (管理ID, 管理名, 表示順) Values (2, '仕事', 2)")
            Dim r As New FormBackUp With {.SW = "復元"}
            r.Show()
            r.TextBox1.Text = BkFL
            r.Button2.PerformClick()
            Assert.StartsWith("[バックアップ]|バックアップ先のフォルダが有りません。", m.文(0))
            Assert.Equal("復元完了|データベースを復元しました。", m.文.Last)
        End Using
        Assert.Equal("1", 値("Select COUNT(*) From M管理名"))
    End Sub

    <Fact>
    Sub ヘルプはブラウザー画面で各ページを開く()
        Dim f As Form1 = Form1
        f.Show()
        Try
            Dim b As Formブラウザー = Global.FlNmKanri.My.MyProject.Forms.Formブラウザー
            For Each p In {(f.このソフトの説明ToolStripMenuItem, "このソフトの説明"), (f.登録の説明UToolStripMenuItem, "登録の方法"),
                           (f.一覧表の説明IToolStripMenuItem, "一覧表の説明"), (f.重複チェックFToolStripMenuItem, "重複チェックの説明"),
                           (f.検索の説明ToolStripMenuItem, "検索の説明"), (f.その他BToolStripMenuItem, "その他")}
                p.Item1.PerformClick()
                Assert.True(b.Visible)
                Assert.Equal(p.Item2, b.Text)
            Next
            For i As Integer = 1 To 6
                ' Each of F1.html to F6.html under Dir must also contain a title tag.
                Assert.Contains("<title>", File.ReadAllText(Path.Combine(Dir, "F" & i & ".html")))
            Next
            b.Close()
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Sub バージョン情報はアセンブリの製品名と版を示す()
        Dim v As New Formバージョン
        Assert.StartsWith("FlNmKanri" & vbCrLf, v.Label1.Text)
        Assert.Contains("バージョン 2.02" & vbCrLf & "Copyright", v.Label1.Text)
    End Sub

    <Fact>
    Sub ライセンスキーは空白もキーも認めない()
        Using m As New 応答
            Dim k As New Formライセンスキー
            k.Show()
            k.Button2.PerformClick()
            k.TextBox1.Text = "ABCD-1234"
            k.Button2.PerformClick()
            k.Close()
            Assert.Equal({"ライセンスキーが空白です。|ライセンスキーを入力して下さい。", "ライセンスキー登録|ライセンスキーが認められませんでした。"}, m.文)
        End Using
        Assert.False(Global.FlNmKanri.My.MySettings.Default.PsOk)
    End Sub
End Class
