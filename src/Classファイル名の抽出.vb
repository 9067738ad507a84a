' Collects the files under caller-chosen folders and turns them into DataTable rows describing
' each file. CyuSyori expands the chosen folders, recursively through GetZnSubfolders when asked.
' It removes duplicate folders with the FdaCyoufuku Sub, lists each folder's files and drops
' hidden, system and ".lnk" files. It returns names and full paths as CRLF-separated text.
' DtTbl1Set and DtTbl2Set take parallel arrays of names and paths and fill a DataTable; DtTbl2Set
' also reads and writes database records over OleDb through Class共通＿DB. All long methods pump
' DoEvents and check the shared CyudanSW flag, which Cyudan sets, and they return True on cancel
' or error.
Option Explicit On

Imports System.IO
Imports System.Data.OleDb

Public Class Classファイル名の抽出
    Implements IDisposable

    ''' <summary>
    ''' Provides the StrSetuzoku connection string and the GetT4, PutT4, GetT3T2, Zansyu and
    ''' Edt64KBT4 calls used by DtTbl2Set. It is created once with the instance and shared by every
    ''' call.
    ''' </summary>
    Private ClaDbSubs As New Class共通＿DB       'クラス＿共通関数

    ''' <summary>
    ''' Set only by Cyudan and cleared only by the constructor. Once set, DtTbl1Set and DtTbl2Set
    ''' return True at entry on every later call to the same instance.
    ''' </summary>
    Private CyudanSW As Boolean                  '中段スイッチ

    Private disposedValue As Boolean = False        ' 重複する呼び出しを検出するには
    '
    '　コンストラクタ
    '
    Public Sub New()
        MyBase.New()
        CyudanSW = False
    End Sub
    '
    '　処理中断スイッチ ＯＮ
    '
    Public Sub Cyudan()

        ' The long methods pump messages with DoEvents, so a button handler can call this while
        ' one of them is running. The flag is then seen at that method's next checkpoint.
        CyudanSW = True

    End Sub
    '
    '　フォルダー重複削除処理
    '
    Public Sub FdaCyoufuku(ByVal ZtxtFd As ArrayList, ByRef Ztxt2Fd As ArrayList)

        Dim I As Integer
        Dim J As Integer
        Dim temp_Str As String
        Dim temp_Str1 As String

        Dim FdaArr As New ArrayList 'フォルダー格納用Arrayリスト

        Dim strFd As String

        ' Entries that are blank after Trim are dropped. A backslash is appended so that "C:\a"
        ' and "C:\a\" become the same string before comparison, though the stored value itself is
        ' not trimmed.
        For Each strFd In ZtxtFd

            If Trim(strFd) = "" Then Continue For

            temp_Str = strFd

            ' フォルダーパスの最後に"\"がなければ付加
            If temp_Str.Substring(temp_Str.Length - 1, 1) <> "\" Then
                temp_Str = temp_Str & "\"
            End If

            FdaArr.Add(temp_Str)

        Next

        For I = 0 To FdaArr.Count - 1

            ' Case-insensitive duplicate removal that keeps the first occurrence and blanks every
            ' later one. Example: {"C:\a\", "c:\A\", "D:\x\"} gives "C:\A\" for the first entry,
            ' which blanks the second, so {"C:\a\", "D:\x\"} survive in their original order.
            temp_Str = FdaArr.Item(I).ToString.ToUpper

            ' An entry blanked by an earlier pass needs no inner loop; its duplicates were already
            ' blanked by the entry that matched it.
            If temp_Str = "" Then

            Else

                For J = I + 1 To FdaArr.Count - 1

                    If temp_Str = FdaArr.Item(J).ToString.ToUpper Then
                        FdaArr.Item(J) = ""
                    End If

                Next

            End If

        Next

        ' The caller's list is emptied and refilled in place, so its previous contents are lost
        ' and the caller sees the result through the same object.
        Ztxt2Fd.Clear()

        For Each temp_Str1 In FdaArr
            If temp_Str1 = "" Then
            Else
                Ztxt2Fd.Add(temp_Str1)
            End If
        Next


    End Sub
    '
    ' 汎用配列内の文字列位置検索処理
    '
    Public Function FdaCyoufuku(ByVal Ztxt2Fd As ArrayList, ByVal strS As String) As Integer

        Dim memS As String
        Dim CounTB As Integer                 'カウンター

        ' Returns the zero-based position of the first case-insensitive match. It also returns 0
        ' when nothing matches, so 0 alone cannot tell a match in the first slot from no match.
        ' Example: {"A", "B"} with " b " returns 1.
        FdaCyoufuku = 0

        For Each memS In Ztxt2Fd

            ' Only strS is trimmed; list entries must already match without surrounding spaces.
            If Trim(strS.ToUpper) = memS.ToUpper Then
                FdaCyoufuku = CounTB
                Exit For
            End If

            CounTB = CounTB + 1

        Next

    End Function
    '
    ' データテーブル作成処理
    '
    Public Function DtTbl1Set(ByVal PBar1 As ToolStripProgressBar, ByVal SLabel1 As ToolStripStatusLabel, ByVal fname2() As String, ByVal Pasfnm2() As String, ByRef DtTbl As DataTable) As Boolean

        Dim indx As Integer         ' パラメーター
        Dim indx1 As Integer        ' パラメーター
        Dim ccc As Integer          ' パラメーター
        Dim fname As String
        Dim Pasfnm As String
        Dim syutokusize As Long
        Dim time As DateTime        '時間情報取得用　2023-06-20
        Dim FIfile As FileInfo
        Dim rtn As DialogResult
        Dim dtMyRow As DataRow

        DtTbl1Set = False

        If CyudanSW = True Then   '　中断スイッチ処理

            GoTo ErrTrap

        End If

        ' Adds seven columns to the caller's table. Calling this twice on the same table makes
        ' Columns.Add throw for the repeated names, outside any Try.
        With DtTbl
            .Columns.Add("ファイル名", System.Type.GetType("System.String"))            ' 1
            .Columns.Add("サイズ(Byte)", System.Type.GetType("System.String"))          ' 2
            .Columns.Add("更新日時分秒", System.Type.GetType("System.String"))          ' 3
            .Columns.Add("フォルダ", System.Type.GetType("System.String"))              ' 4
            ' The raw size is kept as Decimal next to the comma-formatted string so that sorting
            ' can be numeric rather than textual.
            .Columns.Add("サイズ(非表示)", System.Type.GetType("System.Decimal"))       ' 5
            .Columns.Add("No", System.Type.GetType("System.Int32"))                     ' 6
            .Columns.Add("ID", System.Type.GetType("System.Int32"))                     ' 7
        End With
        '
        ' パス無しファイル名抽出処理終了
        '
        indx = fname2.Length - 1
        indx1 = 0
        ccc = 0                                                       ' 連番用カウンター
        Try
            PBar1.Visible = True
            ' fname2 and Pasfnm2 must be parallel arrays of the same length. An empty fname2 gives
            ' a Maximum of -1, which ProgressBar rejects by throwing, so the Catch sends control
            ' to ErrTrap.
            PBar1.Maximum = indx
            PBar1.Value = 0
        Catch
            Err.Clear()
            GoTo ErrTrap
        End Try

        SLabel1.Text = "抽出されたファイル名の" & " " & _
                                  "サイズ,更新日時を" & " " & _
                                  "確認中・・・"

        System.Windows.Forms.Application.DoEvents() 'コントロールの状態更新

        Do Until indx1 > indx
            '
            ' タイマー対応処理
            '
            If indx1 Mod 128 = 0 Then '128回に一度 (partition=1024)
                Try
                    PBar1.Value = indx1
                Catch
                    Err.Clear()
                    GoTo ErrTrap
                End Try
                System.Windows.Forms.Application.DoEvents() 'コントロールの状態更新
                If CyudanSW = True Then GoTo ErrTrap 'キャンセルボタンが押された時の処理
            End If
            '
            Pasfnm = Pasfnm2(indx1)
            fname = fname2(indx1)
            '
            'パス無しファイル名抽出処理

            Try
                ' The row is added only after every field has been filled. If any step throws, no
                ' row is added and ccc does not advance.
                dtMyRow = DtTbl.NewRow
                dtMyRow.Item(0) = fname
                FIfile = My.Computer.FileSystem.GetFileInfo(Pasfnm)
                syutokusize = FIfile.Length                                              ' 2
                ' Example: 1234567 becomes "1,234,567" and 0 becomes "0", because the last digit
                ' is the forced "0" placeholder.
                dtMyRow.Item(1) = Format(syutokusize, "###,###,###,##0")                 '　表示用
                time = System.IO.File.GetLastWriteTime(Pasfnm)
                dtMyRow.Item(2) = time.ToString("G")                                     '　表示用　2023-06-20
                dtMyRow.Item(3) = Path.GetDirectoryName(Pasfnm)                          ' 3
                dtMyRow.Item(4) = syutokusize                                            ' 4
                ' No and ID both take the success counter, so they stay contiguous (0, 1, 2 …)
                ' even when files that failed were skipped after a Yes answer.
                dtMyRow.Item(5) = ccc                                                    ' 5
                dtMyRow.Item(6) = ccc
                DtTbl.Rows.Add(dtMyRow)
                ccc = ccc + 1
            Catch
                ' Default button is No. No abandons the whole table via ErrTrap; Yes skips this
                ' file and continues.
                rtn = MessageBox.Show(" データテーブル作成中にエラーが発生しました。" & Chr(13) & _
                                              "エラー番号 = " & Err.Number & Chr(13) & _
                                              "エラーメッセージ = " & Err.Description & Chr(13) & _
                                              "処理を続行しますか？", "エラーが発生しました処理を続行しますか？", _
                                              MessageBoxButtons.YesNo, _
                                              MessageBoxIcon.Question, _
                                              MessageBoxDefaultButton.Button2)
                Err.Clear()
                If rtn = Windows.Forms.DialogResult.No Then
                    GoTo ErrTrap
                End If
            End Try

            indx1 = indx1 + 1

        Loop


        With DtTbl
            ' Grids bound to the default view cannot add or delete rows.
            .DefaultView.AllowNew = False    '   追加禁止
            .DefaultView.AllowDelete = False '　削除禁止
        End With

        Try
            PBar1.Visible = False
        Catch
            Err.Clear()
            GoTo ErrTrap
        End Try
        SLabel1.Text = "" 'ステイタスバー
        System.Windows.Forms.Application.DoEvents() 'コントロールの状態更新

        ' False means the table was built completely.
        DtTbl1Set = False
        Exit Function


ErrTrap:
        ' True means cancelled or stopped by error. Columns and any rows already added remain in
        ' DtTbl.
        DtTbl1Set = True
        Exit Function

    End Function
    '
    ' データテーブル作成総合
    '
    Public Function DtTbl2Set(ByVal SkbtID As Integer, _
                              ByVal PBar1 As ToolStripProgressBar, _
                              ByVal SLabel1 As ToolStripStatusLabel, _
                              ByVal fname2() As String, ByVal Pasfnm2() As String, _
                              ByVal txtFL() As String, ByVal CarSw As Boolean, _
                              ByRef DtTbl As DataTable, _
                              ByRef DrvNm() As String, ByRef DrvSn() As String) As Boolean

        ' Returns True when cancelled or on error, and False on success. DrvNm and DrvSn are
        ' resized and filled from ClassDrvChk for txtFL before any file is read.
        Dim indx As Integer         ' パラメーター
        Dim indx1 As Integer        ' パラメーター
        Dim ccc As Integer          ' パラメーター
        '
        Dim Pasfnm As String
        Dim fname As String
        Dim ZanSyu As String        'ドライブラベル用
        Dim BolSn As String         'ボリュームシリアル番号
        Dim T4Id As Integer             'ソリッドテーブルID     基データ T4ID
        Dim Kami64KB As String
        Dim Hash64KB As String      '先頭64KB 取得用
        Dim syutokusize As Long

        Dim FIfile As FileInfo
        Dim rtn As DialogResult
        Dim dtMyRow As DataRow
        Dim time As DateTime        '時間情報取得用　2023-06-20　T4データ取込
        '
        Dim conn As OleDbConnection
        Dim conn2 As OleDbConnection
        '
        Dim transaction As OleDbTransaction
        Dim Junshicyou As Boolean = False   ' 順資料区分

        DtTbl2Set = False 'パラメーター初期化

        If CyudanSW = True Then   '　中断スイッチ処理

            GoTo ErrTrap

        End If

        ' Created from the chosen folders and used later per file through BolSnSer. It is disposed
        ' on both exit paths. When the cancel check above jumps to ErrTrap it is still Nothing,
        ' hence the Nothing checks there.
        Dim DCHKCLA As New FlNmKanri.ClassDrvChk(txtFL)  ' classインスタンス

        System.Windows.Forms.Application.DoEvents() 'コントロールの状態更新

        Dim I As Integer
        Dim DrvNmIndx As Integer                  ' DRV(ドライブレター用）のインデックス

        DrvNmIndx = DCHKCLA.DrvNmStr.Length - 1        'DRV(ドライブレター用）のインデックス
        ReDim DrvNm(DrvNmIndx)
        ReDim DrvSn(DrvNmIndx)

        For I = 0 To DrvNmIndx

            ' The copy runs over DrvNmStr's bounds, so DrvSnStr must have at least as many
            ' entries.
            DrvNm(I) = DCHKCLA.DrvNmStr(I)
            DrvSn(I) = DCHKCLA.DrvSnStr(I)

        Next

        ' Thirteen columns, addressed below by index 0 to 12 in this order.
        With DtTbl
            .Columns.Add("No", System.Type.GetType("System.Int32"))                  ' 1
            .Columns.Add("ファイル名", System.Type.GetType("System.String"))               ' 2
            .Columns.Add("サイズ", System.Type.GetType("System.Decimal"))             ' 3
            .Columns.Add("サイズ(Byte)", System.Type.GetType("System.String"))        ' 4
            .Columns.Add("更新日時分秒", System.Type.GetType("System.String"))        ' 5   2023-08-08
            .Columns.Add("CRC32", System.Type.GetType("System.String"))               ' 6
            .Columns.Add("MD5", System.Type.GetType("System.String"))                 ' 7
            .Columns.Add("SHA-1", System.Type.GetType("System.String"))               ' 8
            .Columns.Add("ボリュームシリアル番号", System.Type.GetType("System.String"))      ' 9
            .Columns.Add("フォルダ", System.Type.GetType("System.String"))           ' 10
            .Columns.Add("ファイルID", System.Type.GetType("System.Int32"))           ' 11
            .Columns.Add("重複無視", System.Type.GetType("System.Boolean"))           ' 12
            .Columns.Add("先頭64KB", System.Type.GetType("System.String"))            ' 13  2023-08-08
        End With

        '
        ' パス無しファイル名抽出処理終了
        '
        indx = fname2.Length - 1
        indx1 = 0
        ccc = 0                                                       ' 連番用カウンター
        Try
            PBar1.Visible = True
            PBar1.Maximum = indx
            PBar1.Value = 0
        Catch
            Err.Clear()
            GoTo ErrTrap
        End Try

        SLabel1.Text = "抽出されたファイル名の" & " " & _
                                  "検索・・・"

        System.Windows.Forms.Application.DoEvents() 'コントロールの状態更新
        '
        'パス無しファイル名抽出処理
        '
        conn = New OleDbConnection(ClaDbSubs.StrSetuzoku) '　Connection setup
        conn.Open()
        conn2 = New OleDbConnection(ClaDbSubs.StrSetuzoku) '　Connection setup
        conn2.Open()

        '　トランザクション開始処理
        transaction = conn2.BeginTransaction()

        Do Until indx1 > indx

            ' The checkpoint runs at every 64th file, starting with the first. It updates
            ' progress, checks for cancel and reopens conn.
            If indx1 Mod 64 = 0 Then '64回に一度 (partition=512) 2023-07-09  128→64

                Try
                    PBar1.Value = indx1
                    ' Shows the total first, then the current position. With 200 files at index 64
                    ' it reads "200／65".
                    SLabel1.Text = "抽出されたファイル名の" & " " & _
                                                  "検索・・・" & indx + 1 & "／" & indx1 + 1
                Catch
                    Err.Clear()
                    GoTo ErrTrap
                End Try
                If CyudanSW = True Then GoTo ErrTrap 'キャンセルボタンが押された時の処理
                '
                ' DB Connection"Close"処理　( 64 回毎 )
                '
                conn.Close()
                conn.Dispose()
                conn = New OleDbConnection(ClaDbSubs.StrSetuzoku) '　Connection setup
                conn.Open()
                '
            End If

            Pasfnm = Pasfnm2(indx1)

            '
            'パス無しファイル名抽出処理
            '
            Try

                dtMyRow = DtTbl.NewRow
                dtMyRow.Item(0) = ccc '　　　　　　　　　              1  No連番
                ' DB USER 照会処理( 検索キー T4 )

                fname = fname2(indx1)
                dtMyRow.Item(1) = fname '                              2  ファイル名
                '
                FIfile = My.Computer.FileSystem.GetFileInfo(Pasfnm)
                syutokusize = FIfile.Length                                             ' サイズ　20230124
                dtMyRow.Item(2) = syutokusize '                        3 　サイズ  6(3)
                dtMyRow.Item(3) = Format(syutokusize, "###,###,###,##0") '　6(3)  表示用

                Dim HANTEI1 As Boolean
                time = System.IO.File.GetLastWriteTime(Pasfnm) 'ファイル作成日時情報取得　2023-06-20  T4 データ用 (分秒まで) 2023-08-08
                dtMyRow.Item(4) = time.ToString("G")         '                                   　　2023-06-20
                ' Cleared before each lookup so that, in the found branch, an empty value can be
                ' told apart from one left over from the previous file.
                Kami64KB = ""
                ' The T4Id left after this call picks the branch below: 0 leads to creating a new
                ' record, and any other value is treated as an existing one.
                HANTEI1 = ClaDbSubs.GetT4(syutokusize, time, fname2(indx1), Kami64KB, T4Id, conn)
                ' T4Id変数に戻り値が格納される
                If HANTEI1 = True Then                     '　ＤＢ通読、発見・発見不能
                    ' A GoTo out of the Try bypasses the Catch, so a lookup failure aborts the
                    ' whole run without asking the user.
                    GoTo ErrTrap
                End If

                ' Volume serial and the folder text from Zansyu are computed before branching,
                ' because GetT3T2 in the found branch takes both as keys.
                BolSn = DCHKCLA.BolSnSer(Pasfnm)  '
                dtMyRow.Item(8) = BolSn '              9    volumeシリアル番号
                ZanSyu = ClaDbSubs.Zansyu(Path.GetDirectoryName(Pasfnm))
                dtMyRow.Item(9) = ZanSyu '                 10   フォルダ
                '
                ' T4登録処理（復旧に関連）
                ' 先頭64KB 処理
                If T4Id = 0 Then

                    Hash64KB = ""
                    HANTEI1 = False         '　ハッシュ取得結果判別用　真→取得失敗
                    Dim Classファイルの先頭ハッシュ1 As New Classファイルの先頭ハッシュ(Pasfnm, Hash64KB, HANTEI1)

                    ' Kami64KB takes Hash64KB without looking at HANTEI1, so it may be empty here.
                    Kami64KB = Hash64KB

                    Classファイルの先頭ハッシュ1.Dispose()


                    '   　　　　　　　　ﾌｧｲﾙの存在する可能性が有る事と、最後にＤＢを Close するよう変更　2023-04-12


                    ' T4登録処理（復旧に関連）
                    HANTEI1 = ClaDbSubs.PutT4(syutokusize, time, fname2(indx1), Kami64KB, T4Id, conn2, transaction)
                    If HANTEI1 = True Then                     '　ＤＢ通読、発見・発見不能
                        GoTo ErrTrap
                    End If

                    ' 順資料処理　部分対応　2023-08-08
                    'T4の該当データの ID取得処理
                    dtMyRow.Item(10) = T4Id           '　T4のID   1 基データはT4のIDを使用

                    dtMyRow.Item(11) = False          '　2023-08-16

                    dtMyRow.Item(12) = Kami64KB          '　先頭64KB

                Else  '　復旧対応　　2023-08-16
                    dtMyRow.Item(10) = T4Id
                    ' Existing-record branch. If GetT3T2 reports failure, the ignore-duplicate
                    ' flag is forced to False for this row.
                    HANTEI1 = ClaDbSubs.GetT3T2(SkbtID, BolSn, ZanSyu, T4Id, conn, Junshicyou)
                    If HANTEI1 = True Then     '　T3 及、T2 がエラーの為
                        Junshicyou = False
                    End If
                    dtMyRow.Item(11) = Junshicyou            '　復旧対応　　2023-08-16

                    ' The hash is computed only when the stored record has none. It is saved back
                    ' with Edt64KBT4 only if hashing succeeded; otherwise the column keeps "".
                    If Kami64KB = "" Then      'T4 先頭64KBブランクは　先頭64KB 処理

                        Hash64KB = ""
                        HANTEI1 = False         '　ハッシュ取得結果判別用　真→取得失敗
                        Dim Classファイルの先頭ハッシュ1 As New Classファイルの先頭ハッシュ(Pasfnm, Hash64KB, HANTEI1)

                        If HANTEI1 = True Then
                        Else

                            Kami64KB = Hash64KB
                            HANTEI1 = ClaDbSubs.Edt64KBT4(T4Id, Kami64KB) 'T4テーブルに先頭64KB対応複合ハッシュをセット

                        End If

                        Classファイルの先頭ハッシュ1.Dispose()

                    End If

                    dtMyRow.Item(12) = Kami64KB          '　先頭64KB

                End If

                ' The row is added only here, so a file that throws earlier leaves no partial row
                ' and does not advance the No counter.
                DtTbl.Rows.Add(dtMyRow)            ' DB 追加
                ccc = ccc + 1

                ' Pumps messages on every file to keep the UI responsive. Cancel is still acted on
                ' only at the 64-file checkpoints.
                Application.DoEvents()

            Catch

                ' Default button is No. No goes to ErrTrap, discarding uncommitted inserts; Yes
                ' skips this file.
                rtn = MessageBox.Show(" データテーブル作成中にエラーが発生しました。" & Chr(13) & _
                                              "エラー番号 = " & Err.Number & Chr(13) & _
                                              "エラーメッセージ = " & Err.Description & Chr(13) & _
                                              "処理を続行しますか？", "エラーが発生しました処理を続行しますか？", _
                                              MessageBoxButtons.YesNo, _
                                              MessageBoxIcon.Question, _
                                              MessageBoxDefaultButton.Button2)
                Err.Clear()
                If rtn = Windows.Forms.DialogResult.No Then
                    GoTo ErrTrap
                End If

            End Try

            indx1 = indx1 + 1

        Loop
        Try

            ' Shows total over total, e.g. "200／200", because the loop's last label update may
            ' have been up to 63 files earlier.
            SLabel1.Text = "抽出されたファイル名の" & " " & _
                                      "検索・・・" & indx + 1 & "／" & indx + 1
            System.Windows.Forms.Application.DoEvents() 'コントロールの状態更新

        Catch
            Err.Clear()
            GoTo ErrTrap
        End Try

        '　DB 新規・追加用　Connection"Close"処理
        conn.Close()
        If conn IsNot Nothing Then conn.Dispose()

        '　コミット処理

        transaction.Commit()
        If transaction IsNot Nothing Then transaction.Dispose()
        '
        conn2.Close()
        If conn2 IsNot Nothing Then conn2.Dispose()


        With DtTbl
            .DefaultView.AllowNew = False    '   追加禁止
            .DefaultView.AllowDelete = False '　削除禁止
        End With
        System.Windows.Forms.Application.DoEvents() 'コントロールの状態更新

        If DCHKCLA IsNot Nothing Then DCHKCLA.Dispose()


        Try

            PBar1.Visible = False

        Catch
            Err.Clear()
            GoTo ErrTrap
        End Try

        DtTbl2Set = False

        Exit Function
        '
ErrTrap:

        ' Reachable before or after the connections exist, hence the Nothing checks. The
        ' transaction is disposed without Commit, so nothing written through conn2 is committed.
        If conn IsNot Nothing Then conn.Close()
        If conn IsNot Nothing Then conn.Dispose()
        If transaction IsNot Nothing Then transaction.Dispose()
        '
        If conn2 IsNot Nothing Then conn2.Close()
        If conn2 IsNot Nothing Then conn2.Dispose()

        If DCHKCLA IsNot Nothing Then DCHKCLA.Dispose()

        DtTbl2Set = True

        Exit Function
        '
    End Function
#Region "サブフォルダー抽出処理"
    '
    ' サブフォルダー抽出処理
    '
    Private Sub GetZnSubfolders(ByVal folderName As String, _
                                ByVal BooKAKUSHI As Boolean, _
                                ByRef subFolders As ArrayList, _
                                ByRef ErSTP As Boolean)
        '
        Dim dir As DirectoryInfo
        Dim Pos As Integer
        Dim AttributesR As String
        Dim fd() As String
        Dim rtn As DialogResult
        '
        ' 設定済みフォルダーパスの最後に "\" がなければ付加
        '
        Try

            Dim temp_Str As String

            temp_Str = folderName
            ' Appends a backslash so the length test and the listing work on a directory-form
            ' path.
            If temp_Str.Substring(temp_Str.Length - 1, 1) <> "\" Then
                temp_Str = temp_Str & "\"
            End If

            ' A root such as "C:\" is 3 characters, so roots are listed whatever their attributes,
            ' as is every folder when BooKAKUSHI is True.
            If BooKAKUSHI = True Or Len(temp_Str) < 4 Then   '

                fd = Directory.GetDirectories(temp_Str)

            Else

                ' (*1) フォルダーの属性／"Hidden" を取得
                dir = New DirectoryInfo(temp_Str)
                AttributesR = dir.Attributes.ToString
                ' The check applies to the folder being listed, not its children. A hidden child
                ' is still added by its parent, but its own subfolders are not listed.
                Pos = InStrRev(AttributesR, "Hidden")

                ' (*2) 隠しフォルダーか否か判定
                If (Pos <= 0) Then   ' 隠しフォルダではない
                    fd = Directory.GetDirectories(temp_Str)
                End If

            End If

        Catch
            'ファイルが見つからないエラーはキャッチしない

            If Err.Number = 5 Then  '5　ファイルが見つからないエラーはキャッチしない
                Err.Clear()
                Exit Sub
            End If

            ' ErSTP becomes True only when the user answers No. Every caller up the recursion
            ' checks it and stops.
            ErSTP = False
            rtn = MessageBox.Show(folderName & Chr(13) & Chr(13) & _
                                  " (フォルダ)からのサブフォルダ抽出時にエラーが発生しました。" & Chr(13) & _
                                  "エラー番号 = " & Err.Number & Chr(13) & _
                                  "エラーメッセージ = " & Err.Description & Chr(13) & _
                                  "処理を続行しますか？", "予期せぬエラーが発生しました処理を続行しますか？", _
                                  MessageBoxButtons.YesNo, _
                                  MessageBoxIcon.Question, _
                                  MessageBoxDefaultButton.Button2)
            Err.Clear()
            If rtn = Windows.Forms.DialogResult.No Then
                ErSTP = True
            End If
            System.Windows.Forms.Application.DoEvents() 'コントロールの状態更新

            Exit Sub
        End Try
        ' fd stays Nothing when the folder itself is hidden and skipped.
        If fd Is Nothing Then
            Exit Sub
        End If

        For Each dirr As String In fd

            ' Children are recursed before being added, so the list is deepest-first. Under R with
            ' A containing A1, the order is R\A\A1 then R\A.
            GetZnSubfolders(dirr, BooKAKUSHI, subFolders, ErSTP)

            System.Windows.Forms.Application.DoEvents()
            If ErSTP = True Then
                Exit Sub
            End If
            If CyudanSW = True Then

                Exit Sub

            End If

            ' Added without a trailing backslash; FdaCyoufuku normalises this later.
            subFolders.Add(dirr)

        Next

    End Sub
    '
#End Region
#Region "ファイル名の抽出処理"
    '
    ' ファイル名の抽出処理
    '
    Public Function CyuSyori(ByVal PBar1 As ToolStripProgressBar, _
                             ByVal SLabel1 As ToolStripStatusLabel, _
                             ByVal TxtFL() As String, BooSUBDR As Boolean, ByVal BooKAKUSHI As Boolean, _
                             ByRef fname As System.Text.StringBuilder, _
                             ByRef Pasfnm As System.Text.StringBuilder, _
                             ByVal Ztxt2Fd As ArrayList) As Boolean
        '
        Dim comp As Boolean = False
        Dim c2 As Boolean

        Dim Zattr As IO.FileAttributes
        '
        Dim indx As Integer '  パラメーター
        '
        Dim indx1 As Integer '  パラメーター
        Dim ccc As Integer '   パラメーター
        Dim dirr As String ' パラメーター
        Dim fname2 As String '  パラメーター
        Dim Pasfnm2 As String
        Dim FilSpe As String
        Dim rtn As DialogResult
        '
        Dim Ztxt2Fl As ArrayList  '汎用配列２
        Dim ZtxtFL As New ArrayList
        Dim TempArr() As String
        Dim PasZtxt2Fl As ArrayList  '汎用配列２
        CyuSyori = False
        '
        '
        ' ファイルパスのを選択 (抽出対象)
        '
        FilSpe = "*"
        TempArr = Nothing
        '
        PasZtxt2Fl = New ArrayList
        comp = False

        'ファイル群の検索

        '
        'プログレスバー非表示処理
        '
#Region "プログレスバーの非表示"
        Try

            PBar1.Visible = False

        Catch
            Err.Clear()
            GoTo ErrTrap
        End Try
#End Region
        '
        'SubFolder抽出処理
        '
        ' 指定フォルダーの確認処理
        '
        SLabel1.Text = "指定フォルダ確認中・・・" '　処理説明

        System.Windows.Forms.Application.DoEvents() 'コントロールの状態更新

        ' With subfolders, each chosen folder is followed by all of its descendants. Overlapping
        ' choices such as "C:\a" and "C:\a\b" produce duplicates that FdaCyoufuku removes.
        If BooSUBDR = True Then     '             サブフォルダ有の時の処理

            For indx = 0 To TxtFL.Length - 1

                dirr = TxtFL(indx)

                ' フォルダーパスの最後に"\"がなければ付加

                Dim temp_Str As String

                temp_Str = dirr

                If temp_Str.Substring(temp_Str.Length - 1, 1) <> "\" Then
                    temp_Str = temp_Str & "\"
                End If

                ' フォルダーをArrayListに追加
                ZtxtFL.Add(dirr)

                ' サブフォルダの一覧を格納するArrayListを作成

                Dim subFolders As New ArrayList
                Dim temp_confilm As Boolean = False

                ' サブフォルダを抽出

                GetZnSubfolders(temp_Str, BooKAKUSHI, subFolders, temp_confilm)
                ' temp_confilm is True only after the user answered No to an error.
                If temp_confilm = True Or CyudanSW = True Then
                    GoTo ErrTrap
                End If

                ZtxtFL.AddRange(subFolders)

                subFolders.Clear()

            Next

        Else

            ' Without subfolders, only the chosen folders themselves are listed.
            ZtxtFL = New ArrayList(TxtFL)

        End If

        ' ファイルパス抽出処理
        '
        SLabel1.Text = "ファイル名 抽出中・・・"
        System.Windows.Forms.Application.DoEvents() 'コントロールの状態更新

        ' ファイルパス取得
        FdaCyoufuku(ZtxtFL, Ztxt2Fd)
        ZtxtFL.Clear()
        '
        ' プログレスバーの設定と表示
        '
#Region "プログレスバーの設定と表示"
        Try

            PBar1.Visible = True           ' プログレスバー表示処理
            PBar1.Maximum = Ztxt2Fd.Count  ' プログレスの長さを設定

            PBar1.Value = 0 ' プログレスバーの状況 0 % 設定

        Catch
            Err.Clear()
            GoTo ErrTrap
        End Try
#End Region

        ccc = 0
        For Each fname2 In Ztxt2Fd ' フォルダー毎のファイルパス抽出処理

            ccc = ccc + 1

            ' ccc is incremented first, so checkpoints fall at folders 128, 256 and so on, never
            ' at the first folder.
            If ccc Mod 128 = 0 Then '128回に一度 (partition=1024)

                Try
                    PBar1.Value = ccc ' プログレスの状況設定
                Catch
                    Err.Clear()
                    GoTo ErrTrap
                End Try
                System.Windows.Forms.Application.DoEvents() 'コントロールの状態更新

                If CyudanSW = True Then GoTo ErrTrap 'キャンセルボタンが押された時の処理

            End If

            Try
                ' Lists only the folder's own files. Subfolders are covered because they are
                ' separate entries in Ztxt2Fd.
                TempArr = IO.Directory.GetFiles(fname2, FilSpe)
                Ztxt2Fl = New ArrayList(TempArr)
                PasZtxt2Fl.AddRange(Ztxt2Fl)
                Ztxt2Fl.Clear()
            Catch

                If Err.Number = 5 Then  '5　ファイルが見つからないエラーはキャッチしない
                    Err.Clear()
                Else
                    rtn = MessageBox.Show(fname2 & Chr(13) & Chr(13) & _
                                                   " (フォルダ)からのファイル名 抽出時にエラーが発生しました。" & Chr(13) & _
                                                   "エラー番号 = " & Err.Number & Chr(13) & _
                                                   "エラーメッセージ = " & Err.Description & Chr(13) & _
                                                   "処理を続行しますか？", "エラーが発生しました処理を続行しますか？", _
                                                   MessageBoxButtons.YesNo, _
                                                   MessageBoxIcon.Question, _
                                                   MessageBoxDefaultButton.Button2)
                    Err.Clear()
                    If rtn = Windows.Forms.DialogResult.No Then
                        GoTo ErrTrap
                    End If
                    System.Windows.Forms.Application.DoEvents() 'コントロールの状態更新
                End If

            End Try

        Next

        Try
            PBar1.Value = Ztxt2Fd.Count ' プログレスの状況 100 % 設定
        Catch
            Err.Clear()
            GoTo ErrTrap
        End Try

        ' No files at all shows a message and finishes through comp, returning False. By contrast,
        ' files that are all filtered out return True below.
        If PasZtxt2Fl.Count = 0 Then

            MessageBox.Show("抽出ファイルが有りませんでした。", _
                            "ファイル名の抽出", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            GoTo comp

        End If

        'プログレスバーの設定と表示
        Try

            PBar1.Visible = True             ' プログレスバー表示処理
            PBar1.Maximum = PasZtxt2Fl.Count ' プログレスの長さを設定

            PBar1.Value = 0 ' プログレスバーの状況 0 % 設定

        Catch
            Err.Clear()
            GoTo ErrTrap
        End Try

        ' 属性を取得して、対象ファイルかを判定する
        '
        SLabel1.Text = "抽出されたファイル名の属性を確認中・・・　" '項目 処理ステイタス　

        System.Windows.Forms.Application.DoEvents() 'コントロールの状態更新
        indx1 = 0
        ccc = 0

        For Each Pasfnm2 In PasZtxt2Fl

            ccc = ccc + 1

            If ccc Mod 128 = 0 Then '128回に一度 (partition=1024)

                Try
                    PBar1.Value = ccc
                Catch
                    Err.Clear()
                    GoTo ErrTrap
                End Try
                System.Windows.Forms.Application.DoEvents() 'コントロールの状態更新
                If CyudanSW = True Then GoTo ErrTrap 'キャンセルボタンが押された時の処理
            End If
            ' Acceptance flag: the file is kept unless an attribute or extension test clears it.
            c2 = True
            Try
                Zattr = IO.File.GetAttributes(Pasfnm2)

                ' Hidden and system files are always excluded; BooKAKUSHI affects only folders.
                If (Zattr And IO.FileAttributes.Hidden) = IO.FileAttributes.Hidden Then
                    c2 = False
                End If
                If (Zattr And IO.FileAttributes.System) = IO.FileAttributes.System Then
                    c2 = False
                End If

            Catch
                rtn = MessageBox.Show(Pasfnm2 & Chr(13) & Chr(13) & _
                                               " (ファイル)の属性 取得時にエラーが発生しました。" & Chr(13) & _
                                               "エラー番号 = " & Err.Number & Chr(13) & _
                                               "エラーメッセージ = " & Err.Description & Chr(13) & _
                                               "処理を続行しますか？", "エラーが発生しました処理を続行しますか？", _
                                               MessageBoxButtons.YesNo, _
                                               MessageBoxIcon.Question, _
                                               MessageBoxDefaultButton.Button2)
                Err.Clear()
                If rtn = Windows.Forms.DialogResult.No Then
                    GoTo ErrTrap
                End If
                System.Windows.Forms.Application.DoEvents() 'コントロールの状態更新
                ' A file whose attributes could not be read is skipped when the user chooses to
                ' continue.
                c2 = False
                Exit Try
            End Try
            '
            If Right(Pasfnm2, 4) = ".lnk" Then
                c2 = False
            End If

            If c2 = True Then '属性 OK
                '
                ' ファイル名抽出処理
                '
                Pasfnm.Append(Pasfnm2 & Chr(13) & Chr(10))
                '
                fname2 = IO.Path.GetFileName(Pasfnm2)
                fname.Append(fname2 & Chr(13) & Chr(10))
                '
                indx1 = indx1 + 1
            End If
        Next

        Try

            PBar1.Value = PasZtxt2Fl.Count ' プログレスバーの状況 100 % 設定

        Catch
            Err.Clear()
            GoTo ErrTrap
        End Try
        System.Windows.Forms.Application.DoEvents() 'コントロールの状態更新

        ' Every file was filtered out: a message is shown and True is returned.
        If indx1 = 0 Then

            MessageBox.Show("該当するファイルが有りませんでした。", _
                            "ファイル名の抽出", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            GoTo ErrTrap

        Else
            '
            ' 余分な改行コードを除去
            '
            Const LENGTH_OF_Removing As Integer = 2

            ' Removes the final CRLF. Example: "a.txt" & CRLF (7 characters) becomes "a.txt".
            If fname.Length > LENGTH_OF_Removing Then fname.Remove(fname.Length - LENGTH_OF_Removing, LENGTH_OF_Removing)

            If Pasfnm.Length > LENGTH_OF_Removing Then Pasfnm.Remove(Pasfnm.Length - LENGTH_OF_Removing, LENGTH_OF_Removing)

            '
        End If
' Shared success exit, also used when no files were found.
comp:
        PasZtxt2Fl.Clear()
        Try

            PBar1.Visible = False

        Catch
            Err.Clear()
            GoTo ErrTrap
        End Try
        SLabel1.Text = "" 'ステイタスバー
        System.Windows.Forms.Application.DoEvents() 'コントロールの状態更新

        CyuSyori = False
        Exit Function


ErrTrap:
        CyuSyori = True
    End Function
#End Region
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' Releases nothing; it only records that disposal has happened.
        If Not Me.disposedValue Then
        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' このコードは、破棄可能なパターンを正しく実装できるように Visual Basic によって追加されました。
    Public Sub Dispose() Implements IDisposable.Dispose
        ' このコードを変更しないでください。クリーンアップ コードを上の Dispose(ByVal disposing As Boolean) に記述します。
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
