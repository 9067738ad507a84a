Imports System.Text

''' <summary>
''' 一覧表の出力。Form1 が表示している管理名のファイル一覧（表示中の列を表示順に、見出し付き）を、
''' SW の形式（HTML / EXCEL / CSV / TAB / XML）で一つのファイルに書く。
''' 出力先は ComboBoxSYTU_&lt;SW&gt;.txt のフォルダの一覧か、参照ボタンで選ぶ。
''' </summary>
Public Class Form一覧表
    Inherits System.Windows.Forms.Form

    Public Opener As Form 'Opener（Form1）参照を受け取る
    ''' <summary>
    ''' SW picks the extension, the history file, the settings key and the writer. It must be set
    ''' before Load, and "DialogSansyou" &amp; SW must exist in My.Settings, because the settings
    ''' indexer throws for an unknown name.
    ''' </summary>
    Public SW As String = "" ' "HTML", "EXCEL", "CSV", "TAB", "XML"

    Friend Label1 As New Label With {.Text = "出力先のフォルダ", .Location = New Point(12, 15), .AutoSize = True}
    Friend ComboBox1 As New ComboBox With {.Location = New Point(12, 34), .Size = New Size(430, 20)}
    Friend WithEvents Button1 As New Button With {.Text = "参照 (&B)", .Location = New Point(448, 31), .Size = New Size(80, 26)}
    Friend Label2 As New Label With {.Text = "ファイル名", .Location = New Point(12, 64), .AutoSize = True}
    Friend TextBox1 As New TextBox With {.Location = New Point(12, 83), .Size = New Size(430, 19)}
    Friend WithEvents Button2 As New Button With {.Text = "出力 (&R)", .Location = New Point(322, 116), .Size = New Size(100, 30)}
    Friend WithEvents ButtonEND As New Button With {.Text = "戻る (&E)", .Location = New Point(428, 116), .Size = New Size(100, 30)}

    Public Sub New()
        Me.ClientSize = New Size(540, 158)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterParent
        Me.CancelButton = ButtonEND
        Me.Controls.AddRange(New Control() {Label1, ComboBox1, Button1, Label2, TextBox1, Button2, ButtonEND})
    End Sub

    ''' <summary>
    ''' Maps SW to a file extension: EXCEL gives .xlsx and TAB gives .txt, and any other value is
    ''' lowercased, so "CSV" becomes ".csv" and "HTML" becomes ".html".
    ''' </summary>
    Private Function Kakuchoshi() As String
        Select Case SW
            Case "EXCEL" : Return ".xlsx"
            Case "TAB" : Return ".txt"
            Case Else : Return "." & SW.ToLower
        End Select
    End Function

    Private Sub Form一覧表_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The path is built by plain concatenation, so SagyuDir must end with a separator; for
        ' example, SW "CSV" reads ComboBoxSYTU_CSV.txt from it.
        Dim SytuFL As String = Form1.SagyuDir & "ComboBoxSYTU_" & SW & ".txt"
        If IO.File.Exists(SytuFL) Then
            For Each Gyou As String In IO.File.ReadAllLines(SytuFL)
                ' Blank lines are skipped and entries are trimmed; if the file is absent, the list
                ' stays empty.
                If Trim(Gyou) <> "" Then ComboBox1.Items.Add(Trim(Gyou))
            Next
        End If
        ' The last-used folder wins; the first history entry is picked only when that setting is
        ' empty and the list has items.
        ComboBox1.Text = CStr(My.Settings("DialogSansyou" & SW))
        If ComboBox1.Text = "" AndAlso ComboBox1.Items.Count > 0 Then ComboBox1.SelectedIndex = 0
        ' Opener must be a Form1. For example, LabelMOTO "写真" with SW "CSV" gives the default name
        ' 一覧表_写真.csv.
        TextBox1.Text = "一覧表_" & CType(Opener, Form1).LabelMOTO.Text & Kakuchoshi()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Using fbd As New FolderBrowserDialog With {.Description = "出力先のフォルダを指定して下さい。", .SelectedPath = CStr(My.Settings("DialogSansyou" & SW))}
            If fbd.ShowDialog() = DialogResult.OK Then
                ComboBox1.Text = fbd.SelectedPath
                ' The remembered folder is updated when browsing, not just after a successful
                ' output.
                My.Settings("DialogSansyou" & SW) = fbd.SelectedPath
            End If
        End Using
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim Saki As String = Trim(ComboBox1.Text)
        ' The folder must already exist; no folder is created here.
        If Saki = "" OrElse Not IO.Directory.Exists(Saki) Then
            MessageBox.Show("出力先のフォルダが有りません。" & vbCr & vbCr & Saki, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ComboBox1.Select()
            Exit Sub
        End If
        If Trim(TextBox1.Text) = "" Then
            MessageBox.Show("ファイル名を入力して下さい。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            TextBox1.Select()
            Exit Sub
        End If
        Dim FlNm As String = IO.Path.Combine(Saki, Trim(TextBox1.Text))
        ' The table is built once before the format switch, so every writer gets the same columns
        ' and rows, and dt.Rows.Count is the number reported.
        Dim dt As DataTable = Hyou()
        Try
            Select Case SW
                Case "HTML" : HtmlOut(FlNm, dt)
                ' MiniExcel writes the DataTable straight to .xlsx, and overwriteFile True
                ' replaces an existing file of the same name.
                Case "EXCEL" : MiniExcelLibs.MiniExcel.SaveAs(FlNm, dt, overwriteFile:=True)
                Case "CSV" : TextOut(FlNm, dt, ",")
                Case "TAB" : TextOut(FlNm, dt, vbTab)
                Case "XML"
                    Dim ds As New DataSet("一覧表")
                    ' Adding the table to a DataSet named 一覧表 makes that name the XML root, and
                    ' WriteSchema stores the column definitions with the data.
                    ds.Tables.Add(dt)
                    ds.WriteXml(FlNm, XmlWriteMode.WriteSchema)
            End Select
        Catch ex As Exception
            MessageBox.Show(FlNm & vbCr & vbCr & "の出力でエラーが発生しました。" & vbCr & ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
        ' The folder is remembered only after the file was written without an exception.
        My.Settings("DialogSansyou" & SW) = Saki
        ' The count is of data rows only; the header line is not included.
        MessageBox.Show(FlNm & vbCr & vbCr & "へ " & dt.Rows.Count & " 件 出力しました。", "出力完了")
        Me.Close()
    End Sub

    'Form1 のファイル一覧の表示中の列を、表示順に文字列の表にする
    Private Function Hyou() As DataTable
        Dim dgv As DataGridView = CType(Opener, Form1).DataGridView1
        ' Visible columns are ordered by DisplayIndex, so the output follows the on-screen order
        ' even after columns are dragged; hidden columns are left out.
        Dim Retu = dgv.Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible).OrderBy(Function(c) c.DisplayIndex).ToList
        Dim dt As New DataTable("ファイル")
        For Each c In Retu
            ' Every column is typed String and named by its header text; two visible columns with
            ' the same header would make Add throw, since DataTable column names must be unique.
            dt.Columns.Add(c.HeaderText, GetType(String))
        Next
        For Each r As DataGridViewRow In dgv.Rows
            ' Each cell is fetched by its grid Index but placed in display order, and
            ' FormattedValue gives the displayed text; a Nothing value becomes "".
            dt.Rows.Add(Retu.Select(Function(c) CStr(If(r.Cells(c.Index).FormattedValue, ""))).ToArray)
        Next
        Return dt
    End Function

    Private Sub HtmlOut(ByVal FlNm As String, ByVal dt As DataTable)
        Dim sb As New StringBuilder
        ' The title and every header and cell are HTML-encoded, so characters such as < and &
        ' appear as text instead of markup.
        sb.AppendLine("<!DOCTYPE html>").AppendLine("<html lang=""ja""><head><meta charset=""utf-8""><title>" & Net.WebUtility.HtmlEncode(Me.Text) & "</title></head><body>")
        sb.AppendLine("<table border=""1"">")
        sb.Append("<tr>")
        For Each c As DataColumn In dt.Columns
            sb.Append("<th>" & Net.WebUtility.HtmlEncode(c.ColumnName) & "</th>")
        Next
        sb.AppendLine("</tr>")
        For Each r As DataRow In dt.Rows
            sb.Append("<tr>")
            For Each v As Object In r.ItemArray
                sb.Append("<td>" & Net.WebUtility.HtmlEncode(CStr(v)) & "</td>")
            Next
            sb.AppendLine("</tr>")
        Next
        sb.AppendLine("</table></body></html>")
        ' UTF8Encoding(False) writes no byte-order mark; the meta charset tag already declares
        ' utf-8.
        IO.File.WriteAllText(FlNm, sb.ToString, New UTF8Encoding(False))
    End Sub

    '区切り文字・引用符・改行を含む値は "" で囲む（Shift_JIS）
    Private Sub TextOut(ByVal FlNm As String, ByVal dt As DataTable, ByVal Kugiri As String)
        ' Kakomu quotes a value only if it holds the delimiter, a quote, CR or LF, and doubles any
        ' inner quotes: a"b becomes "a""b", while abc stays as it is.
        Dim Kakomu As Func(Of String, String) = Function(v) If(v.Contains(Kugiri) OrElse v.Contains("""") OrElse v.Contains(vbCr) OrElse v.Contains(vbLf),
                                                             """" & v.Replace("""", """""") & """", v)
        Dim sb As New StringBuilder
        ' The header row goes through the same quoting as the data rows.
        sb.AppendLine(String.Join(Kugiri, dt.Columns.Cast(Of DataColumn).Select(Function(c) Kakomu(c.ColumnName))))
        For Each r As DataRow In dt.Rows
            sb.AppendLine(String.Join(Kugiri, r.ItemArray.Select(Function(v) Kakomu(CStr(v)))))
        Next
        ' The encoding comes from the opening Form1's EncDefo value rather than being fixed here.
        IO.File.WriteAllText(FlNm, sb.ToString, Encoding.GetEncoding(CType(Opener, Form1).EncDefo))
    End Sub

    Private Sub ButtonEND_Click(sender As Object, e As EventArgs) Handles ButtonEND.Click
        Me.Close()
    End Sub
End Class
