''' <summary>
''' 重複チェック。SW = "F" はファイル名が同じ物、"MD5" は SHA1(ハッシュ値)の算出（重複チェック準備）、
''' "SHA1" は SHA1 が同じ物（重複チェック結果）、"A1" は SHA1 未算出のファイル（動作確認用）。
''' 一覧は Class共通＿DataGridView関連（FormSW 2、GetPassGfData の列）が扱う。
''' </summary>
Public Class Form重複検索
    Inherits System.Windows.Forms.Form

    Public Opener As Form 'Opener（Form1）参照を受け取る
    Public KanriID As Integer     '管理ID
    ''' <summary>
    ''' Shown reads this to pick the view: "MD5" gives the hashing view, and any other value gives
    ''' the duplicate list. CellValueChanged and ItiranDsp test it again.
    ''' </summary>
    Public SW As String = ""
    Private ClaDbSubs As New Class共通＿DB
    Private obj関連DataGridView As New Class共通＿DataGridView関連
    ''' <summary>
    ''' DevDsp fills this table and Button2_Click reads it, matching each candidate's column 10
    ''' against column 3 here to find the drive the file is on.
    ''' </summary>
    Private dtDev As DataTable    'SHA1 算出の対象のメディア（MD5）

    Friend WithEvents DataGridView1 As New DataGridView With {.Location = New Point(12, 12), .Size = New Size(900, 480),
        .AllowUserToAddRows = False, .AllowUserToDeleteRows = False, .SelectionMode = DataGridViewSelectionMode.FullRowSelect,
        .Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right}
    Friend Label6 As New Label With {.Location = New Point(12, 504), .AutoSize = True, .Anchor = AnchorStyles.Bottom Or AnchorStyles.Left}
    Friend WithEvents Button2 As New Button With {.Text = "SHA1 算出 (&R)", .Location = New Point(706, 498), .Size = New Size(100, 30), .Anchor = AnchorStyles.Bottom Or AnchorStyles.Right, .Visible = False}
    Friend WithEvents ButtonEND As New Button With {.Text = "戻る (&E)", .Location = New Point(812, 498), .Size = New Size(100, 30), .Anchor = AnchorStyles.Bottom Or AnchorStyles.Right}
    Friend ToolStripProgressBar1 As New ToolStripProgressBar With {.Visible = False}
    Friend ToolStripStatusLabel1 As New ToolStripStatusLabel
    Friend ToolStripMenuItem1 As New ToolStripMenuItem("クリップボードに コピー(&C)")
    Friend ToolStripMenuItem2 As New ToolStripMenuItem("フォルダを開く(&O)")
    Friend ToolStripMenuItem3 As New ToolStripMenuItem("ファイルの削除と記録(&D)")
    Friend ContextMenuStrip2 As New ContextMenuStrip

    Public Sub New()
        Me.ClientSize = New Size(924, 560)
        Me.StartPosition = FormStartPosition.CenterParent
        Me.KeyPreview = True
        ' The menu is not attached to the grid here. Shown passes it to obj関連DataGridView.Bind
        ' along with the other controls.
        ContextMenuStrip2.Items.AddRange(New ToolStripItem() {ToolStripMenuItem1, ToolStripMenuItem2, ToolStripMenuItem3})
        Dim StatusStrip1 As New StatusStrip
        StatusStrip1.Items.AddRange(New ToolStripItem() {ToolStripProgressBar1, ToolStripStatusLabel1})
        Me.Controls.AddRange(New Control() {DataGridView1, Label6, Button2, ButtonEND, StatusStrip1})
    End Sub

    ''' <summary>表題を設定する（SW より前、表示の前に呼ばれる）</summary>
    Public Sub Disp(ByVal DaiMei As String)
        Me.Text = DaiMei
    End Sub

    Private Sub Form重複検索_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Cleared on every show. Only EnabledChanged sets it again, after a delete-and-record
        ' reload.
        Form1.SaiGetSW = False
        If SW = "MD5" Then
            Button2.Visible = True
            ' Kouho must run before DevDsp, because it turns the NULL SHA1 values of candidates
            ' into '' so that GetDevaise lists the media holding them.
            Kouho()
            DevDsp()
        Else
            obj関連DataGridView.FormSW = 2
            obj関連DataGridView.Bind(DataGridView1, ContextMenuStrip2, ToolStripMenuItem1, ToolStripMenuItem2, ToolStripMenuItem3,
                                     Label6, ToolStripProgressBar1, ToolStripStatusLabel1, ButtonEND)
            ItiranDsp()
        End If
    End Sub

#Region " 重複の一覧 "
    '同じ値（F: ファイル名、SHA1: SHA1）の行が二つ以上ある組だけを表示する。SHA1 では 非表示 の行を除く
    Private Sub ItiranDsp()
        Dim dt As New DataTable
        Dim n As Integer
        ' A True result is treated as failure, so the form closes without showing a list.
        If ClaDbSubs.GetPassGfData(SW, KanriID, dt, n) = True Then
            Me.Close()
            Exit Sub
        End If
        ' This is the column compared for duplicates. "A1" also uses 9, but the count below never
        ' drops its rows.
        Dim Retu As Integer = If(SW = "F", 2, 9)
        ' Hidden rows are removed before counting, so they cannot keep a partner in the list. For
        ' example, if two files share one SHA1 and one is hidden, the group drops to 1 and the
        ' other file is removed too.
        For Each r As DataRow In dt.Select().Where(Function(x) SW = "SHA1" AndAlso CBool(x(1))).ToList
            dt.Rows.Remove(r)
        Next
        ' Counts ignore case, so a.jpg and A.JPG fall into one group of 2.
        Dim Kazu = dt.Rows.Cast(Of DataRow).GroupBy(Function(x) CStr(x(Retu)), StringComparer.OrdinalIgnoreCase).ToDictionary(Function(g) g.Key, Function(g) g.Count, StringComparer.OrdinalIgnoreCase)
        ' Drops each row whose key occurs only once, except in "A1". With the names a.jpg, A.JPG
        ' and b.jpg, only b.jpg is dropped.
        For Each r As DataRow In dt.Select().Where(Function(x) SW <> "A1" AndAlso Kazu(CStr(x(Retu))) < 2).ToList
            dt.Rows.Remove(r)
        Next
        If dt.Rows.Count = 0 Then
            MessageBox.Show("重複しているファイルは有りません。", Me.Text)
            Me.Close()
            Exit Sub
        End If
        For i As Integer = 0 To dt.Rows.Count - 1
            dt.Rows(i)(0) = i + 1
        Next
        DataGridView1.DataSource = dt
        For Each c As DataGridViewColumn In DataGridView1.Columns
            ' Only column 1, the hide flag that CellValueChanged saves, stays editable.
            c.ReadOnly = c.Index <> 1
            c.SortMode = DataGridViewColumnSortMode.NotSortable
        Next
        ' Column 16 is hidden, but CellValueChanged still reads it as the パスID.
        For Each i As Integer In {0, 4, 7, 12, 13, 14, 16}
            DataGridView1.Columns(i).Visible = False
        Next
        DataGridView1.Columns(1).Visible = (SW = "SHA1")
        DataGridView1.Columns(2).Width = 250
        Label6.Text = "全 " & dt.Rows.Count & " 件"
    End Sub

    '非表示（T2パス.重複無視）を保存する
    Private Sub DataGridView1_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellValueChanged
        ' RowIndex >= 0 skips the header row. The saved flag takes effect on the next ItiranDsp,
        ' which is when flagged rows are removed.
        If SW = "SHA1" AndAlso e.ColumnIndex = 1 AndAlso e.RowIndex >= 0 Then
            ClaDbSubs.DbCmmSQL("Update T2パス Set 重複無視 = ? Where パスID = ?", CBool(DataGridView1(1, e.RowIndex).Value), CInt(DataGridView1(16, e.RowIndex).Value))
        End If
    End Sub

    Private Sub DataGridView1_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs) Handles DataGridView1.CurrentCellDirtyStateChanged
        ' Committing at once makes CellValueChanged, and therefore the save, fire on the checkbox
        ' click rather than when the cell loses focus.
        If DataGridView1.IsCurrentCellDirty Then DataGridView1.CommitEdit(DataGridViewDataErrorContexts.Commit)
    End Sub

    'ファイルの削除と記録（Sakujyo1FL）の後は SaihyoujiSW が立つので、読み直す
    Private Sub DataGridView1_EnabledChanged(sender As Object, e As EventArgs) Handles DataGridView1.EnabledChanged
        ' Reloads only when the grid is enabled again with the flag set. The flag is cleared
        ' before ItiranDsp runs.
        If DataGridView1.Enabled AndAlso obj関連DataGridView.SaihyoujiSW Then
            obj関連DataGridView.SaihyoujiSW = False
            Form1.SaiGetSW = True
            ItiranDsp()
        End If
    End Sub
#End Region

#Region " 重複チェック準備（SHA1 算出） "
    'サイズと先頭64KB が同じファイルを候補とし、SHA1 が未算出（NULL）なら '' にして GetDevaise の対象にする
    Private Function Kouho() As List(Of DataRow)
        Dim dt As New DataTable
        Dim n As Integer
        Kouho = New List(Of DataRow)
        ' On failure the returned list is empty and nothing is updated.
        If ClaDbSubs.GetPassGfData("MD5", KanriID, dt, n) = True Then Exit Function
        ' The key joins columns 4 and 8 with a space and is compared with case. Two rows with 100
        ' and k1 form a pair, while a lone row with 100 and k2 is left out.
        For Each g In dt.Rows.Cast(Of DataRow).GroupBy(Function(x) CStr(x(4)) & " " & CStr(x(8)))
            If g.Count >= 2 Then Kouho.AddRange(g)
        Next
        Dim Mikeisan = Kouho.Where(Function(r) CStr(r(9)) = "").Select(Function(r) CInt(r(12))).Distinct.ToList
        If Mikeisan.Count > 0 Then
            ' Adds one ? per distinct ファイルID from column 12. The Is Null test leaves SHA1 values
            ' that are already stored untouched. Button2_Click uses the returned rows; Shown
            ' ignores them.
            ClaDbSubs.DbCmmSQL("Update T4ファイル名 Set SHA1 = '' Where SHA1 Is Null And ファイルID In (" & String.Join(",", Mikeisan.Select(Function(x) "?")) & ")", Mikeisan.Cast(Of Object).ToArray)
        End If
    End Function

    'SHA1 未算出の候補を持つメディアと、その接続状況を表示する
    Private Sub DevDsp()
        dtDev = New DataTable
        If ClaDbSubs.GetDevaise(KanriID, dtDev) = True Then Exit Sub
        Dim DH As New ClassDrvChk({""})
        For Each r As DataRow In dtDev.Rows
            ' Column 2 gets the drive that DoraivSer finds for the column 3 value. An empty result
            ' marks the medium as 未接続 in column 1.
            r(2) = DH.DoraivSer(CStr(r(3)))
            r(1) = If(CStr(r(2)) = "", "未接続", "接続")
        Next
        DH.Dispose()
        DataGridView1.DataSource = dtDev
        DataGridView1.ReadOnly = True
        DataGridView1.Columns(0).Visible = False
        DataGridView1.Columns(4).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        If dtDev.Rows.Count = 0 Then
            ToolStripStatusLabel1.Text = "SHA1(ハッシュ値)を算出するファイルは有りません。"
            Button2.Enabled = False
        Else
            ToolStripStatusLabel1.Text = "接続されているメディアのファイルの SHA1(ハッシュ値)を算出します。"
        End If
        Label6.Text = "全 " & dtDev.Rows.Count & " 件"
    End Sub

    '接続されているメディアにある候補の SHA1 を算出して T4ファイル名 に書き込む
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Kouho runs again so the candidates and the NULL-to-'' marking reflect the current tables
        ' before the rows with an empty SHA1 are picked.
        Dim Taisyou = Kouho().Where(Function(r) CStr(r(9)) = "").ToList
        Dim Kazu As Integer = 0
        ' Disabled before the loop because the DoEvents call below can process further clicks.
        Button2.Enabled = False
        ToolStripProgressBar1.Maximum = Math.Max(Taisyou.Count, 1)
        ToolStripProgressBar1.Value = 0
        ToolStripProgressBar1.Visible = True
        Dim Sumi As New HashSet(Of Integer)
        For Each r As DataRow In Taisyou
            ' Advanced before any skip, so after the last row Value equals the target count.
            ToolStripProgressBar1.Value += 1
            ToolStripStatusLabel1.Text = "SHA1(ハッシュ値) 算出中・・・" & ToolStripProgressBar1.Value & "／" & Taisyou.Count
            Application.DoEvents()
            ' With no matching medium the result is Nothing. VB's = treats Nothing as equal to "",
            ' so the row is skipped as not connected.
            Dim Drv As String = dtDev.Select().Where(Function(d) CStr(d(3)) = CStr(r(10))).Select(Function(d) CStr(d(2))).FirstOrDefault
            ' Sumi holds the file IDs hashed in this run, so a second row for the same file is not
            ' hashed again.
            If Drv = "" OrElse Sumi.Contains(CInt(r(12))) Then Continue For
            ' Drv "\\" adds no prefix. Otherwise Drv, column 11 and column 2 are joined: "D:" &
            ' "\photos\" & "a.jpg" gives "D:\photos\a.jpg".
            Dim Pasfnm As String = If(Drv = "\\", "", Drv) & CStr(r(11)) & CStr(r(2))
            Dim strSH1 As String = ""
            Dim ErrFg As Boolean
            Dim ClaSHA1 As New ClassSHA1(Pasfnm, strSH1, ErrFg)
            ClaSHA1.Dispose()
            ' An error stops the whole run. Values already written stay in the table and are
            ' counted.
            If ErrFg Then Exit For
            ' EdtSHA1T4 returning False means the write succeeded, and only then is the file
            ' counted.
            If strSH1 <> "" AndAlso ClaDbSubs.EdtSHA1T4(CInt(r(12)), strSH1) = False Then
                Sumi.Add(CInt(r(12)))
                Kazu += 1
            End If
        Next
        ToolStripProgressBar1.Visible = False
        MessageBox.Show("SHA1(ハッシュ値)を " & Kazu & " 件 算出しました。", Me.Text)
        Button2.Enabled = True
        ' Refreshes the media list after Button2 is re-enabled, so the button is disabled again if
        ' no medium has files left to hash.
        DevDsp()
    End Sub
#End Region

    Private Sub ButtonEND_Click(sender As Object, e As EventArgs) Handles ButtonEND.Click
        Me.Close()
    End Sub

    Private Sub Form重複検索_KeyPress(sender As Object, e As KeyPressEventArgs) Handles MyBase.KeyPress
        If e.KeyChar = ChrW(27) Then
            e.Handled = True '音が鳴るのを防ぐ
            Me.Close()
        End If
    End Sub

    Private Sub Form重複検索_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Runs on every close, including when ItiranDsp closes the form on failure or when no
        ' duplicates are found.
        obj関連DataGridView.Cyudan()
        obj関連DataGridView.Dispose()
        ClaDbSubs.Dispose()
    End Sub
End Class
