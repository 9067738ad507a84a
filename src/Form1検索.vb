''' <summary>検索語の入力（宣言のみ）</summary>
Public Class Form1検索
    Inherits System.Windows.Forms.Form
    Public Opener As Form
    Friend TextBox1 As New TextBox
    Friend CheckBox1 As New CheckBox
End Class
