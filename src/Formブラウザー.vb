''' <summary>ヘルプページの表示（宣言のみ）</summary>
Public Class Formブラウザー
    Inherits System.Windows.Forms.Form
    Friend WebBrowser1 As New WebBrowser
End Class
