''' <summary>
''' 処理中の待ちメッセージを表示する小さなフォーム（モードレス、既定のインスタンスで使用）。
''' </summary>
Public Class Form2メッセージ
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The label fills the whole client area and centres its text, so a message of any length sits
    ''' in the middle of the 320 x 60 box.
    ''' </summary>
    Private ReadOnly Label1 As New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter}

    Public Sub New()
        Me.FormBorderStyle = FormBorderStyle.FixedToolWindow
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.ShowInTaskbar = False
        Me.ControlBox = False
        Me.ClientSize = New Size(320, 60)
        Me.Controls.Add(Label1)
    End Sub

    ''' <summary>
    ''' Returning True lets Show display the message without taking focus from the form doing the
    ''' work, so keys still go to that form.
    ''' </summary>
    Protected Overrides ReadOnly Property ShowWithoutActivation As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>メッセージを設定する（位置の二つの値は 0 のみ渡される）</summary>
    Public Sub serText(ByVal x As Integer, ByVal y As Integer, ByVal strMsg As String)
        Label1.Text = strMsg
    End Sub
End Class
