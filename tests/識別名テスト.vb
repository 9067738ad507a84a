''' <summary>テスト用のフォルダと 管理名「写真」を作り、識別名を登録する手順を持つ</summary>
Public MustInherit Class 識別名の準備
    ''' <summary>
    ''' Each derived test gets a fresh database. The constructor then rebuilds the folder tree on
    ''' top of it.
    ''' </summary>
    Protected ReadOnly db As Class共通＿DB = 新しいDB()
    Protected ReadOnly Top As String = "/tmp/flnm_test"

    Sub New()
        ' The scan tests expect three files (a.jpg, sub/b.jpg and c.txt), so .hidden is left out
        ' of every count.
        If Directory.Exists(Top) Then Directory.Delete(Top, True)
        Directory.CreateDirectory(Top & "/photos/sub")
        Directory.CreateDirectory(Top & "/docs")
        File.WriteAllText(Top & "/photos/a.jpg", "aaaa")
        File.WriteAllText(Top & "/photos/sub/b.jpg", "bbbbbb")
        File.WriteAllText(Top & "/photos/.hidden", "h")
        File.WriteAllText(Top & "/docs/c.txt", "c")
        ' 管理名 ID 1 is inserted directly so that 登録 can pick it as the first combo box entry.
        db.DbCmmSQL("Insert Into M管理名 (管理ID, 管理名, 表示順) Values (1, '写真', 1)")
    End Sub

End Class

Public Class 識別名テスト
    Inherits 識別名の準備

    Private Function 開く(ByVal sw As String, ByVal id As Integer) As Form識別名
        ' Skbt2ID is handed to the form as is. The edit test passes 1, and the delete test passes
        ' -1 and then picks the row from ComboBoxSKBT.
        Dim f As New Form識別名 With {.MnuSW2 = sw, .Skbt2ID = id}
        f.Show()
        Return f
    End Function

    <Fact>
    Sub 追加を断る_管理名なし_空白_登録済み_無いフォルダ()
        ' This registration succeeds and records m.文(0). Each later attempt adds one refusal, at
        ' indexes 1 to 4.
        Using m As New 応答
            登録("旅行", "\\tmp\flnm_test\docs").Close()
            ' ComboBoxMOTO is never chosen here, so no 管理名 is selected when Button2 is pressed.
            Dim f As New Form識別名 With {.MnuSW2 = "追加"}
            f.Show()
            f.TextBoxSKBT.Text = "x"
            f.Button2.PerformClick()
            f.Close()
            登録(" ", "\\tmp\flnm_test\docs").Close()
            登録("旅行", "\\tmp\flnm_test\docs").Close()
            登録("山", "\\tmp\flnm_test\nai").Close()
            Assert.Equal("管理名が選択されていません。|管理名を選択して下さい。", m.文(1))
            Assert.Equal("識別名に空白は登録できません。|識別名が空白です。", m.文(2))
            Assert.Equal("登録済|[識別名] [旅行]は、登録済みです。", m.文(3))
            ' The folder in the message ends with a backslash even though none was typed.
            Assert.Equal("[フォルダ指定]|\\tmp\flnm_test\nai\" & vbCr & vbCr & "（フォルダ）が存在しません 確認して下さい。", m.文(4))
        End Using
        ' Only the first registration reached T1識別名.
        Assert.Equal("1", 値("Select COUNT(*) From T1識別名"))
    End Sub

    <Fact>
    Sub 修正で名前とフォルダを変えると走査し直す()
        ' The more folder replaces docs in the edit below.
        Directory.CreateDirectory(Top & "/more")
        File.WriteAllText(Top & "/more/d.txt", "dd")
        Using m As New 応答
            登録("旅行", "\\tmp\flnm_test\photos" & vbCrLf & "\\tmp\flnm_test\docs").Close()
            Dim f As Form識別名 = 開く("修正", 1)
            Assert.Equal("旅行", f.TextBoxSKBT.Text)
            f.TextBoxSKBT.Text = "旅行2"
            f.TextBoxFL.Text = "\\tmp\flnm_test\photos" & vbCrLf & "\\tmp\flnm_test\more"
            f.Button2.PerformClick()
            f.Close()
            ' m.文(0) is the add confirmation, and index 1 is the edit's result.
            Assert.Equal("修正完了", m.文(1).Split("|"c)(0))
        End Using
        Assert.Equal("1", 値("Select COUNT(*) From T1識別名 Where 識別名 = '旅行2'"))
        ' Stored folder paths end with a backslash, so the compared value includes it.
        Assert.Equal("0", 値("Select COUNT(*) From T3フォルダ Where フォルダ = '\\tmp\flnm_test\docs\'"))
        Assert.Equal("1", 値("Select COUNT(*) From T3フォルダ Where フォルダ = '\\tmp\flnm_test\more\'"))
        ' Three paths remain: a.jpg and sub/b.jpg from photos plus d.txt from more. c.txt under
        ' docs no longer counts.
        Assert.Equal("3", 値("Select COUNT(*) From T2パス"))
        Assert.Equal("2", 値("Select COUNT(*) From T6ドライブ"))
    End Sub

    <Theory>
    <InlineData(DialogResult.Yes, "0")>
    <InlineData(DialogResult.No, "3")>
    Sub 削除は識別名とその行を消しはいならファイルの情報も消す(ByVal answer As DialogResult, ByVal t4 As String)
        ' OK answers the add confirmation, and the theory's answer goes to the delete question.
        ' Yes also clears the three file rows, while No keeps them.
        Using m As New 応答(DialogResult.OK, answer)
            登録("旅行", "\\tmp\flnm_test\photos" & vbCrLf & "\\tmp\flnm_test\docs").Close()
            Dim f As Form識別名 = 開く("削除", -1)
            選ぶ(f.ComboBoxSKBT, 0)
            f.Button2.PerformClick()
            f.Close()
        End Using
        ' Whatever the answer, these tables end up empty.
        For Each t As String In {"T1識別名", "T2パス", "T3フォルダ", "T5削除", "T6ドライブ"}
            Assert.Equal("0", 値("Select COUNT(*) From " & t))
        Next
        Assert.Equal(t4, 値("Select COUNT(*) From T4ファイル名"))
    End Sub

    <Fact>
    Sub 抽出ファイル確認はデータベースに書かずに一覧する()
        Using m As New 応答
            ' The confirmation form is modal. 応答 closes it after one second of visibility and
            ' keeps the instance for the checks below.
            m.閉じる画面 = "Form抽出確認＿ファイル名"
            Dim f As New Form識別名 With {.MnuSW2 = "追加"}
            f.Show()
            f.TextBoxFL.Text = "\\tmp\flnm_test\photos"
            f.Button2FL.PerformClick()
            f.Close()
            Dim k As Form抽出確認＿ファイル名 = m.閉じた画面
            Assert.Equal("[フォルダ指定] 抽出確認", k.Text)
            ' Two files are listed, a.jpg and sub/b.jpg. .hidden is not among them.
            Assert.Equal("全 2 件", k.Label6.Text)
        End Using
        ' T4ファイル名 stays empty, so the check wrote nothing.
        Assert.Equal("0", 値("Select COUNT(*) From T4ファイル名"))
    End Sub

    <Fact>
    Sub フォルダのドロップは一行ずつ足す()
        Dim f As New Form識別名 With {.MnuSW2 = "追加"}
        f.Show()
        ' A folder and a file are dropped together, and only the folder ends up in the text box.
        Dim d As New DataObject(DataFormats.FileDrop, {"/tmp/flnm_test/photos", "/tmp/flnm_test/docs/c.txt"})
        ' The same args object carries the drop data to both DragEnter and DragDrop.
        Dim e As New DragEventArgs(d, 0, 0, 0, DragDropEffects.Copy, DragDropEffects.None)
        発生(f.TextBoxFL, "OnDragEnter", e)
        ' DragEnter writes Effect into the shared args, and the assertion reads it back.
        Assert.Equal(DragDropEffects.Copy, e.Effect)
        ' Existing text is kept and the dropped folder is appended. Each line ends in CrLf.
        f.TextBoxFL.Text = "\\tmp\flnm_test\docs"
        発生(f.TextBoxFL, "OnDragDrop", e)
        f.Close()
        Assert.Equal("\\tmp\flnm_test\docs" & vbCrLf & "/tmp/flnm_test/photos" & vbCrLf, f.TextBoxFL.Text)
    End Sub

    <Fact>
    Sub 追加するとフォルダを走査して登録する()
        Using m As New 応答
            登録("旅行", "\\tmp\flnm_test\photos" & vbCrLf & "\\tmp\flnm_test\docs").Close()
            ' Exactly one message appears, the add confirmation.
            Assert.Equal({"追加完了|[識別名] [旅行]を　追加しました。"}, m.文)
        End Using
        Assert.Equal("3", 値("Select COUNT(*) From T4ファイル名"))
        Assert.Equal("3", 値("Select COUNT(*) From T2パス Where 識別ID = 1"))
        ' The \\-style folders are stored with Network as their volume serial number, giving three
        ' folder rows.
        Assert.Equal("3", 値("Select COUNT(*) From T3フォルダ Where ボリュームシリアル番号 = 'Network'"))
        ' Every path row is linked to a real folder ID.
        Assert.Equal("0", 値("Select COUNT(*) From T2パス Where フォルダID = 0"))
        Assert.Equal("2", 値("Select COUNT(*) From T6ドライブ"))
        ' サイズ is the byte count, and b.jpg holds the six characters "bbbbbb".
        Assert.Equal("6", 値("Select サイズ From T4ファイル名 Where ファイル名 = 'b.jpg'"))
        ' Each of the three files has a non-empty head sample.
        Assert.Equal("3", 値("Select COUNT(*) From T4ファイル名 Where 先頭64KB <> ''"))
    End Sub
End Class

Public Class 主画面テスト
    Inherits 識別名の準備

    <Fact>
    Sub 管理名を選ぶと識別名とフォルダとファイルを表示しフォルダを開く()
        Using m As New 応答
            登録("旅行", "\\tmp\flnm_test\photos" & vbCrLf & "\\tmp\flnm_test\docs").Close()
        End Using
        ' Form1 is the shared default instance. It is closed in Finally so that later tests do not
        ' find it already shown.
        Dim f As Form1 = Form1
        f.Show()
        Try
            選ぶ(f.ComboBoxMOTO, 0)
            Assert.Equal("写真", f.LabelMOTO.Text)
            ' DataGridView2 lists the 識別名 and DataGridView1 lists the files in name order,
            ' including b.jpg from the sub folder.
            Assert.Equal("旅行", f.DataGridView2(0, 0).Value)
            Assert.Equal({"a.jpg", "b.jpg", "c.txt"}, f.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(1).Value)))
            Assert.StartsWith("全 3 件", f.Label6.Text)
            f.DataGridView2.CurrentCell = f.DataGridView2(0, 0)
            発生(f.DataGridView2, "OnCellClick", New DataGridViewCellEventArgs(0, 0))
            ' The cell click loads the 識別名's folders into ListBox2, and each entry puts the volume
            ' serial before the padded path.
            Assert.Equal(3, f.ListBox2.Items.Count)
            Assert.Equal("Network     \\tmp\flnm_test\photos\", f.ListBox2.Items(0))
            f.ListBox2.SelectedIndex = 0
            発生(f.ListBox2, "OnDoubleClick", EventArgs.Empty)
            'Mono は引用符の中の「\\」を「\」にして渡す（MONO_IOMAP では同じ /tmp/flnm_test/photos）
            Assert.Equal({"/n,/root,\tmp\flnm_test\photos"}, エクスプローラー())
            ' Double-clicking a file row starts explorer with that file selected.
            f.DataGridView1.CurrentCell = f.DataGridView1(1, 1)
            発生(f.DataGridView1, "OnCellDoubleClick", New DataGridViewCellEventArgs(1, 1))
            Assert.Equal({"/n,/select,\tmp\flnm_test\photos\sub\b.jpg"}, エクスプローラー())
        Finally
            f.Close()
        End Try
    End Sub

    ''' <summary>
    ''' RowIndex -1 makes this a header click. Clicking the same column twice reverses the sort.
    ''' </summary>
    Private Sub 見出し(ByVal f As Form1, ByVal c As Integer)
        発生(f.DataGridView1, "OnColumnHeaderMouseClick", New DataGridViewCellMouseEventArgs(c, -1, 0, 0, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)))
    End Sub

    <Fact>
    Sub 見出しで並べ替え別名を書き込み別名で並べる()
        Using m As New 応答
            登録("旅行", "\\tmp\flnm_test\photos" & vbCrLf & "\\tmp\flnm_test\docs").Close()
        End Using
        Dim f As Form1 = Form1
        f.Show()
        Try
            選ぶ(f.ComboBoxMOTO, 0)
            見出し(f, 4)
            ' Column 4 is sorted by size. c.txt, a.jpg and b.jpg are 1, 4 and 6 bytes, so the
            ' first click gives that order and the second reverses it.
            Assert.Equal({"c.txt", "a.jpg", "b.jpg"}, 列(f, 1))
            見出し(f, 4)
            Assert.Equal({"b.jpg", "a.jpg", "c.txt"}, 列(f, 1))
            ' CurrentCell is set before each edit so the value is committed to that row. Row 0 is
            ' b.jpg after the reverse sort.
            f.DataGridView1.CurrentCell = f.DataGridView1(2, 0)
            f.DataGridView1(2, 0).Value = "z-last"
            f.DataGridView1.CurrentCell = f.DataGridView1(2, 2)
            f.DataGridView1(2, 2).Value = "a-first"
            ' The alias is written straight to T4ファイル名.
            Assert.Equal("1", 値("Select COUNT(*) From T4ファイル名 Where ファイル名 = 'b.jpg' And 別名 = 'z-last'"))
            見出し(f, 2)
            ' Sorting by the alias column puts an empty alias first, so a.jpg precedes c.txt
            ' (a-first) and b.jpg (z-last).
            Assert.Equal({"a.jpg", "c.txt", "b.jpg"}, 列(f, 1))
        Finally
            f.Close()
        End Try
    End Sub

    <Fact>
    Sub ファイルを削除して記録し削除ファイル名も表示する()
        ' OK answers the add confirmation, and Yes confirms the file delete.
        Using m As New 応答(DialogResult.OK, DialogResult.Yes)
            登録("旅行", "\\tmp\flnm_test\photos" & vbCrLf & "\\tmp\flnm_test\docs").Close()
            Dim f As Form1 = Form1
            f.Show()
            Try
                選ぶ(f.ComboBoxMOTO, 0)
                発生(f.DataGridView1, "OnCellContextMenuStripNeeded", New DataGridViewCellContextMenuStripNeededEventArgs(1, 0))
                ' The context-menu event above targets row 0, a.jpg, so ToolStripMenuItem1 copies
                ' its name.
                f.ToolStripMenuItem1.PerformClick()
                Assert.Equal("a.jpg", Clipboard.GetText())
                ' ToolStripMenuItem3 removes the file from disk and from the list.
                f.ToolStripMenuItem3.PerformClick()
                Assert.False(File.Exists(Top & "/photos/a.jpg"))
                Assert.Equal({"b.jpg", "c.txt"}, 列(f, 1))
                ' RadioButton1 shows deleted files again. The deleted one is drawn in red with its
                ' deletion count in column 9.
                f.RadioButton1.PerformClick()
                Assert.Equal({"a.jpg", "b.jpg", "c.txt"}, 列(f, 1))
                Assert.Equal(Drawing.Color.Red, f.DataGridView1(1, 0).Style.ForeColor)
                Assert.Equal("削除回数   1", f.DataGridView1(9, 0).Value)
            Finally
                f.Close()
            End Try
            Assert.Equal("この ファイルを削除しますか？", m.文(1).Split("|"c)(0))
        End Using
        ' a.jpg was registered with ファイルID 1. Its deletion is counted in T5削除, and its path row is
        ' gone.
        Assert.Equal("1", 値("Select 削除回数 From T5削除 Where ファイルID = 1"))
        Assert.Equal("0", 値("Select COUNT(*) From T2パス Where ファイルID = 1"))
    End Sub

    <Fact>
    Sub 再登録はドライブと識別名を並べダブルクリックで修正を開く()
        Using m As New 応答
            登録("旅行", "\\tmp\flnm_test\docs").Close()
            ' The double-click opens Form識別名 modally, so 応答 closes it and keeps it for the title
            ' check.
            m.閉じる画面 = "Form識別名"
            Dim f As New Form再登録 With {.Opener = Form1}
            f.Show()
            Dim rows = f.DataGridView1.Rows.Cast(Of DataGridViewRow).ToList
            ' The network drive is found by its Network label. Row 0 must show an eight-digit hex
            ' serial.
            Dim net As Integer = rows.FindIndex(Function(r) CStr(r.Cells(2).Value) = "Network")
            Assert.True(net >= 0)
            Assert.Matches("^[0-9A-F]{8}$", CStr(rows(0).Cells(2).Value))
            f.DataGridView1.CurrentCell = f.DataGridView1(1, net)
            発生(f.DataGridView1, "OnCellClick", New DataGridViewCellEventArgs(1, net))
            ' Clicking the drive row fills DataGridView2 with the 識別名 stored on that drive.
            Assert.Equal("旅行", f.DataGridView2(2, 0).Value)
            発生(f.DataGridView2, "OnCellDoubleClick", New DataGridViewCellEventArgs(1, 0))
            Dim s As Form識別名 = m.閉じた画面
            Assert.Equal("識別名の修正", s.Text)
        End Using
    End Sub

    <Fact>
    Sub 上下キーで識別名を移り右キーでフォルダへ()
        Using m As New 応答
            登録("旅行", "\\tmp\flnm_test\photos").Close()
            登録("書類", "\\tmp\flnm_test\docs").Close()
        End Using
        ' This second 管理名 has no 識別名 and is used to check keys on an empty grid.
        db.DbCmmSQL("Insert Into M管理名 (管理ID, 管理名, 表示順) Values (2, '空', 2)")
        Dim f As Form1 = Form1
        f.Show()
        Try
            選ぶ(f.ComboBoxMOTO, 0)
            f.ActiveControl = f.DataGridView2
            ' With two rows, the second Down stays on the last row, so Up returns to 旅行 and its
            ' photos folder.
            For Each k As Keys In {Keys.Down, Keys.Down, Keys.Up}
                発生(f, "OnKeyDown", New KeyEventArgs(k))
            Next
            Assert.Equal("Network     \\tmp\flnm_test\photos\", f.ListBox2.Items(0))
            発生(f, "OnKeyDown", New KeyEventArgs(Keys.Down))
            Assert.Equal("Network     \\tmp\flnm_test\docs\", f.ListBox2.Items(0))
            発生(f, "OnKeyDown", New KeyEventArgs(Keys.Right))
            ' Right moves the focus into ListBox2.
            Assert.Same(f.ListBox2, f.ActiveControl)
            選ぶ(f.ComboBoxMOTO, 1)
            f.ActiveControl = f.DataGridView2
            ' On the empty 管理名, Up, Down and Enter run with no rows present.
            For Each k As Keys In {Keys.Up, Keys.Down, Keys.Enter}
                発生(f, "OnKeyDown", New KeyEventArgs(k))
            Next
            Assert.Equal(0, f.DataGridView2.Rows.Count)
        Finally
            f.Close()
        End Try
    End Sub
End Class
