''' <summary>
''' 管理名・識別名 の表示順の変更。MnuSW（"管理名" / "識別名"）の一覧を読み、選んだ行を上下に移して保存する。
''' </summary>
Public Class Form表示順
    Inherits System.Windows.Forms.Form

    Public Opener As Form 'Opener（Form1）参照を受け取る
    ''' <summary>
    ''' "管理名" selects table M管理名 and any other value selects T1識別名. The first two characters serve
    ''' as a key ("管理" or "識別"), so MnuSW must be set before Load and hold at least two characters.
    ''' </summary>
    Public MnuSW As String = "" ' "管理名" か "識別名"
    Private ClaDbSubs As New Class共通＿DB
    ''' <summary>
    ''' dt holds the rows shown in the grid; Idou swaps values inside dt, and the bound grid shows
    ''' the new order.
    ''' </summary>
    Private dt As New DataTable

    Friend WithEvents DataGridView1 As New DataGridView With {.Location = New Point(12, 12), .Size = New Size(460, 300),
        .ReadOnly = True, .AllowUserToAddRows = False, .AllowUserToDeleteRows = False, .MultiSelect = False,
        .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .RowHeadersVisible = False,
        .Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right}
    Friend WithEvents ButtonUE As New Button With {.Text = "上へ (&U)", .Location = New Point(12, 324), .Size = New Size(80, 30), .Anchor = AnchorStyles.Bottom Or AnchorStyles.Left}
    Friend WithEvents ButtonSITA As New Button With {.Text = "下へ (&D)", .Location = New Point(98, 324), .Size = New Size(80, 30), .Anchor = AnchorStyles.Bottom Or AnchorStyles.Left}
    Friend WithEvents Button2 As New Button With {.Text = "登録 (&R)", .Location = New Point(286, 324), .Size = New Size(90, 30), .Anchor = AnchorStyles.Bottom Or AnchorStyles.Right}
    Friend WithEvents ButtonEND As New Button With {.Text = "戻る (&E)", .Location = New Point(382, 324), .Size = New Size(90, 30), .Anchor = AnchorStyles.Bottom Or AnchorStyles.Right}

    Public Sub New()
        Me.ClientSize = New Size(484, 366)
        Me.StartPosition = FormStartPosition.CenterParent
        Me.KeyPreview = True
        Me.Controls.AddRange(New Control() {DataGridView1, ButtonUE, ButtonSITA, Button2, ButtonEND})
    End Sub

    Private Sub Form表示順_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Me.Text = MnuSW & "の 表示順の変更"
        ' True means the read failed; the form stays open with an empty grid.
        If ClaDbSubs.DbGetSqlGet(MstName(), MnuSW.Substring(0, 2), dt) = True Then Exit Sub
        DataGridView1.DataSource = dt
        ' Column 0 is hidden and column 2 fills the width and receives the current cell after each
        ' move, so the table needs at least three columns.
        DataGridView1.Columns(0).Visible = False
        For Each c As DataGridViewColumn In DataGridView1.Columns
            ' Sorting is disabled so a header click cannot reorder rows; the order on screen is
            ' the order that gets saved.
            c.SortMode = DataGridViewColumnSortMode.NotSortable
        Next
        DataGridView1.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
    End Sub

    Private Function MstName() As String
        Return If(MnuSW = "管理名", "M管理名", "T1識別名")
    End Function

    '選択行を一つ上（-1）か下（+1）の行と入れ替える
    Private Sub Idou(ByVal Saki As Integer)
        If DataGridView1.CurrentRow Is Nothing Then Exit Sub
        Dim i As Integer = DataGridView1.CurrentRow.Index
        Dim j As Integer = i + Saki
        ' Moves past either end are ignored; for example, with 5 rows and the current row at index
        ' 4, Saki +1 gives j = 5, which is not below 5, so nothing changes.
        If j < 0 Or j >= dt.Rows.Count Then Exit Sub
        ' Only values are swapped, not DataRow objects; Wk keeps row i's values before row j's
        ' values overwrite them.
        Dim Wk() As Object = dt.Rows(i).ItemArray
        dt.Rows(i).ItemArray = dt.Rows(j).ItemArray
        dt.Rows(j).ItemArray = Wk
        ' The current cell follows the moved item, so pressing the button again keeps moving the
        ' same entry; column 2 is used because column 0 is hidden.
        DataGridView1.CurrentCell = DataGridView1.Item(2, j)
    End Sub

    Private Sub ButtonUE_Click(sender As Object, e As EventArgs) Handles ButtonUE.Click
        Idou(-1)
    End Sub

    Private Sub ButtonSITA_Click(sender As Object, e As EventArgs) Handles ButtonSITA.Click
        Idou(1)
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' The grid, not dt, is passed to DbGetSqlPut, and False means success; on failure the form
        ' stays open with the changed order.
        If ClaDbSubs.DbGetSqlPut(MstName(), MnuSW.Substring(0, 2), DataGridView1) = False Then
            MessageBox.Show(MnuSW & "の 表示順を変更しました。", "変更完了")
            Me.Close()
        End If
    End Sub

    Private Sub ButtonEND_Click(sender As Object, e As EventArgs) Handles ButtonEND.Click
        Me.Close()
    End Sub

    Private Sub Form表示順_KeyPress(sender As Object, e As KeyPressEventArgs) Handles MyBase.KeyPress
        If e.KeyChar = ChrW(27) Then
            e.Handled = True '音が鳴るのを防ぐ
            Me.Close()
        End If
    End Sub

    Private Sub Form表示順_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' The database helper is released on every way of closing, whether by button, Esc or the
        ' window itself.
        ClaDbSubs.Dispose()
    End Sub
End Class
