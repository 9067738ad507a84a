''' <summary>
''' データベースのバックアップ（SW = "BACKUP"）と復元（SW = "復元"）。
''' BACKUP は CfFlKanri.mdb を選んだフォルダへ写し、復元 は選んだバックアップを CfFlKanri.mdb に写し戻す。
''' </summary>
Public Class FormBackUp
    Inherits System.Windows.Forms.Form

    Public Opener As Form 'Opener（Form1）参照を受け取る
    ''' <summary>
    ''' SW must be set before Load; any value other than "BACKUP" gives restore mode in Load,
    ''' Button1 and Button2 alike.
    ''' </summary>
    Public SW As String = "" ' "BACKUP" か "復元"
    ''' <summary>
    ''' ClaDbSubs supplies StrDbFile, the live database file that is the source of a backup copy and
    ''' the target of a restore.
    ''' </summary>
    Private ClaDbSubs As New Class共通＿DB

    Friend Label1 As New Label With {.Location = New Point(12, 15), .AutoSize = True}
    Friend TextBox1 As New TextBox With {.Location = New Point(12, 36), .Size = New Size(430, 19)}
    Friend WithEvents Button1 As New Button With {.Text = "参照 (&B)", .Location = New Point(448, 32), .Size = New Size(80, 26)}
    Friend WithEvents Button2 As New Button With {.Location = New Point(322, 70), .Size = New Size(100, 30)}
    Friend WithEvents ButtonEND As New Button With {.Text = "戻る (&E)", .Location = New Point(428, 70), .Size = New Size(100, 30)}

    Public Sub New()
        Me.ClientSize = New Size(540, 112)
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterParent
        ' With ButtonEND as CancelButton, Esc closes the dialog just like the button does.
        Me.CancelButton = ButtonEND
        Me.Controls.AddRange(New Control() {Label1, TextBox1, Button1, Button2, ButtonEND})
    End Sub

    Private Sub FormBackUp_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If SW = "BACKUP" Then
            Me.Text = "データベースのバックアップ"
            Label1.Text = "バックアップ先のフォルダ"
            Button2.Text = "バックアップ (&R)"
            ' Backup mode starts from the remembered folder; restore mode leaves the box empty, so
            ' a file must be browsed for or typed.
            TextBox1.Text = My.Settings.DialogSansyouBackup
        Else
            Me.Text = "データベースの復元"
            Label1.Text = "復元するバックアップファイル"
            Button2.Text = "復元 (&R)"
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If SW = "BACKUP" Then
            Using fbd As New FolderBrowserDialog With {.Description = "バックアップ先のフォルダを指定して下さい。", .SelectedPath = My.Settings.DialogSansyouBackup}
                If fbd.ShowDialog() = DialogResult.OK Then
                    TextBox1.Text = fbd.SelectedPath
                    My.Settings.DialogSansyouBackup = fbd.SelectedPath
                End If
            End Using
        Else
            Using ofd As New OpenFileDialog With {.Title = "復元するバックアップファイルを指定して下さい。", .InitialDirectory = My.Settings.DialogSansyouResoret, .Filter = "データベース (*.mdb)|*.mdb|すべてのファイル (*.*)|*.*"}
                If ofd.ShowDialog() = DialogResult.OK Then
                    TextBox1.Text = ofd.FileName
                    ' Only the folder of the chosen file is remembered, so the next open dialog
                    ' starts in the same place.
                    My.Settings.DialogSansyouResoret = IO.Path.GetDirectoryName(ofd.FileName)
                End If
            End Using
        End If
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Trimming makes an all-space entry count as empty, which the checks below reject.
        Dim Saki As String = Trim(TextBox1.Text)
        If SW = "BACKUP" Then
            If Saki = "" OrElse Not IO.Directory.Exists(Saki) Then
                MessageBox.Show("バックアップ先のフォルダが有りません。" & vbCr & vbCr & Saki, "[バックアップ]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            ' The name carries the copy time to the second, so repeated backups to one folder get
            ' separate files; a second copy in the same second replaces the first because
            ' overwrite is True.
            Dim BkFL As String = IO.Path.Combine(Saki, "CfFlKanri_" & Now.ToString("yyyyMMdd_HHmmss") & ".mdb")
            IO.File.Copy(ClaDbSubs.StrDbFile, BkFL, True)
            ' This is reached only after the copy returns, so the flag on Form1 is cleared only
            ' when a backup file was written.
            Form1.BackupSW = False
            MessageBox.Show(BkFL & vbCr & vbCr & "へ バックアップしました。", "バックアップ完了")
        Else
            If Saki = "" OrElse Not IO.File.Exists(Saki) Then
                MessageBox.Show("復元するバックアップファイルが有りません。" & vbCr & vbCr & Saki, "[復元]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            ' The default button is No, so pressing Enter alone does not overwrite the database.
            If MessageBox.Show(Saki & vbCr & vbCr & "で 今のデータベースを置き換えます。よろしいですか？", "復元しますか？",
                               MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                Exit Sub
            End If
            ' The chosen backup is copied over the live database file in place, replacing its
            ' current contents.
            IO.File.Copy(Saki, ClaDbSubs.StrDbFile, True)
            MessageBox.Show("データベースを復元しました。", "復元完了")
        End If
        ' Only the success paths reach here; a failed check or a No answer exits earlier and
        ' leaves the form open for correction.
        Me.Close()
    End Sub

    Private Sub ButtonEND_Click(sender As Object, e As EventArgs) Handles ButtonEND.Click
        Me.Close()
    End Sub
End Class
