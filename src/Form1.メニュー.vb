Option Explicit On

Imports JRO
Imports Microsoft.Win32
Imports System.ComponentModel
Imports System.Data

Partial Public Class Form1
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' These frame lines are declared here because SetumeiBun moves them; LineShape5/52 frame
    ''' DataGridView2 and LineShape6/62 frame ListBox2, shown on Enter and hidden on Leave.
    ''' </summary>
    Private WithEvents LineShape6 As Microsoft.VisualBasic.PowerPacks.LineShape
    Private WithEvents LineShape62 As Microsoft.VisualBasic.PowerPacks.LineShape
    Private WithEvents LineShape5 As Microsoft.VisualBasic.PowerPacks.LineShape
    Private WithEvents LineShape52 As Microsoft.VisualBasic.PowerPacks.LineShape

    ''' <summary>
    ''' Shows the ListBox2 frame and restores the row remembered by ListBox2_Leave; -1 means no row
    ''' was remembered, and an index that no longer fits the list is caught and ignored.
    ''' </summary>
    Private Sub ListBox2_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox2.Enter

        LineShape6.Visible = True
        LineShape62.Visible = True

        Try
            If ListBox2RC = -1 Then Exit Sub
            ListBox2.SetSelected(ListBox2RC, True)

        Catch ex As Exception
            Err.Clear()
        End Try

    End Sub

    ''' <summary>
    ''' Saves the selected index before clearing the selection, so the list looks unselected while
    ''' unfocused and ListBox2_Enter can restore it.
    ''' </summary>
    Private Sub ListBox2_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox2.Leave

        LineShape6.Visible = False
        LineShape62.Visible = False

        Try
            ListBox2RC = ListBox2.SelectedIndex
        Catch ex As Exception
            ListBox2RC = -1     '同じのを選択すると .ClearSelected で -1 になってえらー
            Err.Clear()
        End Try

        ' This runs after the index is saved, so ClearSelected does not wipe the value in
        ' ListBox2RC.
        ListBox2.ClearSelected()

    End Sub

    ''' <summary>
    ''' SelectedIndex is -1 when the list closes without a choice, and nothing is reloaded then.
    ''' </summary>
    Private Sub ComboBoxMOTO_DropDownClosed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBoxMOTO.DropDownClosed

        Dim cur As Integer = ComboBoxMOTO.SelectedIndex
        If cur = -1 Then
            Exit Sub
        End If

        ' The combo position indexes KanriMei and KanriDmID directly, so the combo items must be
        ' in the same order as those arrays.
        LabelMOTO.Text = ClaDbSubs.KanriMei(cur)        '管理名の表示
        KanriID = ClaDbSubs.KanriDmID(cur)
        CBoxSentakuMOTO()                               'DGV等全てを再表示

    End Sub

    ''' <summary>
    ''' Returns at once if the list is already open; the DoEvents calls let pending messages finish
    ''' before the list opens and before focus moves.
    ''' </summary>
    Private Sub DDMopenMOTO()

        If ComboBoxMOTO.DroppedDown Then Exit Sub
        Application.DoEvents()
        ComboBoxMOTO.DroppedDown = True
        Application.DoEvents()
        ComboBoxMOTO.Select()

    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged

        SetumeiBun()

    End Sub

    ''' <summary>
    ''' Switches the layout between two heights: checked gives 100-pixel grids with the frame lines
    ''' at 103 and verticals ending at 104, unchecked gives 112, 115 and 116. The 3- and 4-pixel
    ''' offsets keep the frames just below the grids, and the 12 pixels freed hold the explanation
    ''' labels.
    ''' </summary>
    Private Sub SetumeiBun()

        If CheckBox1.Checked = True Then
            DataGridView2.Height = 100
            ListBox2.Height = 100

            LineShape5.Y1 = 103
            LineShape5.Y2 = 103
            LineShape6.Y1 = 103
            LineShape6.Y2 = 103
            LineShape52.Y2 = 104
            LineShape62.Y2 = 104

            GroupBox4.Visible = True
            Label4.Visible = True
            Label9.Visible = True
            Label5.Visible = True
            Label3.Visible = True
            Label8.Visible = True
            Label7.Visible = True

            ' The caption changes with the state, so it reads "説明の表示" while the explanation is
            ' shown and "説明" while it is hidden.
            CheckBox1.Text = "説明の表示"

        Else
            DataGridView2.Height = 112
            ListBox2.Height = 112

            LineShape5.Y1 = 115
            LineShape5.Y2 = 115
            LineShape6.Y1 = 115
            LineShape6.Y2 = 115
            LineShape52.Y2 = 116
            LineShape62.Y2 = 116

            GroupBox4.Visible = False
            Label4.Visible = False
            Label9.Visible = False
            Label5.Visible = False
            Label3.Visible = False
            Label8.Visible = False
            Label7.Visible = False

            CheckBox1.Text = "説明"
        End If

    End Sub

    Private Sub 追加登録XToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 追加登録XToolStripMenuItem.Click
        ' Same call as the デバイス名の追加 menu: add mode with -1, because no existing entry is chosen.
        F識別名("追加", -1)
    End Sub

    Private Sub 再登録YToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 再登録YToolStripMenuItem.Click
        F再登録()
    End Sub

    ''' <summary>
    ''' Runs the trial check, then shows the re-registration dialog modally. The management-name
    ''' combo is reloaded afterwards because the dialog can change its entries.
    ''' </summary>
    Private Sub F再登録()
        RsChk()
        Dim Form1 As New Form再登録
        With Form1
            .Opener = Me
            .ShowDialog()
        End With
        ' Dispose is called by hand because a form shown with ShowDialog is hidden, not disposed,
        ' when it closes.
        Form1.Dispose()
        CBf1get()                           '管理名コンボボックスを更新
        Me.Show()
        Me.Refresh()
    End Sub

    Private Sub 終了CToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 終了CToolStripMenuItem.Click
        ButtonEND.PerformClick()
    End Sub

    Private Sub 追加ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 追加ToolStripMenuItem.Click
        F管理名("追加")
    End Sub

    Private Sub 修正ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 修正ToolStripMenuItem.Click
        F管理名("修正")
    End Sub

    Private Sub 削除ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 削除ToolStripMenuItem.Click
        F管理名("削除")
    End Sub

    ''' <summary>
    ''' sw is "追加", "修正" or "削除" and is passed to the dialog as MnuSW2. If the dialog reports
    ''' DbErrSw, the method returns before the combo reload and the repaint. Otherwise the combo is
    ''' reloaded, and the grids are rebuilt only when SaiGetSW asks for it.
    ''' </summary>
    Private Sub F管理名(ByVal sw As String)
        RsChk() '再表示チック
        Dim Form1 As New Form管理名
        With Form1
            .MnuSW2 = sw            '追加.修正.削除
            .Opener = Me
            .ShowDialog()
        End With
        Form1.Dispose()
        If Form1.DbErrSw = True Then
            Exit Sub
        End If
        CBf1get()
        ' CBoxSentakuMOTO resets SaiGetSW to False, so one request causes one rebuild.
        If SaiGetSW = True Then
            CBoxSentakuMOTO()
        End If

        Me.Show()
        Me.Refresh()
    End Sub

    Private Sub 表示順の変更JToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 表示順の変更JToolStripMenuItem.Click
        ' Opens the display-order dialog for management names; the combo is reloaded after it so
        ' the new order shows at once.
        Dim Form1 As New Form表示順
        With Form1
            .Opener = Me
            .MnuSW = "管理名"
            .ShowDialog()
        End With
        Form1.Dispose()
        CBf1get()

        Me.Show()
        Me.Refresh()
    End Sub

    Private Sub デバイス名の追加ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles デバイス名の追加ToolStripMenuItem.Click
        F識別名("追加", -1)
    End Sub

    Private Sub デバイス名のToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles デバイス名のToolStripMenuItem.Click
        F識別名("修正", -1)
    End Sub

    Private Sub デバイス名の削除ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles デバイス名の削除ToolStripMenuItem.Click
        F識別名("削除", -1)
    End Sub

    ''' <summary>
    ''' Public entry for identifier-name editing. iy is -1 from the menus and a real ID from
    ''' Fdr1Open. WakuHozon runs first to store the column widths and the horizontal offset, which
    ''' the grid rebuild in CBoxSentakuMOTO restores. Unlike F管理名, no combo reload follows the
    ''' dialog.
    ''' </summary>
    Public Sub F識別名(ByVal sw As String, ByVal iy As Integer)
        RsChk() '再表示チック
        WakuHozon()
        Dim Form1 As New Form識別名

        With Form1
            ' The ID is handed over before ShowDialog, because the dialog reads it while it loads.
            .Skbt2ID = iy
            .MnuSW2 = sw            '追加.修正.削除
            .Opener = Me
            .ShowDialog()
        End With

        Form1.Dispose()
        If Form1.DbErrSw = True Then
            Exit Sub
        End If

        If SaiGetSW = True Then
            CBoxSentakuMOTO()
        End If
        Me.Show()
        Me.Refresh()

    End Sub

    Private Sub 表示順の変更JToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 表示順の変更JToolStripMenuItem1.Click
        ' Same display-order dialog as the 管理名 variant but in "識別名" mode; no combo reload is
        ' needed, since the combo lists management names only.
        Dim Form1 As New Form表示順
        With Form1
            .Opener = Me
            .MnuSW = "識別名"
            .ShowDialog()
        End With
        Form1.Dispose()

        Me.Show()
        Me.Refresh()
    End Sub

#Region "出力"
    Private Sub HTMLファイル出力ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HTMLファイル出力ToolStripMenuItem.Click
        FL出力SUB("HTML")
    End Sub

    Private Sub EXCELToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EXCELToolStripMenuItem.Click
        FL出力SUB("EXCEL")
    End Sub

    Private Sub CSVToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CSVToolStripMenuItem.Click
        FL出力SUB("CSV")
    End Sub

    Private Sub TAB区切りテキストファイル出力TToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TAB区切りテキストファイル出力TToolStripMenuItem.Click
        FL出力SUB("TAB")
    End Sub

    Private Sub XMLファイル出力XToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles XMLファイル出力XToolStripMenuItem.Click
        FL出力SUB("XML")
    End Sub

    ''' <summary>
    ''' Shared path for the five export menus. SW picks the dialog title and is passed to Form一覧表 as
    ''' its mode. The method needs a selected management name and at least one row in DataGridView1,
    ''' and it locks the main controls while the modal export dialog is open.
    ''' </summary>
    Private Sub FL出力SUB(ByVal SW As String)

        RsChk() '再表示チック

        ' 0 and -1 both mean no management name is chosen. The user is sent back to the combo:
        ' DoEvents lets the message box close fully before focus moves and the list drops down.
        If KanriID = 0 Or KanriID = -1 Then
            MessageBox.Show("管理名を選択して下さい。", "")
            Application.DoEvents()
            ComboBoxMOTO.Select()
            Application.DoEvents()
            ComboBoxMOTO.DroppedDown = True
            Application.DoEvents()
            Exit Sub
        End If

        ' An empty grid means there is nothing to export, so the method stops before any dialog
        ' opens.
        If DataGridView1.Rows.Count < 1 Then
            MessageBox.Show("データが表示されていません。", "出力対象が有りません。", MessageBoxButtons.OK)
            Exit Sub
        End If

        Kinshi()

        Dim Form1 As Form一覧表
        Dim DaiMei As String

        ' Every title starts with "[一覧表]"; an SW outside the five listed values leaves DaiMei
        ' unset, so the method returns here.
        Select Case SW
            Case "HTML"
                DaiMei = "[一覧表] HTML ファイル出力"
            Case "EXCEL"
                DaiMei = "[一覧表] Excel ファイル出力"
            Case "CSV"
                DaiMei = "[一覧表] CSV ファイル出力"
            Case "TAB"
                DaiMei = "[一覧表] TAB区切りテキストファイル出力"
            Case "XML"
                DaiMei = "[一覧表] XML ファイル出力"
            Case Else
                Exit Sub
        End Select

        ' The status text is cleared before the dialog opens, so nothing from an earlier action
        ' shows while exporting.
        ToolStripStatusLabel1.Text = ""

        Form1 = New Form一覧表

        With Form1
            .Opener = Me
            .Text = DaiMei
            .SW = SW
            .ShowDialog()
        End With

        Form1.Dispose()
        ' Re-enables the controls that Kinshi turned off before the dialog.
        KinKai()

    End Sub
#End Region

#Region "重複検索"

    Private Sub ファイル名が同じ物ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ファイル名が同じ物ToolStripMenuItem.Click
        C重複チェックSUB("F")
    End Sub

    Private Sub 重複チェック準備1ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 重複チェック準備1ToolStripMenuItem.Click
        C重複チェックSUB("MD5")
    End Sub

    Private Sub 重複チェック結果ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 重複チェック結果ToolStripMenuItem.Click
        C重複チェックSUB("SHA1")
    End Sub

    ''' <summary>
    ''' Shared path for duplicate checks. "F" compares file names; "MD5" and "SHA1" are the
    ''' preparation and result steps for content duplicates, whose title mentions SHA1 hashes. The
    ''' layout is saved first, because the grid may be rebuilt afterwards through SaiGetSW.
    ''' </summary>
    Private Sub C重複チェックSUB(ByVal SW As String)

        RsChk() '再表示チック

        WakuHozon()

        ' The same no-selection guard as the export path: 0 or -1 sends focus back to the
        ' management-name combo.
        If KanriID = 0 Or KanriID = -1 Then
            MessageBox.Show("管理名を選択して下さい。", "")
            Application.DoEvents()
            ComboBoxMOTO.Select()
            Application.DoEvents()
            ComboBoxMOTO.DroppedDown = True
            Application.DoEvents()
            Exit Sub
        End If

        If DataGridView1.Rows.Count < 1 Then
            MessageBox.Show("データが表示されていません。", "検索対象が有りません。", MessageBoxButtons.OK)
            Exit Sub
        End If

        Kinshi()

        Dim Form1 As Form重複検索
        Dim DaiMei As String

        Select Case SW
            Case "F"
                DaiMei = "[重複チェック] ファイル名が同じ物"
            Case "MD5"
                DaiMei = "[重複チェック] 内容が同じ物 - 重複チェック準備 「SHA1(ハッシュ値)を算出する」"
            Case "SHA1"
                DaiMei = "[重複チェック] 内容が同じ物 - 重複チェック結果"
            ' Only a caller that passes "A1" reaches this case; none of the menu handlers above
            ' does.
            Case "A1"
                DaiMei = "動作確認用"
            Case Else
                Exit Sub
        End Select

        ToolStripStatusLabel1.Text = ""

        Form1 = New Form重複検索

        With Form1
            .Opener = Me
            ' The dialog gets the current management ID directly, in addition to the Opener
            ' reference.
            .KanriID = KanriID
            .Disp(DaiMei)
            .SW = SW
            .ShowDialog()   ' f1.Disp() した後に .Show .ShowDialog する
        End With
        Form1.Dispose()
        KinKai()

        ' The form repaints after the dialog and before any rebuild, so the area the dialog
        ' covered is redrawn.
        Me.Refresh()

        If SaiGetSW = True Then
            CBoxSentakuMOTO()
        End If
    End Sub

#End Region

#Region "検索"
    Private Sub ファイル名の検索XToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ファイル名の検索XToolStripMenuItem1.Click
        KensakuDGV(1, 0, "ファイル名")
    End Sub

    Private Sub 別名の検索YToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 別名の検索YToolStripMenuItem1.Click
        KensakuDGV(2, 0, "別名")
    End Sub

    ''' <summary>
    ''' KenRetu and NoRetu are column numbers passed to SerMoji: file-name search uses 1 and 0,
    ''' alias search 2 and 0. Daimei names the title and the no-hit message, so the same code serves
    ''' both searches.
    ''' </summary>
    Private Sub KensakuDGV(ByVal KenRetu As Integer, ByVal NoRetu As Integer, ByVal Daimei As String)

        RsChk()

        If KanriID = 0 Or KanriID = -1 Then
            MessageBox.Show("管理名を選択して下さい。", "")
            Application.DoEvents()
            ComboBoxMOTO.Select()
            Application.DoEvents()
            ComboBoxMOTO.DroppedDown = True
            Application.DoEvents()
            Exit Sub
        End If

        If DataGridView1.Rows.Count < 1 Then
            MessageBox.Show("データが表示されていません。", "検索対象が有りません。", MessageBoxButtons.OK)
            Exit Sub
        End If

        Dim F検索 As New Form1検索
        With F検索
            .Opener = Me
        End With

        ' An empty Daimei keeps the search form's own caption.
        If Not Daimei = "" Then
            F検索.Text = Daimei & "の検索"
        End If

        ' Passing Me as owner keeps the search dialog above this form.
        Dim Dr As DialogResult = F検索.ShowDialog(Me)

        If Dr = Windows.Forms.DialogResult.OK Then

            ' Moving focus to ButtonEND first takes focus out of DataGridView1 before the search
            ' runs.
            ButtonEND.Select()

            ' The typed text and the checkbox state are read from the dialog's controls while the
            ' dialog is still undisposed.
            Dim Henkan As String = F検索.TextBox1.Text
            Dim sw As Boolean = F検索.CheckBox1.Checked

            ' The alias column is read-only only while SerMoji runs, then editable again; ReadOnly
            ' is restored only on the OK path.
            DataGridView1.Columns.Item(2).ReadOnly = True

            ' SerMoji returns a hit count; zero or a negative value triggers the no-result
            ' message, which repeats the search text above the name searched.
            Dim KekkaKensu As Integer = obj関連DataGridView.SerMoji(KenRetu, NoRetu, Henkan, sw)
            If KekkaKensu <= 0 Then
                MessageBox.Show(Henkan & ControlChars.Cr & ControlChars.Cr & "該当する " & Daimei & " は 有りませんでした。", "検索結果 0件", MessageBoxButtons.OK)
            End If
            DataGridView1.Columns.Item(2).ReadOnly = False

        End If

        ' The dialog is disposed whether it ended with OK or not.
        F検索.Dispose()

    End Sub
#End Region

#Region "メニュー"
    ''' <summary>
    ''' The help text files in SagyuDir are opened with Process.Start, which uses the program
    ''' associated with .txt; any failure, such as a missing file, is swallowed and nothing is
    ''' shown.
    ''' </summary>
    Private Sub HTMLToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HTMLToolStripMenuItem.Click
        Try
            Dim str As String = SagyuDir & "ComboBoxSYTU_HTML.txt"
            System.Diagnostics.Process.Start(str)
        Catch ex As Exception
            Err.Clear()
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern for the Excel help text.
    ''' </summary>
    Private Sub ExcelToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExcelToolStripMenuItem1.Click
        Try
            Dim str As String = SagyuDir & "ComboBoxSYTU_EXCEL.txt"
            System.Diagnostics.Process.Start(str)
        Catch ex As Exception
            Err.Clear()
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern for the XML help text.
    ''' </summary>
    Private Sub XMLToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles XMLToolStripMenuItem.Click
        Try
            Dim str As String = SagyuDir & "ComboBoxSYTU_XML.txt"
            System.Diagnostics.Process.Start(str)
        Catch ex As Exception
            Err.Clear()
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern for the CSV help text.
    ''' </summary>
    Private Sub CSVToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CSVToolStripMenuItem1.Click
        Try
            Dim str As String = SagyuDir & "ComboBoxSYTU_CSV.txt"
            System.Diagnostics.Process.Start(str)
        Catch ex As Exception
            Err.Clear()
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern for the TAB-separated help text.
    ''' </summary>
    Private Sub TAB区切りToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TAB区切りToolStripMenuItem.Click
        Try
            Dim str As String = SagyuDir & "ComboBoxSYTU_TAB.txt"
            System.Diagnostics.Process.Start(str)
        Catch ex As Exception
            Err.Clear()
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern for the search help text.
    ''' </summary>
    Private Sub 検索ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 検索ToolStripMenuItem.Click
        Try
            Dim str As String = SagyuDir & "ComboBoxKENSAKU.txt"
            System.Diagnostics.Process.Start(str)
        Catch ex As Exception
            Err.Clear()
        End Try
    End Sub

    Private Sub バックアップToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles バックアップToolStripMenuItem.Click
        DbBackup()
    End Sub

    ''' <summary>
    ''' Opens FormBackUp in "BACKUP" mode; ButtonEND_Click also calls this on exit when BackupSW is
    ''' set.
    ''' </summary>
    Private Sub DbBackup()

        Dim Form1 As New FormBackUp

        With Form1
            .Opener = Me
            .SW = "BACKUP"
            .ShowDialog()
        End With
        Form1.Dispose()

    End Sub

    Private Sub 復元FToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 復元FToolStripMenuItem.Click
        ' "復元" mode replaces the database contents, so the management-name combo is reloaded
        ' afterwards.
        Dim Form1 As New FormBackUp
        With Form1
            .Opener = Me
            .SW = "復元"
            .ShowDialog()
        End With
        Form1.Dispose()
        CBf1get()               '管理名コンボボックスを更新
    End Sub

    Private Sub フォームのサイズを元に戻すCToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles フォームのサイズを元に戻すCToolStripMenuItem.Click
        ' Resets to the Form1W and Form1H values, which Form1_Load also uses as the default size.
        Me.Width = Form1W
        Me.Height = Form1H
    End Sub

    Private Sub ソフト紹介ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles このソフトの説明ToolStripMenuItem.Click
        ' Uses the default instance of Formブラウザー, so every help topic reuses one browser window.
        ' It is shown before navigating, and Activate brings it to the front if it was already
        ' open. F1.html to F6.html under SagyuDir are the six help pages.
        Dim mForm As Formブラウザー = Formブラウザー
        mForm.Show()
        mForm.Text = "このソフトの説明"
        mForm.WebBrowser1.Navigate(SagyuDir & "F1.html")
        mForm.Activate()
    End Sub

    Private Sub 登録の説明UToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 登録の説明UToolStripMenuItem.Click
        ' Same reused browser window, showing F2.html.
        Dim mForm As Formブラウザー = Formブラウザー
        mForm.Show()
        mForm.Text = "登録の方法"
        mForm.WebBrowser1.Navigate(SagyuDir & "F2.html")
        mForm.Activate()
    End Sub

    Private Sub 一覧表の説明IToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 一覧表の説明IToolStripMenuItem.Click
        ' Same reused browser window, showing F3.html.
        Dim mForm As Formブラウザー = Formブラウザー
        mForm.Show()
        mForm.Text = "一覧表の説明"
        mForm.WebBrowser1.Navigate(SagyuDir & "F3.html")
        mForm.Activate()
    End Sub

    Private Sub 重複チェックFToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 重複チェックFToolStripMenuItem.Click
        ' Same reused browser window, showing F4.html.
        Dim mForm As Formブラウザー = Formブラウザー
        mForm.Show()
        mForm.Text = "重複チェックの説明"
        mForm.WebBrowser1.Navigate(SagyuDir & "F4.html")
        mForm.Activate()
    End Sub

    Private Sub 検索の説明ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 検索の説明ToolStripMenuItem.Click
        ' Same reused browser window, showing F5.html.
        Dim mForm As Formブラウザー = Formブラウザー
        mForm.Show()
        mForm.Text = "検索の説明"
        mForm.WebBrowser1.Navigate(SagyuDir & "F5.html")
        mForm.Activate()
    End Sub

    Private Sub その他BToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles その他BToolStripMenuItem.Click
        ' Same reused browser window, showing F6.html.
        Dim mForm As Formブラウザー = Formブラウザー
        mForm.Show()
        mForm.Text = "その他"
        mForm.WebBrowser1.Navigate(SagyuDir & "F6.html")
        mForm.Activate()
    End Sub

    Private Sub バージョン情報VToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles バージョン情報VToolStripMenuItem.Click
        ' Shows the default instance of the version form modally; clearing the local variable does
        ' not touch My.Forms' own reference.
        Dim Forms As Formバージョン = Formバージョン
        Forms.ShowDialog()
        Forms = Nothing
    End Sub

    Private Sub ライセンスキー登録ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ライセンスキー登録ToolStripMenuItem.Click

        ' After the key dialog closes, My.Settings.PsOk decides whether the trial UI goes away.
        ' RsChk makes the menu item and Label2 visible again while PsOk is False.
        Dim Forms As Formライセンスキー = Formライセンスキー
        Forms.ShowDialog()
        Forms = Nothing

        If My.Settings.PsOk = True Then
            ライセンスキー登録ToolStripMenuItem.Visible = False
            ' Label2 holds the trial-period text that RsChk writes.
            Label2.Visible = False
        End If

    End Sub


#End Region

End Class
