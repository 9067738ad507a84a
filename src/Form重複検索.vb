''' <summary>重複チェック（宣言のみ）</summary>
Public Class Form重複検索
    Inherits System.Windows.Forms.Form
    Public Opener As Form
    Public KanriID As Integer
    Public SW As String = ""

    Public Sub Disp(ByVal DaiMei As String)
        Me.Text = DaiMei
    End Sub
End Class
