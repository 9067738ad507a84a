<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>テストの共通手順: 実行フォルダのデータベースを作り直し、SQL で確かめる。</summary>
Module 共通
    Public ReadOnly Property Dir As String = System.Windows.Forms.Application.StartupPath

    '前のテストのデータベースを消して、雛形から作り直す（DelTblCreate まで）
    Function 新しいDB() As Class共通＿DB
        File.Delete(Path.Combine(Dir, "CfFlKanri.mdb"))
        File.Copy(Path.Combine(Dir, "CfFlKanri_0.mdb"), Path.Combine(Dir, "CfFlKanri.mdb"))
        Dim db As New Class共通＿DB
        db.DelTblCreate()
        Return db
    End Function

    Function 値(ByVal sql As String) As String
        Return New Class共通＿DB().RcSu(sql, "").ToString
    End Function
End Module
