<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>テストの共通手順: 実行フォルダのデータベースを作り直し、SQL で確かめる。</summary>
Module 共通
    Public ReadOnly Property Form1 As Form1
        Get
            ' This returns the My.Forms default instance, so every caller works on the same Form1
            ' object.
            Return Global.FlNmKanri.My.MyProject.Forms.Form1
        End Get
    End Property
    Public ReadOnly Property Dir As String = System.Windows.Forms.Application.StartupPath

    '前のテストのデータベースを消して、雛形から作り直す（DelTblCreate まで）
    Function 新しいDB() As Class共通＿DB
        応答.待機()
        Environment.SetEnvironmentVariable("EXPLORER_LOG", Path.Combine(Dir, "explorer.log"))
        File.Delete(Path.Combine(Dir, "explorer.log"))
        ' File.Copy fails if the target exists, so the delete must come first. File.Delete does
        ' nothing when the file is absent.
        File.Delete(Path.Combine(Dir, "CfFlKanri.mdb"))
        File.Copy(Path.Combine(Dir, "CfFlKanri_0.mdb"), Path.Combine(Dir, "CfFlKanri.mdb"))
        Dim db As New Class共通＿DB
        db.DelTblCreate()
        Return db
    End Function

    '識別名の追加画面で、一番目の管理名の下に識別名を登録する（画面は開いたまま返す）
    Function 登録(ByVal name As String, ByVal folders As String) As Form識別名
        Dim f As New Form識別名 With {.MnuSW2 = "追加"}
        f.Show()
        選ぶ(f.ComboBoxMOTO, 0)
        f.TextBoxSKBT.Text = name
        f.TextBoxFL.Text = folders
        ' Button2 submits the entry. Any message it raises goes to the current 応答, and the caller
        ' closes the returned form.
        f.Button2.PerformClick()
        Return f
    End Function

    '主画面のファイル一覧の c 列の値（表示順）
    Function 列(ByVal f As Form1, ByVal c As Integer) As String()
        ' Value is read rather than the formatted text, and CStr turns an empty cell into an empty
        ' string.
        Return f.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(c).Value)).ToArray
    End Function

    'リストから選んで閉じたのと同じ（DropDownClosed）
    Sub 選ぶ(ByVal cb As ComboBox, ByVal i As Integer)
        ' Setting SelectedIndex alone raises no DropDownClosed. The protected OnDropDownClosed is
        ' therefore invoked by reflection so that handlers tied to closing the list run as if the
        ' user picked item i.
        cb.SelectedIndex = i
        cb.DroppedDown = False
        GetType(ComboBox).GetMethod("OnDropDownClosed", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(cb, {EventArgs.Empty})
    End Sub

    'コントロールの保護された On… を呼び、利用者の操作と同じイベントを起こす
    Sub 発生(ByVal c As Control, ByVal OnName As String, ByVal e As EventArgs)
        Dim t As Type = c.GetType
        ' The loop walks up the base types until one declares the method itself. DeclaredOnly
        ' looks only at the exact type, so a handler defined on a base class would otherwise be
        ' missed.
        Do Until t.GetMethod(OnName, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.DeclaredOnly) IsNot Nothing
            t = t.BaseType
        Loop
        t.GetMethod(OnName, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.DeclaredOnly).Invoke(c, {e})
    End Sub

    'EXPLORER.EXE のスタブが受け取った引数（行ごと）
    Function エクスプローラー() As String()
        Dim log As String = Environment.GetEnvironmentVariable("EXPLORER_LOG")
        ' The loop polls up to 100 times at 50 ms, about five seconds, for the log to appear. The
        ' extra 100 ms gives the writer time to finish.
        For i As Integer = 1 To 100
            If File.Exists(log) Then Exit For
            Threading.Thread.Sleep(50)
        Next
        Threading.Thread.Sleep(100)
        ' An empty array is returned if the log never appeared. The log is deleted so the next
        ' call sees only new arguments.
        Dim r() As String = If(File.Exists(log), File.ReadAllLines(log), {})
        File.Delete(log)
        Return r
    End Function

    Function 値(ByVal sql As String) As String
        ' A new Class共通＿DB answers each query, and the result is returned as text, so a count of
        ' three compares as "3".
        Return New Class共通＿DB().RcSu(sql, "").ToString
    End Function
End Module

''' <summary>
''' テスト中に開いたメッセージボックスを記録し、渡された順に答えて閉じる（残りは OK）。
''' 応答の無い間に開いたものも OK で閉じ、テストが止まらないようにする。
''' </summary>
Class 応答
    Implements IDisposable
    ''' <summary>
    ''' Each entry is the box caption and its message text joined by "|".
    ''' </summary>
    Public ReadOnly 文 As New List(Of String)
    Private ReadOnly 答え As Queue(Of DialogResult)
    ''' <summary>この型名のフォームが表示されたら、記録して閉じる（モーダルの画面を抜けるため）</summary>
    Public 閉じる画面 As String = ""
    Public 閉じた画面 As Form
    ''' <summary>閉じる代わりに行う操作（入力してボタンを押すなど）</summary>
    Public 操作 As Action(Of Form) = Sub(f) f.Close()
    Private 見えた回数 As Integer          '表示中の処理が終わるまで（1 秒）待ってから閉じる
    ''' <summary>
    ''' Only one 応答 is current at a time, and the shared timer answers through it.
    ''' </summary>
    Private Shared 今 As 応答
    Private Shared WithEvents T As Timer

    Sub New(ParamArray a() As DialogResult)
        答え = New Queue(Of DialogResult)(a)
        今 = Me
        待機()
    End Sub

    Shared Sub 待機()
        If T Is Nothing Then
            ' The single shared timer is created on the first call and then left running, ticking
            ' every 50 ms.
            T = New Timer With {.Interval = 50}
            T.Start()
        End If
    End Sub

    Private Shared Sub T_Tick(sender As Object, e As EventArgs) Handles T.Tick
        ' When no 応答 is current, a new one is made here. Its constructor makes it current, so
        ' later ticks reuse it and answer OK.
        Dim m As 応答 = If(今, New 応答())
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
            ' The DialogResult = None check skips a box that is already answered but not yet gone,
            ' so it is not recorded twice.
            If f.GetType.Name = "MessageBoxForm" AndAlso f.Visible AndAlso f.DialogResult = DialogResult.None Then
                ' The message text is read from a non-public field of the box's form.
                Dim fi = f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                m.文.Add(f.Text & "|" & CStr(fi.GetValue(f)))
                f.DialogResult = If(m.答え.Count > 0, m.答え.Dequeue, DialogResult.OK)
            ElseIf f.GetType.Name = m.閉じる画面 AndAlso f.Visible AndAlso f IsNot m.閉じた画面 Then
                m.見えた回数 += 1
                ' Twenty ticks at 50 ms is the one second named above. The count is not reset, so
                ' a later form of the same type is acted on at its next tick.
                If m.見えた回数 >= 20 Then
                    m.閉じた画面 = f
                    m.操作(f)
                End If
            End If
        Next
        If m IsNot 今 Then 今 = Nothing
    End Sub

    ''' <summary>
    ''' Dispose only detaches this instance from the shared slot. The timer keeps running for later
    ''' tests.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        今 = Nothing
    End Sub
End Class
