''' <summary>
''' Drives one file-list DataGridView on a form, together with its context menu, count label, status
''' label and button. It loads a 17-column DataTable from Class共通＿DB and formats it, then sorts,
''' searches and opens or deletes the selected row through ClassDrvChk. Bind must run before
''' anything else, because the label, status label and button fields stay Nothing until Bind assigns
''' them. Michi (first displayed row) and intVR (current row) are shared state: clicks and the
''' context menu record them, and CyuSai1 restores them after a reload. FormSW picks the column
''' layout that the row readers use, and the Gsort fields keep the last sort so CyuSai1 can replay
''' it.
''' </summary>
Public Class Class共通＿DataGridView関連
    Implements System.IDisposable
    Private ChkSW As Boolean
    Public ChkSW2 As Boolean
    ''' <summary>
    ''' Passed as the display switch to CyuSai1 after a FormSW 1 deletion. With the default 2, the
    ''' reload takes the path that does not ask for deleted-file records.
    ''' </summary>
    Public ZenF1RG As Integer = 2
    ''' <summary>
    ''' GsortK1, GsortK2, GsortSW and GsortSK hold the header column, sort column, display switch
    ''' and "ASC"/"DESC" of the last DgSort2Sub call. A nonzero GsortSW makes CyuSai1 sort again
    ''' after reloading.
    ''' </summary>
    Public GsortK1 As Integer = 0
    Public GsortK2 As Integer = 0
    Public GsortSW As Integer = 0
    Public GsortSK As String = ""
    ''' <summary>
    ''' Set True by Sakujyo1FL after a FormSW 2 deletion, which reloads nothing itself. Nothing in
    ''' this class sets it back to False.
    ''' </summary>
    Public SaihyoujiSW As Boolean = False

    ''' <summary>
    ''' Row count cached by GyouSoSu and GyouSu2 when they build the count label.
    ''' </summary>
    Private zLine As Integer
    ''' <summary>
    ''' Once Cyudan sets this, CyuSai1 no longer restores the scroll position, the selection or the
    ''' count label after reloading. Nothing here clears it.
    ''' </summary>
    Private CyudanSW As Boolean
    ''' <summary>
    ''' Text of the right-clicked cell, which menu item 1 copies to the clipboard.
    ''' </summary>
    Private strVR As String
    ''' <summary>
    ''' Row index used by the menu actions and restored by CyuSai1. CyuSai1 clamps it to the last
    ''' row when the reloaded list is shorter.
    ''' </summary>
    Public intVR As Integer
    ''' <summary>
    ''' FirstDisplayedScrollingRowIndex captured on click or menu open, so a reload can scroll back
    ''' to it. MCM2open also uses it to work out the menu's vertical position.
    ''' </summary>
    Public Michi As Integer
    ''' <summary>
    ''' Selects which column layout the row readers use. Values 1 and 2 allow deletion, 1 to 4 allow
    ''' opening, and 0 or any other value disables both.
    ''' </summary>
    Public FormSW As Integer = 0
    Private ClaDbSubs As New Class共通＿DB
    Private Sakujyo1SwFL As Boolean = False

#Region "初期化"
    Sub New()
        ChkSW = False
        ChkSW2 = False
        CyudanSW = False
    End Sub

    ''' <summary>
    ''' Sets the flag that makes CyuSai1 skip restoring the view. It stays set for every later
    ''' reload.
    ''' </summary>
    Sub Cyudan()
        CyudanSW = True
    End Sub

    ''' <summary>
    ''' These start as new controls, so their Handles clauses are attached even before Bind runs.
    ''' Assigning a WithEvents field moves those handlers from the old control to the new one.
    ''' </summary>
    Public WithEvents SlaveDataGridView As New DataGridView
    Public WithEvents SlaveContextMenuStrip1 As New ContextMenuStrip
    Public WithEvents SlaveToolStripMenuItem1 As New ToolStripMenuItem
    Public WithEvents SlaveToolStripMenuItem2 As New ToolStripMenuItem
    Public WithEvents SlaveToolStripMenuItem3 As New ToolStripMenuItem
    ''' <summary>
    ''' Plain fields with no event wiring. They are Nothing until Bind runs, and NyuKin, GyouSu2 and
    ''' SerMoji dereference them.
    ''' </summary>
    Dim SlaveLabel2 As Label
    Dim SlaveToolStripProgressBar1 As ToolStripProgressBar
    Dim SlaveToolStripStatusLabel1 As ToolStripStatusLabel
    Dim SlaveButton1 As Button
    ''' <summary>
    ''' Takes references to the caller's controls, which the caller's form keeps owning. Because the
    ''' WithEvents fields are reassigned here, every Handles method in this class reacts to the
    ''' caller's controls from this point on.
    ''' </summary>
    Sub Bind(SeDataGridView As DataGridView, SeContextMenuStrip1 As ContextMenuStrip, SeToolStripMenuItem1 As ToolStripMenuItem, SeToolStripMenuItem2 As ToolStripMenuItem, SeToolStripMenuItem3 As ToolStripMenuItem, SeLabel2 As Label, SeToolStripProgressBar1 As ToolStripProgressBar, SeToolStripStatusLabel1 As ToolStripStatusLabel, SeButton1 As Button)
        SlaveDataGridView = SeDataGridView
        SlaveContextMenuStrip1 = SeContextMenuStrip1
        SlaveToolStripMenuItem1 = SeToolStripMenuItem1
        SlaveToolStripMenuItem2 = SeToolStripMenuItem2
        SlaveToolStripMenuItem3 = SeToolStripMenuItem3
        SlaveLabel2 = SeLabel2
        SlaveToolStripProgressBar1 = SeToolStripProgressBar1
        SlaveToolStripStatusLabel1 = SeToolStripStatusLabel1
        SlaveButton1 = SeButton1

        ' Full-row select is the resting mode. MCMopen and MCM2open switch to cell select while
        ' the menu is up, and the Closed handler switches back.
        SlaveDataGridView.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableWithoutHeaderText
        SlaveDataGridView.SelectionMode = DataGridViewSelectionMode.FullRowSelect

        AddHandler SlaveContextMenuStrip1.Opening, AddressOf SlaveContextMenuStrip1_Opening

    End Sub
#End Region
    ''' <summary>
    ''' Locks the grid and button while SerMoji rebuilds the table. SerMoji calls NyuKai on each of
    ''' its exit paths to undo this.
    ''' </summary>
    Private Sub NyuKin()
        SlaveDataGridView.Enabled = False
        SlaveButton1.Enabled = False
    End Sub
    Private Sub NyuKai()
        SlaveDataGridView.Enabled = True
        SlaveButton1.Enabled = True
    End Sub
#Region "DGV 汎用"

#Region "DataGridView 共通"
    ''' <summary>
    ''' Refreshes the count label, then records the scroll position and current row. With no current
    ''' cell, reading RowIndex throws, and the handler quits before the editing step.
    ''' </summary>
    Private Sub SlaveDataGridView_Click(sender As Object, e As EventArgs) Handles SlaveDataGridView.Click
        GyouSu2()

        Try
            Michi = SlaveDataGridView.FirstDisplayedScrollingRowIndex
            intVR = SlaveDataGridView.CurrentCell.RowIndex
        Catch ex As Exception
            Err.Clear()
            Exit Sub
        End Try

        Try
            ' In layout 1, a click on column 2 sends F2 so the cell enters edit mode at once.
            ' Column 2 is the only column DGV1set leaves writable.
            If FormSW = 1 Then
                If SlaveDataGridView.CurrentCell.ColumnIndex = 2 Then
                    SendKeys.Send("{F2}")
                End If
            End If
        Catch ex As Exception
            Err.Clear()
        End Try

    End Sub
    ''' <summary>
    ''' Keeps the "N件目" label in step after keyboard navigation.
    ''' </summary>
    Private Sub SlaveDataGridView_KeyUP(sender As Object, e As KeyEventArgs) Handles SlaveDataGridView.KeyUp
        GyouSu2()
    End Sub
    ''' <summary>
    ''' Shows the total and selects row RC. An out-of-range RC throws after the label is already
    ''' set, so the count still updates but nothing is selected.
    ''' </summary>
    Sub GyouSoSu(ByVal RC As Integer)
        Try
            zLine = SlaveDataGridView.Rows.Count
            SlaveLabel2.Text = "全 " & zLine & " 件"
            SlaveDataGridView.Rows(RC).Selected = True
        Catch ex As Exception
            Err.Clear()
        End Try
    End Sub
    Sub GyouSu2()
        Try
            zLine = SlaveDataGridView.Rows.Count
            SlaveLabel2.Text = "全 " & zLine & " 件　" & (SlaveDataGridView.CurrentCell.RowIndex + 1) & "件目 "
        Catch ex As Exception
            Err.Clear()
            Exit Sub
        End Try
    End Sub
    Sub cIchiSet(ByVal Ichi As Integer)
        Try
            SlaveDataGridView.Select()
        Catch ex As Exception
            Err.Clear()
        End Try
    End Sub

#End Region

#Region "MenuContextStripItem 共通"
    ''' <summary>
    ''' Raised when a cell needs a context menu, for example on right-click. Header cells report -1
    ''' indexes, which MCMopen ignores.
    ''' </summary>
    Private Sub SlaveDataGridView_CellContextMenuStripNeeded(sender As Object, e As DataGridViewCellContextMenuStripNeededEventArgs) Handles SlaveDataGridView.CellContextMenuStripNeeded
        Dim eColI As Integer
        Dim eRowI As Integer
        Try
            eColI = e.ColumnIndex
            eRowI = e.RowIndex
        Catch ex As Exception
            Err.Clear()
            Exit Sub
        End Try
        MCMopen(eColI, eRowI)
        GyouSu2()
    End Sub

    ''' <summary>
    ''' Switches to cell select so only the clicked cell is highlighted, then makes that cell
    ''' current. It stores the cell's text and row for the menu items and attaches the menu. If CStr
    ''' throws on the value, the Catch leaves the current cell already moved but strVR and intVR
    ''' unchanged.
    ''' </summary>
    Sub MCMopen(ByVal eColI As Integer, ByVal eRowI As Integer)
        Try
            Michi = SlaveDataGridView.FirstDisplayedScrollingRowIndex
            If eRowI > -1 And eColI > -1 Then
                SlaveDataGridView.ClearSelection()
                SlaveDataGridView.SelectionMode = DataGridViewSelectionMode.CellSelect
                SlaveDataGridView.CurrentCell = SlaveDataGridView(eColI, eRowI)

                strVR = CStr(SlaveDataGridView(eColI, eRowI).Value)
                intVR = eRowI

                SlaveDataGridView.Select()
                SlaveDataGridView(eColI, eRowI).Selected = True
                SlaveDataGridView.ContextMenuStrip = SlaveContextMenuStrip1
            End If
        Catch ex As Exception
            Err.Clear()
        End Try
    End Sub

    ''' <summary>
    ''' Same preparation as MCMopen, but it also shows the menu at a computed screen point. For
    ''' example, Form1.Left 100 and IiX 20 give Mx 120; Form1.Top 50, IiY 80, row 12, Michi 10 and a
    ''' row height of 22 give Myy = 50 + 80 + 2 × 22 = 174.
    ''' </summary>
    Sub MCM2open(ByVal eColI As Integer, ByVal eRowI As Integer, ByVal IiX As Integer, ByVal IiY As Integer, ByVal Ii2Y As Integer)
        Try
            Michi = SlaveDataGridView.FirstDisplayedScrollingRowIndex
            If eRowI > -1 And eColI > -1 Then
                SlaveDataGridView.ClearSelection()
                SlaveDataGridView.SelectionMode = DataGridViewSelectionMode.CellSelect
                SlaveDataGridView.CurrentCell = SlaveDataGridView(eColI, eRowI)

                strVR = CStr(SlaveDataGridView(eColI, eRowI).Value)
                intVR = eRowI

                SlaveDataGridView.Select()
                SlaveDataGridView(eColI, eRowI).Selected = True
                SlaveDataGridView.ContextMenuStrip = SlaveContextMenuStrip1
                Dim Mx As Integer = Form1.Left + IiX
                Dim Myy As Integer = Form1.Top + IiY + (eRowI - Michi) * SlaveDataGridView.RowTemplate.Height
                ' A row above the first displayed row, or one that falls below the band Ii2Y plus
                ' the grid height, is not shown. Full-row select is restored directly, because no
                ' Closed event will follow.
                If Myy < Form1.Top + IiY Then
                    Myy = Form1.Top + IiY
                    SlaveDataGridView.SelectionMode = DataGridViewSelectionMode.FullRowSelect
                    Exit Sub
                End If
                If Myy > Form1.Top + IiY + Ii2Y + SlaveDataGridView.Height Then
                    Myy = Form1.Top + IiY + Ii2Y + SlaveDataGridView.Height
                    SlaveDataGridView.SelectionMode = DataGridViewSelectionMode.FullRowSelect
                    Exit Sub
                End If
                SlaveDataGridView.ContextMenuStrip.Show(Mx, Myy) '手動表示
            End If
        Catch ex As Exception
            Err.Clear()
        End Try
    End Sub
    Private Sub SlaveContextMenuStrip1_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles SlaveContextMenuStrip1.Opening
    End Sub
    ''' <summary>
    ''' Returns to full-row select however the menu was opened or dismissed.
    ''' </summary>
    Private Sub SlaveContextMenuStrip1_Closed(sender As Object, e As ToolStripDropDownClosedEventArgs) Handles SlaveContextMenuStrip1.Closed
        SlaveDataGridView.SelectionMode = DataGridViewSelectionMode.FullRowSelect
    End Sub
    '--------------------共通
    Private Sub SlaveToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles SlaveToolStripMenuItem1.Click
        Try
            Clipboard.SetDataObject(strVR)
            SlaveDataGridView.Rows(intVR).Selected = True
        Catch ex As Exception
            Err.Clear()
        End Try
    End Sub
    ''' <summary>
    ''' Opens the row that the menu was opened on. FdrOpen reads the values from the current cell's
    ''' row, which MCMopen set to that same row.
    ''' </summary>
    Private Sub SlaveToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles SlaveToolStripMenuItem2.Click
        FdrOpen(intVR)
    End Sub

    ''' <summary>
    ''' Deletion exists only for layouts 1 and 2. The grid is disabled because Sakujyo1FL pumps
    ''' messages through DoEvents, and clicks in that window could otherwise move the selection.
    ''' </summary>
    Private Sub SlaveToolStripMenuItem3_Click(sender As Object, e As EventArgs) Handles SlaveToolStripMenuItem3.Click
        If FormSW = 0 Or FormSW > 2 Then Exit Sub

        SlaveDataGridView.Enabled = False
        Sakujyo1FL()
        SlaveDataGridView.Enabled = True
    End Sub
    ''' <summary>
    ''' Deletes the file behind row intVR. In layout 1, rows flagged in column 16 (削除ファイル) are
    ''' refused with a message. Otherwise it reads the name, volume serial, folder, 識別名, 識別ID and
    ''' ファイルID from columns that depend on the layout, and passes them to DH.Hiraku with mode 2.
    ''' Only when Hiraku returns False does it record the deletion through T5DelT2Put and refresh
    ''' the list.
    ''' </summary>
    Private Sub Sakujyo1FL()
        Sakujyo1SwFL = False
        Application.DoEvents()
        If FormSW = 1 Then
            ' Boolean cells ToString to "True" or "False", so this tests the 削除ファイル flag.
            If SlaveDataGridView(16, intVR).Value.ToString = "True" Then
                MessageBox.Show("「" & CStr(SlaveDataGridView(1, intVR).Value) & "」" & vbCr & vbCr & "削除ファイルの記録行です。", "この行は、削除ファイルの記録データです。")
                Exit Sub
            End If
        End If
        Dim DH As New ClassDrvChk({""})
        Application.DoEvents()
        Dim iy As Integer = intVR
        Dim DK As Boolean
        Dim tFileId As Integer
        Dim tPasSid As String
        Dim DelF As Boolean = False
        Dim tKanriId As Integer
        Dim tPass As String
        Dim tName As String
        Dim tMiKa As String
        Dim DelKekka As Boolean
        Select Case FormSW
            Case 1
                ' Layout 1 indexes match the table Dgb1Set builds: 1 ファイル名, 9 ボリュームシリアル番号, 10
                ' フォルダ, 14 識別名, 12 識別ID, 11 ファイルID. Layout 2 reads each of these one column
                ' further right.
                tName = SlaveDataGridView(1, iy).Value
                tPasSid = SlaveDataGridView(9, iy).Value
                tPass = SlaveDataGridView(10, iy).Value
                tMiKa = SlaveDataGridView(14, iy).Value
                tKanriId = SlaveDataGridView(12, iy).Value
                tFileId = SlaveDataGridView(11, iy).Value

            Case 2
                tName = SlaveDataGridView(2, iy).Value
                tPasSid = SlaveDataGridView(10, iy).Value
                tPass = SlaveDataGridView(11, iy).Value
                tMiKa = SlaveDataGridView(15, iy).Value
                tKanriId = SlaveDataGridView(13, iy).Value
                tFileId = SlaveDataGridView(12, iy).Value
            Case 3

            Case 4

            Case Else
                Exit Sub
        End Select

        Application.DoEvents()
        DK = DH.Hiraku(2, tName, tPasSid, tPass, tMiKa, "")

        If DK = False Then
            DelKekka = ClaDbSubs.T5DelT2Put(tKanriId, tFileId, tPasSid, tPass)
            DelF = True
            Application.DoEvents()
            Select Case FormSW

                Case 1
                    If DelF = True Then
                        ' Layout 1 reloads at once, using ZenF1RG as the display switch. Layout 2
                        ' only raises SaihyoujiSW.
                        iy = ZenF1RG
                        CyuSai1(iy)
                    End If

                Case 2
                    SaihyoujiSW = True

                Case 3
                Case 4
                Case Else
                    Exit Sub
            End Select
        End If
        If Not DH Is Nothing Then DH.Dispose()
    End Sub
#End Region

#Region "ファイル一覧　共通"



#Region "ファイル一覧 読込み 初期化 整列"

    ''' <summary>
    ''' Reloads the list while keeping the view. It saves the widths of columns 1 and 2 to settings
    ''' so DGV1set reapplies them after rebinding, saves the horizontal offset, rebuilds the grid
    ''' and replays the last sort. It then restores the first displayed row, the selected row and
    ''' the offset. The Columns.Count check skips the save on a first load, when the grid has no
    ''' columns yet.
    ''' </summary>
    Sub CyuSai1(ByVal ZenDSPsw As Integer)
        Dim michi3 As Integer = 0
        Try
            If SlaveDataGridView.Columns.Count > 2 Then
                My.Settings.Fairumei0Width = SlaveDataGridView.Columns(1).Width
                My.Settings.Betumei0Width = SlaveDataGridView.Columns(2).Width
                michi3 = SlaveDataGridView.HorizontalScrollingOffset
            End If
        Catch ex As Exception
            Err.Clear()
        End Try
        Dgb1Set(Form1.KanriID, ZenDSPsw)
        If GsortSW <> 0 Then
            ' Replays the stored keys and direction, but with this call's display switch, so the
            ' red marking follows the data just loaded.
            DgSort2Sub(GsortK1, GsortK2, ZenDSPsw, GsortSK)
        End If

        Application.DoEvents()
        SlaveDataGridView.Enabled = True
        If CyudanSW Then
        Else
            Try
                If SlaveDataGridView.Rows.Count > 0 Then
                    ' A saved Michi beyond the new row count throws here, and the Catch then skips
                    ' every remaining restore step.
                    SlaveDataGridView.FirstDisplayedScrollingRowIndex = Michi
                    ' Clamps the remembered row. For example, intVR 12 with 10 rows becomes 9.
                    If SlaveDataGridView.Rows.Count <= intVR Then intVR = SlaveDataGridView.Rows.Count - 1
                    SlaveDataGridView.Select()
                    SlaveDataGridView.Rows(intVR).Selected = True
                    SlaveDataGridView.CurrentCell = SlaveDataGridView(1, intVR)
                    SlaveDataGridView.HorizontalScrollingOffset = michi3
                End If
            Catch ex As Exception
                Err.Clear()
            End Try
            Application.DoEvents()
            GyouSu2()
        End If
    End Sub
    ''' <summary>
    ''' Builds a 17-column table whose column order is the index contract behind every numeric
    ''' column reference in this class. Examples are 1 ファイル名, 9 ボリュームシリアル番号, 10 フォルダ and 16 削除ファイル.
    ''' </summary>
    Sub Dgb1Set(ByVal KanriID As Integer, ByVal ZenDSPsw As Integer)

        SlaveToolStripStatusLabel1.Text = "読み込み 中・・・"
        Application.DoEvents()
        Dim dt As New System.Data.DataTable
        With dt
            .Columns.Add("No", System.Type.GetType("System.Int32"))
            .Columns.Add("ファイル名", System.Type.GetType("System.String"))
            .Columns.Add("別名", System.Type.GetType("System.String"))
            .Columns.Add("サイズ", System.Type.GetType("System.Decimal"))
            .Columns.Add("サイズ(Byte)", System.Type.GetType("System.String"))
            .Columns.Add("更新日時分秒", System.Type.GetType("System.String"))
            .Columns.Add("CRC32", System.Type.GetType("System.String"))
            .Columns.Add("MD5", System.Type.GetType("System.String"))
            .Columns.Add("SHA-1", System.Type.GetType("System.String"))
            .Columns.Add("ボリュームシリアル番号", System.Type.GetType("System.String"))
            .Columns.Add("フォルダ", System.Type.GetType("System.String"))
            .Columns.Add("ファイルID", System.Type.GetType("System.Int32"))
            .Columns.Add("識別ID", System.Type.GetType("System.Int32"))
            .Columns.Add("別名ソート用", System.Type.GetType("System.String"))
            .Columns.Add("識別名", System.Type.GetType("System.String"))
            .Columns.Add("フォルダID", System.Type.GetType("System.Int32"))
            .Columns.Add("削除ファイル", System.Type.GetType("System.Boolean"))
        End With

        Dim F0 As Boolean

        ' With ZenDSPsw 1, GetPassF1DelData fills dt first, and GetPassF1Data runs only if that
        ' call returned False. The grid is rebound only when the last call returned False;
        ' otherwise the grid keeps its previous contents.
        If ZenDSPsw = 1 Then
            F0 = ClaDbSubs.GetPassF1DelData(KanriID, dt)
            If F0 = False Then
                F0 = ClaDbSubs.GetPassF1Data(KanriID, dt)
            End If
        Else
            F0 = ClaDbSubs.GetPassF1Data(KanriID, dt)
        End If

        If F0 = False Then
            ' Binds a copy, so the local table can be cleared. SerMoji later takes the bound
            ' DataTable back from DataSource.
            SlaveDataGridView.DataSource = dt.Copy
            DGV1set()

            dt.Clear()
            If ZenDSPsw = 1 Then
                Dim t As Integer
                ' Marks the name and volume serial red for deleted-file rows. DgSort2Sub repeats
                ' this loop after sorting.
                For t = 0 To SlaveDataGridView.Rows.Count - 1
                    If SlaveDataGridView(16, t).Value.ToString = "True" Then
                        SlaveDataGridView(1, t).Style.ForeColor = Color.Red
                        SlaveDataGridView(9, t).Style.ForeColor = Color.Red
                    End If
                Next
            End If
        End If

        SlaveToolStripStatusLabel1.Text = ""
    End Sub
    ''' <summary>
    ''' Lays out the 17-column table. It hides No, サイズ, the three hash columns, the ID columns,
    ''' 別名ソート用 and 削除ファイル. Saved widths for columns 1 and 2 are used only within 50 to
    ''' Form1.Genkai0Width. For example, a saved 30 falls back to Form1.Fairumei0Width.
    ''' </summary>
    Private Sub DGV1set()
        With SlaveDataGridView
            .StandardTab = True
            .MultiSelect = False
            .Columns(1).Frozen = True
            .DefaultCellStyle.SelectionBackColor = Color.DarkBlue
            .DefaultCellStyle.SelectionForeColor = Color.White
            .Columns(0).Visible = False
            .Columns(3).Visible = False
            .Columns(11).Visible = False
            .Columns(12).Visible = False
            .Columns(13).Visible = False
            .Columns(15).Visible = False
            .Columns(16).Visible = False
            .Columns(6).Visible = False
            .Columns(7).Visible = False
            .Columns(8).Visible = False
            .RowHeadersWidth = 25
            If My.Settings.Fairumei0Width < 50 Or My.Settings.Fairumei0Width > Form1.Genkai0Width Then
                .Columns(1).Width = Form1.Fairumei0Width
            Else
                .Columns(1).Width = My.Settings.Fairumei0Width
            End If
            If My.Settings.Betumei0Width < 50 Or My.Settings.Betumei0Width > Form1.Genkai0Width Then
                .Columns(2).Width = Form1.Betumei0Width
            Else
                .Columns(2).Width = My.Settings.Betumei0Width
            End If
            .Columns(4).Width = 100
            .Columns(5).Width = 115
            .Columns(6).Width = 55
            .Columns(7).Width = 200
            .Columns(8).Width = 250
            .Columns(9).Width = 136
            .Columns(10).Width = 900
            .Columns(14).Width = 400
            .AllowUserToDeleteRows = False
            .AllowUserToAddRows = False
            .Columns(4).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            ' Programmatic mode stops header clicks from sorting by themselves. Sorting only
            ' happens through DgSortSub and DgSort2Sub.
            .Columns(1).SortMode = DataGridViewColumnSortMode.Programmatic
            .Columns(2).SortMode = DataGridViewColumnSortMode.Programmatic
            .Columns(3).SortMode = DataGridViewColumnSortMode.Programmatic
            .Columns(4).SortMode = DataGridViewColumnSortMode.Programmatic
            .Columns(5).SortMode = DataGridViewColumnSortMode.Programmatic
            .Columns(6).SortMode = DataGridViewColumnSortMode.Programmatic
            .Columns(7).SortMode = DataGridViewColumnSortMode.Programmatic
            .Columns(8).SortMode = DataGridViewColumnSortMode.Programmatic
            .Columns(9).SortMode = DataGridViewColumnSortMode.Programmatic
            .Columns(10).SortMode = DataGridViewColumnSortMode.Programmatic
            .Columns(11).SortMode = DataGridViewColumnSortMode.Programmatic
            .Columns(12).SortMode = DataGridViewColumnSortMode.Programmatic
            .Columns(13).SortMode = DataGridViewColumnSortMode.Programmatic
            .Columns(14).SortMode = DataGridViewColumnSortMode.Programmatic
            .Columns(15).SortMode = DataGridViewColumnSortMode.Programmatic
            .Columns(16).SortMode = DataGridViewColumnSortMode.Programmatic
            ' Column 2 is left out, so 別名 is the only editable column.
            .Columns(0).ReadOnly = True
            .Columns(1).ReadOnly = True
            .Columns(3).ReadOnly = True
            .Columns(4).ReadOnly = True
            .Columns(5).ReadOnly = True
            .Columns(6).ReadOnly = True
            .Columns(7).ReadOnly = True
            .Columns(8).ReadOnly = True
            .Columns(9).ReadOnly = True
            .Columns(10).ReadOnly = True
            .Columns(11).ReadOnly = True
            .Columns(12).ReadOnly = True
            .Columns(13).ReadOnly = True
            .Columns(14).ReadOnly = True
            .Columns(15).ReadOnly = True
            .Columns(16).ReadOnly = True
        End With
    End Sub

    ''' <summary>
    ''' Toggles the direction. If the grid is already sorted by column k2 in ascending order, it
    ''' sorts descending; in every other case it sorts ascending. The grid is disabled while this
    ''' runs because DgSort2Sub pumps messages.
    ''' </summary>
    Sub DgSortSub(ByVal k1 As Integer, ByVal k2 As Integer, ByVal ZenDsp2sw As Integer)
        SlaveDataGridView.Enabled = False
        Dim lsd As System.ComponentModel.ListSortDirection
        Dim strSD As String = "ASC"

        lsd = System.ComponentModel.ListSortDirection.Ascending

        '整列列（k2目）の判定

        If SlaveDataGridView.SortedColumn IsNot Nothing AndAlso _
           SlaveDataGridView.SortedColumn.Equals(SlaveDataGridView.Columns(k2)) Then
            If SlaveDataGridView.SortOrder = SortOrder.Ascending Then
                lsd = System.ComponentModel.ListSortDirection.Descending
                strSD = "DESC"
            Else
                lsd = System.ComponentModel.ListSortDirection.Ascending
                strSD = "ASC"
            End If
        End If

        '整列

        DgSort2Sub(k1, k2, ZenDsp2sw, strSD)
        SlaveDataGridView.Enabled = True
    End Sub
    ''' <summary>
    ''' Sorts by column k2 but draws the sort glyph on column k1, so a header can stand for a
    ''' different sort column. An empty grid returns at once and leaves the Gsort fields unchanged.
    ''' Any SyouKou other than "DESC" sorts ascending.
    ''' </summary>
    Sub DgSort2Sub(ByVal k1 As Integer, ByVal k2 As Integer, ByVal ZenDsp2sw As Integer, ByVal SyouKou As String)
        If SlaveDataGridView.Rows.Count <= 0 Then Exit Sub
        Dim lsd As System.ComponentModel.ListSortDirection
        Dim i As Integer
        If SyouKou = "DESC" Then
            lsd = System.ComponentModel.ListSortDirection.Descending
        Else
            lsd = System.ComponentModel.ListSortDirection.Ascending
        End If

        SlaveToolStripStatusLabel1.Text = "並べ替え 中・・・"
        Application.DoEvents()

        SlaveDataGridView.Sort(SlaveDataGridView.Columns(k2), lsd)

        SlaveToolStripStatusLabel1.Text = ""

        If ZenDsp2sw = 1 Then
            For i = 0 To SlaveDataGridView.Rows.Count - 1
                If SlaveDataGridView(16, i).Value.ToString = "True" Then
                    SlaveDataGridView(1, i).Style.ForeColor = Color.Red
                    SlaveDataGridView(9, i).Style.ForeColor = Color.Red
                End If
            Next
        End If

        If SyouKou = "DESC" Then

            SlaveDataGridView.Columns(k1).HeaderCell.SortGlyphDirection = SortOrder.Descending
        Else

            SlaveDataGridView.Columns(k1).HeaderCell.SortGlyphDirection = SortOrder.Ascending
        End If

        ' Recorded so that CyuSai1 can reapply the same sort after the next reload.
        GsortK1 = k1
        GsortK2 = k2
        GsortSW = ZenDsp2sw
        GsortSK = SyouKou
    End Sub

    ''' <summary>
    ''' Opens the double-clicked row. Header clicks give row -1, which FdrOpen rejects.
    ''' </summary>
    Public Sub SlaveDataGridView_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles SlaveDataGridView.CellDoubleClick
        Dim eColI As Integer
        Dim eRowI As Integer
        Try
            eColI = e.ColumnIndex
            eRowI = e.RowIndex
        Catch ex As Exception
            Err.Clear()
            Exit Sub
        End Try
        FdrOpen(eRowI)
    End Sub
#End Region

#End Region

    ''' <summary>
    ''' Opens the file for a row. It calls Form1.RsChk first. In layout 1 it refuses deleted-file
    ''' rows and ignores the editable column 2, so a double-click there edits instead of opening. iy
    ''' gates only the bounds; the values passed to DH.Hiraku with mode 1 come from the current
    ''' cell's row.
    ''' </summary>
    Public Sub FdrOpen(ByVal iy As Integer)
        Dim SkbtNM As String = ""
        Dim BolSN As String = ""
        Dim FdNm As String = ""
        Dim FName As String = ""
        Dim ZanSyu As String = ""
        If iy < 0 Then Exit Sub
        Form1.RsChk()

        If FormSW = 1 Then
            If SlaveDataGridView(16, iy).Value.ToString = "True" Then
                MessageBox.Show("「" & CStr(SlaveDataGridView(1, iy).Value) & "」" & vbCr & vbCr & "削除ファイルの記録行です。", "この行は、削除ファイルの記録データです。")
                Exit Sub
            End If
            If SlaveDataGridView.CurrentCell.ColumnIndex = 2 Then
                Exit Sub
            End If

        End If
        If iy < 0 Or (SlaveDataGridView.RowCount - 1) < iy Then
            Exit Sub
        End If

        Dim DH As New ClassDrvChk({""})
        Application.DoEvents()

        Dim Irow As Integer = SlaveDataGridView.CurrentCell.RowIndex

        Select Case FormSW

            Case 1
                SkbtNM = SlaveDataGridView(14, Irow).Value
                BolSN = SlaveDataGridView(9, Irow).Value
                FdNm = SlaveDataGridView(10, Irow).Value
                FName = SlaveDataGridView(1, Irow).Value
            Case 2
                SkbtNM = SlaveDataGridView(15, Irow).Value
                BolSN = SlaveDataGridView(10, Irow).Value
                FdNm = SlaveDataGridView(11, Irow).Value
                FName = SlaveDataGridView(2, Irow).Value
            Case 3
                SkbtNM = ""
                BolSN = SlaveDataGridView(8, Irow).Value
                FdNm = SlaveDataGridView(9, Irow).Value
                FName = SlaveDataGridView(1, Irow).Value
            ' Layout 4 reads no serial or folder column. It derives both from the column 3 text
            ' through DH.BolSnSer and ClaDbSubs.Zansyu.
            Case 4
                SkbtNM = ""
                Dim sSN As String = CStr(SlaveDataGridView(3, Irow).Value)
                BolSN = DH.BolSnSer(sSN)
                ZanSyu = ClaDbSubs.Zansyu(sSN)
                FdNm = ZanSyu
                FName = SlaveDataGridView(0, Irow).Value
            Case Else
                DH.Dispose()
                Exit Sub
        End Select
        DH.Hiraku(1, FName, BolSN, FdNm, SkbtNM, "")
        If Not DH Is Nothing Then DH.Dispose()
    End Sub

#Region "検索 一覧表示　共通"

    ''' <summary>
    ''' Filters rows by space-separated terms, splitting on both half-width and full-width spaces. A
    ''' row matches only if column KenRetu contains every term. DaiSyou True uses a case-sensitive
    ''' culture comparison; False uses OrdinalIgnoreCase. Matching rows move to the top and are
    ''' selected, and the return value is the match count. It returns 0 for a blank search or no
    ''' matches, and it leaves MultiSelect on.
    ''' </summary>
    Public Function SerMoji(ByVal KenRetu As Integer, ByVal NoRetu As Integer, ByVal strSm As String, ByVal DaiSyou As Boolean) As Integer
        SerMoji = 0
        SlaveDataGridView.MultiSelect = True '複数行選択可
        SlaveLabel2.Text = ""
        SlaveDataGridView.ClearSelection()
        SlaveButton1.Select()
        Application.DoEvents()
        NyuKin()

        Dim sep() As String = New String() {" ", "　"}
        Dim hikakus() As String
        Try
            hikakus = strSm.Split(sep, System.StringSplitOptions.RemoveEmptyEntries)
            If hikakus.Length = 0 Then
                Beep()
                NyuKai()
                Exit Function
            End If

            SlaveToolStripStatusLabel1.Text = "検索中・・・"
            Application.DoEvents()

            Dim kaburu() As Integer = Nothing

            Dim kabutukazu As Integer = 0
            Dim i, j, k, kazu As Integer
            Dim Sstr As String
            Dim hitsonzai As Boolean
            For i = 0 To SlaveDataGridView.Rows.Count - 1
                Sstr = SlaveDataGridView(KenRetu, i).Value.ToString
                hitsonzai = False
                If DaiSyou Then
                    For j = 0 To hikakus.Length - 1
                        If Sstr.IndexOf(hikakus(j)) = -1 Then
                            hitsonzai = True
                            Exit For
                        End If
                    Next
                Else
                    For j = 0 To hikakus.Length - 1
                        If Sstr.IndexOf(hikakus(j), StringComparison.OrdinalIgnoreCase) = -1 Then
                            hitsonzai = True
                            Exit For
                        End If
                    Next
                End If
                If hitsonzai = False Then
                    ' Grows the index array by one for each match, keeping the matches in grid
                    ' display order.
                    ReDim Preserve kaburu(kabutukazu)
                    kaburu(kabutukazu) = i
                    kabutukazu += 1
                End If
            Next

            kazu = kabutukazu

            If kazu = 0 Then
                SlaveToolStripStatusLabel1.Text = "検索文字列 「" & strSm & "」に 該当する行は、有りません。"
                NyuKai()
                Exit Function
            End If
            SerMoji = kazu

            SlaveToolStripStatusLabel1.Text = "検索後の処理中・・・"
            Application.DoEvents()

            Dim UriDT As DataTable = CType(SlaveDataGridView.DataSource, DataTable)
            Dim r As Integer
            '検索結果　　大きい行に   下位に仮の行Noを割り当てる
            For i = 0 To UriDT.Rows.Count - 1
                UriDT.Rows(i).Item(NoRetu) = i + 1 + kazu
            Next
            Application.DoEvents()
            '検索結果　　既存行に　行Noを割り当てる
            For i = 0 To kazu - 1
                r = kaburu(i)
                ' Matches are located through DataBoundItem, not by table index, because the
                ' grid's display order can differ from the table's row order.
                CType(SlaveDataGridView.Rows(r).DataBoundItem, DataRowView).Row.Item(NoRetu) = i + 1
            Next
            Application.DoEvents()

            Dim dv As DataView = UriDT.DefaultView
            dv.Sort = "No"

            Dim dt2 As DataTable = UriDT.Clone()
            Dim dr As DataRowView
            For Each dr In dv
                dt2.ImportRow(dr.Row)
            Next
            dv.Dispose()
            UriDT.Clear()

            ' Rebinding to the reordered copy drops any earlier grid sort, so the first kazu rows
            ' are exactly the matches that get selected.
            SlaveDataGridView.DataSource = dt2.Copy
            dt2.Clear()
            Application.DoEvents()
            For k = 0 To kazu - 1
                SlaveDataGridView(KenRetu, k).Selected = True
            Next
            SlaveLabel2.Text = ""

            SlaveToolStripStatusLabel1.Text = "検索文字列 「" & strSm & "」に 該当した行が、" & kazu & " 件ありました。"

            Application.DoEvents()
            SlaveDataGridView.FirstDisplayedScrollingRowIndex = 0
        Catch ex As Exception
            Err.Clear()
        End Try
        NyuKai()
    End Function
#End Region



#End Region
#Region "IDisposable Support"
    ''' <summary>
    ''' Dispose only sets this flag. It releases nothing, and the bound controls stay with the
    ''' caller's form.
    ''' </summary>
    Private disposedValue As Boolean = False        ' 重複する呼び出しを検出するには

    ' IDisposable
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
            End If
        End If
        Me.disposedValue = True
    End Sub

    ' Visual Basic で正しく実装できるように、上記のコードを追加しました。
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        ' このコードを変更しないでください。クリーンアップ コードを上の Dispose(ByVal disposing As Boolean) に記述します。
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region
End Class
