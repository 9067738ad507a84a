Imports System.Text

Public Class 一覧表テスト
    ''' <summary>
    ''' Each test gets a new instance of this class, so every test starts from a fresh database and
    ''' the constructor's inserts and registration.
    ''' </summary>
    Private ReadOnly db As Class共通＿DB = 新しいDB()
    Private Const Top As String = "/tmp/flnm_list"
    Private ReadOnly f As Form1 = Form1
    ''' <summary>
    ''' Row 0 holds the visible column headers and each later row holds one grid row's formatted
    ''' text. Every export format is compared against this table.
    ''' </summary>
    Private 期待 As List(Of String())

    Sub New()
        ' The old tree is deleted first so that only the three files written below are scanned.
        If Directory.Exists(Top) Then Directory.Delete(Top, True)
        Directory.CreateDirectory(Top & "/files")
        Directory.CreateDirectory(Top & "/out")
        ' The comma in this file name is what the CSV test checks is wrapped in quotes.
        File.WriteAllText(Top & "/files/a,b.txt", "1")
        File.WriteAllText(Top & "/files/写真.jpg", "22")
        File.WriteAllText(Top & "/files/c.txt", "333")
        db.DbCmmSQL("Insert Into M管理名 (管理ID, 管理名, 表示順) Values (1, '写真', 1)")
        登録("一覧", "\\tmp\flnm_list\files").Close()
        f.Show()
        選ぶ(f.ComboBoxMOTO, 0)
        ' Hidden columns are dropped and the rest are ordered by DisplayIndex, which matches the
        ' on-screen order rather than the order of the Columns collection.
        Dim Retu = f.DataGridView1.Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible).OrderBy(Function(c) c.DisplayIndex).ToList
        期待 = New List(Of String()) From {Retu.Select(Function(c) c.HeaderText).ToArray}
        ' A Nothing FormattedValue becomes an empty string, so the row equals an exported empty
        ' cell.
        For Each r As DataGridViewRow In f.DataGridView1.Rows
            期待.Add(Retu.Select(Function(c) CStr(If(r.Cells(c.Index).FormattedValue, ""))).ToArray)
        Next
    End Sub

    '一覧表の画面で出力先を入れて出力し、書かれたファイルを返す
    Private Function 出力(ByVal sw As String, ByVal saki As String) As String
        ' The caption set here becomes the title of any message the form raises, for example
        ' "[一覧表] CSV".
        Dim k As New Form一覧表 With {.Opener = f, .SW = sw, .Text = "[一覧表] " & sw}
        k.Show()
        k.ComboBox1.Text = saki
        k.Button2.PerformClick()
        ' The file name is read from TextBox1 after Button2 runs and is joined to the destination.
        ' The path is returned even when nothing was written, which the missing-folder test relies
        ' on.
        Dim fl As String = Path.Combine(saki, k.TextBox1.Text)
        k.Close()
        f.Close()
        Return fl
    End Function

    Private Function 区切り(ByVal fl As String, ByVal d As String) As List(Of String())
        Dim r As New List(Of String())
        ' Code page 932 is Shift_JIS. HasFieldsEnclosedInQuotes keeps a quoted delimiter inside
        ' its field, so "a,b.txt" stays one value.
        Using p As New FileIO.TextFieldParser(fl, Encoding.GetEncoding(932)) With {.HasFieldsEnclosedInQuotes = True}
            p.SetDelimiters(d)
            Do Until p.EndOfData
                r.Add(p.ReadFields())
            Loop
        End Using
        Return r
    End Function

    <Fact>
    Sub CSVはShift_JISで区切りと引用符を守る()
        Dim fl As String = 出力("CSV", Top & "/out")
        Assert.Equal("一覧表_写真.csv", Path.GetFileName(fl))
        Assert.Equal(期待, 区切り(fl, ","))
        Assert.Contains("""a,b.txt""", File.ReadAllText(fl, Encoding.GetEncoding(932)))
        ' There are four rows: the header plus the three files created in the constructor.
        Assert.Equal(4, 期待.Count)
    End Sub

    <Fact>
    Sub TAB区切り()
        Assert.Equal(期待, 区切り(出力("TAB", Top & "/out"), vbTab))
    End Sub

    <Fact>
    Sub HTMLの表()
        Dim h As String = File.ReadAllText(出力("HTML", Top & "/out"))
        ' Non-greedy patterns take each tr and then each th or td inside it. HtmlDecode undoes
        ' entity escaping so the text matches the grid.
        Dim Gyou = Text.RegularExpressions.Regex.Matches(h, "<tr>(.*?)</tr>").Cast(Of Text.RegularExpressions.Match).
            Select(Function(g) Text.RegularExpressions.Regex.Matches(g.Groups(1).Value, "<t[hd]>(.*?)</t[hd]>").Cast(Of Text.RegularExpressions.Match).Select(Function(c) Net.WebUtility.HtmlDecode(c.Groups(1).Value)).ToArray).ToList
        Assert.Equal(期待, Gyou)
    End Sub

    <Fact>
    Sub Excelのブック()
        Dim Gyou = MiniExcelLibs.MiniExcel.Query(出力("EXCEL", Top & "/out")).Cast(Of IDictionary(Of String, Object)).
            Select(Function(r) r.Values.Select(Function(v) CStr(If(v, ""))).ToArray).ToList
        Assert.Equal(期待, Gyou)
    End Sub

    <Fact>
    Sub XML()
        Dim ds As New DataSet
        ds.ReadXml(出力("XML", Top & "/out"))
        Dim t As DataTable = ds.Tables("ファイル")
        Assert.Equal(期待(0), t.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName))
        ' Skip(1) drops the header row, which must instead match the XML column names.
        Assert.Equal(期待.Skip(1), t.Rows.Cast(Of DataRow).Select(Function(r) r.ItemArray.Select(Function(v) CStr(v)).ToArray))
    End Sub

    <Fact>
    Sub 出力先のフォルダが無ければ断る()
        Using m As New 応答
            Dim fl As String = 出力("CSV", Top & "/nai")
            ' 応答 records the caption, a bar, then the message text.
            Assert.Equal("[一覧表] CSV|出力先のフォルダが有りません。" & vbCr & vbCr & Top & "/nai", m.文.Single)
            Assert.False(File.Exists(fl))
        End Using
    End Sub
End Class
