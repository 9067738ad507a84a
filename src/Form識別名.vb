' Maintains the 識別名 records in table T1識別名 in one of three modes held in MnuSW2 (追加, 修正, 削除), and
' registers the files found under the chosen folders. Load fills ComboBoxMOTO through CB1get and
' then calls SyokiDsp, which resets the screen and branches on the mode. Add mode prefills the
' next ID and display order. Modify and delete modes load ComboBoxSKBT, and once an entry is
' picked, CBoxSentakuSKBT fills the fields and the grid and snapshots the values into SkbtNM.
' Button2_Click validates the input and dispatches to TuikaSyori, SyuuseiSyori or the delete path;
' add and modify both end in KeisanTouroku, which runs the extraction helper, shows the result in
' DataGridView1 and writes it through ClaDbSubs. Kinshi and KinKai bracket the long operations,
' and database failures set DbErrSw.
Imports System.Text

Public Class Form識別名
    Public Opener As Form 'Opener（FORM2）参照を受け取る
    ''' <summary>
    ''' Helper objects live as long as the form; FormClosing calls Cyudan on the extraction and grid
    ''' helpers and then disposes all six. Several methods index ClaDbSubs lists (KanriDmID,
    ''' SkbtDmID, SkbtCD …) by a combo box SelectedIndex, so those lists must stay aligned with the
    ''' combo items that CB1get and CB2get load.
    ''' </summary>
    Private TxtBoxDragDropFL As New Class共通＿ドラッグドロップ＿フォルダ複数
    Private ClaDbSubs As New Class共通＿DB
    Private obj抽出処理 As New Classファイル名の抽出
    Private obj関連DataGridView As New Class共通＿DataGridView関連
    Private obj雑用 As New Class共通＿雑用
    Private obj識別名 As New Class識別名SUB

    Public MnuSW2 As String ' Form1からは参照のみ ("追加","削除","修正"のいずれか)

    ''' <summary>
    ''' Only ever set to True in this form (on any failed DB call, including a -1 count from RcSu);
    ''' nothing here resets it.
    ''' </summary>
    Public DbErrSw As Boolean = False ' DB取得エラー用SW
    ''' <summary>
    ''' Stays 0 until a managed name is picked in ComboBoxMOTO or loaded by CBoxSentakuSKBT;
    ''' Button2_Click refuses to register while it is 0 or -1.
    ''' </summary>
    Private KanriID As Integer    '管理ID
    Public Skbt2ID As Integer = -1 '識別ID（DataGridView1から飛んできて表示させるデータの識別ID）
    ''' <summary>
    ''' Key of the record being edited; CBoxSentakuSKBT sets it from ClaDbSubs.SkbtCD, and the load,
    ''' update, delete and registration calls all use it as their 識別ID.
    ''' </summary>
    Private SkbtID As Integer     '識別ID
    ''' <summary>
    ''' Snapshot compared as strings against LabelMOTO, TextBoxSKBT, TextBoxFL and the two
    ''' checkboxes' Checked.ToString ("True"/"False") by FormClosing and SyuuseiSyori to detect
    ''' edits.
    ''' </summary>
    Private SkbtNM(4) As String   '識別ID を読み込んだ時点での データ
    '　0:管理名；1:識別名；2:フォルダ指定；3:サブフォルダチェックボックス状態；4:隠しフォルダチェックボックス状態


    Private DataGridView1RC As Integer = -1  '現在のDataGridView1での選択行
    ''' <summary>
    ''' Upper bound used by DGVset when restoring the saved file-name column width: a saved 900
    ''' exceeds 862 and a saved 40 is under 50, so both fall back to Form1.Fairumei0Width.
    ''' </summary>
    Public Genkai2Width As Integer = 862     ' DataGridView1の項目（ファイル名）の最大幅

    ''' <summary>
    ''' Methods that declare their own local ReturnValue hide this field; KeisanTouroku declares
    ''' none, so its DtTbl2Set and PutPassData results land here.
    ''' </summary>
    Dim ReturnValue As Boolean        '抽出処理 | 登録処理（制限数を超えた／SQLエラー／ユーザーによるキャンセル） = True
    ''' <summary>
    ''' Both builders are filled by obj抽出処理.CyuSyori as CRLF-separated lists and emptied in
    ''' KeisanTouroku after they are split into fname3 and Pasfnm3.
    ''' </summary>
    Dim fname As New Text.StringBuilder      '秘匿ファイル移動前のファイル名格納用
    Dim Pasfnm As New Text.StringBuilder     '秘匿ファイル移動後のファイル名格納用
    ''' <summary>
    ''' Split results handed to DtTbl2Set and set back to Nothing once the grid has been filled.
    ''' </summary>
    Dim fname3() As String            '　　　　　　　　　　　〃 
    Dim Pasfnm3() As String           '　　　　　　　　　　　〃


#Region " フォームロード "
    ''' <summary>
    ''' Everything stays disabled while the form is sized over Form1, the helpers are bound and the
    ''' first database read runs; KinKai at the end re-enables the controls whatever the read
    ''' returned.
    ''' </summary>
    Private Sub Form識別名_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Kinshi() '　全てのコントロールを使用禁止に

        ' Setting the designer size as the minimum first means WinForms clamps the following
        ' Form1-based size to at least that; the final line then makes the resulting size the new
        ' minimum.
        MinimumSize = Size                                  'DataGridView1で右クリックメニューを表示すると 最小サイズ以下にリサイズされる。
        Me.Size = Form1.Size
        Me.StartPosition = FormStartPosition.Manual
        Me.Top = Form1.Top + 20
        Me.Left = Form1.Left + 20
        Me.Width = Form1.Width
        Me.Height = Form1.Height
        MinimumSize = Size
        '前処理
        obj関連DataGridView.FormSW = 3
        ' Hands the grid, its context menu, the status controls and ButtonEND to the grid helper,
        ' which KeyDown (MCM2open), CBoxSentakuSKBT (GyouSoSu) and KensakuDGV (SerMoji) later rely
        ' on.
        obj関連DataGridView.Bind(DataGridView1, ContextMenuStrip2, ToolStripMenuItem1, ToolStripMenuItem2, ToolStripMenuItem3, _
                                 Label6, ToolStripProgressBar1, ToolStripStatusLabel1, ButtonEND)

        TxtBoxDragDropFL.Bind(TextBoxFL) 'TextBoxFLをドラッグドロップ受付に
        Label6.Text = ""

        ' The KeyPress and KeyDown handlers below act at form level, so they depend on key preview
        ' being on after this toggle.
        Me.KeyPreview = Not Me.KeyPreview 'KeyPress キー押下イベント横取り用

        ' Showing and repainting before the database reads keeps the disabled form visible while
        ' CB1get and SyokiDsp run.
        Me.Show() '先にフォームを表示してから読込にかかる
        Me.Refresh()                    '⇒ Form1.vbのHanyouKoumoku メソッドの「SaiGetSW = True」の指示を受け
        ' Form1.SaiGetSW is cleared here and set to True again by Button2_Click after each
        ' successful add, modify or delete.
        Form1.SaiGetSW = False

        Dim ReturnValue As Boolean

        ' CB1get returns True on a database failure; only when it succeeds is ComboBoxMOTO made
        ' visible and the mode screen built by SyokiDsp(True).
        ReturnValue = CB1get() '　取得テストの為

        If ReturnValue = True Then '　DBエラーが発生した
        Else

            ComboBoxMOTO.Visible = True
            ReturnValue = SyokiDsp(True)
            If ReturnValue = True Then '　DBエラーが発生した
            Else        'SyokiDsp > CB2get 取得テストの為
            End If
        End If
        KinKai() '　全てのコントロールを使用許可に

    End Sub
#End Region

#Region " フォームShown "
    Private Sub Form管理名_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        Me.Refresh()
    End Sub
#End Region

#Region " フォームKeypress "
    ''' <summary>
    ''' Maps Enter and Escape (KeyChar 13 and 27) to navigation based on the focused control's name
    ''' and the current mode; e.Handled suppresses the system beep.
    ''' </summary>
    Private Sub Form管理名_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress

        ' TextBoxFL is excluded so Enter and Escape keep their normal behaviour while typing
        ' folder paths.
        If TextBoxFL.Focused = False Then
            If e.KeyChar = ChrW(13) Then
                Select Case Me.ActiveControl.Name
                    Case "ComboBoxMOTO"
                        e.Handled = True '音が鳴るのを防ぐ
                        If ComboBoxMOTO.DroppedDown = True Then
                            ComboBoxMOTO.DroppedDown = False
                        Else
                            ' Enter on a closed ComboBoxMOTO opens its list; on an open list it
                            ' closes it, which raises DropDownClosed and so runs CBoxSentakuMOTO.
                            DDMopenMOTO()
                        End If
                    Case "ComboBoxSKBT"
                        e.Handled = True '音が鳴るのを防ぐ
                        If ComboBoxSKBT.DroppedDown = True Then
                            ComboBoxSKBT.DroppedDown = False
                        Else
                            DDMopenSKBT()
                        End If
                    Case "TextBoxSKBT"
                        e.Handled = True '音が鳴るのを防ぐ
                        TextBoxFL.Focus() ' フォーカスをTextBoxFLへ移動
                        TextBoxFL.SelectionStart = TextBoxFL.TextLength
                End Select
            End If

            ' Escape steps back one level: from the entry fields it rebuilds the mode screen with
            ' SyokiDsp(False), which skips reloading ComboBoxSKBT; from the selection lists in
            ' modify or delete mode it closes the form; in add mode it closes from TextBoxSKBT but
            ' does nothing in ComboBoxSKBT.
            If e.KeyChar = ChrW(27) Then
                Select Case Me.ActiveControl.Name
                    Case "ComboBoxSKBT"
                        e.Handled = True '音が鳴るのを防ぐ
                        Select Case MnuSW2
                            Case "追加"
                            Case "修正"
                                Me.Close()
                            Case "削除"
                                Me.Close()
                        End Select
                    Case "TextBoxSKBT"
                        e.Handled = True '音が鳴るのを防ぐ
                        Select Case MnuSW2
                            Case "追加"
                                Me.Close()
                            Case "修正"
                                SyokiDsp(False)
                            Case "削除"
                                SyokiDsp(False)
                        End Select
                    Case "TextBoxFL", "CheckBoxSUBDR", "CheckBoxKAKUSHI", "Button1FL", "Button2FL", "DataGridView1"
                        e.Handled = True '音が鳴るのを防ぐ
                        SyokiDsp(False)
                    Case "Button1", "Button2", "ButtonEND"
                        e.Handled = True '音が鳴るのを防ぐ
                        Select Case MnuSW2
                            Case "追加"
                                TextBoxSKBT.Select()
                                Me.ActiveControl = TextBoxSKBT
                            Case "修正"
                                SyokiDsp(False)
                            Case "削除"
                                SyokiDsp(False)
                        End Select
                End Select
            End If
        End If

    End Sub
#End Region

#Region " フォームキー操作 "
    ''' <summary>
    ''' Enter on a grid cell opens the grid helper's context menu at a position computed from the
    ''' layout rather than from the mouse.
    ''' </summary>
    Private Sub Form1_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        If e.KeyCode = Keys.Enter Then
            Dim R As Integer        '行の高さ補正
            Dim X As Integer        'X座標
            Dim Y As Integer        'Y座標
            Select Case Me.ActiveControl.Name
                Case "DataGridView1"
                    e.Handled = True ' 音が鳴るのを防ぐ
                    Dim Col As Integer      '列
                    Dim Row As Integer      '行
                    ' CurrentCell is Nothing when the grid is empty, so reading RowIndex throws
                    ' and the key is ignored.
                    Try
                        Row = DataGridView1.CurrentCell.RowIndex
                        Col = DataGridView1.CurrentCell.ColumnIndex
                    Catch ex As Exception
                        Err.Clear()
                        Exit Sub
                    End Try
                    DataGridView1.CurrentCell = DataGridView1.Item(Col, Row)
                    ' Example: with GroupBox3.X 10, grid X 5, row headers 25 and column 1 at 300,
                    ' X = 20 + 10 + 5 + 25 + 300 = 360; Y adds 48, GroupBox2.Y, the grid's Y and
                    ' one row height in the same way.
                    X = 20 + GroupBox3.Location.X + DataGridView1.Location.X + DataGridView1.RowHeadersWidth + DataGridView1.Columns(1).Width
                    Y = 48 + GroupBox2.Location.Y + DataGridView1.Location.Y + DataGridView1.RowTemplate.Height
                    ' Passed to MCM2open as a negative offset of two row heights, e.g. -44 for
                    ' 22-pixel rows.
                    R = -DataGridView1.RowTemplate.Height * 2
                    obj関連DataGridView.MCM2open(Col, Row, X, Y, R)
            End Select
        End If


    End Sub
#End Region

#Region " 終了 "
    Private Sub ButtonEND_Click(sender As System.Object, e As System.EventArgs) Handles ButtonEND.Click
        Me.Close()
    End Sub
#End Region

#Region " フォームを閉じる直前 "
    ''' <summary>
    ''' In modify mode, any difference from the SkbtNM snapshot asks before discarding edits; the
    ''' default button is No, and No cancels the close before anything is saved or disposed.
    ''' </summary>
    Private Sub Form管理名_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim dr As DialogResult
        If MnuSW2 = "修正" Then
            If SkbtNM(0) = LabelMOTO.Text And SkbtNM(1) = TextBoxSKBT.Text And SkbtNM(2) = TextBoxFL.Text _
                And SkbtNM(3) = CheckBoxSUBDR.Checked.ToString And SkbtNM(4) = CheckBoxKAKUSHI.Checked.ToString Then
            Else
                dr = MessageBox.Show("変更箇所が有りますが、登録せずに戻りますか？", "登録せずに戻りますか？", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                If dr = DialogResult.No Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If
        End If
        ' DataGridView1の項目（フォルダ）の幅
        Try
            ' Column 1 width is saved to My.Settings.Fairumei2Width only when the grid has
            ' columns; any exception is swallowed so the helpers are still stopped and disposed.
            If DataGridView1.Columns.Count > 1 Then My.Settings.Fairumei2Width = DataGridView1.Columns(1).Width
        Catch ex As Exception
            Err.Clear()
        End Try
        ' Cyudan is called on both working helpers before any helper is disposed.
        obj関連DataGridView.Cyudan()
        obj抽出処理.Cyudan()

        obj識別名.Dispose()
        obj雑用.Dispose()
        obj関連DataGridView.Dispose()
        obj抽出処理.Dispose()
        ClaDbSubs.Dispose()             'Dispose(True)より後に実行する
        TxtBoxDragDropFL.Dispose()
    End Sub
#End Region

#Region " ボタン1 [キャンセル] "
    ''' <summary>
    ''' [キャンセル] discards the edits by rebuilding the current mode's screen, including a fresh reload
    ''' of ComboBoxSKBT in modify and delete modes.
    ''' </summary>
    Private Sub Button1_Click_1(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        SyokiDsp(True)
    End Sub
#End Region

#Region " 初期状態表示 "
    ''' <summary>
    ''' Clears every field, disables the inputs and resets the SkbtNM snapshot, then builds the
    ''' screen for MnuSW2; sw = True also reloads ComboBoxSKBT in modify and delete modes. Returns
    ''' True only when that reload fails, otherwise False.
    ''' </summary>
    Private Function SyokiDsp(sw As Boolean) As Boolean

        Dim ReturnValue As Boolean
        '識別ID枠クリア
        Label7.Text = ""
        '表示順枠クリア
        Label3.Text = ""
        '関連付ける管理名クリア
        '*****************************ComboBoxMOTO と ComboBoxSKBTスワップ中***************************
        ComboBoxMOTO.Enabled = False '関連付ける 管理名の追加で選択
        '　　↑　ドロップダウンされた状態では↓ComboBoxSKBT.Leaveが発生しないので上の行にLabelMOTO.Textも移動
        LineShape3.Visible = False
        LabelMOTO.Text = ""
        ' Snapshot entries are reset along with their controls so a later comparison starts from
        ' the cleared screen.
        SkbtNM(0) = LabelMOTO.Text
        '*********************************************************************************************
        ComboBoxSKBT.Visible = False
        LineShape1.Visible = False
        LineShape12.Visible = False

        TextBoxSKBT.Text = ""
        SkbtNM(1) = TextBoxSKBT.Text
        TextBoxSKBT.Enabled = False
        TextBoxSKBT.BackColor = Color.LightYellow
        'フォルダ指定クリア
        TextBoxFL.Text = ""
        SkbtNM(2) = TextBoxFL.Text
        TextBoxFL.Enabled = False
        TextBoxFL.BackColor = Color.LightYellow
        LineShape5.Visible = False
        LineShape52.Visible = False
        'サブフォルダも処理対象の初期値
        '関連付ける 管理名の追加で一度選択されていると必要。
        CheckBoxSUBDR.Enabled = False
        ' The checkboxes keep whatever state they had, so the snapshot records their current value
        ' rather than a fixed default.
        SkbtNM(3) = CheckBoxSUBDR.Checked.ToString
        CheckBoxSUBDR.Visible = True
        '隠しフォルダも処理対象の初期値
        '関連付ける 管理名の追加で一度選択されていると必要。
        CheckBoxKAKUSHI.Enabled = False
        SkbtNM(4) = CheckBoxKAKUSHI.Checked.ToString
        CheckBoxKAKUSHI.Visible = True
        Button1FL.Enabled = False
        Button2FL.Enabled = False
        DataGridView1.Enabled = False
        'DataGridView1の中身消し
        DataGridView1.Columns.Clear()
        Label6.Text = ""
        LineShape2.Visible = False
        LineShape22.Visible = False

        ToolStripProgressBar1.Visible = False

        Select Case MnuSW2
            Case "追加"
                tuika_m()
            Case Else
        End Select

        Select Case MnuSW2
            Case "修正"
                If sw = True Then
                    ' CB2get ends with KinKai, which re-enables Button1 and Button2; syuusei_m and
                    ' sakujyo_m run afterwards and disable them again, so this order matters.
                    ReturnValue = CB2get()
                    If ReturnValue = True Then                 ' DBエラーが発生した
                        SyokiDsp = True
                    End If
                End If
            Case Else
        End Select
        Select Case MnuSW2
            Case "修正"
                syuusei_m()
                ' Skbt2ID is -1 unless set from outside before the form opens; a preset ID selects
                ' that record directly instead of opening the list.
                If Skbt2ID = -1 Then
                    DDMopenSKBT()
                Else
                    CBoxSentakuSKBT(Skbt2ID)
                    ' Reset so the next SyokiDsp in modify mode shows the selection list again.
                    Skbt2ID = -1
                    ToolStripStatusLabel1.Text = "登録ボタンを押すと再登録が出来ます。（関連するフォルダを修正や削除した場合は、フォルダ指定も修正して下さい）"
                End If

            Case Else
        End Select

        Select Case MnuSW2
            Case "削除"
                If sw = True Then
                    ReturnValue = CB2get()
                    If ReturnValue = True Then                 ' DBエラーが発生した
                        SyokiDsp = True
                    End If
                End If
            Case Else
        End Select

        Select Case MnuSW2
            Case "削除"
                sakujyo_m()
                DDMopenSKBT()
            Case Else
        End Select
    End Function
#End Region

#Region " 追加時 初期状態表示 "
    ''' <summary>
    ''' Add mode: shows the next ID and display order, enables all inputs with default checkbox
    ''' states and opens the managed-name list.
    ''' </summary>
    Private Sub tuika_m()                          '関連付ける管理名選択 ↓
        Me.Text = "識別名の追加"
        Button2.Text = "登録 (&R)"

        Dim MAXID As Integer
        Dim MAXHYO As Integer
        Dim SQLtxt As String
        '識別ID枠に次の番号表示
        SQLtxt = "Select MAX(識別ID) From T1識別名"
        MAXID = ClaDbSubs.RcSu(SQLtxt, "T1識別名")
        ' Next ID is the current maximum plus one, zero-padded to five digits: a maximum of 41
        ' shows "00042".
        Label7.Text = String.Format("{0:00000}", MAXID + 1)
        '表示順枠に次の番号表示
        MAXHYO = ClaDbSubs.HyoujiMax("T1識別名", "表示順")
        ' Label3's text is later written as-is into the 表示順 column by TuikaDb.
        Label3.Text = String.Format("{0:00000}", MAXHYO + 1)

        ComboBoxMOTO.Enabled = True '関連付ける 管理名の追加で選択


        LineShape3.Visible = False


        '識別名（SKBT）表示ON
        ComboBoxSKBT.Visible = False
        LineShape1.Visible = False

        TextBoxSKBT.Enabled = True
        TextBoxSKBT.BackColor = Color.White

        TextBoxFL.Enabled = True
        TextBoxFL.BackColor = Color.White
        'サブフォルダも処理対象の初期値
        '関連付ける 管理名の追加で一度選択されていると必要。
        CheckBoxSUBDR.Enabled = True
        CheckBoxSUBDR.Visible = True
        ' Setting SUBDR to True raises CheckBoxSUBDR_CheckedChanged when its value changes, and
        ' only then is KAKUSHI set to False, so the handler cannot leave it checked.
        CheckBoxSUBDR.Checked = True
        '隠しフォルダも処理対象の初期値
        '関連付ける 管理名の追加で一度選択されていると必要。
        CheckBoxKAKUSHI.Enabled = True
        CheckBoxKAKUSHI.Visible = True
        CheckBoxKAKUSHI.Checked = False
        Button1FL.Enabled = True
        Button2FL.Enabled = True
        DataGridView1.Enabled = True
        ToolStripStatusLabel1.ForeColor = Color.Black '塗りつぶし色
        ToolStripStatusLabel1.Text = "関連付ける 管理名をリストから選択してください。(後からでも変更出来ます)"

        Button1.Enabled = True
        Button2.Enabled = True
        ButtonEND.Enabled = True

        DDMopenMOTO()
    End Sub
#End Region

#Region " 修正時 初期状態表示 "
    ''' <summary>
    ''' Modify mode: shows the record list and keeps both action buttons off until a record is
    ''' chosen in CBoxSentakuSKBT.
    ''' </summary>
    Private Sub syuusei_m()

        Me.Text = "識別名の修正"
        Button2.Text = "登録 (&R)"
        '関連付ける管理名ドロップダウンリスト（修正不可なので非表示・初期値のみ）
        '割当関連フレーム表示
        '識別名（SKBT）表示ON
        ComboBoxSKBT.Visible = True
        LineShape1.Visible = True

        ToolStripStatusLabel1.ForeColor = Color.Black '塗りつぶし色
        ToolStripStatusLabel1.Text = "修正したい 識別名を 選択してください。"

        Button1.Enabled = False
        Button2.Enabled = False
        ButtonEND.Enabled = True

    End Sub
#End Region

#Region " 削除時 初期状態表示 "
    ''' <summary>
    ''' Delete mode: same layout as modify mode, but Button2 becomes the delete action.
    ''' </summary>
    Private Sub sakujyo_m()
        Me.Text = "識別名の削除"
        Button2.Text = "削除 (&D)"
        '関連付ける管理名ドロップダウンリスト（削除不可なので非表示・初期値のみ）
        '割当関連フレーム表示
        '識別名（SKBT）表示ON
        ComboBoxSKBT.Visible = True
        LineShape1.Visible = True

        ToolStripStatusLabel1.ForeColor = Color.Black '塗りつぶし色
        ToolStripStatusLabel1.Text = "削除したい 識別名を 選択してください。"

        Button1.Enabled = False
        Button2.Enabled = False
        ButtonEND.Enabled = True
    End Sub
#End Region

#Region " Combobox 1 読込"
    ''' <summary>
    ''' Returns True and sets DbErrSw when ClaDbSubs.DbGetSqlComboBox fails to fill ComboBoxMOTO;
    ''' otherwise returns False.
    ''' </summary>
    Private Function CB1get() As Boolean
        CB1get = False              '処理結果 = True

        Dim ReturnValue As Boolean          'ファンクション戻り

        ReturnValue = ClaDbSubs.DbGetSqlComboBox(0, ComboBoxMOTO)
        If ReturnValue = True Then         '問題発生の場合
            CB1get = True                   '処理中断SW = ON
            DbErrSw = True
            Exit Function                   '終了
        End If

    End Function
#End Region

#Region " Combobox 1 選択"
    ''' <summary>
    ''' Runs when the managed-name list closes; with no selection (index -1) nothing changes.
    ''' </summary>
    Private Sub CBoxSentakuMOTO()
        Dim Sentaku As Integer

        Sentaku = ComboBoxMOTO.SelectedIndex
        If Sentaku = -1 Then
            Exit Sub
        End If
        ' The selected index is mapped to a managed ID through ClaDbSubs.KanriDmID, and the label
        ' shows the name passed through fStrCut with 62.
        KanriID = ClaDbSubs.KanriDmID(Sentaku)
        LabelMOTO.Text = ClaDbSubs.fStrCut(ClaDbSubs.KanriMei(Sentaku), 62)
        ' The choice is saved to My.Settings.KanriID.
        My.Settings.KanriID = KanriID '最後に選択された KanriIDを保存
        Application.DoEvents()
        TextBoxSKBT.Select()
        ToolStripStatusLabel1.Text = ""
        Select Case MnuSW2
            Case "追加"
                ToolStripStatusLabel1.Text = "登録したい リムーバブルメディア（HDD や DVD-R など）の識別名（適当に決めて）を入力してください。"
            Case Else
        End Select

    End Sub
#End Region

#Region " Combobox 2 読込 "
    ''' <summary>
    ''' Reloads ComboBoxSKBT with the controls disabled; returns True and sets DbErrSw on failure.
    ''' </summary>
    Private Function CB2get() As Boolean
        Call Kinshi() '　全てのコントロールを使用禁止に
        CB2get = False              '処理結果 = True

        Dim ReturnValue As Boolean          'ファンクション戻り

        ReturnValue = ClaDbSubs.DbGetSql2ComboBox(1, ComboBoxSKBT)
        If ReturnValue = True Then         '問題発生の場合
            CB2get = True                   '処理中断SW = ON
            DbErrSw = True
        End If
        Call KinKai() '　全てのコントロールを使用可能に

    End Function
#End Region

#Region " Combobox 2 選択"
    ''' <summary>
    ''' Loads the record whose list ID equals IDNo into the fields and fills the grid from T2 data,
    ''' then enables editing (modify) or points to the delete button (delete). Setting CheckBoxSUBDR
    ''' raises its CheckedChanged handler, so CheckBoxKAKUSHI must be assigned after it to keep the
    ''' stored value.
    ''' </summary>
    Private Sub CBoxSentakuSKBT(ByVal IDNo As Integer)
        Call Kinshi() '　全てのコントロールを使用禁止に
        Dim ReturnValue As Boolean          'ファンクション戻り
        Dim Sentaku As Integer = -1
        Dim i As Integer
        Dim StartRow As Integer

        ' The loop runs to SkbtSu inclusive; if several entries match, the last one wins for both
        ' SkbtID and Sentaku.
        For i = 0 To ClaDbSubs.SkbtSu
            If ClaDbSubs.SkbtDmID(i) = IDNo Then
                SkbtID = ClaDbSubs.SkbtCD(i)
                Sentaku = i
            End If
        Next
        '識別名が削除された場合の対応
        If Sentaku = -1 Then
            ' No match (the record is no longer in the loaded lists) returns to the selection
            ' screen with the list reopened.
            Call syuusei_m()
            DDMopenSKBT()
        Else
            '識別ID枠に次の番号表示
            Label7.Text = ClaDbSubs.SkbtCD(Sentaku)
            '表示順枠に次の番号表示
            Label3.Text = ClaDbSubs.SkbtJyun(Sentaku)
            '識別名（SKBT）表示ON
            TextBoxSKBT.Text = ClaDbSubs.SkbtMei(Sentaku)
            ' フォルダ指定表示
            TextBoxFL.Text = ClaDbSubs.SkbtFold(Sentaku)
            ' チェックボックス（サブフォルダも処理対象）指定表示
            CheckBoxSUBDR.Checked = ClaDbSubs.SkbtSubDr(Sentaku)
            ' チェックボックス（隠しフォルダも処理対象）指定表示
            CheckBoxKAKUSHI.Checked = ClaDbSubs.SkbtKakushi(Sentaku)

            '関連付ける管理名表示
            KanriID = ClaDbSubs.SkbtKanri(Sentaku)
            ' The managed name is looked up from the record's 管理ID with KanriIDsearch, not from
            ' the ComboBoxMOTO selection.
            LabelMOTO.Text = ClaDbSubs.fStrCut(ClaDbSubs.KanriIDsearch(KanriID), 62)

            ComboBoxSKBT.Visible = False
            LineShape1.Visible = False

            Button1.Enabled = True
            Button2.Enabled = True

            ToolStripStatusLabel1.Text = "データ読み込み中・・・"
            Application.DoEvents()

            'データ取得（別クラス処理）
            Dim WKTBL As New DataTable

            ' Returns True on a database error, which closes the form; StartRow is passed in but
            ' not read afterwards here.
            ReturnValue = ClaDbSubs.GetT2PassData(SkbtID, WKTBL, StartRow)        'エラーの場合True

            If ReturnValue = True Then                      'DBエラー発生
                Me.Close()
            Else
                ' The grid binds to a copy, so clearing WKTBL afterwards leaves the displayed rows
                ' intact; DGVset must follow the binding because it addresses columns 0–11.
                DataGridView1.DataSource = WKTBL.Copy
                DGVset()
                WKTBL.Clear()
                ' Starts the remembered row at the top for the next time the grid gets focus.
                DataGridView1RC = 0
                obj関連DataGridView.GyouSoSu(DataGridView1RC)
                DataGridView1.ClearSelection()
            End If

        End If
        KinKai() '　全てのコントロールを使用可能に
        ToolStripStatusLabel1.Text = ""
        Select Case MnuSW2
            Case "修正"
                ComboBoxMOTO.Enabled = True
                ' Snapshot taken right after loading, so FormClosing and SyuuseiSyori compare the
                ' edits against these values.
                SkbtNM(0) = LabelMOTO.Text
                TextBoxSKBT.Enabled = True
                TextBoxSKBT.BackColor = Color.White
                SkbtNM(1) = TextBoxSKBT.Text
                TextBoxFL.Enabled = True
                TextBoxFL.BackColor = Color.White
                SkbtNM(2) = TextBoxFL.Text
                CheckBoxSUBDR.Enabled = True
                SkbtNM(3) = CheckBoxSUBDR.Checked.ToString
                CheckBoxKAKUSHI.Enabled = True
                SkbtNM(4) = CheckBoxKAKUSHI.Checked.ToString
                DataGridView1.Enabled = True

                ' An unchecked subfolder option forces the hidden-folder option on and locks it,
                ' matching CheckBoxSUBDR_CheckedChanged.
                If CheckBoxSUBDR.Checked = True Then
                Else
                    CheckBoxKAKUSHI.Checked = True
                    CheckBoxKAKUSHI.Enabled = False
                End If
                Button1FL.Enabled = True
                Button2FL.Enabled = True
                ToolStripStatusLabel1.Text = "修正後に 登録ボタンを 押して下さい。"
                TextBoxSKBT.Select()
            Case Else
        End Select

        Select Case MnuSW2
            Case "削除"
                ToolStripStatusLabel1.Text = "削除ボタンを押すと削除されます。"
                Button1.Select()
            Case Else
        End Select
    End Sub
#End Region

#Region " サブフォルダも処理対象 チェック状態が変わったら"
    ''' <summary>
    ''' Keeps the two options linked: with subfolders on, the hidden option is reset to off and
    ''' editable; with subfolders off, it is forced on and locked.
    ''' </summary>
    Private Sub CheckBoxSUBDR_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CheckBoxSUBDR.CheckedChanged
        If CheckBoxSUBDR.Checked = True Then
            ' 隠しフォルダも処理対象 のチェックをはずし（使用可能に）
            CheckBoxKAKUSHI.Checked = False
            CheckBoxKAKUSHI.Enabled = True
        Else '　サブフォルダ対象外なので隠しフォルダ対象もオフ
            CheckBoxKAKUSHI.Checked = True
            CheckBoxKAKUSHI.Enabled = False
        End If
    End Sub
#End Region

#Region " 表示メッセージクリア "
    Private Sub TextBoxSKBT_LostFocus(sender As Object, e As System.EventArgs) Handles TextBoxSKBT.LostFocus
        ToolStripStatusLabel1.Text = ""
    End Sub

    Private Sub Button2_GotFocus(sender As Object, e As System.EventArgs) Handles Button2.GotFocus
        ToolStripStatusLabel1.Text = ""
    End Sub

#End Region

#Region " ボタン2 [登録]"
    ''' <summary>
    ''' Shared entry for add, modify and delete: checks the managed name and a non-blank name (not
    ''' for delete), runs the mode's work, and on success raises Form1.SaiGetSW and rebuilds the
    ''' screen.
    ''' </summary>
    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        Dim ReturnValue As Boolean
        '①未入力時処理
        '関連付ける管理名未入力
        If KanriID = 0 Or KanriID = -1 Then
            ' KanriID 0 is the field's untouched value, so this catches a managed name never being
            ' picked.
            MessageBox.Show("管理名を選択して下さい。", "管理名が選択されていません。", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            If ComboBoxMOTO.DroppedDown = True Then
                ComboBoxMOTO.DroppedDown = False
            Else
                DDMopenMOTO()
            End If
            Exit Sub
        End If
        '識別名未入力
        If MnuSW2 = "削除" Then
        Else
            ' Trim makes an all-space name count as blank.
            If Trim(TextBoxSKBT.Text) = "" Then
                MessageBox.Show("識別名が空白です。", "識別名に空白は登録できません。", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                TextBoxSKBT.Select()
                Exit Sub
            End If
        End If


        ' Each branch returns early on failure, leaving the screen as it is so the user can
        ' correct the input.
        Select Case MnuSW2
            Case "追加"
                ReturnValue = TuikaSyori()
                If ReturnValue = True Then
                    ToolStripStatusLabel1.Text = ""
                    Exit Sub
                End If
                MessageBox.Show("[識別名] [" + TextBoxSKBT.Text + "]を　追加しました。", "追加完了")
            Case "修正"
                Dim strMSG As String = ""
                ReturnValue = SyuuseiSyori(strMSG)
                If ReturnValue = True Then
                    ToolStripStatusLabel1.Text = ""
                    Exit Sub
                End If
                MessageBox.Show(strMSG, "修正完了")
            Case "削除"
                Dim myResult As DialogResult
                ' Default button is Cancel. Yes also removes related file information via DelT4,
                ' No deletes only the record and its own tables, and Cancel does nothing.
                myResult = MessageBox.Show("ファイル名の 別名の入力が消えてしまうと困る場合、「いいえ」 を選択して下さい。" +
                                           vbCr + "（通常は「いいえ」を選択して下さい。）" +
                                           vbCr + vbCr + "注意・他の「識別名」データに登録しているファイルに同じ物が有るとそちらも消えるので" +
                                            vbCr + "　　通常は「いいえ」を選択して下さい。" +
                                           vbCr + vbCr + "（ はい:ファイルの情報も削除する , いいえ:ファイルの情報は残す , キャンセル:何もせず戻る ）" _
                                           , "ファイルの情報も削除しますか？", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button3)
                If myResult = DialogResult.Yes Then 'T2パスデータと関連するT5T6T7の全ての情報を削除 , .Cancel = True
                    ToolStripStatusLabel1.Text = "削除 処理中・・・"
                    Application.DoEvents()
                    ' DelT4 runs first; if it fails, SakujyoSyori is not reached and nothing else
                    ' is deleted here.
                    ReturnValue = ClaDbSubs.DelT4(SkbtID) 'T4選択解除に ⇒ SakujyoSyori()
                    If ReturnValue = True Then
                        ToolStripStatusLabel1.Text = ""
                        Exit Sub
                    End If
                    ReturnValue = SakujyoSyori() 'T1識別名・T2パス・T3フォルダを削除
                    If ReturnValue = True Then
                        ToolStripStatusLabel1.Text = ""
                        Exit Sub
                    End If
                    ToolStripStatusLabel1.Text = ""
                    MessageBox.Show("[識別名] [" + TextBoxSKBT.Text + "]を　削除しました。", "完全削除完了")
                ElseIf myResult = DialogResult.Cancel Then
                    ToolStripStatusLabel1.Text = ""
                    Exit Sub
                Else
                    ReturnValue = SakujyoSyori() 'T1識別名・T2パス・T3フォルダを削除
                    If ReturnValue = True Then
                        ToolStripStatusLabel1.Text = ""
                        Exit Sub
                    End If
                    ToolStripStatusLabel1.Text = ""
                    MessageBox.Show("[識別名] [" + TextBoxSKBT.Text + "]を　削除しました。", "削除完了")
                End If
        End Select
        ' Reached only after a successful add, modify or delete; the reload with sw = True
        ' refreshes ComboBoxSKBT with the changed data.
        Form1.SaiGetSW = True
        ReturnValue = SyokiDsp(True)
        ToolStripStatusLabel1.Text = ""
    End Sub
#End Region

#Region " ボタン2 選択時処理 追加 "

    ''' <summary>
    ''' Returns True on any failure: blank name, duplicate name, count query error, invalid folder
    ''' text, insert error or registration error. The insert happens before registration, so a
    ''' failure in KeisanTouroku comes after T1識別名 already has the new row.
    ''' </summary>
    Private Function TuikaSyori() As Boolean
        Dim ReturnValue As Boolean        ' 確認サブルーチン戻り値
        Dim ErrorOccured As Boolean = False

        '②入力時処理
        '識別名が設定済みか否か 追加の場合
        '(未入力は既に処理されている)
        If Trim(TextBoxSKBT.Text) = "" Then
            MessageBox.Show("識別名が空白です。", "識別名に空白は登録できません。", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ErrorOccured = True
            TextBoxSKBT.Select()
        Else
            ' Counts existing rows with the same trimmed name; FixForSQL is applied to the text
            ' before it is embedded in the query.
            Dim SQLtxt As String = "Select COUNT(*) From T1識別名 Where 識別名 = '" + ClaDbSubs.FixForSQL(Trim(TextBoxSKBT.Text)) + "' "
            '読込順と表示順指定の格納ミスをデータ入力・訂正場合の同名登録を防ぐ。
            Dim Rcsu As Integer = ClaDbSubs.RcSu(SQLtxt, "T1識別名")
            ' RcSu returning -1 is treated as a database error, and any count above 0 as a
            ' duplicate.
            If Rcsu = -1 Then
                ErrorOccured = True
                DbErrSw = True
            ElseIf Rcsu > 0 Then
                MessageBox.Show("[識別名] [" + TextBoxSKBT.Text + "]は、登録済みです。", "登録済", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ErrorOccured = True
                TextBoxSKBT.Select()
            Else
                Dim FL3() As String = Nothing  ' フォルダ指定 複数チェック結果
                Dim BS3() As String = Nothing  ' フォルダ指定 複数チェック結果

                ' DirTxtChk validates TextBoxFL and returns the folder list in FL3 and a second
                ' list in BS3; both go to KeisanTouroku.
                ReturnValue = obj識別名.DirTxtChk(TextBoxFL, "フォルダ指定", "フォルダ", FL3, BS3)        'エラーが有った場合 = True
                If ReturnValue = True Then
                    ErrorOccured = True
                Else
                    ToolStripStatusLabel1.Text = "追加 処理中・・・"
                    Call Kinshi() '　全てのコントロールを使用禁止に

                    ' The T1 row must exist before KeisanTouroku writes file data under SkbtID.
                    ReturnValue = TuikaDb()                 'T3フォルダにキーコードを付加したフォルダ指定データを書き込み
                    If ReturnValue = True Then
                        ErrorOccured = True
                    Else
                        ReturnValue = KeisanTouroku(FL3, BS3)   '同名のファイルがないか処理・決められた再登録制限数内の数かをチェック
                        If ReturnValue = True Then
                            ErrorOccured = True
                        End If
                    End If
                    Call KinKai() '　全てのコントロールを使用可能に
                    ToolStripStatusLabel1.Text = ""
                End If
            End If
        End If
        TuikaSyori = ErrorOccured
    End Function
#End Region

#Region " ボタン2 追加 DB書き込み関連"

    ''' <summary>
    ''' Returns True and sets DbErrSw if the insert fails.
    ''' </summary>
    Private Function TuikaDb() As Boolean
        Dim ReturnValue As Boolean
        Dim ErrorOccured As Boolean = False
        'form1にも有り
        '識別ID割り出し（T1識別名の書き込みの為）
        Dim SQLtxt1 As String = "Select MAX(識別ID) From T1識別名"
        '指定フォルダ（T3フォルダの書き込みの為）
        Dim Txtstr0 As String = ClaDbSubs.FixForSQL(Trim(TextBoxSKBT.Text))  ' 識別名
        Dim Txtstr1 As String = ClaDbSubs.FixForSQL(Trim(TextBoxFL.Text))    ' フォルダ指定
        ' The column list starts with 識別ID while SQLtxt3 starts with a comma, so the ID value is
        ' left for DbCmmInSQL to place between the two parts, using the MAX query in SQLtxt1 and
        ' SkbtID.
        Dim SQLtxt2 As String = "Insert Into T1識別名 " + _
                                "(識別ID,識別名,表示順,登録日時,更新日時,フォルダ指定,管理ID,サブフォルダ,隠しフォルダ) " + _
                                "Values("

        Dim SQLtxt3 As String
        ' Values follow the column order: quoted name, Label3's display order unquoted,
        ' registration and update time from Now.ToString() in the current culture format, quoted
        ' folder text, KanriID, then CStr of each checkbox, which yields the words True or False.
        SQLtxt3 = ",'" + Txtstr0 + "'," + _
             Label3.Text + _
             ",'" + Now.ToString() + _
             "','" + Now.ToString() + _
             "','" + Txtstr1 + "'," + _
              CStr(KanriID) + "," + _
              CStr(CheckBoxSUBDR.Checked) + "," + _
              CStr(CheckBoxKAKUSHI.Checked) + _
             ") "

        ReturnValue = ClaDbSubs.DbCmmInSQL(SQLtxt1, SQLtxt2, SQLtxt3, SkbtID)
        If ReturnValue = True Then
            ErrorOccured = True
            DbErrSw = True
        End If
        TuikaDb = ErrorOccured                   '結果を返す
    End Function
#End Region

#Region " ボタン2 選択時処理 修正 "
    ''' <summary>
    ''' Modify path: checks for a blank name, checks duplicates only when the name changed, runs the
    ''' drive-letter check when the folder text is unchanged, then validates the folders, updates T1
    ''' and re-registers the files. strMSG receives the text for the completion message.
    ''' </summary>
    Private Function SyuuseiSyori(ByRef strMSG As String) As Boolean
        Dim ReturnValue As Boolean        ' 確認サブルーチン戻り値
        Dim ErrorOccured As Boolean = False

        '②入力時処理
        '識別名が設定済みか否か 修正の場合
        '(未入力は既に処理されている)
        If Trim(TextBoxSKBT.Text) = "" Then
            MessageBox.Show("識別名が空白です。", "識別名に空白は登録できません。", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ErrorOccured = True
            TextBoxSKBT.Select()
        Else
            ' With nothing changed, the message is just the name; a change in any of the five
            ' snapshot fields adds the "修正を行いました" text.
            If SkbtNM(0) = LabelMOTO.Text And SkbtNM(1) = TextBoxSKBT.Text And SkbtNM(2) = TextBoxFL.Text _
                    And SkbtNM(3) = CheckBoxSUBDR.Checked.ToString And SkbtNM(4) = CheckBoxKAKUSHI.Checked.ToString Then
                strMSG = "[識別名] [" + TextBoxSKBT.Text + "]"
            Else
                strMSG = "[識別名] [" + TextBoxSKBT.Text + "]の修正を行いました。"
            End If
            If SkbtNM(1) = TextBoxSKBT.Text Then                    '修正時 識別名が変わっていない場合）
            Else
                ' A rename replaces the message built above with the old-to-new text, prefixed by
                ' two line breaks.
                strMSG = vbCr + vbCr + "[識別名] [" + SkbtNM(1) + "]を" + vbCr + vbCr + "[識別名] [" + TextBoxSKBT.Text + "]へ変更しました。"
                Dim SQLtxt As String = "Select COUNT(*) From T1識別名 Where 識別名 = '" + ClaDbSubs.FixForSQL(Trim(TextBoxSKBT.Text)) + "' "
                '読込順と表示順指定の格納ミスをデータ入力・訂正場合の同名登録を防ぐ。
                Dim Rcsu As Integer = ClaDbSubs.RcSu(SQLtxt, "T1識別名")
                If Rcsu = -1 Then
                    SyuuseiSyori = True
                    DbErrSw = True
                    Exit Function
                End If
                If Rcsu > 0 Then
                    MessageBox.Show("[識別名] [" + TextBoxSKBT.Text + "]は、登録済みです。", "登録済", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    SyuuseiSyori = True
                    TextBoxSKBT.Select()
                    Exit Function
                End If
            End If
            ' DraivCdChk runs only when the folder text matches the snapshot; its True result
            ' stops the update whether it reported an error or a drive-letter addition.
            If SkbtNM(2) = TextBoxFL.Text Then        'フォルダ指定が編集されていない場合 ドライブレターチェック
                ReturnValue = obj識別名.DraivCdChk(SkbtID, TextBoxFL)    'ドライブレターチェック値書き換え
                If ReturnValue = True Then   'エラーの場合 OR ドライブレター追加（'DrvLtrTuika = True）の場合処理を停止
                    SyuuseiSyori = True
                    Exit Function
                End If
            End If

            Application.DoEvents()

            Dim FL3() As String = Nothing  ' フォルダ指定 複数チェック結果
            Dim BS3() As String = Nothing  ' フォルダ指定 複数チェック結果

            ' The folders are validated again here even when unchanged, because KeisanTouroku
            ' needs the FL3 and BS3 lists.
            ReturnValue = obj識別名.DirTxtChk(TextBoxFL, "フォルダ指定", "フォルダ", FL3, BS3)        'エラーが有った場合 = True
            If ReturnValue = True Then
                ErrorOccured = True
            Else
                ToolStripStatusLabel1.Text = "再登録 処理中・・・"
                Call Kinshi() '　全てのコントロールを使用禁止に

                ' T1 is updated before registration, so a later failure in KeisanTouroku leaves
                ' the new values already stored.
                ReturnValue = SyuuseiDB()   'T2にフォルダに指定が変わっていればT3フォルダを修正

                If ReturnValue = True Then
                    ErrorOccured = True
                Else
                    ReturnValue = KeisanTouroku(FL3, BS3)     '同名のファイルがないか処理・決められた再登録制限数内の数かをチェック

                    If ReturnValue = True Then
                        ErrorOccured = True
                    End If
                End If

                Call KinKai() '　全てのコントロールを使用可能に
                ToolStripStatusLabel1.Text = ""
            End If
        End If
        SyuuseiSyori = ErrorOccured

    End Function
#End Region

#Region " ボタン2 修正 DB書き込み関連"

    ''' <summary>
    ''' Rewrites every editable column of the T1 row keyed by SkbtID and stamps 更新日時; returns True
    ''' and sets DbErrSw on failure.
    ''' </summary>
    Private Function SyuuseiDB() As Boolean          'T2にフォルダに指定が変わっていればT3フォルダを修正 
        Dim ReturnValue As Boolean
        SyuuseiDB = False

        Dim Txtstr0 As String = ClaDbSubs.FixForSQL(Trim(TextBoxSKBT.Text))
        Dim Txtstr1 As String = ClaDbSubs.FixForSQL(Trim(TextBoxFL.Text))
        Dim SQLtxt3 As String = "Update T1識別名 Set " + "識別名 ='" + Txtstr0 + "',更新日時 ='" +
                                    Now.ToString() + "',フォルダ指定 ='" + Txtstr1 +
                                    "',管理ID =" + CStr(KanriID) +
                                    ",サブフォルダ =" + CStr(CheckBoxSUBDR.Checked) +
                                    ",隠しフォルダ =" + CStr(CheckBoxKAKUSHI.Checked) +
                                    " Where 識別ID =" + CStr(SkbtID) + " "

        ReturnValue = ClaDbSubs.DbCmmSQL(SQLtxt3)
        If ReturnValue = True Then
            SyuuseiDB = True
            DbErrSw = True
        End If
    End Function
#End Region

#Region " ボタン2 選択時処理 削除 "
    Private Function SakujyoSyori() As Boolean
        Dim ReturnValue As Boolean
        Dim ErrorOccured As Boolean = False
        ' All five deletes are keyed by SkbtID and passed together in one DbCmm3SQL call, which
        ' reports failure as True.
        Dim SQLtxt5 As String = "Delete From T1識別名 Where 識別ID = " + CStr(SkbtID) + " "
        Dim SQLtxt6 As String = "Delete From T2パス Where 識別ID = " + CStr(SkbtID) + " "
        Dim SQLtxt7 As String = "Delete From T3フォルダ Where 識別ID = " + CStr(SkbtID) + " "
        Dim SQLtxt8 As String = "Delete From T5削除 Where 識別ID = " + CStr(SkbtID) + " "
        Dim SQLtxt9 As String = "Delete From T6ドライブ Where 識別ID = " + CStr(SkbtID) + " "
        '識別名データ発行
        ReturnValue = ClaDbSubs.DbCmm3SQL(SQLtxt5, SQLtxt6, SQLtxt7, SQLtxt8, SQLtxt9)
        If ReturnValue = True Then
            ErrorOccured = True
            DbErrSw = True
        End If
        SakujyoSyori = ErrorOccured
    End Function
#End Region

#Region " ボタン [参照] フォルダ複数指定 "
#Region " ボタン [参照] 読込 "
    ''' <summary>
    ''' The folder-picker helper is created per click, given TextBoxFL and My.Settings.DialogFL, and
    ''' disposed straight away.
    ''' </summary>
    Private Sub Button1FL_Click(sender As System.Object, e As System.EventArgs) Handles Button1FL.Click

        Dim ReturnValue As Class共通＿参照ボタン＿フォルダ複数読込
        ReturnValue = New Class共通＿参照ボタン＿フォルダ複数読込
        ReturnValue.Click(TextBoxFL, My.Settings.DialogFL)
        ReturnValue.Dispose()
        Button1FL.Select()
    End Sub
#End Region
#End Region

#Region " ボタン [抽出ファイル確認]  "

#Region " ボタン [抽出ファイル確認]  選択時処理 "
    ''' <summary>
    ''' Previews which files the current folder text and checkbox options would extract, without
    ''' writing anything; invalid folder text stops before the preview opens.
    ''' </summary>
    Private Sub Button2FL_Click(sender As System.Object, e As System.EventArgs) Handles Button2FL.Click

        Dim ReturnValue As Boolean
        Dim InTxtBS() As String    'フォルダパスの配列　（ Hdd0:\フォルダ ）
        Dim InTxtFL() As String = Nothing    'フォルダ名の配列　（ フォルダ ）
        InTxtBS = Nothing
        ReturnValue = obj識別名.DirTxtChk(TextBoxFL, "フォルダ指定", "フォルダ", InTxtFL, InTxtBS)
        If ReturnValue = True Then
            Exit Sub
        End If

        Call Kinshi() '　全てのコントロールを使用禁止に
        Dim newFRM As Form抽出確認＿ファイル名
        newFRM = New Form抽出確認＿ファイル名

        ' The preview form receives the options and folder list before Disp and is shown modally,
        ' so KinKai runs only after it closes.
        With newFRM
            .Opener = Me            '、自分自身への参照を渡す
            .BooSUBDR = CheckBoxSUBDR.Checked
            .BooKAKUSHI = CheckBoxKAKUSHI.Checked
            .TxtFL = InTxtFL
            .Disp("[フォルダ指定] 抽出確認") '値を渡す
            .ShowDialog() '新しいフォームを表示する
        End With

        If newFRM Is Nothing = True Then
        Else
            newFRM.Dispose()
        End If
        Call KinKai() '　全てのコントロールを使用可能に
        Button2FL.Select()
    End Sub
#End Region

#End Region

#Region " 抽出・登録 "
#Region " ファイル名（名前とパスに分離前）を格納している配列からパス付フォルダ名（割当）を取り出しDB書込 "
    ''' <summary>
    ''' Runs the extraction, shows the result in the grid and stores it for SkbtID. It returns True
    ''' when extraction or storage fails (the form is then closed) and also when no files were
    ''' found, which makes callers skip their success message; otherwise it returns False.
    ''' </summary>
    Private Function KeisanTouroku(ByVal InTxtFL() As String, ByVal InTxtBS() As String) As Boolean
        Dim ErrorOccured As Boolean = False

        Dim fnamePas As String = ""                ' 移動後のファイル名
        Dim fname4 As New ArrayList              'ファイル拡張子以外の文字列が変わったものの記録


        ' CyuSyori fills fname and Pasfnm with CRLF-separated lists and fname4 with the renamed
        ' entries; True means failure.
        ErrorOccured = obj抽出処理.CyuSyori(ToolStripProgressBar1,
                                            ToolStripStatusLabel1,
                                            InTxtFL,
                                            CheckBoxSUBDR.Checked,
                                            CheckBoxKAKUSHI.Checked,
                                            fname,
                                            Pasfnm,
                                            fname4)

        '戻り値正常終了

        If ErrorOccured = True Then
            ' Closing runs FormClosing, which stops the helpers and disposes them.
            KeisanTouroku = True
            Me.Close()
            Exit Function
        End If

        Application.DoEvents()

        ' An empty result is reported as failure without closing the form.
        If fname.Length = 0 Then
            KeisanTouroku = True
        Else
            Dim sSpliter(0) As String                           '　予備処理（一度あるよ配列化）
            sSpliter(0) = vbCrLf
            ' RemoveEmptyEntries drops the trailing empty piece: "a" CRLF "b" CRLF splits into 2
            ' names, shown as "全 2件".
            fname3 = fname.ToString.Split(sSpliter, StringSplitOptions.RemoveEmptyEntries)
            Pasfnm3 = Pasfnm.ToString.Split(sSpliter, StringSplitOptions.RemoveEmptyEntries)    'この予備処理で重い処理を

            Application.DoEvents()
            ' Emptying the form-level builders lets the next registration start from empty lists.
            Pasfnm.Length = 0        'メモリークリア代わり？
            fname.Length = 0
            ' ファイル総数表示
            Label6.Text = "全 " + CStr(Pasfnm3.Length) + "件"

            ' ここからDataGridView1表示用テーブル関係
            'データ元になるデータテーブルを宣言する
            Dim dt As New DataTable

            Dim backupFirstFile() As String = Nothing
            Dim backupSecendFile() As String = Nothing
            ' DtTbl2Set builds the grid table dt and the two backup arrays from the split lists;
            ' they are then passed on to PutPassData.
            ReturnValue = obj抽出処理.DtTbl2Set(SkbtID,
                                                ToolStripProgressBar1,
                                                ToolStripStatusLabel1,
                                                fname3,
                                                Pasfnm3,
                                                InTxtFL,
                                                False,
                                                dt,
                                                backupFirstFile,
                                                backupSecendFile
                        )
            '戻り値正常終了 = False　
            If ReturnValue = True Then
                KeisanTouroku = True
                Me.Close()
                Exit Function
            End If

            ' 設定された正常終了時の処理 を コピーしてDataGridView1に発行
            DataGridView1.DataSource = dt.Copy
            ' DGVset must run after the new DataSource, because replacing the source rebuilds the
            ' columns it formats.
            DGVset()
            Application.DoEvents()
            ' The split arrays are no longer needed once dt holds the rows.
            fname3 = Nothing  ' 
            Pasfnm3 = Nothing ' メモリ解放

            '   以下登録数上限を超過していない場合処理続行 >>            表示順初期値設定は自由選択時！
            'T2パスにファイル名・新ファイル名・フォルダ指定を、単一キー"ファイルコード"に集中させて書き込み
            'T3フォルダのフォルダにキーコードを付加して書き込み　T3フォルダではフォルダに複数キーコードをリンクさせて書き込み

            ToolStripStatusLabel1.Text = "登録の後処理中・・・"
            Application.DoEvents()

            ' Writes the file data for SkbtID from fname4, dt and the backups; True covers both a
            ' database error and the user cancelling a sub-window, and both close the form.
            ReturnValue = ClaDbSubs.PutPassData(SkbtID, fname4, dt, backupFirstFile, backupSecendFile, InTxtFL)
            ' 戻り値が エラー・サブウィンドウでキャンセルボタンが押された  = True
            If ReturnValue = True Then
                KeisanTouroku = True
                Me.Close()
                Exit Function
            End If

            ToolStripStatusLabel1.Text = ""
            '抽出・仮移動・本移動中断からのメモリー解放
            Application.DoEvents()
            ' Only local working data is cleared; the grid still shows its own copy of dt.
            fname4.Clear()
            dt.Clear()
            backupFirstFile = New String(0) {}
            backupSecendFile = New String(0) {}
            InTxtFL = New String(0) {}
            InTxtBS = New String(0) {}
        End If
    End Function
#End Region
#End Region

#Region " ファイル名が入っているDataGridView1 及びContextMenuStrip2 設定"
    ''' <summary>
    ''' Formats the file grid and requires the bound table to have at least twelve columns (0–11).
    ''' It hides the internal ones, sets widths and makes every column read-only.
    ''' </summary>
    Private Sub DGVset()

        With DataGridView1
            .StandardTab = True           'Tab Key でのカーソル移動 True = 横移動 , False 縦移動
            .MultiSelect = False          ' 複数行選択を不可に

            ' DataGridView1の項目（ファイル名）の固定
            .Columns(1).Frozen = True

            ' Visible columns are 1 (file name, frozen), 3, 4, 8 and 9.
            .Columns(0).Visible = False     ' コード 非表示
            .Columns(2).Visible = False     ' 変換後ファイル名 非表示
            .Columns(10).Visible = False     ' クリックY
            .Columns(5).Visible = False    ' 状態 非表示
            .Columns(6).Visible = False    ' 移動先 非表示
            .Columns(7).Visible = False    ' ファイルの場所 非表示
            .Columns(11).Visible = False    ' 再登録用 FOR UPDATEの行NOの項目　非表示

            ' DataGridView1の項目（削除状態ボタン）の最大幅（0に設定した場合どうなるか未検証）
            .RowHeadersWidth = 25
            ' DataGridView1の項目（ファイル名）の最大幅
            Dim ChkVl As Integer
            ChkVl = My.Settings.Fairumei2Width
            ' The saved width is accepted only when it is between 50 and Genkai2Width inclusive.
            If ChkVl < 50 Or ChkVl > Genkai2Width Then
                .Columns(1).Width = Form1.Fairumei0Width ' 削除状態・ファイル名・変換後のファイル名
            Else
                .Columns(1).Width = ChkVl
            End If
            .Columns(3).Width = 100
            .Columns(4).Width = 115     ' 登録日時（仮）
            .Columns(5).Width = 55     ' 状態（仮）
            .Columns(6).Width = 200      ' 移動先（仮）
            .Columns(7).Width = 250    ' ファイルの場所（仮）
            .Columns(8).Width = 136      ' 再登録
            .Columns(11).Width = 55      ' 再登録用 FOR UPDATEの行NOの項目（仮）
            .Columns(9).Width = 900             ' リンク 処理速度のみ？

            ' DataGridView1の項目（ファイル名）の新規追加行を不可に

            .AllowUserToDeleteRows = False
            .AllowUserToAddRows = False

            '表示順S項目の設定
            .Columns(3).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            ' Programmatic sort mode stops automatic sorting on column 3 and leaves it to
            ' dataGridView1_ColumnHeaderMouseClick.
            .Columns(3).SortMode = DataGridViewColumnSortMode.Programmatic

            '状態ボタン関係（仮）
            .Columns(0).ReadOnly = True
            .Columns(1).ReadOnly = True
            .Columns(2).ReadOnly = True
            .Columns(3).ReadOnly = True
            .Columns(4).ReadOnly = True
            .Columns(5).ReadOnly = True
            .Columns(6).ReadOnly = True
            .Columns(7).ReadOnly = True
            .Columns(8).ReadOnly = True
            .Columns(9).ReadOnly = True
            .Columns(10).ReadOnly = True
            .Columns(11).ReadOnly = True
        End With
    End Sub
#End Region

#Region " DataGridView1でユーザーが「登録順」ヘッダーをクリックする度 表示順A ⇔ 表示順S の書き換え "
    ''' <summary>
    ''' A click on the header of column 3 sorts the rows by the hidden column 2 and draws the sort
    ''' arrow on column 3; other headers are not handled here, and an empty grid is ignored.
    ''' </summary>
    Private Sub dataGridView1_ColumnHeaderMouseClick(ByVal sender As Object, _
           ByVal e As DataGridViewCellMouseEventArgs) Handles DataGridView1.ColumnHeaderMouseClick
        ' 項目 ↓ 表示順A
        Const COLNUM1 As Integer = 2
        ' 項目 ↓ 表示順S
        Const COLNUM2 As Integer = 3

        Dim ROWMAX As Integer
        ROWMAX = DataGridView1.Rows.Count
        If ROWMAX > 0 Then
            If e.ColumnIndex = COLNUM2 Then
                Dim direction As System.ComponentModel.ListSortDirection = _
                    System.ComponentModel.ListSortDirection.Ascending

                ' If the ascending mark is already visible,
                ' reverse the sort direction.
                If DataGridView1.SortedColumn IsNot Nothing AndAlso _
                    DataGridView1.SortedColumn.Equals(DataGridView1.Columns(COLNUM1)) Then

                    ' The direction toggles only when column 2 is already the sort column: first
                    ' click ascending, then descending, then ascending again.
                    If DataGridView1.SortOrder = SortOrder.Ascending Then
                        direction = System.ComponentModel.ListSortDirection.Descending
                    Else
                        direction = System.ComponentModel.ListSortDirection.Ascending
                    End If
                End If

                ' Sort the selected column.
                DataGridView1.Sort(DataGridView1.Columns(COLNUM1), direction)

                ' The arrow is read back from the grid's actual sort order after sorting.
                If DataGridView1.SortOrder = SortOrder.Ascending Then
                    DataGridView1.Columns(COLNUM2).HeaderCell.SortGlyphDirection = SortOrder.Ascending
                Else
                    DataGridView1.Columns(COLNUM2).HeaderCell.SortGlyphDirection = SortOrder.Descending
                End If
            End If
        End If

    End Sub
#End Region

#Region " 全てのコントロールを使用禁止に "
    ''' <summary>
    ''' Disables the menu, the three group boxes and both action buttons; ButtonEND is left alone so
    ''' the form can still be closed.
    ''' </summary>
    Private Sub Kinshi()

        MenuStrip1.Enabled = False
        GroupBox3.Enabled = False
        GroupBox1.Enabled = False
        GroupBox2.Enabled = False
        Button2.Enabled = False
        Button1.Enabled = False

    End Sub
#End Region

#Region " 一部を除き全てのコントロールを使用許可に "
    ''' <summary>
    ''' Re-enables exactly what Kinshi disabled, including Button1 and Button2, so callers that need
    ''' those buttons off must disable them after this call.
    ''' </summary>
    Private Sub KinKai()
        MenuStrip1.Enabled = True
        GroupBox3.Enabled = True
        GroupBox1.Enabled = True
        GroupBox2.Enabled = True
        Button2.Enabled = True
        Button1.Enabled = True
    End Sub
#End Region

#Region " メニュー 識別名の追加 "

    ''' <summary>
    ''' The menu switches the mode and rebuilds the screen with a fresh list load.
    ''' </summary>
    Private Sub 識別名の追加TToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 識別名の追加TToolStripMenuItem.Click
        MnuSW2 = "追加"
        SyokiDsp(True)
    End Sub
#End Region

#Region " メニュー 識別名の修正 "
    Private Sub 識別名の修正SToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 識別名の修正SToolStripMenuItem.Click
        MnuSW2 = "修正"
        SyokiDsp(True)
    End Sub
#End Region

#Region " メニュー　識別名の削除 "
    Private Sub 識別名の削除ToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 識別名の削除ToolStripMenuItem.Click
        MnuSW2 = "削除"
        SyokiDsp(True)
    End Sub
#End Region

#Region " 戻る "
    Private Sub 戻るToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles 戻るToolStripMenuItem.Click
        Me.Close()
    End Sub
#End Region

#Region " 検索 "
    Private Sub 検索SToolStripMenuItem_Click_1(sender As System.Object, e As System.EventArgs) Handles 検索SToolStripMenuItem.Click

        Call KensakuDGV()
    End Sub

    ''' <summary>
    ''' Searches column 1 of the grid for text entered in a modal search dialog, honouring its case
    ''' option, and reports when nothing matched.
    ''' </summary>
    Private Sub KensakuDGV()
        Dim InTxtMoji As String         ' DataGridView1検索文字列
        Dim InTxtKaku As Boolean        ' 大文字小文字の指定

        ' The dialog opens only when the grid has rows.
        If DataGridView1.Rows.Count < 1 Then
            MessageBox.Show("ファイル名が表示されていません。", "検索対象が有りません。", MessageBoxButtons.OK)
            Exit Sub
        End If

        Dim newFRM As Form1検索
        Dim result As DialogResult
        Dim SWibuf As Integer
        newFRM = New Form1検索
        With newFRM
            .Opener = Me
        End With
        ' The dialog is owned by this form; only an OK result runs the search.
        result = newFRM.ShowDialog(Me)

        If result = System.Windows.Forms.DialogResult.OK Then

            ButtonEND.Select()
            InTxtMoji = newFRM.TextBox1.Text
            InTxtKaku = newFRM.CheckBox1.Checked
            'Form1の検索取得用前処理
            'DataGridView1の Columns(1)を検索し
            'newFRM.TextBox1.Text の文字列が含まれる行を検索して該当行に移動
            SWibuf = obj関連DataGridView.SerMoji(1, 0, InTxtMoji, InTxtKaku)
            ' SerMoji's result is treated as found when above 0; any other value shows the
            ' no-match message.
            If SWibuf > 0 Then
                ButtonEND.Select()
            Else
                MessageBox.Show(InTxtMoji + vbCr + vbCr + _
                                "該当するファイル名は有りませんでした。", _
                                "検索結果 0件", MessageBoxButtons.OK)
            End If
        End If

        If newFRM Is Nothing Then                'フォームオブジェクトが生成されている場合
        Else
            newFRM.Dispose()                    'すべてのリソースを解放する。
        End If
    End Sub
#End Region

#Region " DromDownClosedイベントの代わりに使う ComboBoxMOTO 選択左記に続く処理（下の場合枠を閉じた後にフォーカスが外れる）"
    ''' <summary>
    ''' The managed-name selection is applied when the list closes.
    ''' </summary>
    Private Sub ComboBoxMOTO_DropDownClosed(sender As Object, e As System.EventArgs) Handles ComboBoxMOTO.DropDownClosed
        CBoxSentakuMOTO()
    End Sub
#End Region

#Region " ComboBoxMOTO DroppedDownプロパティ 枠を表示（干渉し合う場合有り） "
    ''' <summary>
    ''' Opens the list only when it is closed; the DoEvents calls around DroppedDown let pending
    ''' messages run before and after the list opens.
    ''' </summary>
    Private Sub DDMopenMOTO()
        If ComboBoxMOTO.DroppedDown = False Then
            System.Windows.Forms.Application.DoEvents()
            ComboBoxMOTO.DroppedDown = True
            System.Windows.Forms.Application.DoEvents()
            ComboBoxMOTO.Select()
        End If
    End Sub
#End Region

#Region " DromDownClosedイベントの代わりに使う ComboBoxSKBT 選択左記に続く処理（下の場合枠を閉じた後にフォーカスが外れる）"
    ''' <summary>
    ''' The local SkbtID hides the field; CBoxSentakuSKBT maps this list ID back to the record's
    ''' code and sets the field itself.
    ''' </summary>
    Private Sub ComboBoxSKBT_DropDownClosed(sender As Object, e As System.EventArgs) Handles ComboBoxSKBT.DropDownClosed
        Dim SkbtID As Integer

        Dim Sentaku As Integer
        Sentaku = ComboBoxSKBT.SelectedIndex
        If Sentaku = -1 Then
            Exit Sub
        End If
        ' The index is mapped through ClaDbSubs.SkbtDmID, which must stay aligned with the items
        ' CB2get loaded.
        SkbtID = ClaDbSubs.SkbtDmID(Sentaku)
        CBoxSentakuSKBT(SkbtID)
    End Sub
#End Region

#Region " ComboBoxSKBT DroppedDownプロパティ 枠を表示（干渉し合う場合有り） "
    ''' <summary>
    ''' Clears the ID, order, managed name and name displays before opening the record list, so
    ''' nothing from the previous record stays visible; an already open list is left as it is.
    ''' </summary>
    Private Sub DDMopenSKBT()
        If ComboBoxSKBT.DroppedDown = False Then
            With Me
                Label7.Text = "" '識別ID
                Label3.Text = "" '表示順
                LabelMOTO.Text = "" '関連付ける 管理名
                ComboBoxMOTO.Text = "" '関連付ける 管理名
                TextBoxSKBT.Text = "" '識別名
                ComboBoxSKBT.Text = "" '識別名
            End With
            System.Windows.Forms.Application.DoEvents()
            ComboBoxSKBT.DroppedDown = True
            System.Windows.Forms.Application.DoEvents()
            ComboBoxSKBT.Select()
        End If
    End Sub
#End Region

#Region " Enter / Leave "

    ''' <summary>
    ''' Each Enter/Leave pair shows or hides the LineShape highlight for its control and repaints.
    ''' </summary>
    Private Sub ComboBoxMOTO_Enter(sender As Object, e As System.EventArgs) Handles ComboBoxMOTO.Enter
        LineShape3.Visible = True
        Me.Refresh()
    End Sub

    Private Sub ComboBoxMOTO_Leave(sender As Object, e As System.EventArgs) Handles ComboBoxMOTO.Leave
        LineShape3.Visible = False
        Me.Refresh()
    End Sub

    Private Sub ComboBoxSKBT_Enter(sender As Object, e As System.EventArgs) Handles ComboBoxSKBT.Enter
        LineShape1.Visible = True
        LineShape12.Visible = True
        Me.Refresh()
    End Sub

    Private Sub ComboBoxSKBT_Leave(sender As Object, e As System.EventArgs) Handles ComboBoxSKBT.Leave
        LineShape1.Visible = False
        LineShape12.Visible = False
        Me.Refresh()
    End Sub

    Private Sub TextBoxFL_Enter(sender As Object, e As System.EventArgs) Handles TextBoxFL.Enter
        LineShape5.Visible = True
        LineShape52.Visible = True
        Me.Refresh()
    End Sub

    Private Sub TextBoxFL_Leave(sender As Object, e As System.EventArgs) Handles TextBoxFL.Leave
        LineShape5.Visible = False
        LineShape52.Visible = False
        Me.Refresh()
    End Sub

    ''' <summary>
    ''' Restores the remembered row when the grid gains focus; the first visit uses row 0.
    ''' </summary>
    Private Sub DataGridView1_Enter(sender As Object, e As System.EventArgs) Handles DataGridView1.Enter
        LineShape2.Visible = True
        LineShape22.Visible = True

        Try
            If DataGridView1RC = -1 Then        '　枠にフォーカスが来た時行が未決定ならば
                DataGridView1RC = 0
            End If
            ' An empty grid or an out-of-range row throws here, and the remembered row falls back
            ' to 0.
            DataGridView1(1, DataGridView1RC).Selected = True   　　　'　基の行を選択
        Catch ex As Exception
            DataGridView1RC = 0
            Err.Clear()
        End Try
    End Sub

    ''' <summary>
    ''' Records the current row and clears the selection so no row appears selected while the grid
    ''' lacks focus.
    ''' </summary>
    Private Sub DataGridView1_Leave(sender As Object, e As System.EventArgs) Handles DataGridView1.Leave
        LineShape2.Visible = False
        LineShape22.Visible = False

        Try
            ' CurrentCell is Nothing on an empty grid, so the exception path stores row 0.
            DataGridView1RC = DataGridView1.CurrentCell.RowIndex        '　枠を離脱した時の行を記録
        Catch ex As Exception
            DataGridView1RC = 0
            Err.Clear()
        End Try
        DataGridView1.ClearSelection()  '　全行選択解除
    End Sub

#End Region

End Class
