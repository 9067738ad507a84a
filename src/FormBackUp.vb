''' <summary>データベースのバックアップと復元（宣言のみ）</summary>
Public Class FormBackUp
    Inherits System.Windows.Forms.Form
    Public Opener As Form
    Public SW As String = ""
End Class
