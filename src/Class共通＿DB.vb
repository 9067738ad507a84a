' Reads and writes a Jet database file through OLE DB. GetT4, PutT4 and GetT3T2 work on a
' connection owned by the caller, and PutT4 also uses the caller's transaction; every other method
' that touches the database opens its own OleDbConnection from StrSetuzoku. Most Boolean methods
' return False on success and True after an error, which they have already shown in a MessageBox
' instead of rethrowing. DbGetSqlComboBox and DbGetSql2ComboBox load the shared Kanri and Skbt
' parallel arrays that KanriIDsearch and SkbtIDsearch scan, and DbGetSql2ComboBox calls
' KanriIDsearch, so the M管理名 arrays must be loaded first. DbGetSqlPut, DbCmmInSQL, PutPassData,
' DbCmm3SQL, T5DelT2Put and DelT4 each group their statements in one transaction, and new keys are
' the column's MAX plus one, or 1 on an empty table.
Option Strict Off
Option Explicit On
Imports System.Text
Imports System.Data.OleDb

''' <summary>
''' Implements IDisposable with an empty Dispose pattern; instances hold no open connection between
''' calls, because every connection is a local of the method that opens it.
''' </summary>
Public Class Class共通＿DB
    Implements IDisposable

    ''' <summary>
    ''' Resolved once when the instance is created, from the executable's folder, so the database
    ''' file has to sit beside the program.
    ''' </summary>
    Public StrDbFile As String = System.Windows.Forms.Application.StartupPath & "\CfFlKanri.mdb"
    ''' <summary>
    ''' Built from StrDbFile when the instance is created; assigning StrDbFile later leaves this
    ''' string unchanged, so both must be set together if the file moves. Jet 4.0 is the provider,
    ''' which reads .mdb files.
    ''' </summary>
    Public StrSetuzoku As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & StrDbFile & ";Persist Security Info=False"

    ''' <summary>
    ''' Upgrades an older database in place: when T5削除 is missing it creates T5削除 and T6ドライブ with
    ''' their indexes and adds 先頭64KB to T4ファイル名. On a database that already has T5削除 it only reads
    ''' the schema.
    ''' </summary>
    Public Function DelTblCreate() As Boolean
        Dim TblCmC As OleDbCommand = Nothing
        Dim TblCn As OleDbConnection = Nothing     'データベースオブジェクト作成

        Dim FeTblRows As DataRow
        Dim DtTable As DataTable

        DelTblCreate = True
        Dim MstCreSW As Boolean = False

        Try
            TblCn = New OleDbConnection(StrSetuzoku)
            TblCn.Open()

            ' The restriction array limits the schema rowset to TABLE_TYPE = TABLE, so system
            ' tables and views are not listed; column 2 of each schema row is TABLE_NAME.
            DtTable = TblCn.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, New Object() {Nothing, Nothing, Nothing, "TABLE"})
            For Each FeTblRows In DtTable.Rows
                If FeTblRows(2).ToString() = "T5削除" Then MstCreSW = True
            Next
            ' T5削除 alone marks the upgrade as done, and the statements below run without a
            ' transaction, each taking effect as it executes. Any new upgrade step added here runs
            ' only on databases that still lack T5削除.
            If MstCreSW = False Then
                'T5削除
                TblCmC = New OleDbCommand("CREATE TABLE T5削除(削除ID LONG, 識別ID LONG, ファイルID LONG, 削除回数 INT)", TblCn)
                TblCmC.ExecuteNonQuery()
                TblCmC = New OleDbCommand("CREATE INDEX Sample1 ON T5削除(削除ID)", TblCn)
                TblCmC.ExecuteNonQuery()
                TblCmC = New OleDbCommand("CREATE INDEX Sample2 ON T5削除(ファイルID)", TblCn)
                TblCmC.ExecuteNonQuery()
                'T6ドライブ
                TblCmC = New OleDbCommand("CREATE TABLE T6ドライブ(ドライブID LONG, ドライブ記号 TEXT(3), 表示順 LONG, 識別ID LONG, ボリュームシリアル番号 TEXT(15), フォルダ TEXT(255))", TblCn)
                TblCmC.ExecuteNonQuery()
                TblCmC = New OleDbCommand("CREATE INDEX Sample1 ON T6ドライブ(ドライブID)", TblCn)
                TblCmC.ExecuteNonQuery()

                ' Adds the column that GetT4, PutT4, Edt64KBT4 and GetPassGfData read or write.
                TblCmC = New OleDbCommand("ALTER TABLE T4ファイル名 ADD COLUMN 先頭64KB TEXT(32)", TblCn)
                TblCmC.ExecuteNonQuery()

                If My.Settings.PsOk = False Then
                    My.Settings.kaishiBI = "2000/01/01"
                    My.Settings.kaishiOK = False
                End If

            End If
        Catch excpt As Exception
            ' Errors are shown and swallowed here; the caller receives no exception.
            MessageBox.Show("T5削除 マスタの 作成中にエラーが発生しました。" & vbCr & vbCr & excpt.Message, "データベースでエラーが発生しました。")
            Err.Clear()
        End Try

        DelTblCreate = False
        TblCn.Close()
        If TblCmC IsNot Nothing Then TblCmC.Dispose()
        If TblCn IsNot Nothing Then TblCn.Dispose()
    End Function

    ''' <summary>
    ''' Doubles each single quote so the text can sit between '…' in hand-built SQL: it's becomes
    ''' it''s. Only quotes change, so it suits values placed inside quoted literals, not numbers or
    ''' identifiers.
    ''' </summary>
    Public Function FixForSQL(ByVal tmpText1 As String) As String
        Dim fixText As String
        fixText = tmpText1
        fixText = Replace(fixText, "'", "''")
        FixForSQL = fixText
    End Function

    ''' <summary>
    ''' Returns the largest value of FieldNm in table MstName: 0 when the table is empty, -1 after
    ''' an error. Both names are pasted into the SQL as identifiers, so they must be column and
    ''' table names, not user input.
    ''' </summary>
    Public Function HyoujiMax(ByVal MstName As String, ByVal FieldNm As String) As Integer
        Dim DbCmm As OleDbCommand = Nothing	'データベースコマンド作成
        Dim Cn As OleDbConnection = Nothing			'データベースオブジェクト作成

        HyoujiMax = -1
        Dim StrSQL As String = "SELECT MAX(" & FieldNm & ") FROM " & MstName
        Dim strMAX As String

        Try
            Cn = New OleDbConnection(StrSetuzoku)
            Cn.Open()
            DbCmm = New OleDbCommand(StrSQL, Cn)
            ' MAX over no rows yields NULL, which arrives as DBNull and becomes an empty string
            ' here, giving the 0 case below.
            strMAX = DbCmm.ExecuteScalar.ToString
            If Trim(strMAX) = "" Then
                HyoujiMax = 0
                GoTo entmaxEnd
            End If
            ' With Option Strict Off the string converts to Integer implicitly: "7" gives 7. A
            ' value that does not convert throws, and the Catch leaves the result at -1.
            HyoujiMax = strMAX
entmaxEnd:
        Catch excpt As Exception
            MessageBox.Show(MstName & " マスタの " & FieldNm & " フィールドの 最大値を取得でエラーが発生しました。" & vbCr & vbCr & excpt.Message, "データベースでエラーが発生しました。")
            Err.Clear()
        End Try
        Cn.Close()
        If DbCmm IsNot Nothing Then DbCmm.Dispose()
        If Cn IsNot Nothing Then Cn.Dispose()
    End Function

    ''' <summary>
    ''' Parallel arrays of M管理名 rows in 表示順 order, filled by DbGetSqlComboBox; index i in every
    ''' array and in the combo box refers to the same row.
    ''' </summary>
    Public KanriDmID() As Integer
    ''' <summary>
    ''' KanriCD and KanriJyun hold the ID and 表示順 as five-digit zero-padded text and are filled only
    ''' when DbGetSqlComboBox runs with MtSw other than 0; with MtSw 0 they stay Nothing after the
    ''' ReDim.
    ''' </summary>
    Public KanriCD(), KanriMei(), KanriJyun() As String
    ''' <summary>
    ''' Count of rows actually read, one less than the array length when the count and the read
    ''' agree.
    ''' </summary>
    Public KanriSu As Integer

    ''' <summary>
    ''' Reloads the Kanri arrays from M管理名 and lists the rows in ComboBox1 in 表示順 order. MtSw 0
    ''' lists names only; any other value lists ID, 表示順 and name. Returns False on success.
    ''' </summary>
    Public Function DbGetSqlComboBox(ByVal MtSw As Integer, ByRef ComboBox1 As ComboBox) As Boolean
        Dim DbCmm As OleDbCommand = Nothing    'データベースコマンド作成
        Dim Cn As OleDbConnection = Nothing    'データベースオブジェクト作成
        Dim idRds As OleDbDataReader = Nothing

        DbGetSqlComboBox = True

        Dim PsMstName As String = "M管理名"
        Dim i, iID, cTbC As Integer
        ' Cleared before the database is touched, so after a failure the box is empty rather than
        ' showing stale entries.
        ComboBox1.Items.Clear()     'いったん中身を空っぽにする
        ComboBox1.Text = ""
        Try
            Cn = New OleDbConnection(StrSetuzoku)
            Cn.Open()
            Dim StrSQL As String = "Select Count(*) From " & PsMstName
            DbCmm = New OleDbCommand(StrSQL, Cn)
            ' The arrays are sized from this count, taken before the rows are read; if the reader
            ' returned more rows than counted, the index would run past the arrays and the Catch
            ' would report an error.
            cTbC = DbCmm.ExecuteScalar
            ' Each array gets Count(*)+1 slots, with upper bound cTbC. KanriIDsearch scans them all,
            ' the spare slot included.
            ReDim KanriDmID(cTbC)
            ReDim KanriCD(cTbC)
            ReDim KanriMei(cTbC)
            ReDim KanriJyun(cTbC)

            If MtSw = 0 Then
                StrSQL = "Select 管理ID,管理名 From M管理名 Order By 表示順"
                DbCmm = New OleDbCommand(StrSQL, Cn)
                idRds = DbCmm.ExecuteReader
                i = 0
                While idRds.Read
                    ' GetInt32 throws on NULL or a non-Long column, so 管理ID here and 表示順 below
                    ' must be filled Long values.
                    iID = idRds.GetInt32(0)
                    KanriDmID(i) = iID
                    Dim objValue As Object = (idRds.GetValue(1))
                    If objValue Is DBNull.Value Then
                        KanriMei(i) = ""
                    Else
                        KanriMei(i) = objValue.ToString()
                    End If
                    ' Added in the same order as the arrays, so ComboBox1.SelectedIndex can index
                    ' KanriDmID directly.
                    ComboBox1.Items.Add(KanriMei(i))
                    i = i + 1
                End While
                KanriSu = i
            Else
                StrSQL = "Select 管理ID,管理名,表示順 From M管理名 Order By 表示順"
                DbCmm = New OleDbCommand(StrSQL, Cn)
                idRds = DbCmm.ExecuteReader
                Dim strSikibetu As String
                i = 0
                While idRds.Read
                    iID = idRds.GetInt32(0)             ' 管理ID
                    ' {0:00000} pads to five digits: ID 12 gives 00012; IDs above 99999 print in
                    ' full and widen the item text.
                    KanriCD(i) = String.Format("{0:00000}", iID)
                    KanriDmID(i) = iID
                    Dim objValue As Object = (idRds.GetValue(1))    ' 管理名
                    If objValue Is DBNull.Value Then
                        KanriMei(i) = ""
                    Else
                        KanriMei(i) = objValue.ToString()
                    End If
                    iID = idRds.GetInt32(2)             ' 表示順
                    strSikibetu = String.Format("{0:00000}", iID)
                    KanriJyun(i) = strSikibetu

                    ' With ID 12, 表示順 3 and name A the item reads "00012 00003 A".
                    ComboBox1.Items.Add(KanriCD(i) & " " & KanriJyun(i) & " " & KanriMei(i))
                    i = i + 1
                End While
                KanriSu = i
            End If
            idRds.Close()                'データーリーダーを閉じます。
            Cn.Close()
            ' Reached only when every row was read; the inverted flag means True reports an error
            ' to the caller.
            DbGetSqlComboBox = False
        Catch excpt As Exception
            MessageBox.Show(PsMstName & " マスタの 抽出でエラーが発生しました。" & vbCr & vbCr & excpt.Message, "データベースでエラーが発生しました。")
            Err.Clear()
        End Try
        If idRds IsNot Nothing Then idRds.Close()           'データーリーダーを閉じます。
        Cn.Close()
        If DbCmm IsNot Nothing Then DbCmm.Dispose()
        If Cn IsNot Nothing Then Cn.Dispose()
    End Function

    ''' <summary>
    ''' DbGetSqlComboBox must have run first, because UBound of an array that was never sized
    ''' throws. Unused slots hold 0 and Nothing, so a KanriID of 0 that is absent from the table
    ''' matches the spare slot and returns Nothing instead of "".
    ''' </summary>
    Public Function KanriIDsearch(ByVal KanriID As Integer) As String
        Dim i As Integer

        KanriIDsearch = ""

        ' Returns "" when no entry matches. The loop runs to the arrays' own upper bound, the spare
        ' slot left by the Count(*)+1 sizing, since DbGetSqlGet also sets KanriSu.
        For i = 0 To UBound(KanriDmID)
            If KanriDmID(i) = KanriID Then
                KanriIDsearch = KanriMei(i)
                Exit For
            End If
        Next i
    End Function

    ''' <summary>
    ''' Fills DtTbl with the ID, name and 表示順 of every row of strMstNm, sorted by 表示順, for any table
    ''' whose key and name columns are strNm &amp; "ID" and strNm &amp; "名". DbGetSqlPut writes an
    ''' edited order back. Returns False on success.
    ''' </summary>
    Public Function DbGetSqlGet(ByVal strMstNm As String, ByVal strNm As String, ByRef DtTbl As DataTable) As Boolean
        Dim DbCmm As OleDbCommand = Nothing    'データベースコマンド作成
        Dim Cn As OleDbConnection = Nothing    'データベースオブジェクト作成
        Dim idRds As OleDbDataReader = Nothing
        DbGetSqlGet = True

        Dim i, iID As Integer
        Dim FeTblRows As DataRow
        ' Columns are added before the Try, so a DtTbl that already has these names makes Add
        ' throw straight to the caller; a new DataTable is needed for each call.
        With (DtTbl)
            .Columns.Add("No", Type.GetType("System.Int32"))        ' 連番
            .Columns.Add("コード", Type.GetType("System.Int32"))        ' ID
            .Columns.Add(strNm & "名", Type.GetType("System.String"))     '名前
            .Columns.Add("表示順", Type.GetType("System.Int32"))        '  表示順
        End With
        Try
            Cn = New OleDbConnection(StrSetuzoku)
            Cn.Open()
            ' For strNm 管理 and strMstNm M管理名 this builds Select 管理ID,管理名,表示順 From M管理名 Order By
            ' 表示順.
            Dim StrSQL As String = "Select " & strNm & "ID," & strNm & "名,表示順 From " & strMstNm & " Order By 表示順"
            DbCmm = New OleDbCommand(StrSQL, Cn)
            idRds = DbCmm.ExecuteReader
            i = 0
            While idRds.Read
                FeTblRows = DtTbl.NewRow()
                ' No counts from 0 in read order; it is not 表示順.
                FeTblRows(0) = i
                iID = idRds.GetInt32(0)             ' ID
                FeTblRows(1) = iID
                Dim objValue As Object = (idRds.GetValue(1))
                If objValue Is DBNull.Value Then
                    FeTblRows(2) = ""
                Else
                    FeTblRows(2) = objValue.ToString()
                End If
                iID = idRds.GetInt32(2)             ' 表示順
                FeTblRows(3) = iID
                DtTbl.Rows.Add(FeTblRows)
                i = i + 1
            End While
            ' This overwrites KanriSu, although only DbGetSqlComboBox fills the Kanri arrays.
            KanriSu = i
            idRds.Close()                'データーリーダーを閉じます。
            Cn.Close()
            DbGetSqlGet = False
        Catch excpt As Exception
            MessageBox.Show(strMstNm & " マスタの 抽出でエラーが発生しました。" & vbCr & vbCr & excpt.Message, "データベースでエラーが発生しました。")
            Err.Clear()
        End Try

        If idRds IsNot Nothing Then idRds.Close()           'データーリーダーを閉じます。
        Cn.Close()
        If DbCmm IsNot Nothing Then DbCmm.Dispose()
        If Cn IsNot Nothing Then Cn.Dispose()
    End Function

    ''' <summary>
    ''' Rewrites 表示順 for every row of DataGridView1 so the table order follows the grid order.
    ''' Column 1 of each grid row must hold that row's strNm &amp; "ID" value, as the コード column
    ''' built by DbGetSqlGet does. All updates share one transaction.
    ''' </summary>
    Public Function DbGetSqlPut(ByVal strMstNm As String, ByVal strNm As String, ByVal DataGridView1 As DataGridView) As Boolean
        Dim DbCmm As OleDbCommand = Nothing    'データベースコマンド作成
        Dim Cn As OleDbConnection = Nothing    'データベースオブジェクト作成
        DbGetSqlPut = True

        Dim idNo As Integer
        Dim strRw As String
        Dim strJyNo As String
        Dim StrTmAsTr As OleDbTransaction = Nothing

        Dim strQry As String
        Try
            Cn = New OleDbConnection(StrSetuzoku)
            Cn.Open()
            StrTmAsTr = Cn.BeginTransaction

            For idNo = 0 To DataGridView1.Rows.Count - 1
                ' Value.ToString throws when the cell is empty, including a new-row placeholder
                ' the grid may show, and that rolls back every update in the call.
                strRw = DataGridView1.Item(1, idNo).Value.ToString
                ' Assigned to a String implicitly: for grid rows holding IDs 5, 2 and 9 the
                ' updates set 表示順 to 1, 2 and 3 on those IDs.
                strJyNo = idNo + 1

                strQry = "Update " & strMstNm & " Set  表示順 =" & strJyNo & " Where " & strNm & "ID =" & strRw
                DbCmm = Cn.CreateCommand
                DbCmm = New OleDbCommand(strQry, Cn)
                DbCmm.Connection = Cn
                DbCmm.Transaction = StrTmAsTr
                DbCmm.ExecuteNonQuery()
            Next idNo

            StrTmAsTr.Commit()          ' トランザクション開始が、Cn.BeginTransaction  以後を実行

            Cn.Close()
            DbGetSqlPut = False
            Form1.BackupSW = True
        Catch excpt As Exception
            ' Undoes every update made so far in this call, so a failure leaves the old order in
            ' place.
            If StrTmAsTr IsNot Nothing Then StrTmAsTr.Rollback()        ' エラーの場合、トランザクション開始以後のデータを破棄
            MessageBox.Show(strMstNm & " 表示順変更できませんでした。" & vbCr & vbCr & excpt.Message, "データベースでエラーが発生しました。")
            Err.Clear()
        End Try

        Cn.Close()
        If DbCmm IsNot Nothing Then DbCmm.Dispose()
        If StrTmAsTr IsNot Nothing Then StrTmAsTr.Dispose()
        If Cn IsNot Nothing Then Cn.Dispose()
    End Function

    ''' <summary>
    ''' Reloads the Skbt arrays from T1識別名 and lists its rows in ComboBox1 by 表示順, in the same two
    ''' modes as DbGetSqlComboBox. In the full mode each item also carries the M管理名 name found with
    ''' KanriIDsearch, so the Kanri arrays must be loaded first; otherwise the lookup throws and the
    ''' Catch reports it.
    ''' </summary>
    Public Function DbGetSql2ComboBox(ByVal MtSw As Integer, ByRef ComboBox1 As ComboBox) As Boolean
        Dim DbCmm As OleDbCommand = Nothing    'データベースコマンド作成
        Dim Cn As OleDbConnection = Nothing    'データベースオブジェクト作成
        Dim idRds As OleDbDataReader = Nothing

        DbGetSql2ComboBox = True

        Dim PsMstName As String = "T1識別名"
        Dim i, iID, cTbC, SbCdLn As Integer
        ComboBox1.Items.Clear()     'いったん中身を空っぽにする
        ComboBox1.Text = ""
        Dim NmHsb As String

        Try
            Cn = New OleDbConnection(StrSetuzoku)
            Cn.Open()
            Dim StrSQL As String = "Select Count(*) From " & PsMstName
            DbCmm = New OleDbCommand(StrSQL, Cn)
            cTbC = DbCmm.ExecuteScalar
            ' Same Count(*)+1 sizing as the Kanri arrays; the reader must not return more rows
            ' than were counted.
            ReDim SkbtDmID(cTbC)
            ReDim SkbtCD(cTbC)
            ReDim SkbtMei(cTbC)
            ReDim SkbtJyun(cTbC)
            ReDim SkbtFold(cTbC)
            ReDim SkbtKanri(cTbC)
            ReDim SkbtSubDr(cTbC)
            ReDim SkbtKakushi(cTbC)

            ' MtSw 0 fills only SkbtDmID and SkbtMei; the other Skbt arrays keep the Nothing, 0 or
            ' False values the ReDim gave them.
            If MtSw = 0 Then
                StrSQL = "Select 識別ID,識別名,表示順 From T1識別名 Order By 表示順"
                DbCmm = New OleDbCommand(StrSQL, Cn)
                idRds = DbCmm.ExecuteReader
                i = 0
                While idRds.Read
                    iID = idRds.GetInt32(0)
                    SkbtDmID(i) = iID
                    Dim objValue As Object = (idRds.GetValue(1))
                    If objValue Is DBNull.Value Then
                        SkbtMei(i) = ""
                    Else
                        SkbtMei(i) = objValue.ToString()
                    End If
                    ComboBox1.Items.Add(SkbtMei(i))
                    i = i + 1
                End While
                SkbtSu = i
            Else
                StrSQL = "Select 識別ID,識別名,表示順,フォルダ指定,管理ID,サブフォルダ,隠しフォルダ From T1識別名 Order By 表示順"
                DbCmm = New OleDbCommand(StrSQL, Cn)
                idRds = DbCmm.ExecuteReader
                Dim strSikibetu As String
                Dim bolSubDr As Boolean
                i = 0
                While idRds.Read
                    iID = idRds.GetInt32(0)             ' 識別ID
                    SkbtCD(i) = String.Format("{0:00000}", iID)
                    SkbtDmID(i) = iID
                    Dim objValue As Object = (idRds.GetValue(1))    ' 識別名
                    If objValue Is DBNull.Value Then
                        SkbtMei(i) = ""
                    Else
                        SkbtMei(i) = objValue.ToString()
                    End If
                    iID = idRds.GetInt32(2)             ' 表示順
                    strSikibetu = String.Format("{0:00000}", iID)
                    SkbtJyun(i) = strSikibetu
                    objValue = (idRds.GetValue(3))  ' フォルダ指定
                    If objValue Is DBNull.Value Then
                        SkbtFold(i) = ""
                    Else
                        SkbtFold(i) = objValue.ToString()
                    End If
                    ' GetInt32 here and the GetBoolean calls below throw on NULL, so 管理ID, サブフォルダ
                    ' and 隠しフォルダ must be filled.
                    iID = idRds.GetInt32(4)                             ' 管理ID
                    SkbtKanri(i) = iID
                    strSikibetu = KanriIDsearch(iID)
                    ' Width is measured in Shift-JIS bytes, so full-width characters count twice:
                    ' a two-character full-width name is 4 bytes and gets 64 spaces, making every
                    ' padded name 68 bytes; longer names go through fStrCut.
                    SbCdLn = System.Text.Encoding.GetEncoding("shift-jis").GetByteCount(strSikibetu)
                    If SbCdLn > 68 Then
                        NmHsb = fStrCut(strSikibetu, 68)
                    Else
                        NmHsb = strSikibetu & Space(68 - SbCdLn)
                    End If

                    bolSubDr = idRds.GetBoolean(5)          '  サブフォルダ
                    SkbtSubDr(i) = bolSubDr
                    bolSubDr = idRds.GetBoolean(6)          '  隠しフォルダ
                    SkbtKakushi(i) = bolSubDr

                    ' Item layout: five-digit 識別ID, five-digit 表示順, the 68-byte M管理名 name, then
                    ' 識別名, so the 識別名 starts at the same byte offset in every item.
                    ComboBox1.Items.Add(SkbtCD(i) & " " & SkbtJyun(i) & " " & NmHsb & SkbtMei(i))
                    i = i + 1
                End While
                SkbtSu = i
            End If

            idRds.Close()                '  データーリーダーを閉じます。
            Cn.Close()
            DbGetSql2ComboBox = False
        Catch excpt As Exception
            MessageBox.Show(PsMstName & " マスタの 抽出でエラーが発生しました。" & vbCr & vbCr & excpt.Message, "データベースでエラーが発生しました。")
            Err.Clear()
        End Try
        If idRds IsNot Nothing Then idRds.Close()            '  データーリーダーを閉じます。
        If Cn IsNot Nothing Then Cn.Close()
        If DbCmm IsNot Nothing Then DbCmm.Dispose()
        If Cn IsNot Nothing Then Cn.Dispose()
    End Function

    ''' <summary>
    ''' Fits Mystring to exactly nLen Shift-JIS bytes by padding with half-width spaces or cutting.
    ''' An nLen below 1 or an empty string returns the input unchanged.
    ''' </summary>
    Public Function fStrCut(ByVal Mystring As String, ByVal nLen As Integer) As String
        Dim enc As System.Text.Encoding
        enc = System.Text.Encoding.GetEncoding("Shift_JIS")
        Dim TrmStr As String
        Dim lngLen As Integer

        lngLen = enc.GetByteCount(Mystring)      '  文字列のバイト数取得
        If nLen < 1 Or Mystring.Length < 1 Then  '  指定サイズが、0より小さいor、０バイト文字列？
            fStrCut = Mystring
        ElseIf lngLen <= nLen Then               '  指定サイズが、文字列のバイト数より大きい？
            ' PadRight counts characters, so the target is nLen minus the extra bytes of
            ' double-byte characters: あいA is 3 characters and 5 bytes, and with nLen 8 it is
            ' padded to 8 - 2 = 6 characters, adding 3 spaces for 8 bytes.
            fStrCut = Mystring.PadRight(nLen - (lngLen - Mystring.Length), " "c)
        Else                                    '  上記以外？
            '  文字列をバイト列に変換
            Dim MyData As Byte() = enc.GetBytes(Mystring)
            '  文字列の先頭から、カットバイト数分、バイト列を文字列に変換
            TrmStr = enc.GetString(MyData, 0, nLen)

            ' A cut through a double-byte character leaves a lone lead byte; a last character of
            ' Chr(0) or ・ is taken as that case, the cut moves back one byte and a space keeps the
            ' width at nLen. When this fires for あいう cut at 5 bytes, the result is あい plus one
            ' space.
            If TrmStr.EndsWith(Chr(0)) Or TrmStr.EndsWith("・") Then '指定サイズ分で切り取ると文字列の最後が半角が全角の後半になる
                TrmStr = enc.GetString(MyData, 0, nLen - 1) & " "
            End If
            fStrCut = TrmStr
        End If
    End Function

    ''' <summary>
    ''' Parallel arrays of T1識別名 rows in 表示順 order, filled by DbGetSql2ComboBox; index i matches
    ''' combo box item i.
    ''' </summary>
    Public SkbtDmID() As Integer
    Public SkbtCD(), SkbtMei(), SkbtJyun() As String
    Public SkbtFold() As String
    ''' <summary>
    ''' SkbtKanri holds each row's 管理ID and, like SkbtCD, SkbtJyun, SkbtFold, SkbtSubDr and
    ''' SkbtKakushi, is filled only in the full mode.
    ''' </summary>
    Public SkbtKanri() As Integer
    Public SkbtSubDr() As Boolean
    Public SkbtKakushi() As Boolean
    ''' <summary>
    ''' Number of T1識別名 rows read by the last DbGetSql2ComboBox call.
    ''' </summary>
    Public SkbtSu As Integer

    ''' <summary>
    ''' Returns the SkbtMei entry whose SkbtDmID equals SkbtID, or "" when none matches;
    ''' DbGetSql2ComboBox must have filled the arrays first.
    ''' </summary>
    Public Function SkbtIDsearch(ByVal SkbtID As Integer) As String
        Dim i As Integer

        SkbtIDsearch = ""

        ' The bound is inclusive, so with 3 rows loaded it checks indexes 0 to 3, the last being
        ' the spare slot with ID 0 and name Nothing; an SkbtID of 0 that is not in the table
        ' returns Nothing.
        For i = 0 To SkbtSu
            If SkbtDmID(i) = SkbtID Then
                SkbtIDsearch = SkbtMei(i)
                Exit For
            End If
        Next i
    End Function

    ''' <summary>
    ''' Runs the scalar query StrSQL, binding Atai to its ? markers in order, and returns the value
    ''' as an Integer: 0 when it is NULL, -1 after an error. MstName appears only in the error
    ''' message. Example: RcSu("Select Count(*) From T2パス Where 識別ID = ?", "T2パス", 4).
    ''' </summary>
    Public Function RcSu(ByVal StrSQL As String, ByVal MstName As String, ByVal ParamArray Atai() As Object) As Integer
        Dim DbCmm As OleDbCommand = Nothing    'データベースコマンド作成
        Dim Cn As OleDbConnection = Nothing    'データベースオブジェクト作成

        RcSu = -1
        Dim strMAX As String

        Try
            Cn = New OleDbConnection(StrSetuzoku)
            Cn.Open()
            DbCmm = New OleDbCommand(StrSQL, Cn)
            ParaSet(DbCmm, Atai)
            strMAX = DbCmm.ExecuteScalar.ToString
            If Trim(strMAX) = "" Then
                RcSu = 0
                GoTo RcSuEnd
            End If
            RcSu = strMAX
RcSuEnd:
        Catch excpt As Exception
            MessageBox.Show(MstName & " 抽出したレコード数を取得するでエラーが発生しました。" & vbCr & vbCr & excpt.Message, "データベースでエラーが発生しました。")
            Err.Clear()
        End Try
        Cn.Close()
        If DbCmm IsNot Nothing Then DbCmm.Dispose()
        If Cn IsNot Nothing Then Cn.Dispose()
    End Function

    'SQL の ? の位置へ、順に値を渡す
    Private Sub ParaSet(ByVal DbCmm As OleDbCommand, ByVal Atai() As Object)
        ' OLE DB binds parameters by position and ignores their names, so each is called ? and the
        ' order of Atai must match the order of the ? markers in the SQL. AddWithValue infers each
        ' parameter's type from the .NET value.
        For Each v As Object In Atai
            DbCmm.Parameters.AddWithValue("?", v)
        Next
    End Sub

    ''' <summary>
    ''' Executes one non-query statement with ? parameters inside its own transaction and returns
    ''' False once it has committed, True after a reported error. EdtSHA1T4 and Edt64KBT4 go through
    ''' it.
    ''' </summary>
    Public Function DbCmmSQL(ByVal StrSQL As String, ByVal ParamArray Atai() As Object) As Boolean
        Dim DbCmm As OleDbCommand = Nothing    'データベースコマンド作成
        Dim Cn As OleDbConnection = Nothing    'データベースオブジェクト作成
        DbCmmSQL = True
        Dim StrTmAsTr As OleDbTransaction = Nothing
        Dim strQry As String
        Try
            Cn = New OleDbConnection(StrSetuzoku)
            Cn.Open()
            StrTmAsTr = Cn.BeginTransaction
            ' The inner Try covers work inside the transaction and rolls it back; the outer one
            ' catches failures to open the file or start the transaction, where there is nothing
            ' to roll back.
            Try
                DbCmm = Cn.CreateCommand
                strQry = StrSQL
                DbCmm = New OleDbCommand(strQry, Cn)
                DbCmm.Connection = Cn
                DbCmm.Transaction = StrTmAsTr
                ParaSet(DbCmm, Atai)
                DbCmm.ExecuteNonQuery()
                StrTmAsTr.Commit()          ' トランザクション開始が、Cn.BeginTransaction  以後を実行
                Cn.Close()
                DbCmmSQL = False
                Form1.BackupSW = True
            Catch excpt As Exception
                StrTmAsTr.Rollback()        ' エラーの場合、トランザクション開始以後のデータを破棄
                MessageBox.Show("処理できませんでした。" & vbCr & vbCr & excpt.Message, "データベースでエラーが発生しました。")
                Err.Clear()
            End Try
        Catch excpt As Exception
            MessageBox.Show("処理できませんでした。" & vbCr & vbCr & excpt.Message, "データベースでエラーが発生しました。")
            Err.Clear()
        End Try
        Cn.Close()
        If DbCmm IsNot Nothing Then DbCmm.Dispose()
        If StrTmAsTr IsNot Nothing Then StrTmAsTr.Dispose()
        If Cn IsNot Nothing Then Cn.Dispose()
    End Function

    ''' <summary>
    ''' Inserts one row with a new key in a single transaction: StrSQL1 must return the current
    ''' maximum key, IDNo becomes that plus one, or 1 when the result is NULL, and the INSERT text
    ''' is StrSQL2 &amp; IDNo &amp; StrSQL3 with Atai bound to its ? markers. IDNo is returned to
    ''' the caller.
    ''' </summary>
    Public Function DbCmmInSQL(ByVal StrSQL1 As String, ByVal StrSQL2 As String, ByVal StrSQL3 As String,
                               ByRef IDNo As Integer, ByVal ParamArray Atai() As Object) As Boolean
        Dim DbCmm As OleDbCommand = Nothing    'データベースコマンド作成
        Dim Cn As OleDbConnection = Nothing    'データベースオブジェクト作成
        DbCmmInSQL = True
        Dim StrTmAsTr As OleDbTransaction = Nothing
        Dim strID, strQry As String
        ' Cleared first, so after a failure before the MAX query IDNo reads 0; after a later
        ' failure it holds a key that was rolled back.
        IDNo = 0
        Dim DbCmm2 As OleDbCommand = Nothing    'データベースコマンド作成

        Try
            Cn = New OleDbConnection(StrSetuzoku)               ' DB 接続
            Cn.Open()
            StrTmAsTr = Cn.BeginTransaction
            Try
                DbCmm = Cn.CreateCommand
                'MAX値を検索
                strQry = StrSQL1
                DbCmm = New OleDbCommand(strQry, Cn)
                DbCmm.Connection = Cn
                DbCmm.Transaction = StrTmAsTr
                strID = DbCmm.ExecuteScalar.ToString
                If Trim(strID) = "" Then
                    IDNo = 1
                Else
                    IDNo = CInt(strID) + 1
                End If
                'INSERT
                Dim strHed As String
                ' Example: MAX returns 7, so IDNo is 8; with StrSQL2 "Insert Into M管理名
                ' (管理ID,管理名,表示順) Values(" and StrSQL3 ",?,?)" the command reads ...Values(8,?,?)
                ' and takes two values from Atai.
                strHed = StrSQL2 & IDNo & StrSQL3
                strQry = strHed
                DbCmm2 = Cn.CreateCommand
                DbCmm2 = New OleDbCommand(strQry, Cn)
                DbCmm2.Connection = Cn
                DbCmm2.Transaction = StrTmAsTr
                ParaSet(DbCmm2, Atai)
                DbCmm2.ExecuteNonQuery()
                StrTmAsTr.Commit()          ' トランザクション開始が、Cn.BeginTransaction  以後を実行
                Cn.Close()
                DbCmmInSQL = False
                Form1.BackupSW = True
            Catch excpt As Exception
                StrTmAsTr.Rollback()        ' エラーの場合、トランザクション開始以後のデータを破棄
                MessageBox.Show("処理できませんでした。" & vbCr & vbCr & excpt.Message, "データベースでエラーが発生しました。")
                Err.Clear()
            End Try
        Catch excpt As Exception
            MessageBox.Show("処理できませんでした。" & vbCr & vbCr & excpt.Message, "データベースでエラーが発生しました。")
            Err.Clear()
        End Try
        Cn.Close()
        If DbCmm2 IsNot Nothing Then DbCmm2.Dispose()
        If DbCmm IsNot Nothing Then DbCmm.Dispose()
        If StrTmAsTr IsNot Nothing Then StrTmAsTr.Dispose()
        If Cn IsNot Nothing Then Cn.Dispose()
    End Function

    ''' <summary>
    ''' Looks up a T4ファイル名 row by exact サイズ, FL更新日時 and trimmed file name on the caller's open
    ''' connection, which it leaves open. IDNo is 0 when nothing matches, and S64KB is written only
    ''' when a row is found. Returns True after an error.
    ''' </summary>
    Public Function GetT4(ByVal FlSiz As Long, _
                          ByVal FlDay As Date, _
                          ByVal FlNm As String, _
                          ByRef S64KB As String, _
                          ByRef IDNo As Integer, _
                          ByRef cn As OleDbConnection) As Boolean
        Dim DbCmm As OleDbCommand = Nothing
        GetT4 = False
        IDNo = 0
        Dim DbRdr As OleDbDataReader = Nothing
        Try
            Dim strSubNm As String = FixForSQL(Trim(FlNm))
            ' The date is written with FlDay.ToString inside #…#, so it follows the current
            ' culture's date format; FlSiz goes in as a bare number.
            Dim StrQuery As String = "Select ファイルID,先頭64KB From T4ファイル名 Where サイズ = " & _
                FlSiz & " And " & " FL更新日時 = #" & FlDay.ToString & "#" & " And ファイル名 = '" & strSubNm & "' "
            DbCmm = New OleDbCommand(StrQuery, cn)
            DbRdr = DbCmm.ExecuteReader
            ' When several rows match, the last one read sets both IDNo and S64KB.
            While DbRdr.Read
                IDNo = DbRdr.GetInt32(0)
                Dim objValue As Object = (DbRdr.GetValue(1))
                If objValue Is DBNull.Value Then
                    S64KB = ""
                Else
                    S64KB = objValue.ToString()
                End If
            End While
        Catch excpt As Exception
            MessageBox.Show(" T4ファイル名マスタの " & FlNm & " ファイル名 検索中にエラーが発生しました。" & vbCr & vbCr & excpt.Message, "データベースでエラーが発生しました。")
            GetT4 = True
            Err.Clear()
        End Try

        If DbRdr IsNot Nothing Then DbRdr.Close()            '  データーリーダーを閉じます。
        If DbCmm IsNot Nothing Then DbCmm.Dispose()
    End Function

    ''' <summary>
    ''' Inserts a T4ファイル名 row with key MAX(ファイルID)+1 inside the caller's transaction sTrans and
    ''' returns the key in IDNo; committing is left to the caller. Returns True after an error.
    ''' </summary>
    Public Function PutT4(ByVal FlSiz As Long, _
                          ByVal FlDay As Date, _
                          ByVal FlNm As String, _
                          ByVal S64KB As String, _
                          ByRef IDNo As Integer, _
                          ByRef cn As OleDbConnection, _
                          ByRef sTrans As OleDbTransaction) As Boolean
        Dim DbCmm As OleDbCommand = Nothing
        Dim DbCmm2 As OleDbCommand = Nothing
        PutT4 = False
        Dim StrID, strQry As String
        Dim strID2 As String = "Select MAX(ファイルID) From T4ファイル名"
        Dim strSubNm As String = FixForSQL(Trim(FlNm))
        Dim strHed As String = "Insert Into T4ファイル名 (ファイルID,ファイル名,サイズ,FL更新日時,先頭64KB) Values("
        ' The name and 先頭64KB are escaped with FixForSQL and quoted; the date goes in as quoted
        ' text from FlDay.ToString, unlike the #…# form GetT4 uses for its lookup.
        Dim strID3 As String = "," & "'" & strSubNm & "'," & FlSiz & ",'" & FlDay.ToString & "','" & FixForSQL(S64KB) & "')"
        Try
            Try
                DbCmm = cn.CreateCommand
                DbCmm = New OleDbCommand(strID2, cn)
                DbCmm.Connection = cn
                DbCmm.Transaction = sTrans
                ' An empty table gives NULL and so key 1; otherwise a MAX of 41 gives 42.
                StrID = DbCmm.ExecuteScalar.ToString
                If Trim(StrID) = "" Then
                    IDNo = 1
                Else
                    IDNo = CInt(StrID) + 1
                End If
                strQry = strHed & IDNo & strID3
                DbCmm2 = cn.CreateCommand
                DbCmm2 = New OleDbCommand(strQry, cn)
                DbCmm2.Connection = cn
                DbCmm2.Transaction = sTrans
                DbCmm2.ExecuteNonQuery()
                Form1.BackupSW = True
            Catch excpt As Exception
                ' Rolls back the caller's transaction, discarding everything done on it before
                ' this call too, so after a True result the caller must not commit or reuse
                ' sTrans.
                sTrans.Rollback()        ' エラーの場合、トランザクション開始以後のデータを破棄
                MessageBox.Show("処理できませんでした。" & vbCr & vbCr & excpt.Message, "データベースでエラーが発生しました。")
                Err.Clear()
                PutT4 = True
            End Try
        Catch excpt As Exception
            MessageBox.Show("処理できませんでした。" & vbCr & vbCr & excpt.Message, "データベースでエラーが発生しました。")
            Err.Clear()
            PutT4 = True
        End Try
        If DbCmm2 IsNot Nothing Then DbCmm2.Dispose()
        If DbCmm IsNot Nothing Then DbCmm.Dispose()
        Form1.BackupSW = True
    End Function

    ''' <summary>
    ''' Stores SHA1 for file IDNo through DbCmmSQL on a separate connection and transaction, so it
    ''' commits apart from any transaction the caller holds. Returns True after an error.
    ''' </summary>
    Public Function EdtSHA1T4(ByVal IDNo As Integer, _
                              ByVal SHA1 As String) As Boolean
        EdtSHA1T4 = False
        Dim DbOk As Boolean
        Dim StrSQL As String = "Update T4ファイル名 Set SHA1 = '" & FixForSQL(SHA1) & "' Where ファイルID = " & IDNo.ToString
        DbOk = DbCmmSQL(StrSQL)
        If DbOk Then
            EdtSHA1T4 = True
        Else
            Form1.BackupSW = True
        End If
    End Function

    ''' <summary>
    ''' Same as EdtSHA1T4, for the 先頭64KB column.
    ''' </summary>
    Public Function Edt64KBT4(ByVal IDNo As Integer, _
                              ByVal S64KB As String) As Boolean
        Edt64KBT4 = False
        Dim DbOk As Boolean
        Dim StrSQL As String = "Update T4ファイル名 Set 先頭64KB = '" & FixForSQL(S64KB) & "' Where ファイルID = " & IDNo.ToString
        DbOk = DbCmmSQL(StrSQL)
        If DbOk Then
            Edt64KBT4 = True
        Else
            Form1.BackupSW = True
        End If
    End Function

    ''' <summary>
    ''' On the caller's connection, finds the T3フォルダ row for 識別ID SkbtID on volume BoNo at folder
    ''' FdNm, then reads the 重複無視 of the T2パス row linking that folder to file IDNo into CfMs. CfMs
    ''' stays False when either row is missing. Returns True after an error.
    ''' </summary>
    Public Function GetT3T2(ByVal SkbtID As Integer, _
                            ByVal BoNo As String, _
                            ByVal FdNm As String, _
                            ByVal IDNo As Integer, _
                            ByRef cn As OleDbConnection, _
                            ByRef CfMs As Boolean) As Boolean
        Dim DbCmm As OleDbCommand = Nothing

        GetT3T2 = False
        CfMs = False
        Dim StrID As Integer
        Dim DbRdr As OleDbDataReader = Nothing
        Dim StrQuery As String
        Try
            Dim InBoNo As String = FixForSQL(Trim(BoNo))     ' ボリュームシリアル番号
            Dim InFdNm As String = FixForSQL(Trim(FdNm))

            StrQuery = " Select フォルダID From T3フォルダ Where  識別ID = " & SkbtID & _
                       " And ボリュームシリアル番号 = '" & InBoNo & _
                       "' And フォルダ = '" & InFdNm & "' "

            DbCmm = New OleDbCommand(StrQuery, cn)
            DbRdr = DbCmm.ExecuteReader
            ' -1 marks that no folder was found; only the first matching row is used.
            StrID = -1
            While DbRdr.Read
                StrID = DbRdr.GetInt32(0)
                Exit While
            End While
            ' A フォルダID of 0 is treated as missing as well.
            If StrID <> 0 And StrID <> -1 Then
                ' The first reader is closed before the second query because an OLE DB connection
                ' allows one open reader at a time.
                DbRdr.Close()
                DbCmm = cn.CreateCommand
                StrQuery = "Select 重複無視 From T2パス Where 識別ID = " & SkbtID & " And フォルダID = " & StrID & " And ファイルID = " & IDNo & " "
                DbCmm = New OleDbCommand(StrQuery, cn)
                DbRdr = DbCmm.ExecuteReader
                While DbRdr.Read
                    CfMs = DbRdr.GetBoolean(0)
                    Exit While
                End While
            End If
        Catch excpt As Exception
            MessageBox.Show(" T3フォルダ & T2パス 検索中にエラーが発生しました。" & vbCr & vbCr & excpt.Message, "データベースでエラーが発生しました。")
            GetT3T2 = True
            Err.Clear()
        End Try
        If DbRdr IsNot Nothing Then DbRdr.Close()

        If DbCmm IsNot Nothing Then DbCmm.Dispose()
    End Function

    ''' <summary>
    ''' Replaces everything stored for set SbID in one transaction. Its T2パス, T3フォルダ and T6ドライブ rows
    ''' are deleted, then rebuilt from three sources: Ztxt2Fd for folders, DtTbl for file links, and
    ''' InTxtFL with DrvNm and DrvSn for drives. Any failure rolls the whole transaction back, so
    ''' the old rows survive.
    ''' </summary>
    Public Function PutPassData(ByVal SbID As Integer, ByVal Ztxt2Fd As ArrayList, ByVal DtTbl As DataTable, _
                                ByVal DrvNm() As String, ByVal DrvSn() As String, ByVal InTxtFL() As String) As Boolean
        Dim DbCmm As OleDbCommand = Nothing    'データベースコマンド作成
        Dim DbCmm3 As OleDbCommand = Nothing    'データベースコマンド作成
        Dim Cn As OleDbConnection = Nothing    'データベースオブジェクト作成
        Dim StrTmAsTr As OleDbTransaction = Nothing
        Dim strQry As String
        Dim strID1 As String
        Dim strID2 As String
        Dim SrFldID, SrDatID As Integer
        Dim FoldNw As String
        Dim strBone, strFdNm As String

        Dim i, j, k As Integer

        Dim StrDrvID As String
        Dim strBoNo As String
        Dim StrSelFld As String
        Dim IDNo As Long
        Dim StrSbFd3 As String
        Dim StrDtID As Integer
        Dim FoldID() As Integer
        Dim SelFold() As String

        PutPassData = True
        ' Both arrays start as Nothing, so the first ReDim Preserve creates them with one slot.
        Erase FoldID
        Erase SelFold

        Try
            Cn = New OleDbConnection(StrSetuzoku)
            Cn.Open()
            StrTmAsTr = Cn.BeginTransaction
            Try
                ' The deletes run in the same transaction as the inserts that follow, so the
                ' rebuilt rows replace the old ones only if everything commits.
                DbCmm = Cn.CreateCommand
                strQry = "Delete From T2パス Where 識別ID = " & SbID & " "
                DbCmm = New OleDbCommand(strQry, Cn)
                DbCmm.Connection = Cn
                DbCmm.Transaction = StrTmAsTr
                DbCmm.ExecuteNonQuery()
                DbCmm3 = Cn.CreateCommand
                strQry = "Delete From T3フォルダ Where 識別ID = " & SbID & " "
                DbCmm3 = New OleDbCommand(strQry, Cn)
                DbCmm3.Connection = Cn
                DbCmm3.Transaction = StrTmAsTr
                DbCmm3.ExecuteNonQuery()

                Dim DbCmm4 As OleDbCommand = Cn.CreateCommand
                strQry = "Delete From T6ドライブ Where 識別ID = " & SbID & " "
                DbCmm4 = New OleDbCommand(strQry, Cn)
                DbCmm4.Connection = Cn
                DbCmm4.Transaction = StrTmAsTr
                DbCmm4.ExecuteNonQuery()
            Catch excpt As Exception
                StrTmAsTr.Rollback()        ' エラーの場合、トランザクション開始以後のデータを破棄
                PutPassData = True
                MessageBox.Show("処理できませんでした。" & vbCr & vbCr & excpt.Message, "データベースでエラーが発生しました。")
                Err.Clear()
                GoTo PsDRtnErr
            End Try

            Try
                ' T3フォルダ
                DbCmm = Cn.CreateCommand
                ' New フォルダID values continue from the table-wide MAX: with MAX 40 and three
                ' folders the keys are 41, 42 and 43.
                strID1 = "Select MAX(フォルダID) From T3フォルダ"
                DbCmm = New OleDbCommand(strID1, Cn)
                DbCmm.Connection = Cn
                DbCmm.Transaction = StrTmAsTr
                strID2 = DbCmm.ExecuteScalar.ToString
                If Trim(strID2) = "" Then
                    SrFldID = 1
                Else
                    SrFldID = CInt(strID2) + 1
                End If
                j = 0
                For Each FoldNw In Ztxt2Fd
                    StrDrvID = "Network"
                    For i = 0 To DrvNm.Length - 1
                        ' A folder is tied to a drive by its first letter, which is upper-cased on
                        ' the folder side only. DrvNm entries must therefore start with an
                        ' upper-case letter. Folders that match no listed drive, such as UNC
                        ' paths, get the serial text "Network".
                        If Left(FoldNw, 1).ToUpper = Left(DrvNm(i), 1) Then
                            StrDrvID = DrvSn(i)
                            Exit For
                        End If
                    Next i
                    ' FoldID and SelFold keep, for each folder, its new key and its stored path,
                    ' so the T2パス step can map DtTbl's folder text to a フォルダID.
                    ReDim Preserve FoldID(j)
                    ReDim Preserve SelFold(j)
                    FoldID(j) = SrFldID + j
                    ' Zansyu drops the drive letter and colon and adds a trailing \, so D:\photos
                    ' is stored as \photos\ and the drive is carried by the ボリュームシリアル番号 column
                    ' instead.
                    SelFold(j) = Zansyu(FoldNw)

                    strBoNo = FixForSQL(Trim(StrDrvID))     ' ボリュームシリアル番号
                    StrSelFld = FixForSQL(SelFold(j))       '  フォルダ指定
                    strQry = "Insert Into T3フォルダ (フォルダID,識別ID,ボリュームシリアル番号,フォルダ) Values( " & _
                        FoldID(j) & "," & SbID & ",'" & strBoNo & "','" & StrSelFld & "' ) "
                    DbCmm3 = Cn.CreateCommand
                    DbCmm3 = New OleDbCommand(strQry, Cn)
                    DbCmm3.Connection = Cn
                    DbCmm3.Transaction = StrTmAsTr
                    DbCmm3.ExecuteNonQuery()
                    j = j + 1
                Next
            Catch excpt As Exception
                StrTmAsTr.Rollback()        ' エラーの場合、トランザクション開始以後のデータを破棄
                PutPassData = True
                MessageBox.Show("T3フォルダ 登録処理できませんでした。" & vbCr & vbCr & excpt.Message, "データベースでエラーが発生しました。")
                Err.Clear()
                GoTo PsDRtnErr
            End Try

            Try
                ' T2パステーブル
                DbCmm = Cn.CreateCommand
                strID1 = "Select MAX(パスID) From T2パス"
                DbCmm = New OleDbCommand(strID1, Cn)
                DbCmm.Connection = Cn
                DbCmm.Transaction = StrTmAsTr
                strID2 = DbCmm.ExecuteScalar.ToString
                If Trim(strID2) = "" Then
                    SrDatID = 1
                Else
                    SrDatID = CInt(strID2) + 1
                End If
                j = 0
                ' DtTbl follows the GetT2PassData layout: column 9 フォルダ, 10 ファイルID and 11 重複無視.
                ' Column 9 must hold the folder in Zansyu form to match SelFold.
                For Each R As DataRow In DtTbl.Rows
                    StrDtID = 0
                    StrSbFd3 = R(9).ToString
                    ' SelFold is still Nothing when Ztxt2Fd was empty, and reading its Length then
                    ' throws and rolls everything back, so a call with rows in DtTbl needs at
                    ' least one folder.
                    For i = 0 To SelFold.Length - 1
                        strFdNm = SelFold(i)
                        If StrSbFd3 = strFdNm Then
                            ' A row whose folder is not in Ztxt2Fd keeps フォルダID 0.
                            StrDtID = FoldID(i)
                            Exit For
                        End If
                    Next i
                    IDNo = CInt(R(10))
                    ' The Boolean becomes the text True or False and is written into the SQL
                    ' unquoted, which Jet reads as a Yes/No literal.
                    strBone = R(11).ToString
                    strQry = "Insert Into T2パス (パスID,識別ID,フォルダID,ファイルID,重複無視) Values( " & _
                                     SrDatID + j & "," & SbID & "," & StrDtID & "," & IDNo & "," & strBone & " ) "
                    DbCmm3 = Cn.CreateCommand
                    DbCmm3 = New OleDbCommand(strQry, Cn)
                    DbCmm3.Connection = Cn
                    DbCmm3.Transaction = StrTmAsTr
                    DbCmm3.ExecuteNonQuery()
                    j = j + 1
                Next R
            Catch excpt As Exception
                StrTmAsTr.Rollback()        ' エラーの場合、トランザクション開始以後のデータを破棄
                PutPassData = True
                MessageBox.Show("T2パス 登録処理できませんでした。" & vbCr & vbCr & excpt.Message, "データベースでエラーが発生しました。")
                Err.Clear()
                GoTo PsDRtnErr
            End Try

            Try
                'T6ドライブ
                DbCmm = Cn.CreateCommand
                strID1 = "Select MAX(ドライブID) From T6ドライブ"
                DbCmm = New OleDbCommand(strID1, Cn)
                DbCmm.Connection = Cn
                DbCmm.Transaction = StrTmAsTr
                ' Drive keys start from MAX(ドライブID)+1, reusing SrFldID now that the folder keys
                ' are written.
                strID2 = DbCmm.ExecuteScalar.ToString
                If Trim(strID2) = "" Then
                    SrFldID = 1
                Else
                    SrFldID = CInt(strID2) + 1
                End If
                ' Drive rows reuse FoldID and SelFold and overwrite the folder data above. DrvNm
                ' and DrvSn are read at index k, so both need at least as many entries as InTxtFL.
                ' 表示順 is k starting at 0, which is the order DbGetT6Drv reads back.
                For k = 0 To InTxtFL.Length - 1
                    ReDim Preserve FoldID(k)
                    ReDim Preserve SelFold(k)
                    FoldID(k) = SrFldID + k
                    SelFold(k) = Zansyu(InTxtFL(k))

                    strBoNo = FixForSQL(Trim(DrvSn(k)))     ' ボリュームシリアル番号
                    StrSelFld = FixForSQL(SelFold(k))       '  フォルダ指定
                    strQry = "Insert Into T6ドライブ (ドライブID,ドライブ記号,表示順,識別ID,ボリュームシリアル番号,フォルダ) Values( " & _
                                FoldID(k) & ",'" & FixForSQL(DrvNm(k)) & "'," & k & "," & SbID & ",'" & strBoNo & "','" & StrSelFld & "' ) "
                    DbCmm3 = Cn.CreateCommand
                    DbCmm3 = New OleDbCommand(strQry, Cn)
                    DbCmm3.Connection = Cn
                    DbCmm3.Transaction = StrTmAsTr
                    DbCmm3.ExecuteNonQuery()
                Next k
            Catch excpt As Exception
                StrTmAsTr.Rollback()        ' エラーの場合、トランザクション開始以後のデータを破棄
                PutPassData = True
                MessageBox.Show("T6ドライブ 登録処理できませんでした。" & vbCr & vbCr & excpt.Message, "データベースでエラーが発生しました。")
                Err.Clear()
                GoTo PsDRtnErr
            End Try
            StrTmAsTr.Commit()          ' トランザクション開始が、Cn.BeginTransaction  以後を実行
            Cn.Close()
            Form1.BackupSW = True
        Catch excpt As Exception
            If StrTmAsTr IsNot Nothing Then StrTmAsTr.Rollback()        ' エラーの場合、トランザクション開始以後のデータを破棄
            PutPassData = True
            MessageBox.Show("T2パス & T3フォルダ 登録処理できませんでした。" & vbCr & vbCr & excpt.Message, "データベースでエラーが発生しました。")
            Err.Clear()
            GoTo PsDRtnErr
        End Try
        ' Reached only when the whole transaction committed; every failure path jumps past it with
        ' the result still True.
        PutPassData = False
PsDRtnErr:
        Erase FoldID
        Erase SelFold

        Cn.Close()
        If DbCmm3 IsNot Nothing Then DbCmm3.Dispose()
        If DbCmm IsNot Nothing Then DbCmm.Dispose()
        If StrTmAsTr IsNot Nothing Then StrTmAsTr.Dispose()
        If Cn IsNot Nothing Then Cn.Dispose()
    End Function

    ''' <summary>
    ''' Normalises a folder path for storage: turns \/ and / into \, ensures a trailing \ and,
    ''' unless the path is UNC, drops the first two characters. D:\photos gives \photos\,
    ''' \\srv\share gives \\srv\share\, and anything shorter than three characters gives "".
    ''' </summary>
    Public Function Zansyu(ByVal strS As String) As String
        Dim strKkSS As String
        '    ０文字の場合、０文字を返す
        If strS = "" Or Len(strS) < 3 Then
            Zansyu = ""
        Else
            strS = Replace(Replace(strS, "\/", "\"), "/", "\")     'Mono の "/" 区切りも "\" にそろえる
            If strS.Substring(strS.Length - 1, 1) <> "\" Then strS = strS & "\"
            strKkSS = Left(strS, 2)
            If strKkSS = "\\" Then
                Zansyu = strS
            Else
                ' A bare drive root C:\ has three characters, already ends in \, and becomes \.
                Zansyu = Right(strS, Len(strS) - 2)
            End If
        End If
    End Function

    ''' <summary>
    ''' Runs five non-query statements in the given order inside one transaction; all take effect or
    ''' none do. Each argument must be an executable statement. Returns False after the commit, True
    ''' after a reported error.
    ''' </summary>
    Public Function DbCmm3SQL(ByVal Str1SQL As String, ByVal Str2SQL As String, ByVal Str3SQL As String, _
                              ByVal Str4SQL As String, ByVal Str5SQL As String) As Boolean
        Dim DbCmm As OleDbCommand = Nothing    'データベースコマンド作成
        Dim DbCmm2 As OleDbCommand = Nothing    'データベースコマンド作成
        Dim DbCmm3 As OleDbCommand = Nothing    'データベースコマンド作成
        Dim DbCmm4 As OleDbCommand = Nothing    'データベースコマンド作成
        Dim DbCmm5 As OleDbCommand = Nothing    'データベースコマンド作成
        Dim Cn As OleDbConnection = Nothing    'データベースオブジェクト作成
        DbCmm3SQL = True
        Dim StrTmAsTr As OleDbTransaction = Nothing
        Try
            Cn = New OleDbConnection(StrSetuzoku)
            Cn.Open()
            StrTmAsTr = Cn.BeginTransaction
            Try
                DbCmm = Cn.CreateCommand
                DbCmm = New OleDbCommand(Str1SQL, Cn)
                DbCmm.Connection = Cn
                DbCmm.Transaction = StrTmAsTr
                DbCmm.ExecuteNonQuery()
                DbCmm2 = Cn.CreateCommand
                DbCmm2 = New OleDbCommand(Str2SQL, Cn)
                DbCmm2.Connection = Cn
                DbCmm2.Transaction = StrTmAsTr
                DbCmm2.ExecuteNonQuery()
                DbCmm3 = Cn.CreateCommand
                DbCmm3 = New OleDbCommand(Str3SQL, Cn)
                DbCmm3.Connection = Cn
                DbCmm3.Transaction = StrTmAsTr
                DbCmm3.ExecuteNonQuery()
                DbCmm4 = Cn.CreateCommand
                DbCmm4 = New OleDbCommand(Str4SQL, Cn)
                DbCmm4.Connection = Cn
                DbCmm4.Transaction = StrTmAsTr
                DbCmm4.ExecuteNonQuery()
                DbCmm5 = Cn.CreateCommand
                DbCmm5 = New OleDbCommand(Str5SQL, Cn)
                DbCmm5.Connection = Cn
                DbCmm5.Transaction = StrTmAsTr
                DbCmm5.ExecuteNonQuery()
                StrTmAsTr.Commit()          ' トランザクション開始が、Cn.BeginTransaction  以後を実行
                Cn.Close()
                DbCmm3SQL = False
                Form1.BackupSW = True
            Catch excpt As Exception
                StrTmAsTr.Rollback()        ' エラーの場合、トランザクション開始以後のデータを破棄
                MessageBox.Show("削除できませんでした。" & vbCr & vbCr & excpt.Message, "データベースでエラーが発生しました。")
                Err.Clear()
            End Try
        Catch excpt As Exception
            MessageBox.Show("削除できませんでした。" & vbCr & vbCr & excpt.Message, "データベースでエラーが発生しました。")
            Err.Clear()
        End Try
        Cn.Close()
        If DbCmm IsNot Nothing Then DbCmm.Dispose()
        If DbCmm2 IsNot Nothing Then DbCmm2.Dispose()
        If DbCmm3 IsNot Nothing Then DbCmm3.Dispose()
        If DbCmm4 IsNot Nothing Then DbCmm4.Dispose()
        If DbCmm5 IsNot Nothing Then DbCmm5.Dispose()
        If StrTmAsTr IsNot Nothing Then StrTmAsTr.Dispose()
        If Cn IsNot Nothing Then Cn.Dispose()
    End Function

    ''' <summary>
    ''' Adds a 識別名 column to DtTbl and fills it with the T1識別名 rows of 管理ID KaID in 表示順 order,
    ''' putting each row's 識別ID at the same index of SikibetuID. Returns False on success.
    ''' </summary>
    Public Function DbGetSikibetu(ByVal KaID As Integer, ByRef DtTbl As DataTable, ByRef SikibetuID() As Integer) As Boolean
        Dim DbCmm As OleDbCommand = Nothing    'データベースコマンド作成
        Dim Cn As OleDbConnection = Nothing    'データベースオブジェクト作成
        DbGetSikibetu = True

        Dim PsMstName As String = "T1識別名"
        Dim i, SkID As Integer
        Dim idRds As OleDbDataReader = Nothing
        Dim FeTblRows As DataRow
        With (DtTbl)
            .Columns.Add("識別名", Type.GetType("System.String"))   ' 名前
        End With
        Try
            Cn = New OleDbConnection(StrSetuzoku)
            Cn.Open()
            Dim StrSQL As String = "Select 識別ID,識別名 From T1識別名 Where 管理ID = " & KaID & " Order By 表示順"
            DbCmm = New OleDbCommand(StrSQL, Cn)
            idRds = DbCmm.ExecuteReader
            i = 0
            While idRds.Read
                FeTblRows = DtTbl.NewRow()
                SkID = idRds.GetInt32(0)             ' 識別ID
                ' SikibetuID grows one slot per row; when no row matches it is left exactly as the
                ' caller passed it, so passing Nothing lets the caller detect that case.
                ReDim Preserve SikibetuID(i)
                SikibetuID(i) = SkID
                Dim objValue As Object = (idRds.GetValue(1))    ' 識別名
                If objValue Is DBNull.Value Then
                    FeTblRows(0) = ""
                Else
                    FeTblRows(0) = objValue.ToString()
                End If
                DtTbl.Rows.Add(FeTblRows)
                i = i + 1
            End While

            idRds.Close()                '  データーリーダーを閉じます。
            Cn.Close()
            DbGetSikibetu = False
        Catch excpt As Exception
            MessageBox.Show(PsMstName & "T1識別名 マスタの 抽出でエラーが発生しました。" & vbCr & vbCr & excpt.Message, "データベースでエラーが発生しました。")
            Err.Clear()
        End Try
        If idRds IsNot Nothing Then idRds.Close()           '  データーリーダーを閉じます。
        Cn.Close()
        If DbCmm IsNot Nothing Then DbCmm.Dispose()
        If Cn IsNot Nothing Then Cn.Dispose()
    End Function

    ''' <summary>
    ''' Collects the distinct ボリュームシリアル番号 and フォルダ pairs used by the T2パス rows of 識別ID ShikiID into
    ''' the parallel arrays strBO and strFD. Returns False on success.
    ''' </summary>
    Public Function DbGetForda(ByVal ShikiID As Integer, ByRef strBO() As String, ByRef strFD() As String) As Boolean
        Dim DbCmm As OleDbCommand = Nothing    'データベースコマンド作成
        Dim Cn As OleDbConnection = Nothing    'データベースオブジェクト作成

        DbGetForda = True

        Dim i As Integer
        Dim dbRdr As OleDbDataReader = Nothing

        Dim strBON, strFDN As String
        Dim BoNoObj, FoldObj As Object
        Try
            Cn = New OleDbConnection(StrSetuzoku)
            Cn.Open()
            ' The inner select narrows T2パス to one 識別ID and the Left Join fetches each row's
            ' folder; a T2パス row whose フォルダID has no T3フォルダ row gives a NULL フォルダ and is skipped
            ' below.
            Dim StrSQL As String = "Select Distinct  T3フォルダ.ボリュームシリアル番号 , T3フォルダ.フォルダ  " & _
                "From ( Select * From  T2パス Where 識別ID = " & ShikiID & " Order By パスID ) As T1抽出 Left Join T3フォルダ On T1抽出.フォルダID = T3フォルダ.フォルダID "
            DbCmm = New OleDbCommand(StrSQL, Cn)
            dbRdr = DbCmm.ExecuteReader
            i = 0
            While dbRdr.Read
                BoNoObj = dbRdr.GetValue(0)    ' ボリュームシリアル番号
                If BoNoObj Is DBNull.Value Then
                    ' ボリュームシリアル番号 is forced to exactly 12 characters: NULL gives 12 spaces, a
                    ' 9-character value gets 3 trailing spaces, and anything longer is cut to 12.
                    strBON = Space(12)
                Else
                    strBON = BoNoObj.ToString()
                    strBON = strBON + Space(12)     ' 12桁取り出す
                    strBON = Left$(strBON, 12)
                End If
                FoldObj = dbRdr.GetValue(1)    ' フォルダ
                If FoldObj Is DBNull.Value Then
                Else
                    strFDN = FoldObj.ToString()
                    ' The arrays grow only for kept rows, so when nothing is kept strBO and strFD
                    ' stay as the caller passed them.
                    ReDim Preserve strBO(i)
                    ReDim Preserve strFD(i)
                    strBO(i) = strBON
                    strFD(i) = strFDN
                    i = i + 1
                End If
            End While

            dbRdr.Close()                '  データーリーダーを閉じます。
            Cn.Close()
            DbGetForda = False
        Catch excpt As Exception
            MessageBox.Show("T3フォルダ マスタの 抽出でエラーが発生しました。" & vbCr & vbCr & excpt.Message, "データベースでエラーが発生しました。")
            Err.Clear()
        End Try
        If dbRdr IsNot Nothing Then dbRdr.Close()            '  データーリーダーを閉じます。
        Cn.Close()
        If DbCmm IsNot Nothing Then DbCmm.Dispose()
        If Cn IsNot Nothing Then Cn.Dispose()
    End Function

    ''' <summary>
    ''' Reads the T6ドライブ rows of 識別ID ShikiID in 表示順 order into parallel arrays: ボリュームシリアル番号 padded
    ''' or cut to 12 characters as in DbGetForda, フォルダ, and ドライブ記号, with NULL text turned into "".
    ''' Returns False on success.
    ''' </summary>
    Public Function DbGetT6Drv(ByVal ShikiID As Integer, ByRef strBO() As String, ByRef strFD() As String, ByRef strDR() As String) As Boolean
        Dim DbCmm As OleDbCommand = Nothing    'データベースコマンド作成
        Dim Cn As OleDbConnection = Nothing    'データベースオブジェクト作成

        DbGetT6Drv = True

        Dim i As Integer
        Dim dbRdr As OleDbDataReader = Nothing

        Dim strBON, strFDN, strDRV As String
        Dim BoNoObj, FoldObj, drvObj As Object
        Try
            Cn = New OleDbConnection(StrSetuzoku)
            Cn.Open()
            Dim StrSQL As String = "Select  ボリュームシリアル番号 , フォルダ , ドライブ記号  " & _
                "From T6ドライブ Where 識別ID = " & ShikiID & " Order By 表示順 "
            DbCmm = New OleDbCommand(StrSQL, Cn)
            dbRdr = DbCmm.ExecuteReader
            i = 0
            While dbRdr.Read
                BoNoObj = dbRdr.GetValue(0)    ' ボリュームシリアル番号
                If BoNoObj Is DBNull.Value Then
                    strBON = Space(12)
                Else
                    strBON = BoNoObj.ToString()
                    strBON = strBON + Space(12)     ' 12桁取り出す
                    strBON = Left$(strBON, 12)
                End If
                FoldObj = dbRdr.GetValue(1)    ' フォルダ
                If FoldObj Is DBNull.Value Then
                    strFDN = ""
                Else
                    strFDN = FoldObj.ToString()
                End If
                drvObj = dbRdr.GetValue(2)    ' ドライブ記号
                If drvObj Is DBNull.Value Then
                    strDRV = ""
                Else
                    strDRV = drvObj.ToString()
                End If

                ' No row is skipped here, so index i is the row with the i-th smallest 表示順; with
                ' no rows the arrays keep the caller's values.
                ReDim Preserve strBO(i)
                ReDim Preserve strFD(i)
                ReDim Preserve strDR(i)
                strBO(i) = strBON
                strFD(i) = strFDN
                strDR(i) = strDRV
                i = i + 1
            End While

            dbRdr.Close()                '  データーリーダーを閉じます。
            Cn.Close()
            DbGetT6Drv = False
        Catch excpt As Exception
            MessageBox.Show(" T6ドライブ マスタの 抽出でエラーが発生しました。" & vbCr & vbCr & excpt.Message, "データベースでエラーが発生しました。")
            Err.Clear()
        End Try
        If dbRdr IsNot Nothing Then dbRdr.Close()            '  データーリーダーを閉じます。
        Cn.Close()
        If DbCmm IsNot Nothing Then DbCmm.Dispose()
        If Cn IsNot Nothing Then Cn.Dispose()
    End Function

    ''' <summary>
    ''' Builds a 12-column DtTbl of the files linked to 識別ID SbID, joining T2パス to T4ファイル名 and
    ''' T3フォルダ, and sets TblRcSu to the number of rows added. Returns False on success.
    ''' </summary>
    Public Function GetT2PassData(ByVal SbID As Integer, ByRef DtTbl As DataTable, ByRef TblRcSu As Integer) As Boolean
        Dim DbCmm As OleDbCommand = Nothing    'データベースコマンド作成
        Dim Cn As OleDbConnection = Nothing    'データベースオブジェクト作成
        GetT2PassData = True
        Dim strHed As String = ""
        Dim i As Integer, IDNo As Integer
        Dim dbRdr As OleDbDataReader = Nothing
        Dim FeTblRows As DataRow
        Dim dcl As Decimal
        Dim DayTm As DateTime
        Dim bolBiko As Boolean

        ' PutPassData reads this layout back by position (9 フォルダ, 10 ファイルID, 11 重複無視), so the
        ' column order here and there must change together. The columns are added before the Try,
        ' and a table that already has them makes Add throw to the caller.
        With (DtTbl)
            .Columns.Add("No", Type.GetType("System.Int32"))            ' 連番
            .Columns.Add("ファイル名", Type.GetType("System.String"))   'ファイル名
            .Columns.Add("サイズ", Type.GetType("System.Decimal"))         'サイズ
            .Columns.Add("サイズ(Byte)", Type.GetType("System.String"))         'サイズ
            .Columns.Add("更新日時分秒", Type.GetType("System.String"))         ' FL更新日時
            .Columns.Add("CRC32", Type.GetType("System.String"))         ' CRC32
            .Columns.Add("MD5", Type.GetType("System.String"))             '  MD5
            .Columns.Add("SHA-1", Type.GetType("System.String"))        '  SHA1
            .Columns.Add("ボリュームシリアル番号", Type.GetType("System.String"))   ' ボリュームシリアル番号
            .Columns.Add("フォルダ", Type.GetType("System.String"))         ' フォルダ
            .Columns.Add("ファイルID", Type.GetType("System.Int32"))         ' ファイルID
            .Columns.Add("非表示(重複無視用)", Type.GetType("System.Boolean"))
        End With
        Try
            Cn = New OleDbConnection(StrSetuzoku)
            Cn.Open()
            ' Select Distinct collapses rows whose ten selected values are all equal into one.
            strHed = "Select Distinct  T4ファイル名.ファイル名 , T4ファイル名.サイズ , T4ファイル名.FL更新日時 , T4ファイル名.CRC32 , T4ファイル名.MD5 , T4ファイル名.SHA1 , T3フォルダ.ボリュームシリアル番号 , T3フォルダ.フォルダ , T4ファイル名.ファイルID , T2パス.重複無視  " & _
                     "From ( Select * From ( Select * From  T2パス Where 識別ID = " & SbID & " Order By パスID ) As     T2抽出 Left Join T4ファイル名 On T2抽出.ファイルID = T4ファイル名.ファイルID ) As         T3抽出 Left Join T3フォルダ   On T3抽出.フォルダID = T3フォルダ.フォルダID "
            Dim StrSQL As String = strHed
            DbCmm = New OleDbCommand(StrSQL, Cn)
            dbRdr = DbCmm.ExecuteReader
            i = 0
            While dbRdr.Read
                FeTblRows = DtTbl.NewRow()
                FeTblRows(0) = i
                Dim objValue As Object = (dbRdr.GetValue(0))    ' ファイル名
                ' A T2パス row whose ファイルID has no T4ファイル名 row gives a NULL file name and is
                ' skipped; i counts only added rows, so No stays gapless from 0 and TblRcSu equals
                ' the row count.
                If objValue Is DBNull.Value Then
                Else
                    FeTblRows(1) = objValue.ToString()
                    ' GetDecimal throws unless サイズ arrives as a decimal type; the raw number stays
                    ' in column 2 for sorting and the grouped text goes to column 3.
                    dcl = dbRdr.GetDecimal(1)               'サイズ
                    FeTblRows(2) = dcl
                    ' ###,###,###,##0 groups thousands and keeps at least one digit: 1234567 gives
                    ' 1,234,567 and 0 gives 0.
                    FeTblRows(3) = Format(dcl, "###,###,###,##0")
                    DayTm = dbRdr.GetDateTime(2)            'FL更新日時
                    ' "G" is the current culture's short date followed by its long time.
                    FeTblRows(4) = DayTm.ToString("G")                     '2004/10/10 23:59:59 形式で出力
                    objValue = (dbRdr.GetValue(3))          ' CRC32
                    If objValue Is DBNull.Value Then
                        FeTblRows(5) = ""
                    Else
                        FeTblRows(5) = objValue.ToString()
                    End If
                    objValue = (dbRdr.GetValue(4))          ' MD5
                    If objValue Is DBNull.Value Then
                        FeTblRows(6) = ""
                    Else
                        FeTblRows(6) = objValue.ToString()
                    End If
                    objValue = (dbRdr.GetValue(5))          ' SHA1
                    If objValue Is DBNull.Value Then
                        FeTblRows(7) = ""
                    Else
                        FeTblRows(7) = objValue.ToString()
                    End If
                    objValue = (dbRdr.GetValue(6))          'ボリュームシリアル番号
                    If objValue Is DBNull.Value Then
                        FeTblRows(8) = ""
                    Else
                        FeTblRows(8) = objValue.ToString()
                    End If
                    objValue = (dbRdr.GetValue(7))          ' フォルダ
                    If objValue Is DBNull.Value Then
                        FeTblRows(9) = ""
                    Else
                        FeTblRows(9) = objValue.ToString()
                    End If
                    IDNo = dbRdr.GetInt32(8)               'オートナンバーで IDを付与　2014/03/13
                    FeTblRows(10) = IDNo

                    ' GetBoolean throws on NULL; a row that gets here has a T2パス row, so its 重複無視
                    ' must be filled.
                    bolBiko = dbRdr.GetBoolean(9)         '  重複無視
                    FeTblRows(11) = bolBiko
                    DtTbl.Rows.Add(FeTblRows)
                    i = i + 1
                End If
            End While
            TblRcSu = i
            dbRdr.Close()                '  データーリーダーを閉じます。
            Cn.Close()
            GetT2PassData = False
        Catch excpt As Exception
            MessageBox.Show(" T2パス & T3フォルダ & T4ファイル名 の 抽出でエラーが発生しました。" & vbCr & vbCr & excpt.Message, "データベースでエラーが発生しました。")
            Err.Clear()
        End Try
        If dbRdr IsNot Nothing Then dbRdr.Close()            '  データーリーダーを閉じます。
        Cn.Close()
        If DbCmm IsNot Nothing Then DbCmm.Dispose()
        If Cn IsNot Nothing Then Cn.Dispose()
    End Function

    ''' <summary>
    ''' Fills a caller-prepared DtTbl with the files linked to every T1識別名 row of 管理ID KaID, one row
    ''' per distinct result, numbered from 1. DtTbl must already have at least 17 columns whose
    ''' types accept the values written; column 16 is False, while GetPassF1DelData writes True
    ''' there. Returns False on success.
    ''' </summary>
    Public Function GetPassF1Data(ByVal KaID As Integer, ByRef DtTbl As DataTable) As Boolean
        Dim DbCmm As OleDbCommand = Nothing    'データベースコマンド作成
        Dim Cn As OleDbConnection = Nothing    'データベースオブジェクト作成
        GetPassF1Data = True
        Dim strHed As String = ""
        Dim i As Integer, IDNo As Integer
        Dim dbRdr As OleDbDataReader = Nothing
        Dim FeTblRows As DataRow
        Dim dcl As Decimal
        Dim DayTm As DateTime

        Dim STRHead, STRFoot As String
        STRHead = ""
        STRFoot = ""
        Dim strFlNm As String = ""
        Dim strBetu As String
        strBetu = ""

        Try
            Cn = New OleDbConnection(StrSetuzoku)
            Cn.Open()

            ' Three nested Left Joins: the T1識別名 rows of the 管理ID, their T2パス rows, each path's
            ' T4ファイル名 row and its T3フォルダ row. A T1識別名 row with no paths yields NULL file data and
            ' is dropped below.
            STRHead = "Select Distinct  T4ファイル名.ファイル名 , T4ファイル名.サイズ , T4ファイル名.FL更新日時 , " & _
                         "T4ファイル名.CRC32 , T4ファイル名.MD5 , T4ファイル名.SHA1 , T3フォルダ.ボリュームシリアル番号 , T3フォルダ.フォルダ , " & _
                         "T4ファイル名.ファイルID , T4ファイル名.別名 , T2パス.識別ID , T1識別名.識別名 , T2パス.フォルダID  " & _
                     "From ( Select * From ( Select * From ( Select 識別ID,識別名 From  T1識別名 Where 管理ID = " & KaID & " ) As T1抽出 Left Join T2パス " & _
                     "      On T1抽出.識別ID     = T2パス.識別ID ) As     T2抽出 Left Join T4ファイル名 On T2抽出.ファイルID = T4ファイル名.ファイルID ) As         T3抽出 Left Join T3フォルダ   On T3抽出.フォルダID = T3フォルダ.フォルダID "
            strHed = STRHead

            Dim StrSQL As String = strHed & STRFoot
            DbCmm = New OleDbCommand(StrSQL, Cn)
            dbRdr = DbCmm.ExecuteReader
            i = 0
            While dbRdr.Read
                FeTblRows = DtTbl.NewRow()
                FeTblRows(0) = i + 1
                Dim objValue As Object = (dbRdr.GetValue(0))    ' ファイル名
                If objValue Is DBNull.Value Then
                Else
                    FeTblRows(1) = objValue.ToString()

                    ' 別名 goes to column 2 and again to column 13.
                    objValue = (dbRdr.GetValue(9))          ' 別名
                    If objValue Is DBNull.Value Then
                        FeTblRows(2) = ""
                        FeTblRows(13) = ""
                    Else
                        FeTblRows(2) = objValue.ToString()
                        FeTblRows(13) = objValue.ToString()
                    End If

                    dcl = dbRdr.GetDecimal(1)                     'サイズ
                    FeTblRows(3) = dcl
                    FeTblRows(4) = Format(dcl, "###,###,###,##0")
                    DayTm = dbRdr.GetDateTime(2)                    'FL更新日時
                    FeTblRows(5) = DayTm.ToString("G")                     '2004/10/10 23:59:59 形式で出力

                    objValue = (dbRdr.GetValue(3))          ' CRC32
                    If objValue Is DBNull.Value Then
                        FeTblRows(6) = ""
                    Else
                        FeTblRows(6) = objValue.ToString()
                    End If
                    objValue = (dbRdr.GetValue(4))          ' MD5
                    If objValue Is DBNull.Value Then
                        FeTblRows(7) = ""
                    Else
                        FeTblRows(7) = objValue.ToString()
                    End If
                    objValue = (dbRdr.GetValue(5))          ' SHA1
                    If objValue Is DBNull.Value Then
                        FeTblRows(8) = ""
                    Else
                        FeTblRows(8) = objValue.ToString()
                    End If
                    objValue = (dbRdr.GetValue(6))          'ボリュームシリアル番号
                    If objValue Is DBNull.Value Then
                        FeTblRows(9) = ""
                    Else
                        FeTblRows(9) = objValue.ToString()
                    End If
                    objValue = (dbRdr.GetValue(7))          ' フォルダ
                    If objValue Is DBNull.Value Then
                        FeTblRows(10) = ""
                    Else
                        FeTblRows(10) = objValue.ToString()
                    End If
                    IDNo = dbRdr.GetInt32(8)               'オートナンバーで IDを付与　2014/03/13
                    FeTblRows(11) = IDNo
                    ' GetInt32 throws on NULL, so 識別ID and フォルダID must be filled in the T2パス row.
                    IDNo = dbRdr.GetInt32(10)              ' 識別ID
                    FeTblRows(12) = IDNo
                    objValue = (dbRdr.GetValue(11))         ' 識別名
                    If objValue Is DBNull.Value Then
                        FeTblRows(14) = ""
                    Else
                        FeTblRows(14) = objValue.ToString()
                    End If
                    IDNo = dbRdr.GetInt32(12)               ' フォルダID
                    FeTblRows(15) = IDNo

                    FeTblRows(16) = False
                    DtTbl.Rows.Add(FeTblRows)
                    i = i + 1
                End If
            End While
            dbRdr.Close()                '  データーリーダーを閉じます。
            Cn.Close()
            GetPassF1Data = False
        Catch excpt As Exception
            MessageBox.Show("T1識別名 & T2パス & T3フォルダ & T4ファイル名 の 抽出でエラーが発生しました。" & vbCr & vbCr & excpt.Message, "データベースでエラーが発生しました。")
            Err.Clear()
        End Try
        If dbRdr IsNot Nothing Then dbRdr.Close()            '  データーリーダーを閉じます。
        Cn.Close()
        If DbCmm IsNot Nothing Then DbCmm.Dispose()
        If Cn IsNot Nothing Then Cn.Dispose()
    End Function

    ''' <summary>
    ''' Fills the same 17-column layout as GetPassF1Data, taking rows from T5削除 instead of T2パス for
    ''' each T1識別名 row of 管理ID KaID. Column 9 carries 削除回数 as text, column 10 is left empty, column
    ''' 15 holds 削除回数 and column 16 is True. Returns False on success.
    ''' </summary>
    Public Function GetPassF1DelData(ByVal KaID As Integer, ByRef DtTbl As DataTable) As Boolean
        Dim DbCmm As OleDbCommand = Nothing    'データベースコマンド作成
        Dim Cn As OleDbConnection = Nothing    'データベースオブジェクト作成
        GetPassF1DelData = True
        Dim strHed As String = ""
        Dim i As Integer, IDNo As Integer
        Dim dbRdr As OleDbDataReader = Nothing
        Dim FeTblRows As DataRow
        Dim dcl As Decimal
        Dim DayTm As DateTime

        Dim STRHead, STRFoot As String
        STRHead = ""
        STRFoot = ""
        Dim strFlNm As String = ""
        Dim strBetu As String
        strBetu = ""

        Try
            Cn = New OleDbConnection(StrSetuzoku)
            Cn.Open()

            ' No T3フォルダ join here: ボリュームシリアル番号 and フォルダ are not selected, and the T5削除 識別ID
            ' appears twice, as columns 6 and 10.
            STRHead = "Select Distinct  T4ファイル名.ファイル名 , T4ファイル名.サイズ , T4ファイル名.FL更新日時 , " & _
                         "T4ファイル名.CRC32 , T4ファイル名.MD5 , T4ファイル名.SHA1 , T5削除.識別ID , T5削除.削除回数 , " & _
                         "T4ファイル名.ファイルID , T4ファイル名.別名 , T5削除.識別ID , T1識別名.識別名  " & _
                     "From ( Select * From ( Select 識別ID,識別名 From  T1識別名 Where 管理ID = " & KaID & " ) As T1抽出 Left Join T5削除 " & _
                     "      On T1抽出.識別ID     = T5削除.識別ID ) As     T2抽出 Left Join T4ファイル名 On T2抽出.ファイルID = T4ファイル名.ファイルID "
            STRFoot = ""

            Dim StrSQL As String = STRHead & STRFoot
            DbCmm = New OleDbCommand(StrSQL, Cn)
            dbRdr = DbCmm.ExecuteReader
            i = 0
            While dbRdr.Read
                FeTblRows = DtTbl.NewRow()
                FeTblRows(0) = i + 1
                Dim objValue As Object = (dbRdr.GetValue(0))    ' ファイル名
                If objValue Is DBNull.Value Then
                Else
                    FeTblRows(1) = objValue.ToString()

                    objValue = (dbRdr.GetValue(9))          ' 別名
                    If objValue Is DBNull.Value Then
                        FeTblRows(2) = ""
                        FeTblRows(13) = ""
                    Else
                        FeTblRows(2) = objValue.ToString()
                        FeTblRows(13) = objValue.ToString()
                    End If

                    dcl = dbRdr.GetDecimal(1)                     'サイズ
                    FeTblRows(3) = dcl
                    FeTblRows(4) = Format(dcl, "###,###,###,##0")
                    DayTm = dbRdr.GetDateTime(2)                    'FL更新日時
                    FeTblRows(5) = DayTm.ToString("G")                     '2004/10/10 23:59:59 形式で出力

                    objValue = (dbRdr.GetValue(3))          ' CRC32
                    If objValue Is DBNull.Value Then
                        FeTblRows(6) = ""
                    Else
                        FeTblRows(6) = objValue.ToString()
                    End If
                    objValue = (dbRdr.GetValue(4))          ' MD5
                    If objValue Is DBNull.Value Then
                        FeTblRows(7) = ""
                    Else
                        FeTblRows(7) = objValue.ToString()
                    End If
                    objValue = (dbRdr.GetValue(5))          ' SHA1
                    If objValue Is DBNull.Value Then
                        FeTblRows(8) = ""
                    Else
                        FeTblRows(8) = objValue.ToString()
                    End If
                    Dim Smn1 As String = dbRdr.GetInt32(7).ToString          ' 削除回数
                    ' Right-aligns 削除回数 in four characters after the label: 3 gives 削除回数   3, and
                    ' 12345 keeps only its last four digits, 2345.
                    FeTblRows(9) = "削除回数" & Microsoft.VisualBasic.Right("    " & Smn1, 4)        ' ボリュームシリアル番号 削除回数
                    IDNo = dbRdr.GetInt32(8)               'オートナンバーで IDを付与　2014/03/13
                    FeTblRows(11) = IDNo
                    IDNo = dbRdr.GetInt32(6)               ' 識別ID
                    FeTblRows(12) = IDNo
                    objValue = (dbRdr.GetValue(11))         ' 識別名
                    If objValue Is DBNull.Value Then
                        FeTblRows(14) = ""
                    Else
                        FeTblRows(14) = objValue.ToString()
                    End If
                    IDNo = dbRdr.GetInt32(7)               ' 削除回数
                    FeTblRows(15) = IDNo
                    FeTblRows(16) = True

                    DtTbl.Rows.Add(FeTblRows)
                    i = i + 1
                End If
            End While
            dbRdr.Close()                '  データーリーダーを閉じます。
            Cn.Close()
            GetPassF1DelData = False
        Catch excpt As Exception
            MessageBox.Show("T5削除 の 抽出でエラーが発生しました。" & vbCr & vbCr & excpt.Message, "データベースでエラーが発生しました。")
            Err.Clear()
        End Try
        If dbRdr IsNot Nothing Then dbRdr.Close()            '  データーリーダーを閉じます。
        Cn.Close()
        If DbCmm IsNot Nothing Then DbCmm.Dispose()
        If Cn IsNot Nothing Then Cn.Dispose()
    End Function

    ''' <summary>
    ''' Adds 17 columns to DtTbl and fills them with the files of every T1識別名 row of 管理ID KaID,
    ''' filtered and ordered according to Sw; TblRcSu gets the number of rows added. Returns False
    ''' on success and True after an error or for an unknown Sw.
    ''' </summary>
    Public Function GetPassGfData(ByVal Sw As String, ByVal KaID As Integer, ByRef DtTbl As DataTable, ByRef TblRcSu As Integer) As Boolean
        Dim DbCmm As OleDbCommand = Nothing    'データベースコマンド作成
        Dim Cn As OleDbConnection = Nothing    'データベースオブジェクト作成
        GetPassGfData = True
        Dim strHed As String = ""
        Dim i As Integer, IDNo As Integer
        Dim dbRdr As OleDbDataReader = Nothing
        Dim FeTblRows As DataRow
        Dim dcl As Decimal
        Dim DayTm As DateTime
        Dim bolBiko As Boolean

        Dim STRHead, STRFoot As String
        STRHead = ""
        STRFoot = ""
        Dim strFlNm As String = ""
        Dim strBetu As String
        strBetu = ""

        With (DtTbl)
            .Columns.Add("No", Type.GetType("System.Int32"))            ' 連番
            .Columns.Add("非表示", Type.GetType("System.Boolean"))
            .Columns.Add("ファイル名", Type.GetType("System.String"))   'ファイル名
            .Columns.Add("別名", Type.GetType("System.String"))   '別名
            .Columns.Add("サイズ", Type.GetType("System.Decimal"))         'サイズ
            .Columns.Add("サイズ(Byte)", Type.GetType("System.String"))         'サイズ
            .Columns.Add("更新日時分秒", Type.GetType("System.String"))         ' FL更新日時
            .Columns.Add("CRC32", Type.GetType("System.String"))         ' CRC32
            .Columns.Add("先頭部(64KB)ハッシュ値", Type.GetType("System.String"))         ' 先頭64KB
            .Columns.Add("SHA-1", Type.GetType("System.String"))        '  SHA1
            .Columns.Add("ボリュームシリアル番号", Type.GetType("System.String"))   ' ボリュームシリアル番号
            .Columns.Add("フォルダ", Type.GetType("System.String"))         ' フォルダ
            .Columns.Add("ファイルID", Type.GetType("System.Int32"))         ' ファイルID
            .Columns.Add("識別ID", Type.GetType("System.Int32"))         ' 識別ID
            .Columns.Add("別名ソート用", Type.GetType("System.String"))         '  別名
            .Columns.Add("識別名", Type.GetType("System.String"))         '  識別名
            .Columns.Add("パスID", Type.GetType("System.Int32"))         ' パスID

        End With

        Try
            Cn = New OleDbConnection(StrSetuzoku)
            Cn.Open()

            STRHead = "Select Distinct  T4ファイル名.ファイル名 , T4ファイル名.サイズ , T4ファイル名.FL更新日時 , " & _
                         "T4ファイル名.CRC32 , T4ファイル名.先頭64KB , T4ファイル名.SHA1 , T3フォルダ.ボリュームシリアル番号 , T3フォルダ.フォルダ , " & _
                         "T4ファイル名.ファイルID , T4ファイル名.別名 , T2パス.識別ID , T1識別名.識別名 , T2パス.パスID , T2パス.重複無視  " & _
                     "From ( Select * From ( Select * From ( Select 識別ID,識別名 From  T1識別名 Where 管理ID = " & KaID & " ) As T1抽出 Left Join T2パス " & _
                     "      On T1抽出.識別ID     = T2パス.識別ID ) As     T2抽出 Left Join T4ファイル名 On T2抽出.ファイルID = T4ファイル名.ファイルID ) As         T3抽出 Left Join T3フォルダ   On T3抽出.フォルダID = T3フォルダ.フォルダID "
            strHed = STRHead
            ' Wraps the base query as T4抽出 so each Sw case can add Where, Group By and Order By on
            ' its columns. Grouping by every selected column has the effect of a Distinct.
            Dim strT4Hed As String = "Select  T4抽出.ファイル名 , T4抽出.サイズ , T4抽出.FL更新日時 , T4抽出.CRC32 , T4抽出.先頭64KB , T4抽出.SHA1 , " & _
                     "T4抽出.ボリュームシリアル番号 , T4抽出.フォルダ , T4抽出.ファイルID , T4抽出.別名 , T4抽出.識別ID , T4抽出.識別名 , " & _
                     "T4抽出.パスID , T4抽出.重複無視 From  ( " & STRHead & " ) As T4抽出"

            ' "" keeps the base query's Distinct with no ordering, F orders by file name, MD5 and
            ' A1 order by サイズ and then 先頭64KB, and SHA1 orders by SHA1.
            Select Case Sw
                Case ""
                    STRFoot = ""
                Case "F"
                    strHed = strT4Hed
                    STRFoot = " Group By  T4抽出.ファイル名 , T4抽出.SHA1 , T4抽出.サイズ , T4抽出.FL更新日時 , " & _
                              "T4抽出.CRC32 , T4抽出.先頭64KB , T4抽出.ボリュームシリアル番号 , T4抽出.フォルダ , " & _
                              "T4抽出.ファイルID , T4抽出.別名 , T4抽出.識別ID , T4抽出.識別名 , T4抽出.パスID , " & _
                              "T4抽出.重複無視  Order By T4抽出.ファイル名, T4抽出.ボリュームシリアル番号, T4抽出.フォルダ "
                Case "MD5"
                    strHed = strT4Hed
                    STRFoot = " Group By  T4抽出.サイズ , T4抽出.ファイル名 , T4抽出.SHA1 , T4抽出.FL更新日時 , " & _
                              "T4抽出.CRC32 , T4抽出.先頭64KB , T4抽出.ボリュームシリアル番号 , T4抽出.フォルダ , " & _
                              "T4抽出.ファイルID , T4抽出.別名 , T4抽出.識別ID , T4抽出.識別名 , T4抽出.パスID , " & _
                              "T4抽出.重複無視  Order By T4抽出.サイズ, T4抽出.先頭64KB, T4抽出.ファイル名, " & _
                              "T4抽出.ボリュームシリアル番号, T4抽出.フォルダ "
                Case "SHA1"
                    strHed = strT4Hed
                    ' SHA1 <> '' is unknown for NULL, so rows without a SHA1 are excluded as well;
                    ' only filled SHA1 values remain.
                    STRFoot = " Where T4抽出.SHA1 <> '' Group By  T4抽出.SHA1 , T4抽出.ファイル名 , T4抽出.サイズ , " & _
                              "T4抽出.FL更新日時 , T4抽出.CRC32 , T4抽出.先頭64KB , T4抽出.ボリュームシリアル番号 , " & _
                              "T4抽出.フォルダ , T4抽出.ファイルID , T4抽出.別名 , T4抽出.識別ID , T4抽出.識別名 , " & _
                              "T4抽出.パスID , T4抽出.重複無視  Order By T4抽出.SHA1, T4抽出.ファイル名, " & _
                              "T4抽出.ボリュームシリアル番号, T4抽出.フォルダ "
                Case "A1"
                    strHed = strT4Hed
                    ' Only NULL SHA1 rows; a row stored with an empty string falls into neither
                    ' this case nor the SHA1 case.
                    STRFoot = " Where T4抽出.SHA1 Is Null Group By  T4抽出.サイズ , T4抽出.ファイル名 , T4抽出.SHA1 , " & _
                              "T4抽出.FL更新日時 , T4抽出.CRC32 , T4抽出.先頭64KB , T4抽出.ボリュームシリアル番号 , " & _
                              "T4抽出.フォルダ , T4抽出.ファイルID , T4抽出.別名 , T4抽出.識別ID , T4抽出.識別名 , " & _
                              "T4抽出.パスID , T4抽出.重複無視  Order By T4抽出.サイズ, T4抽出.先頭64KB, T4抽出.ファイル名, " & _
                              "T4抽出.ボリュームシリアル番号, T4抽出.フォルダ "
                Case Else
                    ' An unknown Sw leaves DtTbl with its columns but no rows and jumps to the end
                    ' with the result still True.
                    GoTo PsDT2End
            End Select

            Dim StrSQL As String = strHed & STRFoot
            DbCmm = New OleDbCommand(StrSQL, Cn)
            dbRdr = DbCmm.ExecuteReader
            i = 0
            While dbRdr.Read
                FeTblRows = DtTbl.NewRow()
                FeTblRows(0) = i + 1
                bolBiko = Not IsDBNull(dbRdr.GetValue(13)) AndAlso dbRdr.GetBoolean(13)         '  重複無視 (パスの無い識別名は Null)
                ' Column 1 holds the 重複無視 flag of the T2パス row.
                FeTblRows(1) = bolBiko
                Dim objValue As Object = (dbRdr.GetValue(0))    ' ファイル名
                If objValue Is DBNull.Value Then
                Else
                    FeTblRows(2) = objValue.ToString()

                    objValue = (dbRdr.GetValue(9))          ' 別名
                    If objValue Is DBNull.Value Then
                        FeTblRows(3) = ""
                        FeTblRows(14) = ""
                    Else
                        FeTblRows(3) = objValue.ToString()
                        FeTblRows(14) = objValue.ToString()
                    End If

                    dcl = dbRdr.GetDecimal(1)                     'サイズ
                    FeTblRows(4) = dcl
                    FeTblRows(5) = Format(dcl, "###,###,###,##0")
                    DayTm = dbRdr.GetDateTime(2)                    'FL更新日時
                    FeTblRows(6) = DayTm.ToString("G")                     '2004/10/10 23:59:59 形式で出力

                    objValue = (dbRdr.GetValue(3))          ' CRC32
                    If objValue Is DBNull.Value Then
                        FeTblRows(7) = ""
                    Else
                        FeTblRows(7) = objValue.ToString()
                    End If
                    objValue = (dbRdr.GetValue(4))          ' 先頭64KB
                    If objValue Is DBNull.Value Then
                        FeTblRows(8) = ""
                    Else
                        FeTblRows(8) = objValue.ToString()
                    End If
                    objValue = (dbRdr.GetValue(5))          ' SHA1
                    If objValue Is DBNull.Value Then
                        FeTblRows(9) = ""
                    Else
                        FeTblRows(9) = objValue.ToString()
                    End If
                    objValue = (dbRdr.GetValue(6))          'ボリュームシリアル番号
                    If objValue Is DBNull.Value Then
                        FeTblRows(10) = ""
                    Else
                        FeTblRows(10) = objValue.ToString()
                    End If
                    objValue = (dbRdr.GetValue(7))          ' フォルダ
                    If objValue Is DBNull.Value Then
                        FeTblRows(11) = ""
                    Else
                        FeTblRows(11) = objValue.ToString()
                    End If
                    IDNo = dbRdr.GetInt32(8)               'オートナンバーで IDを付与　2014/03/13
                    FeTblRows(12) = IDNo
                    IDNo = dbRdr.GetInt32(10)              ' 識別ID
                    FeTblRows(13) = IDNo
                    objValue = (dbRdr.GetValue(11))         ' 識別名
                    If objValue Is DBNull.Value Then
                        FeTblRows(15) = ""
                    Else
                        FeTblRows(15) = objValue.ToString()
                    End If
                    IDNo = dbRdr.GetInt32(12)               ' パスID
                    FeTblRows(16) = IDNo

                    DtTbl.Rows.Add(FeTblRows)
                    i = i + 1
                End If
            End While
            TblRcSu = i
            dbRdr.Close()                '  データーリーダーを閉じます。
            Cn.Close()
            GetPassGfData = False
        Catch excpt As Exception
            MessageBox.Show("T1識別名 & T2パス & T3フォルダ & T4ファイル名 の 抽出でエラーが発生しました。" & vbCr & vbCr & excpt.Message, "データベースでエラーが発生しました。")
            Err.Clear()
        End Try
        If dbRdr IsNot Nothing Then dbRdr.Close()            '  データーリーダーを閉じます。
        Cn.Close()
        If DbCmm IsNot Nothing Then DbCmm.Dispose()
        If Cn IsNot Nothing Then Cn.Dispose()
PsDT2End:
    End Function

    ''' <summary>
    ''' Lists, for 管理ID KaID, each distinct pair of ボリュームシリアル番号 and 識別名 among the linked files whose
    ''' SHA1 is an empty string. Only columns 0, 3 and 4 are filled; 接続状況 and ドライブ記号 stay empty.
    ''' Returns False on success.
    ''' </summary>
    Public Function GetDevaise(ByVal KaID As Integer, ByRef DtTbl As DataTable) As Boolean
        Dim DbCmm As OleDbCommand = Nothing    'データベースコマンド作成
        Dim Cn As OleDbConnection = Nothing    'データベースオブジェクト作成
        GetDevaise = True
        Dim STRHead As String = ""
        Dim STRFoot1, STRFoot2 As String
        Dim STRFoot3 As String = ""
        Dim STRFoot4 As String
        STRFoot1 = ""
        STRFoot2 = ""
        STRFoot4 = ""
        Dim i As Integer
        Dim dbRdr As OleDbDataReader = Nothing
        Dim FeTblRows As DataRow
        Dim Obj1 As Object
        Dim ComaNm, BlkVlNm As String

        With (DtTbl)
            .Columns.Add("No", Type.GetType("System.Int32"))            ' 連番
            .Columns.Add("接続状況", Type.GetType("System.String"))
            .Columns.Add("ドライブ記号", Type.GetType("System.String"))         ' ドライブ記号
            .Columns.Add("ボリュームシリアル番号", Type.GetType("System.String"))   ' ボリュームシリアル番号
            .Columns.Add("識別名", Type.GetType("System.String"))   ' 識別名
        End With
        Try
            Cn = New OleDbConnection(StrSetuzoku)
            Cn.Open()
            STRHead = "Select Distinct  T4ファイル名.ファイル名 , T4ファイル名.サイズ , T4ファイル名.FL更新日時 , " & _
                         "T4ファイル名.CRC32 , T4ファイル名.MD5 , T4ファイル名.SHA1 , T3フォルダ.ボリュームシリアル番号 , T3フォルダ.フォルダ , " & _
                         "T4ファイル名.ファイルID , T4ファイル名.別名 , T2パス.識別ID , T1識別名.識別名 , T2パス.パスID , T2パス.重複無視  " & _
                     "From ( Select * From ( Select * From ( Select 識別ID,識別名 From  T1識別名 Where 管理ID = " & KaID & " ) As T1抽出 Left Join T2パス " & _
                     "      On T1抽出.識別ID     = T2パス.識別ID ) As     T2抽出 Left Join T4ファイル名 On T2抽出.ファイルID = T4ファイル名.ファイルID ) As         T3抽出 Left Join T3フォルダ   On T3抽出.フォルダID = T3フォルダ.フォルダID "
            STRFoot1 = "Select  T4抽出.ファイル名 , T4抽出.サイズ , T4抽出.FL更新日時 , T4抽出.CRC32 , T4抽出.MD5 , T4抽出.SHA1 , T4抽出.ボリュームシリアル番号 , T4抽出.フォルダ , " & _
             "T4抽出.ファイルID , T4抽出.別名 , T4抽出.識別ID , T4抽出.識別名 , T4抽出.パスID , T4抽出.重複無視 " & _
             "From  ( " & STRHead & " ) As T4抽出 "
            ' SHA1 = '' matches only an empty string; NULL values are excluded.
            STRFoot2 = "Where T4抽出.SHA1 = '' Group By  T4抽出.サイズ , T4抽出.ファイル名 , T4抽出.SHA1 , " & _
                      "T4抽出.FL更新日時 , T4抽出.CRC32 , T4抽出.MD5 , T4抽出.ボリュームシリアル番号 , " & _
                      "T4抽出.フォルダ , T4抽出.ファイルID , T4抽出.別名 , T4抽出.識別ID , T4抽出.識別名 , " & _
                      "T4抽出.パスID , T4抽出.重複無視  Order By T4抽出.サイズ, T4抽出.ファイル名, " & _
                      "T4抽出.ボリュームシリアル番号, T4抽出.フォルダ "
            ' The outer query keeps only ボリュームシリアル番号 and 識別名, grouped so each pair appears once; a
            ' row without a folder gives a NULL ボリュームシリアル番号, shown as "".
            STRFoot3 = "Select Distinct  T5抽出.ボリュームシリアル番号 , T5抽出.識別名 " & _
                        "From ( " & STRFoot1 & STRFoot2 & " ) As T5抽出 " & _
                        "Group By  T5抽出.ボリュームシリアル番号 , T5抽出.識別名 "

            Dim StrSQL As String = STRFoot3
            DbCmm = New OleDbCommand(StrSQL, Cn)
            dbRdr = DbCmm.ExecuteReader
            i = 0
            While dbRdr.Read
                FeTblRows = DtTbl.NewRow()
                FeTblRows(0) = i + 1
                Obj1 = (dbRdr.GetValue(0))    ' ボリュームシリアル番号
                If Obj1 Is DBNull.Value Then
                    FeTblRows(3) = ""
                Else
                    BlkVlNm = Obj1.ToString()
                    FeTblRows(3) = BlkVlNm
                End If
                Obj1 = (dbRdr.GetValue(1))          '  識別名
                If Obj1 Is DBNull.Value Then
                    FeTblRows(4) = ""
                Else
                    ComaNm = Obj1.ToString()
                    FeTblRows(4) = ComaNm
                End If
                DtTbl.Rows.Add(FeTblRows)
                i = i + 1
            End While
            dbRdr.Close()
            Cn.Close()
            GetDevaise = False
        Catch excpt As Exception
            MessageBox.Show("T1識別名 & T2パス & T3フォルダ & T4ファイル名 の 抽出でエラーが発生しました。" & vbCr & vbCr & excpt.Message, "データベースでエラーが発生しました。")
            Err.Clear()
        End Try
        If dbRdr IsNot Nothing Then dbRdr.Close()            '  データーリーダーを閉じます。
        Cn.Close()
        If DbCmm IsNot Nothing Then DbCmm.Dispose()
        If Cn IsNot Nothing Then Cn.Dispose()
    End Function

    ''' <summary>
    ''' Lists the 識別ID, ボリュームシリアル番号 and 識別名 of every T1識別名 row that has a T3フォルダ row on volume BsNo,
    ''' one row per distinct combination. Returns False on success.
    ''' </summary>
    Public Function GetSikibetuNm(ByVal BsNo As String, ByRef DtTbl As DataTable) As Boolean
        Dim DbCmm As OleDbCommand = Nothing    'データベースコマンド作成
        Dim Cn As OleDbConnection = Nothing    'データベースオブジェクト作成
        GetSikibetuNm = True
        Dim STRFoot As String = ""
        Dim i As Integer
        Dim idRds As OleDbDataReader = Nothing
        Dim FeTblRows As DataRow
        Dim Obj1 As Object
        Dim SkID As String
        Dim inSikibetuID As Integer
        Dim BlkVlNm, ComaNm As String
        With (DtTbl)
            .Columns.Add("No", Type.GetType("System.Int32"))            ' 連番
            .Columns.Add("ボリュームシリアル番号", Type.GetType("System.String"))   ' ボリュームシリアル番号
            .Columns.Add("識別名", Type.GetType("System.String"))         ' 識別名
            .Columns.Add("識別ID", Type.GetType("System.Int32"))         ' 識別ID
        End With
        Try
            Cn = New OleDbConnection(StrSetuzoku)
            Cn.Open()
            SkID = FixForSQL(Trim(BsNo))     ' ボリュームシリアル番号
            ' Compares for equality with the trimmed, escaped BsNo; stored values are compared as
            ' they are, without trimming.
            STRFoot = "Select Distinct  T3フォルダ.識別ID , T3フォルダ.ボリュームシリアル番号 , T1識別名.識別名 " & _
                            "   From ( Select * From T3フォルダ Where ボリュームシリアル番号 = '" & SkID & "' ) As T抽出 " & _
                              " Left Join T1識別名 On T抽出.識別ID = T1識別名.識別ID "


            Dim StrSQL As String = STRFoot
            DbCmm = New OleDbCommand(StrSQL, Cn)
            idRds = DbCmm.ExecuteReader
            i = 0
            While idRds.Read
                FeTblRows = DtTbl.NewRow()
                FeTblRows(0) = i + 1
                Obj1 = (idRds.GetValue(1))    ' ボリュームシリアル番号
                If Obj1 Is DBNull.Value Then
                    FeTblRows(1) = ""
                Else
                    BlkVlNm = Obj1.ToString()
                    FeTblRows(1) = BlkVlNm
                End If
                Obj1 = (idRds.GetValue(2))          '  識別名
                If Obj1 Is DBNull.Value Then
                    FeTblRows(2) = ""
                Else
                    ComaNm = Obj1.ToString()
                    FeTblRows(2) = ComaNm
                End If

                ' GetInt32 throws on NULL, so 識別ID must be filled in T3フォルダ.
                inSikibetuID = idRds.GetInt32(0)               ' 識別ID
                FeTblRows(3) = inSikibetuID

                DtTbl.Rows.Add(FeTblRows)
                i = i + 1
            End While

            idRds.Close()                '  データーリーダーを閉じます。
            Cn.Close()
            GetSikibetuNm = False
        Catch excpt As Exception
            MessageBox.Show("ボリュームシリアル番号 から 識別名 の 抽出でエラーが発生しました。" & vbCr & vbCr & excpt.Message, "データベースでエラーが発生しました。")
            Err.Clear()
        End Try
        If idRds IsNot Nothing Then idRds.Close()            '  データーリーダーを閉じます。
        Cn.Close()
        If DbCmm IsNot Nothing Then DbCmm.Dispose()
        If Cn IsNot Nothing Then Cn.Dispose()
    End Function

    ''' <summary>
    ''' In one transaction, raises 削除回数 of the T5削除 row for 識別ID SbNo and file FlNo by one, or
    ''' inserts that row with 削除回数 1 and a new 削除ID, then deletes the T2パス rows of file FlNo in
    ''' folders on volume BoNo at path FdNm. Returns False on success.
    ''' </summary>
    Public Function T5DelT2Put(ByVal SbNo As Integer, _
                            ByVal FlNo As Integer, _
                            ByVal BoNo As String, _
                            ByVal FdNm As String) As Boolean
        Dim DbCmm As OleDbCommand = Nothing
        Dim DbCmm2 As OleDbCommand = Nothing
        Dim DbCmm3 As OleDbCommand = Nothing
        Dim DbCmm4 As OleDbCommand = Nothing
        Dim DbCmm5 As OleDbCommand = Nothing
        Dim Cn As OleDbConnection = Nothing
        Dim dbRdr As OleDbDataReader = Nothing
        Dim StrTmAsTr As OleDbTransaction = Nothing
        Dim strID1 As String
        Dim strID2 As String = Nothing
        Dim strQry As String
        Dim DelTb As Integer

        T5DelT2Put = False
        Try
            Cn = New OleDbConnection(StrSetuzoku)
            Cn.Open()
            StrTmAsTr = Cn.BeginTransaction
            Try
                DbCmm = Cn.CreateCommand
                strQry = "Select 削除回数 From T5削除 Where 識別ID = " & SbNo & " And ファイルID = " & FlNo & " "
                DbCmm = New OleDbCommand(strQry, Cn)
                DbCmm.Connection = Cn
                DbCmm.Transaction = StrTmAsTr
                dbRdr = DbCmm.ExecuteReader
                While dbRdr.Read
                    ' strID2 stays Nothing when there is no row, and Trim turns Nothing into "",
                    ' which selects the insert branch below.
                    strID2 = dbRdr.GetInt32(0).ToString
                End While

                If Trim(strID2) = "" Then
                    DbCmm3 = Cn.CreateCommand
                    strID1 = "Select MAX(削除ID) From T5削除"
                    DbCmm3 = New OleDbCommand(strID1, Cn)
                    DbCmm3.Connection = Cn
                    DbCmm3.Transaction = StrTmAsTr
                    ' The new 削除ID is MAX+1, or 1 for an empty table.
                    strID2 = DbCmm3.ExecuteScalar.ToString
                    If Trim(strID2) = "" Then
                        DelTb = 1
                    Else
                        DelTb = CInt(strID2) + 1
                    End If

                    DbCmm2 = Cn.CreateCommand
                    strQry = "Insert Into T5削除 (削除ID , 識別ID , ファイルID , 削除回数) Values(" & _
                                DelTb & "," & SbNo & "," & FlNo & ",1)"
                    DbCmm2 = New OleDbCommand(strQry, Cn)
                    DbCmm2.Connection = Cn
                    DbCmm2.Transaction = StrTmAsTr
                    DbCmm2.ExecuteNonQuery()
                Else
                    DbCmm2 = Cn.CreateCommand
                    ' A row at 削除回数 2 is set to 3.
                    strQry = "Update T5削除 Set 削除回数 = " & CInt(strID2) + 1 & " Where 識別ID = " & SbNo & " And ファイルID = " & FlNo & " "
                    DbCmm2 = New OleDbCommand(strQry, Cn)
                    DbCmm2.Connection = Cn
                    DbCmm2.Transaction = StrTmAsTr
                    DbCmm2.ExecuteNonQuery()
                End If

            Catch excpt As Exception
                StrTmAsTr.Rollback()        ' エラーの場合、トランザクション開始以後のデータを破棄
                MessageBox.Show("T5削除テーブルの 処理ができませんでした。" & vbCr & vbCr & excpt.Message, "データベースでエラーが発生しました。")
                Err.Clear()
                T5DelT2Put = True
            End Try

            Dim StrBon, StrFDr As String
            Try
                DbCmm5 = Cn.CreateCommand
                StrBon = FixForSQL(Trim(BoNo))   ' ボリュームシリアル番号
                StrFDr = FixForSQL(Trim(FdNm))
                ' There is no 識別ID condition, so every T3フォルダ row with this volume and path
                ' qualifies, and the T2パス rows of FlNo are removed under every 識別ID that has such
                ' a folder.
                strQry = "Select フォルダID From T3フォルダ Where ボリュームシリアル番号 = '" & StrBon & "' And フォルダ = '" & StrFDr & "' "
                DbCmm5 = New OleDbCommand(strQry, Cn)
                DbCmm5.Connection = Cn
                DbCmm5.Transaction = StrTmAsTr
                dbRdr = DbCmm5.ExecuteReader
                While dbRdr.Read
                    DbCmm4 = Cn.CreateCommand
                    strID1 = dbRdr.GetInt32(0).ToString
                    strQry = "Delete From T2パス Where ファイルID = " & FlNo & " And フォルダID = " & strID1 & " "
                    DbCmm4 = New OleDbCommand(strQry, Cn)
                    DbCmm4.Connection = Cn
                    DbCmm4.Transaction = StrTmAsTr
                    DbCmm4.ExecuteNonQuery()
                End While

            Catch excpt As Exception
                StrTmAsTr.Rollback()        ' エラーの場合、トランザクション開始以後のデータを破棄
                MessageBox.Show("T2パステーブルの 削除処理ができませんでした。" & vbCr & vbCr & excpt.Message, "データベースでエラーが発生しました。")
                Err.Clear()
                T5DelT2Put = True
            End Try

            StrTmAsTr.Commit()          ' トランザクション開始が、Cn.BeginTransaction  以後を実行
            Cn.Close()
            Form1.BackupSW = True
        Catch excpt As Exception
            MessageBox.Show("T5削除テーブルの 処理ができませんでした。" & vbCr & vbCr & excpt.Message, "データベースでエラーが発生しました。")
            Err.Clear()
            T5DelT2Put = True
        End Try
        If dbRdr IsNot Nothing Then dbRdr.Close()
        If DbCmm4 IsNot Nothing Then DbCmm4.Dispose()
        If DbCmm5 IsNot Nothing Then DbCmm5.Dispose()
        If DbCmm2 IsNot Nothing Then DbCmm2.Dispose()
        If DbCmm3 IsNot Nothing Then DbCmm3.Dispose()
        If DbCmm IsNot Nothing Then DbCmm.Dispose()
        If StrTmAsTr IsNot Nothing Then StrTmAsTr.Dispose()
        If Cn IsNot Nothing Then Cn.Dispose()
    End Function

    ''' <summary>
    ''' For each T2パス row of 識別ID SkbtID, deletes the T4ファイル名 row it points to, in one transaction.
    ''' The T2パス rows themselves stay, and a file row is removed even when T2パス rows of other 識別ID
    ''' values still refer to its ファイルID. Returns False on success.
    ''' </summary>
    Public Function DelT4(ByVal SkbtID As Integer) As Boolean
        Dim DbCmm As OleDbCommand = Nothing
        Dim DbCmm2 As OleDbCommand = Nothing
        Dim Cn As OleDbConnection = Nothing
        DelT4 = True
        Dim StrTmAsTr As OleDbTransaction = Nothing
        Dim strIDs, strQry As String

        Dim dbRdr As OleDbDataReader = Nothing
        Try
            Cn = New OleDbConnection(StrSetuzoku)
            Cn.Open()
            StrTmAsTr = Cn.BeginTransaction
            Try
                DbCmm = Cn.CreateCommand
                strQry = "Select ファイルID From T2パス Where 識別ID = " & SkbtID & " "
                DbCmm = New OleDbCommand(strQry, Cn)
                DbCmm.Connection = Cn
                DbCmm.Transaction = StrTmAsTr
                dbRdr = DbCmm.ExecuteReader
                While dbRdr.Read
                    DbCmm2 = Cn.CreateCommand
                    strIDs = dbRdr.GetInt32(0).ToString
                    strQry = "Delete From T4ファイル名 Where ファイルID = " & strIDs & " "
                    DbCmm2 = New OleDbCommand(strQry, Cn)
                    DbCmm2.Connection = Cn
                    DbCmm2.Transaction = StrTmAsTr
                    DbCmm2.ExecuteNonQuery()
                End While
            Catch excpt As Exception
                StrTmAsTr.Rollback()        ' エラーの場合、トランザクション開始以後のデータを破棄
                MessageBox.Show("T2パステーブルの 削除処理ができませんでした。" & vbCr & vbCr & excpt.Message, "データベースでエラーが発生しました。")
                Err.Clear()
                DelT4 = True
            End Try
            StrTmAsTr.Commit()          ' トランザクション開始が、Cn.BeginTransaction  以後を実行
            Cn.Close()
            Form1.BackupSW = True

            Cn.Close()
            DelT4 = False
            Form1.BackupSW = True
        Catch excpt As Exception
            MessageBox.Show("ボリュームシリアル番号 から 識別名 の 抽出でエラーが発生しました。" & vbCr & vbCr & excpt.Message, "データベースでエラーが発生しました。")
            Err.Clear()
        End Try
        If dbRdr IsNot Nothing Then dbRdr.Close()            '  データーリーダーを閉じます。
        If DbCmm2 IsNot Nothing Then DbCmm2.Dispose()
        If DbCmm IsNot Nothing Then DbCmm.Dispose()
        If StrTmAsTr IsNot Nothing Then StrTmAsTr.Dispose()
        If Cn IsNot Nothing Then Cn.Dispose()
    End Function

#Region "IDisposable Support"
    ''' <summary>
    ''' Set by Dispose; the class keeps no connection between calls, so there is nothing else to
    ''' release.
    ''' </summary>
    Private disposedValue As Boolean = False        ' 重複する呼び出しを検出するには

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then

            End If

        End If
        Me.disposedValue = True
    End Sub

    ' Visual Basic に追加されたコードは、破棄可能なパターンを正しく実装できるように用意されています。
    Public Sub Dispose() Implements IDisposable.Dispose
        ' このコードを変更しないでください。クリーンアップ コードを上の Dispose(ByVal disposing As Boolean) に記述します。
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

#End Region

End Class
