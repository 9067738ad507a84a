<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>テストの共通手順: 実行フォルダのデータベースを作り直し、SQL で確かめる。</summary>
Module 共通
    Public ReadOnly Property Form1 As Form1
        Get
            Return Global.FlNmKanri.My.MyProject.Forms.Form1
        End Get
    End Property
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

''' <summary>
''' テスト中に開いたメッセージボックスを記録し、渡された順に答えて閉じる（残りは OK）。
''' </summary>
Class 応答
    Implements IDisposable
    Public ReadOnly 文 As New List(Of String)
    Private ReadOnly 答え As Queue(Of DialogResult)
    Private WithEvents T As New Timer With {.Interval = 50}

    Sub New(ParamArray a() As DialogResult)
        答え = New Queue(Of DialogResult)(a)
        T.Start()
    End Sub

    Private Sub T_Tick(sender As Object, e As EventArgs) Handles T.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
            If f.GetType.Name = "MessageBoxForm" AndAlso f.Visible AndAlso f.DialogResult = DialogResult.None Then
                Dim fi = f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                文.Add(f.Text & "|" & CStr(fi.GetValue(f)))
                f.DialogResult = If(答え.Count > 0, 答え.Dequeue, DialogResult.OK)
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        T.Dispose()
    End Sub
End Class
