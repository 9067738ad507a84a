''' <summary>
''' ライセンスキー登録。試用期間の状態とキーの入力欄を表示し、キーはライセンスサーバーに照会する。
''' 認められたときだけ My.Settings.PsOk を True にする。
''' </summary>
Public Class Formライセンスキー
    Inherits System.Windows.Forms.Form

    Friend Label1 As New Label With {.Location = New Point(12, 15), .AutoSize = True}
    Friend TextBox1 As New TextBox With {.Location = New Point(12, 52), .Size = New Size(380, 19)}
    Friend WithEvents Button2 As New Button With {.Text = "登録 (&R)", .Location = New Point(186, 84), .Size = New Size(100, 30)}
    ''' <summary>
    ''' DialogResult Cancel closes the modal dialog on click, and CancelButton makes Esc do the
    ''' same; either way PsOk is left unchanged.
    ''' </summary>
    Friend WithEvents ButtonEND As New Button With {.Text = "キャンセル (&C)", .Location = New Point(292, 84), .Size = New Size(100, 30), .DialogResult = DialogResult.Cancel}

    Public Sub New()
        Me.ClientSize = New Size(404, 126)
        Me.Text = "ライセンスキー登録"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterParent
        Me.CancelButton = ButtonEND
        Me.Controls.AddRange(New Control() {Label1, TextBox1, Button2, ButtonEND})
    End Sub

    '試用期間の状態は RsChk が Form1.Label2 に書いたものを示す
    Private Sub Formライセンスキー_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Label2 is read from Form1's default instance, so the status shown is whatever that form
        ' displays when this dialog loads.
        Label1.Text = Form1.Label2.Text & vbCrLf & "ライセンスキーを入力して下さい。"
        ' The key box is cleared on every load, so a key from an earlier attempt is not shown
        ' again.
        TextBox1.Text = ""
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Blank or all-space input is rejected before any query is sent to the server.
        If Trim(TextBox1.Text) = "" Then
            MessageBox.Show("ライセンスキーを入力して下さい。", "ライセンスキーが空白です。", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            TextBox1.Select()
            Exit Sub
        End If
        ' Only a True result sets PsOk and closes the dialog; False keeps the dialog open with
        ' focus back in the key box for another try.
        If ClassライセンスServer.Syoukai(Trim(TextBox1.Text)) Then
            My.Settings.PsOk = True
            MessageBox.Show("ライセンスキーを登録しました。", "登録完了")
            Me.Close()
        Else
            MessageBox.Show("ライセンスキーが認められませんでした。", "ライセンスキー登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            TextBox1.Select()
        End If
    End Sub
End Class
