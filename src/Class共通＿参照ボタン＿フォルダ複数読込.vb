''' <summary>
''' 参照ボタン: フォルダを選ぶダイアログを開き、選ばれたフォルダを TextBox に一行追加します。
''' DialogFL は選んだフォルダを覚えます。
''' </summary>
Public Class Class共通＿参照ボタン＿フォルダ複数読込
    Implements IDisposable

    ''' <summary>
    ''' DialogFL is ByRef: it sets the dialog's starting folder and takes the chosen path on OK, so
    ''' the next call opens where the last one ended; Cancel leaves DialogFL and the TextBox
    ''' unchanged.
    ''' </summary>
    Sub Click(ByVal SeTextBox As TextBox, ByRef DialogFL As String)
        Using fbd As New FolderBrowserDialog
            fbd.Description = "フォルダを指定して下さい。"
            fbd.SelectedPath = DialogFL
            If fbd.ShowDialog() = DialogResult.OK Then
                DialogFL = fbd.SelectedPath
                GyouTsuika(SeTextBox, fbd.SelectedPath)
            End If
        End Using
    End Sub

    '改行で終わっていなければ改行してから一行追加する
    Shared Sub GyouTsuika(ByVal SeTextBox As TextBox, ByVal strFD As String)
        ' Example: text "C:\A" with no trailing CRLF gets one first, then "C:\B" plus CRLF is
        ' added, giving two lines; an empty box gets no leading blank line.
        If SeTextBox.Text <> "" AndAlso Not SeTextBox.Text.EndsWith(vbCrLf) Then SeTextBox.AppendText(vbCrLf)
        SeTextBox.AppendText(strFD & vbCrLf)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub
End Class
