''' <summary>管理名・識別名の表示順の変更（宣言のみ）</summary>
Public Class Form表示順
    Inherits System.Windows.Forms.Form
    Public Opener As Form
    Public MnuSW As String = ""
End Class
