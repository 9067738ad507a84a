''' <summary>
''' フォルダ指定から抽出されるファイルの確認。データベースには書き込まず、抽出したファイルを一覧する。
''' 一覧は Class共通＿DataGridView関連（FormSW 4）が扱い、ダブルクリックでフォルダを開く。
''' </summary>
Public Class Form抽出確認＿ファイル名
    Inherits System.Windows.Forms.Form

    Public Opener As Form 'Opener（Form識別名）参照を受け取る
    Public BooSUBDR As Boolean      'サブフォルダも処理対象
    Public BooKAKUSHI As Boolean    '隠しフォルダも処理対象
    ''' <summary>
    ''' TxtFL is passed unchanged to CyuSyori, so it must be set before the form is shown.
    ''' </summary>
    Public TxtFL() As String        'フォルダ指定（確認済みのパス）
    ''' <summary>
    ''' One helper extracts the files and builds the table, and the other drives the grid and its
    ''' menu; both are stopped and disposed when the form closes.
    ''' </summary>
    Private obj抽出処理 As New Classファイル名の抽出
    Private obj関連DataGridView As New Class共通＿DataGridView関連

    Friend DataGridView1 As New DataGridView With {.Location = New Point(12, 12), .Size = New Size(760, 380),
        .ReadOnly = True, .AllowUserToAddRows = False, .AllowUserToDeleteRows = False, .SelectionMode = DataGridViewSelectionMode.FullRowSelect,
        .Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right}
    Friend Label6 As New Label With {.Location = New Point(12, 402), .AutoSize = True, .Anchor = AnchorStyles.Bottom Or AnchorStyles.Left}
    Friend WithEvents ButtonEND As New Button With {.Text = "戻る (&E)", .Location = New Point(672, 396), .Size = New Size(100, 30), .Anchor = AnchorStyles.Bottom Or AnchorStyles.Right}
    ''' <summary>
    ''' The progress bar and status label are shared: Bind receives them, and so does each
    ''' extraction call in Shown.
    ''' </summary>
    Friend ToolStripProgressBar1 As New ToolStripProgressBar With {.Visible = False}
    Friend ToolStripStatusLabel1 As New ToolStripStatusLabel
    Friend ToolStripMenuItem1 As New ToolStripMenuItem("クリップボードに コピー(&C)")
    Friend ToolStripMenuItem2 As New ToolStripMenuItem("フォルダを開く(&O)")
    Friend ToolStripMenuItem3 As New ToolStripMenuItem(" ") With {.Visible = False}
    Friend ContextMenuStrip2 As New ContextMenuStrip

    Public Sub New()
        Me.ClientSize = New Size(784, 460)
        Me.StartPosition = FormStartPosition.CenterParent
        ' KeyPreview lets the form's KeyPress see Esc whichever control has focus.
        Me.KeyPreview = True
        ContextMenuStrip2.Items.AddRange(New ToolStripItem() {ToolStripMenuItem1, ToolStripMenuItem2, ToolStripMenuItem3})
        Dim StatusStrip1 As New StatusStrip
        StatusStrip1.Items.AddRange(New ToolStripItem() {ToolStripProgressBar1, ToolStripStatusLabel1})
        Me.Controls.AddRange(New Control() {DataGridView1, Label6, ButtonEND, StatusStrip1})
        ' FormSW is assigned before Bind, so the mode is already in place when Bind attaches the
        ' helper to the grid, menu and labels.
        obj関連DataGridView.FormSW = 4
        obj関連DataGridView.Bind(DataGridView1, ContextMenuStrip2, ToolStripMenuItem1, ToolStripMenuItem2, ToolStripMenuItem3,
                                 Label6, ToolStripProgressBar1, ToolStripStatusLabel1, ButtonEND)
    End Sub

    ''' <summary>
    ''' Sets only the window caption; the extraction itself starts in the Shown handler.
    ''' </summary>
    Public Sub Disp(ByVal DaiMei As String)
        Me.Text = DaiMei
    End Sub

    '表示してから抽出する
    Private Sub Form抽出確認_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Refresh paints the form before the long extraction runs on the UI thread, so the window
        ' does not show up blank.
        Me.Refresh()
        Dim fname As New Text.StringBuilder
        Dim Pasfnm As New Text.StringBuilder
        Dim dt As New DataTable
        ' CyuSyori fills fname and Pasfnm as CRLF-separated lists; RemoveEmptyEntries drops the
        ' empty piece after a trailing CRLF.
        Dim sSpliter() As String = {vbCrLf}
        ' A True result from CyuSyori and an empty file list both end the same way, with one
        ' message and the form closed.
        If obj抽出処理.CyuSyori(ToolStripProgressBar1, ToolStripStatusLabel1, TxtFL, BooSUBDR, BooKAKUSHI, fname, Pasfnm, New ArrayList) = True _
            OrElse fname.Length = 0 Then
            MessageBox.Show("抽出されたファイルが有りません。", "[フォルダ指定] 抽出確認")
            Me.Close()
            Exit Sub
        End If
        ' If DtTbl1Set returns True, the form closes with no message from this code.
        If obj抽出処理.DtTbl1Set(ToolStripProgressBar1, ToolStripStatusLabel1, fname.ToString.Split(sSpliter, StringSplitOptions.RemoveEmptyEntries),
                                 Pasfnm.ToString.Split(sSpliter, StringSplitOptions.RemoveEmptyEntries), dt) = True Then
            Me.Close()
            Exit Sub
        End If
        DataGridView1.DataSource = dt
        ' Columns 4 to 6 are hidden, so the table must have at least seven columns; of the visible
        ' ones, column 3 takes up the remaining width.
        For i As Integer = 4 To 6
            DataGridView1.Columns(i).Visible = False
        Next
        DataGridView1.Columns(0).Width = 300
        DataGridView1.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView1.Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        Label6.Text = "全 " & dt.Rows.Count & " 件"
    End Sub

    Private Sub ButtonEND_Click(sender As Object, e As EventArgs) Handles ButtonEND.Click
        Me.Close()
    End Sub

    Private Sub Form抽出確認_KeyPress(sender As Object, e As KeyPressEventArgs) Handles MyBase.KeyPress
        If e.KeyChar = ChrW(27) Then
            e.Handled = True '音が鳴るのを防ぐ
            Me.Close()
        End If
    End Sub

    Private Sub Form抽出確認_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Each helper is told to stop before it is disposed, so work still running is halted
        ' before its resources are released.
        obj関連DataGridView.Cyudan()
        obj抽出処理.Cyudan()
        obj関連DataGridView.Dispose()
        obj抽出処理.Dispose()
    End Sub
End Class
