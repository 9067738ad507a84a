''' <summary>
''' Bind した TextBox にドロップされたフォルダを、一行ずつ追加します。
''' </summary>
Public Class Class共通＿ドラッグドロップ＿フォルダ複数
    Implements IDisposable

    ''' <summary>
    ''' Bind sets this field, and its WithEvents link sends the bound TextBox's drag events to the
    ''' handlers below; Dispose clears it, which detaches those handlers.
    ''' </summary>
    Private WithEvents SlaveTextBox As TextBox

    Sub Bind(ByVal SeTextBox As TextBox)
        SlaveTextBox = SeTextBox
        SlaveTextBox.AllowDrop = True
    End Sub

    ''' <summary>
    ''' Handles both DragEnter and DragOver, so the copy cursor shows only while file-drop data is
    ''' over the box.
    ''' </summary>
    Private Sub SlaveTextBox_DragEnter(ByVal sender As Object, ByVal e As DragEventArgs) Handles SlaveTextBox.DragEnter, SlaveTextBox.DragOver
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Private Sub SlaveTextBox_DragDrop(ByVal sender As Object, ByVal e As DragEventArgs) Handles SlaveTextBox.DragDrop
        ' Plain files in the drop are skipped; only paths that exist as directories are appended,
        ' one per line, through GyouTsuika.
        For Each strFD As String In CType(e.Data.GetData(DataFormats.FileDrop), String())
            If System.IO.Directory.Exists(strFD) Then Class共通＿参照ボタン＿フォルダ複数読込.GyouTsuika(SlaveTextBox, strFD)
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        SlaveTextBox = Nothing
    End Sub
End Class
