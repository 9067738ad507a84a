''' <summary>フォルダ指定から抽出されるファイルの確認（宣言のみ）</summary>
Public Class Form抽出確認＿ファイル名
    Inherits System.Windows.Forms.Form
    Public Opener As Form
    Public BooSUBDR As Boolean
    Public BooKAKUSHI As Boolean
    Public TxtFL() As String

    Public Sub Disp(ByVal DaiMei As String)
        Me.Text = DaiMei
    End Sub
End Class
