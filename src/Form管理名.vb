''' <summary>
''' 管理名の追加・修正・削除の画面。MnuSW2 がモードを選び、SyokiDsp がそのモードの画面を作る。
''' </summary>
Public Class Form管理名
    Public Opener As Form 'Opener（Form1）参照を受け取る
    Private ClaDbSubs As New Class共通＿DB

    ''' <summary>
    ''' Any other value makes SyokiDsp only clear the screen and build no mode.
    ''' </summary>
    Public MnuSW2 As String ' Form1からは参照のみ ("追加","修正","削除"のいずれか)
    ''' <summary>
    ''' Every database failure in this form sets the flag to True, and nothing here resets it, so
    ''' the caller can read it after the form closes.
    ''' </summary>
    Public DbErrSw As Boolean = False ' DB取得エラー用SW
    ''' <summary>
    ''' -1 means no 管理名 is selected yet; SyokiDsp puts it back to -1 each time it runs.
    ''' </summary>
    Private KanriID As Integer = -1   '管理ID
    ''' <summary>
    ''' This snapshot is compared with the text box in FormClosing and Button2 to tell whether the
    ''' name was edited.
    ''' </summary>
    Private KnriNM As String = ""     '管理ID を読み込んだ時点での 管理名

#Region " フォームロード "
    Private Sub Form管理名_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        Kinshi() '　全てのコントロールを使用禁止に
        Me.KeyPreview = True 'KeyPress キー押下イベント横取り用
        ' Showing and refreshing inside Load makes the window appear before the database is read
        ' for the list.
        Me.Show() '先にフォームを表示してから読込にかかる
        Me.Refresh()
        ' Cleared when the form opens and set True only after an add, edit or delete succeeds, so
        ' Form1 can tell whether it must reload.
        Form1.SaiGetSW = False
        KinKai() '　全てのコントロールを使用許可に
        SyokiDsp(True)
    End Sub
#End Region

#Region " フォームKeypress "
    Private Sub Form管理名_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        ' Enter on the combo box opens its list or closes it if open; Enter in the name box moves
        ' focus to Button2 without clicking it.
        If e.KeyChar = ChrW(13) Then
            Select Case Me.ActiveControl.Name
                Case "ComboBoxKNRI"
                    e.Handled = True '音が鳴るのを防ぐ
                    If ComboBoxKNRI.DroppedDown = True Then
                        ComboBoxKNRI.DroppedDown = False
                    Else
                        DDMopenKNRI()
                    End If
                Case "TextBoxKNRI"
                    e.Handled = True '音が鳴るのを防ぐ
                    Button2.Select()
            End Select
        End If

        ' Esc steps back one level: from the combo box it closes the form; from the name box or a
        ' button it returns to the selection list in edit and delete modes, while in add mode it
        ' closes or refocuses the name box.
        If e.KeyChar = ChrW(27) Then
            e.Handled = True '音が鳴るのを防ぐ
            Select Case Me.ActiveControl.Name
                Case "ComboBoxKNRI"
                    Me.Close()
                Case "TextBoxKNRI"
                    If MnuSW2 = "追加" Then
                        Me.Close()
                    Else
                        ' Passing False returns to selection without reading the database again,
                        ' so the combo box keeps the items it already holds.
                        SyokiDsp(False)
                    End If
                Case "Button1", "Button2", "ButtonEND"
                    If MnuSW2 = "追加" Then
                        TextBoxKNRI.Select()
                    Else
                        SyokiDsp(False)
                    End If
            End Select
        End If
    End Sub
#End Region

#Region " 終了 "
    Private Sub ButtonEND_Click(sender As System.Object, e As System.EventArgs) Handles ButtonEND.Click
        Me.Close()
    End Sub

    Private Sub Form管理名_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Only edit mode asks about unsaved changes, by comparing the box with the text loaded at
        ' selection; answering No cancels the close.
        If MnuSW2 = "修正" AndAlso KnriNM <> TextBoxKNRI.Text Then
            Dim dr As DialogResult = MessageBox.Show("変更箇所が有りますが、登録せずに戻りますか？", "登録せずに戻りますか？", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            If dr = DialogResult.No Then
                e.Cancel = True
                Exit Sub
            End If
        End If
        ' The helper is disposed only after the close is confirmed, so a cancelled close leaves it
        ' usable.
        ClaDbSubs.Dispose()
    End Sub
#End Region

#Region " ボタン1 [キャンセル] "
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        ' Button1 abandons the current selection and restarts the mode with a fresh list from the
        ' database.
        SyokiDsp(True)
    End Sub
#End Region

#Region " 初期状態表示 "
    ''' <summary>
    ''' 画面を消してから MnuSW2 のモードにする。sw = True は 修正・削除 のリストを DB から読み直す。
    ''' </summary>
    Private Function SyokiDsp(sw As Boolean) As Boolean
        ' Every field is cleared first, so nothing from the previous selection carries into the
        ' new mode.
        KanriID = -1
        Label7.Text = "" : Label3.Text = ""
        TextBoxKNRI.Text = "" : KnriNM = ""
        TextBoxKNRI.Enabled = False
        TextBoxKNRI.BackColor = Color.LightYellow
        ComboBoxKNRI.Visible = False
        ToolStripStatusLabel1.Text = ""

        Select Case MnuSW2
            Case "追加"
                tuika_m()
            Case "修正", "削除"
                ' The list is read only when sw is True; a read error makes the result True, yet
                ' the selection screen is still built.
                If sw = True AndAlso CB2get() = True Then ' DBエラーが発生した
                    SyokiDsp = True
                End If
                Me.Text = "管理名の" & MnuSW2
                Button2.Text = If(MnuSW2 = "修正", "登録 (&R)", "削除 (&D)")
                ComboBoxKNRI.Visible = True
                ToolStripStatusLabel1.Text = MnuSW2 & "したい 管理名を 選択してください。"
                Button1.Enabled = False
                Button2.Enabled = False
                DDMopenKNRI()
        End Select
    End Function
#End Region

#Region " 追加時 初期状態表示 "
    ''' <summary>
    ''' 次の管理ID と 表示順 を 5 桁で表示する。Label3 の値が 表示順 として登録される。
    ''' </summary>
    Private Sub tuika_m()
        Me.Text = "管理名の追加"
        Button2.Text = "登録 (&R)"
        ' The next ID is shown as the current maximum plus one, padded to five digits: a maximum
        ' of 42 displays 00043.
        Label7.Text = String.Format("{0:00000}", ClaDbSubs.RcSu("Select MAX(管理ID) From M管理名", "M管理名") + 1)
        Label3.Text = String.Format("{0:00000}", ClaDbSubs.HyoujiMax("M管理名", "表示順") + 1)
        TextBoxKNRI.Enabled = True
        TextBoxKNRI.BackColor = Color.White
        ToolStripStatusLabel1.Text = "追加したい 管理名を入力してください。"
        TextBoxKNRI.Select()
    End Sub
#End Region

#Region " Combobox 読込・選択 "
    Private Function CB2get() As Boolean
        ' A True result from filling the combo box means a database error, which is also recorded
        ' in DbErrSw.
        CB2get = ClaDbSubs.DbGetSqlComboBox(1, ComboBoxKNRI)
        If CB2get = True Then DbErrSw = True
    End Function

    Private Sub ComboBoxKNRI_DropDownClosed(sender As Object, e As System.EventArgs) Handles ComboBoxKNRI.DropDownClosed
        ' -1 means the list closed without a choice; nothing is loaded and both buttons stay
        ' disabled.
        Dim Sentaku As Integer = ComboBoxKNRI.SelectedIndex
        If Sentaku = -1 Then
            Exit Sub
        End If
        ' The selected position indexes KanriDmID, KanriCD, KanriJyun and KanriMei directly, so
        ' those lists must line up item by item with ComboBoxKNRI.
        KanriID = ClaDbSubs.KanriDmID(Sentaku)
        Label7.Text = ClaDbSubs.KanriCD(Sentaku)
        Label3.Text = ClaDbSubs.KanriJyun(Sentaku)
        TextBoxKNRI.Text = ClaDbSubs.KanriMei(Sentaku)
        KnriNM = TextBoxKNRI.Text
        ComboBoxKNRI.Visible = False
        Button1.Enabled = True
        Button2.Enabled = True
        ' Edit mode unlocks the name box; delete mode keeps it locked and focuses Button1, so
        ' Enter does not start a delete at once.
        If MnuSW2 = "修正" Then
            TextBoxKNRI.Enabled = True
            TextBoxKNRI.BackColor = Color.White
            ToolStripStatusLabel1.Text = "管理名を修正して、登録ボタンを押してください。"
            TextBoxKNRI.Select()
        Else
            ToolStripStatusLabel1.Text = "削除ボタンを押すと削除します。"
            Button1.Select()
        End If
    End Sub

    Private Sub DDMopenKNRI()
        If ComboBoxKNRI.DroppedDown = False Then
            ' DoEvents before and after opening the list lets pending window messages run around
            ' the drop-down.
            Application.DoEvents()
            ComboBoxKNRI.DroppedDown = True
            Application.DoEvents()
            ComboBoxKNRI.Select()
        End If
    End Sub
#End Region

#Region " ボタン2 [登録] [削除] "
    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        Dim Namae As String = Trim(TextBoxKNRI.Text)
        ' A blank name is refused when adding or editing; delete mode ignores the box contents.
        If MnuSW2 <> "削除" AndAlso Namae = "" Then
            MessageBox.Show("管理名が空白です。", "管理名に空白は登録できません。", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            TextBoxKNRI.Select()
            Exit Sub
        End If

        Select Case MnuSW2
            Case "追加"
                If Tourokuzumi(Namae) Then Exit Sub
                ' The add runs only after the duplicate check passes, with the display order taken
                ' from Label3; a True result means the insert failed.
                If ClaDbSubs.DbCmmInSQL("Select MAX(管理ID) From M管理名", "Insert Into M管理名 (管理ID,管理名,表示順) Values(",
                                        ",?,?) ", KanriID, Namae, CInt(Label3.Text)) = True Then
                    DbErrSw = True
                    Exit Sub
                End If
                MessageBox.Show("[管理名] [" + Namae + "]を　追加しました。", "追加完了")
            Case "修正"
                ' An unchanged name skips both the duplicate check and the update, but the
                ' completion message is still shown.
                If Namae <> Trim(KnriNM) Then
                    If Tourokuzumi(Namae) Then Exit Sub
                    If ClaDbSubs.DbCmmSQL("Update M管理名 Set 管理名 = ? Where 管理ID = ?", Namae, KanriID) = True Then
                        DbErrSw = True
                        Exit Sub
                    End If
                End If
                MessageBox.Show("[管理名] [" + KnriNM + "]を" + vbCr + vbCr + "[管理名] [" + Namae + "]へ変更しました。", "修正完了")
            Case "削除"
                '関連付けされた識別名が有る間は削除しない（識別名の修正で削除・移動する）
                Dim Su As Integer = ClaDbSubs.RcSu("Select COUNT(*) From T1識別名 Where 管理ID = ?", "T1識別名", KanriID)
                If Su = -1 Then
                    DbErrSw = True
                    Exit Sub
                End If
                If Su > 0 Then
                    MessageBox.Show("[管理名] [" + Namae + "]には 識別名が " & Su & " 件 関連付けられています。" + vbCr + vbCr +
                                    "「識別名の修正」で 識別名を削除するか 別の管理名へ移してから削除して下さい。", "削除できません", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If
                ' The default button is No, so Enter alone does not delete.
                If MessageBox.Show("[管理名] [" + Namae + "]を　削除しますか？", "削除しますか？", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                    Exit Sub
                End If
                If ClaDbSubs.DbCmmSQL("Delete From M管理名 Where 管理ID = ?", KanriID) = True Then
                    DbErrSw = True
                    Exit Sub
                End If
                MessageBox.Show("[管理名] [" + Namae + "]を　削除しました。", "削除完了")
        End Select
        ' Only successful operations reach here, since every failure or refusal exits early; Form1
        ' is flagged to reload and the mode restarts with a fresh list.
        Form1.SaiGetSW = True
        SyokiDsp(True)
    End Sub

    '同じ管理名が登録済みなら知らせて True
    Private Function Tourokuzumi(ByVal Namae As String) As Boolean
        ' The name must match exactly; a database error (-1) is treated like a duplicate and
        ' blocks the save as well.
        Dim Rcsu As Integer = ClaDbSubs.RcSu("Select COUNT(*) From M管理名 Where 管理名 = ?", "M管理名", Namae)
        If Rcsu = -1 Then
            DbErrSw = True
            Return True
        End If
        If Rcsu > 0 Then
            MessageBox.Show("[管理名] [" + Namae + "]は、登録済みです。", "登録済", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            TextBoxKNRI.Select()
            Return True
        End If
        Return False
    End Function
#End Region

#Region " 全てのコントロールを使用禁止に / 使用許可に "
    ''' <summary>
    ''' Kinshi and KinKai switch only GroupBox3 and the two action buttons; ButtonEND is not
    ''' touched, so the form can always be closed.
    ''' </summary>
    Private Sub Kinshi()
        GroupBox3.Enabled = False
        Button2.Enabled = False
        Button1.Enabled = False
    End Sub

    Private Sub KinKai()
        GroupBox3.Enabled = True
        Button2.Enabled = True
        Button1.Enabled = True
    End Sub
#End Region

End Class
