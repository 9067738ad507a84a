''' <summary>管理名の追加・修正・削除（宣言のみ。画面は後の課題で作る）</summary>
Public Class Form管理名
    Inherits System.Windows.Forms.Form
    Public Opener As Form
    Public MnuSW2 As String = ""
    Public DbErrSw As Boolean = False
End Class
