''' <summary>
''' 雑用クラス。Form識別名 が作成と破棄だけを行います。
''' </summary>
Public Class Class共通＿雑用
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub
End Class
