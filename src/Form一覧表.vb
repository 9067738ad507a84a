''' <summary>一覧表の出力（宣言のみ）</summary>
Public Class Form一覧表
    Inherits System.Windows.Forms.Form
    Public Opener As Form
    Public SW As String = ""
End Class
