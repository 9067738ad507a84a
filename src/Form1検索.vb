''' <summary>
''' 検索語の入力。語は空白で区切り、すべてを含む行を探す（照合は呼び出し側の SerMoji）。
''' コンボボックスには ComboBoxKENSAKU.txt の語が並び、選ぶと TextBox1 に入る。
''' </summary>
Public Class Form1検索
    Inherits System.Windows.Forms.Form

    Public Opener As Form 'Opener 参照を受け取る
    ''' <summary>
    ''' DropDownList lets the user only pick listed words; anything new is typed into TextBox1
    ''' instead.
    ''' </summary>
    Friend WithEvents ComboBox1 As New ComboBox With {.Location = New Point(12, 12), .Size = New Size(400, 20), .DropDownStyle = ComboBoxStyle.DropDownList}
    Friend TextBox1 As New TextBox With {.Location = New Point(12, 42), .Size = New Size(400, 19)}
    Friend CheckBox1 As New CheckBox With {.Text = "大文字と小文字を区別する", .Location = New Point(12, 70), .AutoSize = True}
    Friend WithEvents Button2 As New Button With {.Text = "検索 (&S)", .Location = New Point(206, 98), .Size = New Size(100, 30)}
    ''' <summary>
    ''' Its Cancel result closes the dialog when it is shown modally, without the emptiness check
    ''' that Button2 makes.
    ''' </summary>
    Friend WithEvents ButtonEND As New Button With {.Text = "戻る (&E)", .Location = New Point(312, 98), .Size = New Size(100, 30), .DialogResult = DialogResult.Cancel}

    Public Sub New()
        Me.ClientSize = New Size(424, 140)
        Me.Text = "検索"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterParent
        ' Enter runs the search check and Esc acts as the back button.
        Me.AcceptButton = Button2
        Me.CancelButton = ButtonEND
        Me.Controls.AddRange(New Control() {ComboBox1, TextBox1, CheckBox1, Button2, ButtonEND})
        ' The path is a plain concatenation, so SagyuDir must already end with a separator. If the
        ' file is missing, the list stays empty; blank lines are dropped and duplicates are kept.
        Dim KenFL As String = Form1.SagyuDir & "ComboBoxKENSAKU.txt"
        If IO.File.Exists(KenFL) Then
            For Each Gyou As String In IO.File.ReadAllLines(KenFL)
                If Trim(Gyou) <> "" Then ComboBox1.Items.Add(Trim(Gyou))
            Next
        End If
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' Picking a word replaces whatever was typed.
        TextBox1.Text = CStr(ComboBox1.SelectedItem)
        TextBox1.Select()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        If Trim(Replace(TextBox1.Text, "　", " ")) = "" Then
            MessageBox.Show("検索する文字を入力して下さい。", "検索文字が空白です。", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            TextBox1.Select()
            Exit Sub
        End If
        ' Setting OK closes a modal dialog, leaving the entered text for the caller to read.
        Me.DialogResult = DialogResult.OK
    End Sub
End Class
