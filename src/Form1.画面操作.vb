Option Explicit On
Option Strict On

Imports System.Threading
Imports System.Runtime.InteropServices
Imports System.IO
Imports JRO
Imports System.ComponentModel
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' ****************************************************************
    ''' <summary>フォームの   Load   </summary>
    ''' <remarks></remarks>
    ''' ****************************************************************
    Private mutex As System.Threading.Mutex     '多重起動防止（フォームの間 保持する）
    ''' <summary>
    ''' Startup order matters: single-instance check, size restore, grid binding, database creation
    ''' when the file is missing, combo and DataGridView2 setup, trial check, then unlock. Controls
    ''' stay locked by Kinshi until KinKai near the end.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The mutex name is the process name, so a second copy of the same executable finds it
        ' held. WaitOne(0) returns at once instead of blocking; a False result closes this copy
        ' before anything else loads.
        mutex = New System.Threading.Mutex(False, Process.GetCurrentProcess.ProcessName)
        If Not mutex.WaitOne(0, False) Then
            System.Windows.Forms.MessageBox.Show("多重起動はできません。")
            mutex.Close()
            Me.Close()
            Exit Sub
        End If
        '二回目以降の起動時に文字化け(_)を防ぐ
        AddHandler Me.Activated, AddressOf Form1_Activated

        Kinshi()                                '-------------ユーザー操作禁止
        With Me
            ' The design-time size becomes the minimum size. A stored size smaller than
            ' Form1W/Form1H, or larger than 4000×3000, is replaced by the default; for example, a
            ' saved width of 5000 falls back to Form1W.
            .MinimumSize = Me.Size
            If My.Settings.Form1W < Form1W Or My.Settings.Form1W > 4000 Then
                .Width = Form1W
            Else
                .Width = My.Settings.Form1W
            End If
            If My.Settings.Form1H < Form1H Or My.Settings.Form1H > 3000 Then
                .Height = Form1H
            Else
                .Height = My.Settings.Form1H
            End If
        End With
        ' KeyPreview lets Form1_KeyDown and Form1_KeyPress see keys before the focused control
        ' does; the arrow and Enter navigation depends on it.
        Me.KeyPreview = True                    'FormのKeyDown通知キー
        '-------------FormSW    Bind   ---------
        obj関連DataGridView.FormSW = 1 : obj関連DataGridView.Bind(DataGridView1, ContextMenuStrip2, ToolStripMenuItem1, ToolStripMenuItem2, ToolStripMenuItem3, Label6, ToolStripProgressBar1, ToolStripStatusLabel1, ButtonEND)
        ' Folder lines can be long, so ListBox2 gets a horizontal scrollbar.
        Me.ListBox2.HorizontalScrollbar = True             'リストボックスの横スクロールバーを表示する
        ライセンスキー登録ToolStripMenuItem.Visible = False
        ' The trial label and the key menu start hidden; RsChk shows them again while no key is
        ' registered.
        Label2.Visible = False
        SyokiDsp()                  '-----------    表示を初期化
        Me.Show() : Me.Refresh()

        'DBファイルが無ければ、作成 ---------------
        If System.IO.File.Exists(ClaDbSubs.StrDbFile) Then
        Else
            ' When the database file is missing, it is created by copying the blank
            ' CfFlKanri_0.mdb from the startup folder; overwrite is False, so an existing target
            ' is never replaced.
            System.IO.File.Copy(Application.StartupPath & "\" & "CfFlKanri_0.mdb", ClaDbSubs.StrDbFile, False)
            Application.DoEvents()
        End If

        ClaDbSubs.DelTblCreate()                              '削除レコ用テーブルを作る

        Dim rsMsg As String
        rsMsg = "Select MAX(パスID) From T2パス "
        ' A count below 1 from RcSu means no identifier data exists yet. The hint then points to
        ' the menu bar; otherwise the mouse is placed near the combo's drop arrow, 10 pixels from
        ' its right edge.
        Dim rcSuu As Integer = ClaDbSubs.RcSu(rsMsg, "T2パス")

        If rcSuu < 1 Then
            ToolStripStatusLabel1.Text = "識別名データがまだ登録されていません。まず、管理したいデータの「登録」が必要です。"
            System.Windows.Forms.Cursor.Position = Me.MenuStrip1.PointToScreen(New System.Drawing.Point(20, 10))
        Else
            ToolStripStatusLabel1.Text = "管理名を選択して下さい。"
            System.Windows.Forms.Cursor.Position = Me.ComboBoxMOTO.PointToScreen(New System.Drawing.Point(ComboBoxMOTO.Width - 10, 10))

        End If
        '-------------GETセットする ------------------
        CBf1get()
        'DataGridView2のカラムをセットする
        Dim dt As New DataTable
        ' DataGridView2 gets a one-row, one-column placeholder table before DGV2set runs, because
        ' DGV2set sets properties on Columns(0), which must exist; a copy is bound, so clearing dt
        ' afterwards leaves the grid's table intact.
        Dim dr As DataRow
        dr = dt.NewRow
        dt.Columns.Add("識別名", Type.GetType("System.String"))
        dr(0) = "" : dt.Rows.Add(dr)
        DataGridView2.DataSource = dt.Copy

        DGV2set()
        dt.Clear()

        ' The trial check runs after the main window is shown, so the license dialog it may open
        ' appears over a visible form.
        RsChk()          '---------使用期間のチェック

        KinKai()

        ' Startup ends with the management-name list open, since picking a name is the first step.
        ComboBoxMOTO.DroppedDown = True

    End Sub
    Private Sub Form1_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Restores the default cursor once the form is shown.
        Me.Refresh() : Me.Cursor = Cursors.Default
    End Sub
    '二回目以降の起動時に文字化け(_)を防ぐ
    Private Sub Form1_Activated(ByVal sender As Object, ByVal e As EventArgs)
        ' The handler removes itself, so it runs only on the first activation after load.
        RemoveHandler Me.Activated, AddressOf Form1_Activated
        Console.WriteLine("Form1が表示されました")
    End Sub

    Private Sub Form1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' On the combo, Enter toggles the list: it closes the list if open, otherwise opens it.
        ' e.Handled stops the Enter from reaching the control.
        If e.KeyChar = Chr(Keys.Enter) Then            '---- Enter  キー
            Select Case Me.ActiveControl.Name
                Case "ComboBoxMOTO"
                    e.Handled = True                                        '---------------  'コントロール・アクティブの時、エンターが入らないように
                    If ComboBoxMOTO.DroppedDown = True Then
                        ComboBoxMOTO.DroppedDown = False
                        Return
                    End If
                    DDMopenMOTO()
            End Select
        End If

        ' Esc depends on the focused control: on the combo it closes the form; on DataGridView2 it
        ' resets everything through EscSub; on the other panes it returns focus to DataGridView2
        ' and reloads the folders of its remembered row.
        If e.KeyChar = Chr(Keys.Escape) Then            '------　Escキー
            Select Case Me.ActiveControl.Name
                Case "ComboBoxMOTO"
                    e.Handled = True                                        '--------　　連続音を消す！
                    Me.Close()
                Case "DataGridView2"
                    e.Handled = True                                        '--------　　連続音を消す！
                    EscSub()
                Case "ListBox2", "DataGridView1", "CheckBox1", "ButtonEND"
                    e.Handled = True                                        '--------　　連続音を消す！
                    DataGridView2.Select()
                    SBNMshitei(DataGridView2RC)
            End Select
        End If
    End Sub
    ''' <summary>
    ''' KanriID -1 marks "no management name"; SyokiDsp empties the grids and list, and the combo is
    ''' reopened so a new choice can be made.
    ''' </summary>
    Private Sub EscSub()
        KanriID = -1
        SyokiDsp()
        Me.ComboBoxMOTO.Select()
        Application.DoEvents()
        ComboBoxMOTO.DroppedDown = True
        Application.DoEvents()
    End Sub

    Private Sub Form1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Right and Left move focus between DataGridView2 and ListBox2. Right inside ListBox2 is
        ' swallowed so the list does not scroll sideways.
        If e.KeyCode = Keys.Right Then
            Select Case Me.ActiveControl.Name
                Case "DataGridView2"
                    e.Handled = True
                    ListBox2.Select() : Exit Sub
                Case "ListBox2"
                    e.Handled = True : Exit Sub
            End Select
        End If
        If e.KeyCode = Keys.Left Then
            Select Case Me.ActiveControl.Name
                Case "ListBox2"
                    e.Handled = True
                    DataGridView2.Select() : Exit Sub
            End Select
        End If

        If e.KeyCode = Keys.Up Then
            Select Case Me.ActiveControl.Name
                Case "DataGridView2"
                    ' Up and Down are handled here instead of by the grid, so each step also
                    ' reloads ListBox2 through SBNMshitei. Example: with 5 rows, Up on row 0 and
                    ' Down on row 4 both stop (4+1 >= 5); with no current row, rc is -1, Up stops
                    ' and Down moves to row 0.
                    e.Handled = True : Dim rc As Integer = If(DataGridView2.CurrentRow Is Nothing, -1, DataGridView2.CurrentRow.Index)
                    If rc <= 0 Then Exit Sub
                    DataGridView2RC = rc - 1
                    SBNMshitei(DataGridView2RC)
                    ' Setting CurrentCell moves the grid's own cursor to match DataGridView2RC.
                    DataGridView2.CurrentCell = DataGridView2(0, DataGridView2RC)
            End Select
        End If

        If e.KeyCode = Keys.Down Then
            Select Case Me.ActiveControl.Name
                Case "DataGridView2"
                    e.Handled = True : Dim rc As Integer = If(DataGridView2.CurrentRow Is Nothing, -1, DataGridView2.CurrentRow.Index)
                    If rc + 1 >= DataGridView2.Rows.Count Then Exit Sub
                    DataGridView2RC = rc + 1
                    SBNMshitei(DataGridView2RC)
                    DataGridView2.CurrentCell = DataGridView2(0, DataGridView2RC)
            End Select
        End If

        If e.KeyCode = Keys.Enter Then       'エンターキー
            Select Case Me.ActiveControl.Name
                Case "DataGridView1"
                    e.Handled = True
                    ' Enter on DataGridView1: for the alias column (2) it just starts editing; for
                    ' other columns it works out a screen position for MCM2open. A missing
                    ' CurrentCell ends the method.
                    Dim nRw, nCol, X, Y, iHai As Integer
                    Try
                        nRw = DataGridView1.CurrentCell.RowIndex
                        nCol = DataGridView1.CurrentCell.ColumnIndex
                    Catch ex As Exception
                        Err.Clear()
                        Exit Sub
                    End Try
                    If nCol = 2 Then        '--別名カラムなら、ただ編集を開始する
                        DataGridView1(2, nRw).Selected = True
                        DataGridView1.BeginEdit(False)
                        Exit Sub
                    End If
                    DataGridView1.CurrentCell = DataGridView1(nCol, nRw)      '------　選択セルのみをセット
                    ' X is the left edge of column 2: group box offset + grid offset + row header
                    ' width + width of column 1. Y adds two row heights to the group box and grid
                    ' offsets, and iHai is minus two row heights; for example, a row height of 20
                    ' gives iHai = -40.
                    X = GroupBox3.Location.X + DataGridView1.Location.X + _
                    DataGridView1.RowHeadersWidth + DataGridView1.Columns(1).Width()
                    Y = DataGridView1.RowTemplate.Height + GroupBox3.Location.Y + _
                    DataGridView1.Location.Y + DataGridView1.RowTemplate.Height
                    iHai = (-DataGridView1.RowTemplate.Height) * 2

                    obj関連DataGridView.MCM2open(nCol, nRw, X, Y, iHai)

                Case "DataGridView2"
                    e.Handled = True
                    ' Enter on DataGridView2 asks whether to open identifier editing for that row;
                    ' -1 means no current cell.
                    Dim Itm As Integer = If(DataGridView2.CurrentCell Is Nothing, -1, DataGridView2.CurrentCell.RowIndex)
                    If Itm = -1 Then Exit Sub
                    Dim answer As Windows.Forms.DialogResult = _
                        MessageBox.Show(CStr(DataGridView2(0, Itm).Value) & vbCr & vbCr & _
                                        " 「識別名の修正」を呼び出しますか？", _
                                        "「識別名の修正」を呼び出しますか？", _
                                        MessageBoxButtons.YesNo, _
                                        MessageBoxIcon.Question, _
                                        MessageBoxDefaultButton.Button1)
                    If answer = Windows.Forms.DialogResult.Yes Then
                        Fdr1Open(Itm)
                    End If
                Case "ListBox2"
                    e.Handled = True
                    ' Enter on ListBox2 asks whether to open the selected folder line; -1 means
                    ' nothing is selected.
                    Dim Itm As Integer = ListBox2.SelectedIndex
                    If Itm = -1 Then Exit Sub
                    Dim answer As Windows.Forms.DialogResult = _
                        MessageBox.Show(CStr(ListBox2.SelectedItem.ToString & vbCr & vbCr & _
                                        " フォルダを開きますか？"),
                                        "フォルダを開きますか？",
                                        MessageBoxButtons.YesNo, _
                                        MessageBoxIcon.Question, _
                                        MessageBoxDefaultButton.Button1)
                    If answer = Windows.Forms.DialogResult.Yes Then
                        Fdr2Open(Itm)
                    End If
                Case "CheckBox1"
                    ' Enter flips CheckBox1, which runs SetumeiBun through its CheckedChanged
                    ' handler.
                    If CheckBox1.Checked Then
                        CheckBox1.Checked = False
                    Else
                        CheckBox1.Checked = True
                    End If

            End Select
        End If
    End Sub
    ''' ****************************************************************
    ''' <summary>ボタン   ButtonEND   </summary>
    ''' <remarks></remarks>
    ''' ****************************************************************
    Private Sub ButtonEND_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonEND.Click

        ' Layout is saved before the optional backup and the close, so the settings are set
        ' however the close goes.
        WakuHozon()
        If BackupSW = True Then
            DbBackup()
        End If
        Me.Close()

    End Sub
    ''' ****************************************************************
    ''' <summary>終了処理   WakuHozon   </summary>
    ''' <remarks>終了時のウィンドウのサイズ=設定値に保存する</remarks>
    ''' ****************************************************************
    Public Sub WakuHozon()
        ' YokoF1Suku is reset first, so with a grid of two columns or fewer the offset restored
        ' later is 0 and no stale value is used.
        YokoF1Suku = 0
        Try
            ' Columns 1 and 2 (file name and alias) must both exist before their widths are read,
            ' hence the check for more than 2 columns.
            If DataGridView1.Columns.Count > 2 Then
                My.Settings.Fairumei0Width = DataGridView1.Columns(1).Width
                My.Settings.Betumei0Width = DataGridView1.Columns(2).Width
                YokoF1Suku = DataGridView1.HorizontalScrollingOffset
            End If
            ' The window size goes into My.Settings, which Form1_Load checks against its limits at
            ' the next start. Any exception here is swallowed, so saving never blocks exit.
            My.Settings.Form1W = Me.Width
            My.Settings.Form1H = Me.Height

        Catch ex As Exception
            Err.Clear()
        End Try

    End Sub
    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        '  =========　　常駐監視タスク　停止　　================
        TeishiSw = True
        ' TeishiSw is raised before the helper objects are disposed.
        obj関連DataGridView.Dispose()               '-------------　関連 破壊

        ClaDbSubs.Dispose()
    End Sub
    ''' ****************************************************************
    ''' <summary>DataGridViewの関連カラムクリア  SyokiDsp   </summary>
    ''' <remarks></remarks>
    ''' ****************************************************************
    Sub SyokiDsp()
        ' -1 in each remembered index means "nothing to restore"; the Enter handlers and
        ' SBNMshitei check for it.
        DataGridView1RC = -1 : DataGridView2RC = -1 : DataGridView2iro = -1 : ListBox2RC = -1

        ' Columns are cleared here, so callers must bind a new source before configuring columns,
        ' as CBoxSentakuMOTO does.
        DataGridView1.Columns.Clear() : DataGridView2.Columns.Clear()
        ListBox2.Items.Clear()

        LabelMOTO.Text = "" : LabelMOTO.BackColor = Color.LightYellow   '--------- 選択ファイル
        LineShape3.Visible = False : LineShape32.Visible = False

        DataGridView2.DataSource = Nothing
        LineShape5.Visible = False : LineShape52.Visible = False

        ListBox2.Text = ""                                              '----------ユーザーフォルダー
        LineShape6.Visible = False : LineShape62.Visible = False

        Label6.Text = ""                                                '----------識別名ファイル
        DataGridView1.DataSource = Nothing
        LineShape2.Visible = False : LineShape22.Visible = False

        ToolStripProgressBar1.Visible = False

        ToolStripStatusLabel1.Text = ""
    End Sub
    ''' ****************************************************************
    ''' <summary>ラジオボタン   RadioButton1_Click   </summary>
    ''' <remarks></remarks>
    ''' ****************************************************************
    Private Sub RadioButton1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton1.Click
        ' Acts only when switching from 2 to 1; clicking the already-selected button does nothing.
        ' The new value is passed to obj関連DataGridView before CyuSai1 runs with controls locked.
        If ZenF1sw = 2 Then
        Else
            Exit Sub
        End If
        ZenF1sw = 1 : obj関連DataGridView.ZenF1RG = ZenF1sw : Application.DoEvents()

        Kinshi()                                'ユーザー操作禁止
        obj関連DataGridView.CyuSai1(ZenF1sw)
        KinKai()                                'ユーザー操作許可　
    End Sub

    Private Sub RadioButton2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton2.Click
        ' The mirror case: acts only when switching from 1 to 2.
        If ZenF1sw = 1 Then
        Else
            Exit Sub
        End If
        ZenF1sw = 2 : obj関連DataGridView.ZenF1RG = ZenF1sw : Application.DoEvents()

        Kinshi()                                'ユーザー操作禁止
        obj関連DataGridView.CyuSai1(ZenF1sw)
        KinKai()                                'ユーザー操作許可　

    End Sub
    ''' <summary>
    ''' Returns True only when DbGetSqlComboBox reports success; the callers in this class ignore
    ''' the result.
    ''' </summary>
    Private Function CBf1get() As Boolean
        CBf1get = False
        If ClaDbSubs.DbGetSqlComboBox(0, ComboBoxMOTO) Then
            CBf1get = True
        End If
    End Function
    ''' ****************************************************************
    ''' <summary>コンボボックス   CBoxSentakuMOTO   </summary>
    ''' <remarks></remarks>
    ''' ****************************************************************
    Public Sub CBoxSentakuMOTO()
        ' The flag is cleared first, so a rebuild requested through SaiGetSW happens once.
        SaiGetSW = False                                                '----------  コンボボックスがカレントでの呼び出しのデータ再取得を無効にする

        ' SyokiDsp empties everything before the KanriID check, so KanriID -1 leaves a blank
        ' screen.
        SyokiDsp()
        '---------選択状態 or  選択変化
        If KanriID = -1 Then
            Exit Sub
        End If
        Kinshi()                                'ユーザー操作禁止
        Application.DoEvents()                                          ':''DoEvents''２
        ' Looks up the label text by ID instead of by combo position, so it works when called
        ' after dialogs as well as from the combo.
        For i As Integer = 0 To ClaDbSubs.KanriMei.Length - 1
            If ClaDbSubs.KanriDmID(i) = KanriID Then
                LabelMOTO.Text = ClaDbSubs.KanriMei(i)
            End If
        Next

        ToolStripStatusLabel1.Text = "データ読み込み中・・・"
        Application.DoEvents()                                          '--------　識別名をセット
        Dim dt As New DataTable
        ' DbGetSikibetu fills dt and SikibetuID for this management ID; a True result closes the
        ' form instead of showing data.
        ReturnValue = ClaDbSubs.DbGetSikibetu(KanriID, dt, SikibetuID)           '--------　識別名をセット

        If ReturnValue Then
            Me.Close()
        Else
            ' The table is bound before DGV2set, because DGV2set needs Columns(0); a copy is
            ' bound, so dt.Clear does not empty the grid.
            DataGridView2.DataSource = dt.Copy
            DGV2set()
            dt.Clear()
            ' No DataGridView2 row is preselected, so ListBox2 stays empty until the user picks
            ' one.
            DataGridView2.ClearSelection()                                  '-----------　選択状態を消す
            '-----------　Datagridview１をセット
            obj関連DataGridView.Dgb1Set(KanriID, ZenF1sw)
            KinKai()                                'ユーザー操作許可　
            Application.DoEvents()
            ' The face setting is handed over again before the default sort on column 1.
            obj関連DataGridView.ZenF1RG = ZenF1sw           '------　表面裏面情報
            obj関連DataGridView.DgSortSub(1, 1, ZenF1sw)
            ' Restores the horizontal offset that WakuHozon saved before the rebuild, then moves
            ' to row 0.
            DataGridView1.HorizontalScrollingOffset = YokoF1Suku
            DataGridView1RC = 0 : obj関連DataGridView.GyouSoSu(DataGridView1RC)

        End If
        ToolStripStatusLabel1.Text = ""
        KinKai()                                'ユーザー操作許可　
        Me.Refresh()
        DataGridView1.Select()

    End Sub
    ''' ****************************************************************
    ''' <summary>ユーザー操作禁止   Kinshi   </summary>
    ''' <remarks></remarks>
    ''' ****************************************************************
    Private Sub Kinshi()
        ' Turns off every interactive control on the main form, so long loads and modal dialogs
        ' cannot be re-entered; KinKai turns the same set back on.
        MenuStrip1.Enabled = False : ComboBoxMOTO.Enabled = False : DataGridView2.Enabled = False
        ListBox2.Enabled = False : DataGridView1.Enabled = False
        RadioButton1.Enabled = False : Label12.Enabled = False
        RadioButton2.Enabled = False
        CheckBox1.Enabled = False
    End Sub

    ''' ****************************************************************
    ''' <summary>ユーザー操作許可　   KinKai   </summary>
    ''' <remarks></remarks>
    ''' ****************************************************************
    Private Sub KinKai()

        ' Mirrors Kinshi control for control; any control added to one list needs to be added to
        ' the other.
        MenuStrip1.Enabled = True : ComboBoxMOTO.Enabled = True
        DataGridView2.Enabled = True : ListBox2.Enabled = True
        DataGridView1.Enabled = True
        RadioButton1.Enabled = True : Label12.Enabled = True
        RadioButton2.Enabled = True
        CheckBox1.Enabled = True

    End Sub
    ''' ****************************************************************
    ''' <summary>データグリッドヴュウ１クリック　   dataGridView1_ColumnHeaderMouseClick   </summary>
    ''' <remarks></remarks>
    ''' ****************************************************************
    Private Sub dataGridView1_ColumnHeaderMouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DataGridView1.ColumnHeaderMouseClick

        ' An empty grid ignores header clicks. Each sortable column passes a second number that
        ' matches the column, except column 2, which passes 13, and column 4, which passes 3.
        ' Columns 3, 11, 12 and 13 do nothing.
        Dim WF As Integer = ZenF1sw                         '------面情報
        Dim Kugiri As Integer = DataGridView1.Rows.Count
        If Kugiri > 0 Then
        Else
            Exit Sub
        End If
        Select Case e.ColumnIndex
            Case 1
                obj関連DataGridView.DgSortSub(1, 1, WF)
            Case 2
                ' Column 13 is refreshed from the edited alias column just before the sort call
                ' that passes 13.
                BetumeiDataSet()
                obj関連DataGridView.DgSortSub(2, 13, WF)
            Case 4
                obj関連DataGridView.DgSortSub(4, 3, WF)
            Case 5
                obj関連DataGridView.DgSortSub(5, 5, WF)
            Case 6
                obj関連DataGridView.DgSortSub(6, 6, WF)
            Case 7
                obj関連DataGridView.DgSortSub(7, 7, WF)
            Case 8
                obj関連DataGridView.DgSortSub(8, 8, WF)
            Case 9
                obj関連DataGridView.DgSortSub(9, 9, WF)
            Case 10
                obj関連DataGridView.DgSortSub(10, 10, WF)
            Case 14
                obj関連DataGridView.DgSortSub(14, 14, WF)
            Case 3, 11, 12, 13
                Exit Sub
        End Select
    End Sub
    ''' ****************************************************************
    ''' <summary>コントロール表示完了時に発生するイベント   DataGridView1_EditingControlShowing   </summary>
    ''' <remarks>コントロール表示完了時に発生するイベント</remarks>
    ''' ****************************************************************
    Private Sub DataGridView1_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles DataGridView1.EditingControlShowing
        'データグリッドビューの編集コントロールが表示されているときに発生するイベントの追加処理
        If TypeOf e.Control Is DataGridViewTextBoxEditingControl Then
            ' DataGridView reuses one editing TextBox for many cells, so the KeyPress handler is
            ' always removed first and re-added only for the alias column; this avoids duplicate
            ' subscriptions and keeps Esc handling off other columns.
            Dim dgv As DataGridView = DirectCast(sender, DataGridView)
            'イベントハンドラを削除
            Dim tb As DataGridViewTextBoxEditingControl = DirectCast(e.Control, DataGridViewTextBoxEditingControl)
            RemoveHandler tb.KeyPress, AddressOf dataGridViewTextBox_KeyPress
            If dgv.CurrentCell.OwningColumn.Index = 2 Then
                'イベントハンドラを追加
                AddHandler tb.KeyPress, AddressOf dataGridViewTextBox_KeyPress
            End If
        End If
    End Sub
    ''' ****************************************************************
    ''' <summary>コントロール表示完了時に発生するイベント   dataGridViewTextBox_KeyPress   </summary>
    ''' <remarks>コントロール表示完了時に発生するイベントの追加</remarks>
    ''' ****************************************************************
    Private Sub dataGridViewTextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Esc while editing an alias is swallowed and turned into Ctrl+Z, which undoes the typing
        ' in the editing TextBox instead of passing Esc on.
        If e.KeyChar = Chr(Keys.Escape) Then
            e.Handled = True
            SendKeys.Send("^Z")
        End If
    End Sub
    ''' ****************************************************************
    ''' <summary>テキストボックスの値が変更した時　   DataGridView1_CellValueChanged   </summary>
    ''' <remarks></remarks>
    ''' ****************************************************************
    Private Sub DataGridView1_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellValueChanged
        ' The row and column come from CurrentCell, not from e. Only edits in column 2 (alias) are
        ' written; column 11 must hold a numeric file ID, or no UPDATE is sent.
        RsChk()
        Dim rc, cc As Integer
        Dim Flag As Boolean                                 '-------受け取り変数
        rc = DataGridView1.CurrentCell.RowIndex
        cc = DataGridView1.CurrentCell.ColumnIndex
        If cc = 2 Then
            '------　DB更新
            Dim R3, DbMsg As String
            R3 = DataGridView1(cc, rc).Value.ToString
            DbMsg = DataGridView1(11, rc).Value.ToString

            '------　配列数をプラス１
            ArrSu = ArrSu + 1

            ' The alias is trimmed and passed through FixForSQL before being placed inside the
            ' quoted SQL literal.
            R3 = ClaDbSubs.FixForSQL(Trim(R3))
            Dim FlID As Long
            ' ArrSu counts alias edits even when the ID does not parse; BetumeiDataSet uses a
            ' nonzero count to decide whether to resync.
            If Long.TryParse(Trim(DbMsg), FlID) Then
                Dim s1 As String = "Update T4ファイル名 Set 別名 ='" & R3 & "' " & _
                            "Where ファイルID = " & FlID.ToString & " "
                Flag = ClaDbSubs.DbCmmSQL(s1)                     '-----------更新書き込み
            End If

        End If
    End Sub
    ''' ****************************************************************
    ''' <summary>別名データセット   BetumeiDataSet   </summary>
    ''' <remarks></remarks>
    ''' ****************************************************************
    Sub BetumeiDataSet()
        ' Does nothing until an alias edit has happened. Otherwise it copies column 2 into column
        ' 13 on every row of a copy of the bound table. It then marks changed rows unchanged,
        ' rebinds the copy and resets the edit count.
        Dim dr As DataRow
        If ArrSu = 0 Then Exit Sub
        Dim dt As New DataTable
        dt = CType(DataGridView1.DataSource, DataTable).Copy
        For Each dr In dt.Rows
            dr(13) = dr(2)
            If dr.RowState <> DataRowState.Unchanged Then dr.AcceptChanges()
        Next
        DataGridView1.DataSource = dt.Copy
        dt.Dispose()
        ArrSu = 0
    End Sub
    ''' ****************************************************************
    ''' <summary>　DataGridView2のカラムをセットする   DGV2set   </summary>
    ''' <remarks></remarks>
    ''' ****************************************************************
    Private Sub DGV2set()
        ' Fixes DataGridView2 as a single-column, read-only, non-sortable list with no headers and
        ' fixed 16-pixel rows. Selection and navigation are driven by the handlers here, not by
        ' user editing or resizing.
        With DataGridView2
            .StandardTab = True
            .MultiSelect = False
            .RowTemplate.Height = 16
            .ShowCellToolTips = False
            .AllowUserToResizeColumns = False
            .AllowUserToResizeRows = False

            .Columns(0).Frozen = True
            .ColumnHeadersVisible = False       'ヘッダー消
            .RowHeadersVisible = False          '行ヘッダー消
            .Columns(0).Width = 400

            .AllowUserToDeleteRows = False
            .AllowUserToAddRows = False

            .Columns(0).SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
            .Columns(0).ReadOnly = True                 '------編集不許可
        End With
    End Sub
    ''' ****************************************************************
    ''' <summary>Datagridviewのセル　クリック　   DataGridView2_CellClick   </summary>
    ''' <remarks></remarks>
    ''' ****************************************************************
    Private Sub DataGridView2_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView2.CellClick
        Dim Itm As Integer              '--------------行先検出内部保存 
        Try
            ' With no current cell, the remembered row becomes -1 and SBNMshitei does nothing but
            ' refocus.
            Itm = DataGridView2.CurrentCell.RowIndex
            DataGridView2RC = Itm
        Catch ex As Exception
            Err.Clear()
            Itm = -1
            DataGridView2RC = Itm
        End Try
        SBNMshitei(DataGridView2RC)
    End Sub
    ''' <summary>
    ''' Loads the folder list for identifier row iy. It removes the highlight from the previous row,
    ''' fetches paths and names by that row's SikibetuID, and fills ListBox2 with path + name. It
    ''' then highlights the new row in LightCyan and remembers it. A negative iy or any exception
    ''' leaves the list as it was.
    ''' </summary>
    Private Sub SBNMshitei(ByVal iy As Integer)
        Dim FRPATH(), FRNM() As String
        Dim Shikibetu As String
        Try
            Select Case iy
                Case Is < 0

                Case Else
                    If DataGridView2iro <> -1 Then
                        DataGridView2(0, DataGridView2iro).Style.BackColor = Color.White
                    End If
                    Shikibetu = CStr(DataGridView2(0, iy).Value)

                    Dim SikID As Integer = SikibetuID(iy)                         '------パスID

                    ClaDbSubs.DbGetForda(SikID, FRPATH, FRNM)

                    ListBox2.Items.Clear()

                    For i As Integer = 0 To FRPATH.Length - 1
                        ListBox2.Items.Add(FRPATH(i) & FRNM(i))
                    Next

                    ' DataGridView2iro records which row carries the highlight, so the next call
                    ' can turn it white again.
                    DataGridView2(0, iy).Style.BackColor = Color.LightCyan
                    DataGridView2iro = iy

                    ' ListBox2RC = 0 makes ListBox2_Enter select the first folder line when focus
                    ' moves to the list.
                    ListBox2RC = 0
            End Select
        Catch ex As Exception
            Err.Clear()
        End Try
        ' Focus returns to DataGridView2 in every case, including after an exception.
        DataGridView2.Focus()

    End Sub
    ''' ****************************************************************
    ''' <summary>Datagridviewのセル　ダブルクリック　   DataGridView2_DoubleClickCellDoubleClick   </summary>
    ''' <remarks></remarks>
    ''' ****************************************************************
    Private Sub DataGridView2_DoubleClickCellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView2.CellDoubleClick
        Dim Itm As Integer              '--------------行先検出内部保存 
        Try
            Itm = e.RowIndex
        Catch ex As Exception
            Err.Clear()
            Exit Sub
        End Try
        Fdr1Open(Itm)
    End Sub
    Private Sub Fdr1Open(ByVal iy As Integer)
        RsChk()                                         '---------使用期間のチェック
        ' The checks stop a negative row or a missing or empty SikibetuID array before the array
        ' is indexed; the row's ID is then passed to F識別名 in edit mode.
        If iy < 0 Then
            Exit Sub
        ElseIf SikibetuID Is Nothing Then
            Exit Sub
        ElseIf SikibetuID.Length = 0 Then
            Exit Sub
        End If

        Dim iID As Integer = SikibetuID(iy)                         '------パスID

        F識別名("修正", iID)

    End Sub
    Private Sub ListBox2_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBox2.DoubleClick
        Fdr2Open(ListBox2.SelectedIndex)
    End Sub
    ''' <summary>
    ''' Opens the folder on the selected ListBox2 line. The first 9 characters, trimmed, become one
    ''' value and the rest the folder part. For example, "ABCDEFGH C:\Work" splits into "ABCDEFGH"
    ''' and "C:\Work". The current DataGridView2 row supplies the identifier name.
    ''' </summary>
    Private Sub Fdr2Open(ByVal iy As Integer)
        Dim strFoNM As String = ""
        RsChk()                                         '---------使用期間のチェック
        If iy < 0 Then
            Exit Sub
        End If

        Dim ObjDr As New ClassDrvChk({""})            '------ドライブの選択
        Application.DoEvents()
        strFoNM = ListBox2.SelectedItem.ToString
        Dim BolSN, FdNm, SkbtNM As String
        BolSN = Trim(Strings.Left(strFoNM, 9))
        FdNm = Trim(Strings.Right(strFoNM, Len(strFoNM) - 9))

        SkbtNM = CStr(DataGridView2(0, DataGridView2RC).Value)
        ObjDr.Hiraku(1, "", BolSN, FdNm, SkbtNM, "")

        ObjDr.Dispose()
    End Sub
    ''' ****************************************************************
    ''' <summary>　登録か更新か読込画面を開く   RsChk   </summary>
    ''' <remarks></remarks>
    ''' ****************************************************************
    Public Sub RsChk()
        ' A registered key skips the whole trial check.
        If My.Settings.PsOk Then
            Exit Sub
        End If
        ライセンスキー登録ToolStripMenuItem.Visible = True
        Label2.Visible = True
        '---ｓｈｏｗ説注意メッセージ

        Dim Satei As Date
        '-------------　登録か更新か読込画面を開く--------------
        Dim OpLim As Integer = 15               '-- 制限使用回数
        If My.Settings.kaishiOK = False Then    '-------------------初めて判定　kaishiOK = False
            Kaishibi = Now()
            My.Settings.kaishiBI = Kaishibi : My.Settings.kaishiOK = True
            Label2.Text = "このソフトウエアはシェアウエアです。試用期間残り " & OpLim & " 日"

        Else                        '-------------------　２度目以降の判定　kaishiOK = True
            Kaishibi = My.Settings.kaishiBI
            Satei = Kaishibi.AddDays(OpLim)
            If Satei < Now() Then
                Label2.Text = "このソフトウエアはシェアウエアです。試用期間を超えています！！"
            Else
                Label2.Text = "このソフトウエアはシェアウエアです。試用期間残り " & _
                                            (-DateDiff(DateInterval.Day, Kaishibi.AddDays(OpLim + 1), Now())) & " 日"
            End If
        End If

        ' The trial ends 15 days after the start date. Once past it, the license dialog opens on
        ' every RsChk call, and most menu actions call RsChk.
        Satei = Kaishibi.AddDays(OpLim)
        If Satei < Now() Then                               '--------試用期間超えの判定

            If My.Settings.PsOk = False Then                    '------PassSailB ok か否か?
                Formライセンスキー.ShowDialog()                    '------料金決済がなされたならば、登録する画面を開く
            End If
        End If                              '--------試用期間超えの判定

    End Sub
    ''' <summary>
    ''' Enter and Leave on the combo show and hide its frame lines; Refresh repaints them at once.
    ''' </summary>
    Private Sub ComboBoxMOTO_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxMOTO.Enter
        LineShape3.Visible = True : LineShape32.Visible = True
        Me.Refresh()
    End Sub

    Private Sub ComboBoxMOTO_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxMOTO.Leave
        LineShape3.Visible = False : LineShape32.Visible = False
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' The grid Enter and Leave handlers work in pairs: Leave stores the current row and clears the
    ''' selection, and Enter reselects the stored row. A missing current cell stores -1, and a
    ''' stored row that no longer exists is caught and ignored.
    ''' </summary>
    Private Sub DataGridView1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataGridView1.Enter
        LineShape2.Visible = True : LineShape22.Visible = True
        Try
            If DataGridView1RC = -1 Then Exit Sub
            DataGridView1.Rows(DataGridView1RC).Selected = True
        Catch ex As Exception
            Err.Clear()
        End Try
    End Sub

    Private Sub DataGridView1_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataGridView1.Leave
        LineShape2.Visible = False : LineShape22.Visible = False
        Try
            DataGridView1RC = DataGridView1.CurrentCell.RowIndex
        Catch ex As Exception
            DataGridView1RC = -1
            Err.Clear()
        End Try
        DataGridView1.ClearSelection()
    End Sub

    ''' <summary>
    ''' Same focus-frame pattern for DataGridView2, using DataGridView2RC, the same index that
    ''' SBNMshitei and the arrow keys use.
    ''' </summary>
    Private Sub DataGridView2_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataGridView2.Enter
        LineShape5.Visible = True : LineShape52.Visible = True
        Try
            If DataGridView2RC = -1 Then Exit Sub
            DataGridView2.Rows(DataGridView2RC).Selected = True
        Catch ex As Exception
            Err.Clear()
        End Try
    End Sub

    Private Sub DataGridView2_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataGridView2.Leave
        LineShape5.Visible = False : LineShape52.Visible = False
        Try
            DataGridView2RC = DataGridView2.CurrentCell.RowIndex
        Catch ex As Exception
            DataGridView2RC = -1
            Err.Clear()
        End Try
        DataGridView2.ClearSelection()
    End Sub
End Class
