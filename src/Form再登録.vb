' Lets the user pick a connected drive, see the identifier names registered for its volume serial
' number, and open one of them for editing. On load the drive letters and serials, plus a
' "Network" row when a network is available, fill DataGridView1. Clicking a row passes its serial
' to ClaDbSubs.GetSikibetuNm and shows the result in DataGridView2. Double-clicking a
' DataGridView2 row reads the hidden id in column 3, hands it to Form1.F識別名 with "修正", and closes
' this form. DataGridView1RC and DataGridView2RC carry each grid's current row across focus
' changes, and ClaDbSubs is disposed when the form closes.
Imports Microsoft.VisualBasic.PowerPacks

Public Class Form再登録
    Public Opener As Form
    Public OkSW As Boolean = False
    ''' <summary>
    ''' Database helper used for the identifier lookup; this form owns it and disposes it in
    ''' FormClosing, so it must not be used after the form closes.
    ''' </summary>
    Private ClaDbSubs As New Class共通＿DB
    Private DataGridView1RC As Integer = 0      ' DataGridView1の現在位置
    ''' <summary>
    ''' -1 means no DataGridView1 row is highlighted yet; otherwise it holds the row index that
    ''' Shikibetu painted LightCyan.
    ''' </summary>
    Private DataGridView1iro As Integer = -1    'DataGridView1の現在行色
    Private DataGridView2RC As Integer = 0      'DataGridView2の現在位置

    '-------------------------------------------------------------------------------
    '　フォームロード
    '-------------------------------------------------------------------------------
    Private Sub Form再登録_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim claDrvChk As ClassDrvChk
        Dim dTable1 As DataTable

        ' The form stays disabled while the drive list and grid are built, so no clicks reach the
        ' grids before DGVset has run.
        Me.Enabled = False
        With Me
            .ToolStripStatusLabel1.Text = ""
            .MinimumSize = .Size
            ' Manual start position must be set before Top and Left take effect, so the form opens
            ' 40 pixels below and right of Form1.
            .StartPosition = FormStartPosition.Manual
            .Top = Form1.Top + 40
            .Left = Form1.Left + 40
            .Text = "現在接続されているデバイス（メディア）の「識別名」で再登録が行えます。"
            .ToolStripStatusLabel1.Text = "ボリュームシリアル番号をクリックすると、登録されている識別名を表示します。"
        End With
        Me.MinimumSize = Me.Size

        ' The DrvSnStr and DrvNmStr arrays of this object are read in parallel below, so both must
        ' have the same length.
        claDrvChk = New ClassDrvChk({""})
        '一旦処理を返して画面を再描画
        System.Windows.Forms.Application.DoEvents()

        'データグリッドビュー１に表示
        dTable1 = New DataTable
        With dTable1
            .Columns.Add("No", System.Type.GetType("System.Int32"))
            .Columns.Add("ドライブ記号", System.Type.GetType("System.String"))
            .Columns.Add("ボリュームシリアル番号", System.Type.GetType("System.String"))
        End With
        '取得データを一行ずつ処理
        Dim n As Integer
        Dim dRow1 As DataRow
        For n = 0 To claDrvChk.DrvSnStr.Length - 1
            dRow1 = dTable1.NewRow
            ' The No column is 1-based. After the loop n equals DrvSnStr.Length, so with three
            ' drives the rows are numbered 1 to 3 and the network row below gets 4.
            dRow1(0) = n + 1
            dRow1(1) = claDrvChk.DrvNmStr(n)
            dRow1(2) = claDrvChk.DrvSnStr(n)
            dTable1.Rows.Add(dRow1)
        Next n

        If My.Computer.Network.IsAvailable = True Then
            dRow1 = dTable1.NewRow
            dRow1(0) = n + 1
            ' The network row uses the literal "Network" as its serial, which is the value
            ' Shikibetu sends to the lookup when this row is clicked.
            dRow1(1) = "\\"
            dRow1(2) = "Network"
            dTable1.Rows.Add(dRow1)
        End If

        ' The grid is bound to a copy, so disposing the original table right after does not affect
        ' the displayed data.
        DataGridView1.DataSource = dTable1.Copy
        DGVset()
        dTable1.Dispose()
        ' The focus rectangles start hidden; the Enter and Leave handlers show and hide them per
        ' grid.
        Me.LineShape1.Visible = False
        Me.LineShape12.Visible = False
        Me.LineShape2.Visible = False
        Me.LineShape22.Visible = False
        Me.Enabled = True
        Me.Show()
        Me.Refresh()

        ' Inverts whatever KeyPreview value the designer set rather than assigning a fixed value.
        Me.KeyPreview = Not Me.KeyPreview
        DataGridView2.ClearSelection()
        ButtonEND.Select()

    End Sub

    '-------------------------------------------------------------------------------
    '　DataGridViewのサイズと列幅とスクロールバー等の設定
    '-------------------------------------------------------------------------------
    Private Sub DGVset()

        Dim column1 As DataGridViewColumn


        With DataGridView1
            .StandardTab = True
            .MultiSelect = False
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            ' Column 0 holds the No value and stays hidden; columns 1 and 2 are the drive letter
            ' and serial that Shikibetu reads by index.
            .Columns(0).Visible = False
            .RowHeadersWidth = 25
            .Columns(1).Width = 70
            .Columns(2).Width = 120
            .AllowUserToDeleteRows = False
            .AllowUserToAddRows = False
            .Columns(0).ReadOnly = True
            .Columns(1).ReadOnly = True
            .Columns(2).ReadOnly = True
        End With

        ' カラムのソートモードをプログラムにより変更できないように設定
        For Each column1 In DataGridView1.Columns
            column1.SortMode = DataGridViewColumnSortMode.NotSortable
        Next

    End Sub

    '-------------------------------------------------------------------------------
    '　グリッドビュー１選択時処理
    '-------------------------------------------------------------------------------
    Private Sub DataGridView1_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellClick

        Dim DataGridView1cc As Integer
        DataGridView1cc = DataGridView1.CurrentCell.RowIndex
        DataGridView1RC = DataGridView1cc
        Shikibetu(DataGridView1cc)

    End Sub

    '-------------------------------------------------------------------------------
    '　識別名の設定
    '-------------------------------------------------------------------------------
    Private Sub Shikibetu(ByVal iy As Integer)

        Dim Snhenkan As String
        Dim ErrFg As Boolean
        Dim dTable1 As DataTable

        Try

            ' A negative index comes from a header click and leaves both grids and the highlight
            ' unchanged.
            Select Case iy
                Case Is < 0
                    Exit Sub
            End Select

            ' Restores white on the previously highlighted row before the new one is painted.
            If DataGridView1iro <> -1 Then
                DataGridView1.Item(1, DataGridView1iro).Style.BackColor = Color.White
                DataGridView1.Item(2, DataGridView1iro).Style.BackColor = Color.White
            End If

            Snhenkan = DataGridView1.Item(2, iy).Value.ToString

            dTable1 = New DataTable
            ' GetSikibetuNm returns True on failure; DataGridView2 then keeps its previous
            ' contents and no new row is highlighted.
            ErrFg = ClaDbSubs.GetSikibetuNm(Snhenkan, dTable1)
            Select Case ErrFg
                Case True
                    Exit Sub
            End Select
            DataGridView2.DataSource = dTable1.Copy
            DGVset2()
            dTable1.Dispose()

            DataGridView2.ClearSelection()
            DataGridView1.Item(1, iy).Style.BackColor = Color.LightCyan
            DataGridView1.Item(2, iy).Style.BackColor = Color.LightCyan
            DataGridView1iro = iy

        Catch ex As Exception
            ' Any exception here, for example from a Nothing cell value, is swallowed and the form
            ' stays open as it was.
            Err.Clear()
        End Try

    End Sub

    '-------------------------------------------------------------------------------
    '　DataGridView２のサイズと列幅とスクロールバー等の設定
    '-------------------------------------------------------------------------------
    Private Sub DGVset2()

        Dim column1 As DataGridViewColumn
        With DataGridView2
            .StandardTab = True
            .MultiSelect = False
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect

            ' Only column 2, the identifier name, is shown. Column 3 stays bound but hidden
            ' because Fdr1Open reads the id from it, so the lookup's columns must keep the id at
            ' index 3.
            .Columns(0).Visible = False
            .Columns(1).Visible = False
            .Columns(3).Visible = False
            .RowHeadersWidth = 25
            .Columns(2).Width = 420
            .AllowUserToDeleteRows = False
            .AllowUserToAddRows = False

            .Columns(0).ReadOnly = True
            .Columns(1).ReadOnly = True
            .Columns(2).ReadOnly = True
            .Columns(3).ReadOnly = True
        End With

        ' カラムのソートモードをプログラムにより変更できないように設定
        For Each column1 In DataGridView2.Columns
            column1.SortMode = DataGridViewColumnSortMode.NotSortable
        Next

    End Sub
    '-------------------------------------------------------------------------------
    'DataGridView1にフォーカスが来たときに選択色を矩形で表示、前の行を再現する
    '-------------------------------------------------------------------------------
    Private Sub DataGridView1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.Enter

        LineShape1.Visible = True
        LineShape12.Visible = True

        Try
            If DataGridView1RC = -1 Then    '初回、-1、の時
                DataGridView1RC = 0     ' 初期設定
                Exit Sub
            End If
            ' Reselects the remembered row; if that index no longer exists, the exception resets
            ' DataGridView1RC to 0.
            DataGridView1.Item(1, DataGridView1RC).Selected = True
        Catch ex As Exception
            DataGridView1RC = 0     '１度異常が発生したら以後、初期設定とする
            Err.Clear()
        End Try

    End Sub

    '-------------------------------------------------------------------------------
    'DataGridView1がフォーカスを手放した時に選択色の矩形を見えなくして現在行を記録する
    '-------------------------------------------------------------------------------
    Private Sub DataGridView1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView1.Leave

        LineShape1.Visible = False
        LineShape12.Visible = False

        Try
            ' CurrentCell is Nothing when the grid has no rows, which lands in the Catch and
            ' stores 0.
            DataGridView1RC = DataGridView1.CurrentCell.RowIndex
        Catch ex As Exception
            DataGridView1RC = 0     '１度異常が発生したら以後、初期設定とする
            Err.Clear()
        End Try

        ' Clearing the selection on leave keeps the row selection visible only in the grid that
        ' has focus.
        DataGridView1.ClearSelection()

    End Sub

    '-------------------------------------------------------------------------------
    'DataGridView2にフォーカスが来たときに選択色を矩形で表示、前の行を再現する
    '-------------------------------------------------------------------------------
    Private Sub DataGridView2_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView2.Enter

        LineShape2.Visible = True
        LineShape22.Visible = True

        Try
            If DataGridView2RC = -1 Then    '初回、-1、の時
                DataGridView2RC = 0     ' 初期設定
                Exit Sub
            End If
            ' Selects a cell in column 2 because it is the only visible column of DataGridView2.
            DataGridView2.Item(2, DataGridView2RC).Selected = True
        Catch ex As Exception
            DataGridView2RC = 0     '１度異常が発生したら以後、初期設定とする
            Err.Clear()
        End Try


    End Sub

    '-------------------------------------------------------------------------------
    'DataGridView2がフォーカスを手放した時に選択色の矩形を見えなくして現在行を記録する
    '-------------------------------------------------------------------------------
    Private Sub DataGridView2_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGridView2.Leave

        LineShape2.Visible = False
        LineShape22.Visible = False

        Try
            ' Records the current row so DataGridView2_Enter can reselect it when focus returns.
            DataGridView2RC = DataGridView2.CurrentCell.RowIndex
        Catch ex As Exception
            DataGridView2RC = 0     '１度異常が発生したら以後、初期設定とする
            Err.Clear()
        End Try

        DataGridView2.ClearSelection()


    End Sub

    '-------------------------------------------------------------------------------
    'データグリッドビュー２で行をダブルクリック
    '-------------------------------------------------------------------------------
    Private Sub DataGridView2_DoubleClickCellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView2.CellDoubleClick

        Dim DataGridView2dc As Integer

        Try
            ' RowIndex is -1 when a column header is double-clicked; Fdr1Open treats that as
            ' outside the rows.
            DataGridView2dc = e.RowIndex
        Catch ex As Exception
            Err.Clear()
            Exit Sub
        End Try

        Fdr1Open(DataGridView2dc)

    End Sub

    '-------------------------------------------------------------------------------
    'データグリッドビュー２で行をダブルクリック　処理
    '-------------------------------------------------------------------------------
    Private Sub Fdr1Open(ByVal iy As Integer)

        Dim Gid As Integer

        ' The form is hidden before Form1.F識別名 runs and closed afterwards in both branches, so
        ' even a header double-click closes it without opening anything.
        Me.Hide()
        Select Case iy
            Case Is < 0     'マウスカーソルは行領域外
            Case Else
                ' Column 3 holds the registered entry's id, converted with CInt before being
                ' passed on.
                Gid = CInt(DataGridView2.Item(3, iy).Value)

                Form1.F識別名("修正", Gid)
                ' DoEvents lets pending window messages be processed before this form closes.
                System.Windows.Forms.Application.DoEvents()
        End Select

        Me.Close()

    End Sub

    '-------------------------------------------------------------------------------
    '　ドライブマスターフォーム　を閉じる
    '-------------------------------------------------------------------------------
    Private Sub Form再登録_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        ' Runs on each close path, whether ButtonEND, Fdr1Open or the window's close box, so the
        ' database helper is released here.
        ClaDbSubs.Dispose()

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonEND.Click
        Me.Close()
    End Sub
End Class
