''' <summary>ヘルプページ（F1.html … F6.html）を表示する。既定のインスタンスでモードレスに使う。</summary>
Public Class Formブラウザー
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The browser fills the client area, so it resizes with the form.
    ''' </summary>
    Friend WebBrowser1 As New WebBrowser With {.Dock = DockStyle.Fill}

    Public Sub New()
        Me.ClientSize = New Size(800, 600)
        Me.Controls.Add(WebBrowser1)
    End Sub
End Class
