' Hashes a file's whole contents with SHA-1 inside the constructor. The result comes back through
' the ByRef strSH1 as lowercase hex; the instance keeps nothing. Paths ending in ".lnk" and
' missing files return "" with ErrFg False. ErrFg becomes True only when the existence check
' throws, or when the user answers No after a hashing error. Answering Yes continues with strSH1
' set to "".
Imports System.IO

Public Class ClassSHA1
	Implements IDisposable

#Region " IDisposable "
	Private disposedValue As Boolean = False        ' 重複する呼び出しを検出するには

	' IDisposable
	Protected Overridable Sub Dispose(ByVal disposing As Boolean)
		If Not Me.disposedValue Then
			If disposing Then
			End If
		End If
		Me.disposedValue = True
	End Sub

	' このコードは、破棄可能なパターンを正しく実装できるように Visual Basic によって追加されました。
	Public Sub Dispose() Implements IDisposable.Dispose
		' このコードを変更しないでください。クリーンアップ コードを上の Dispose(ByVal disposing As Boolean) に記述します。
		Dispose(True)
		GC.SuppressFinalize(Me)
	End Sub
#End Region

	'コンストラクタ
	Sub New()
	End Sub

	Sub New(ByVal fileName As String, ByRef strSH1 As String, ByRef ErrFg As Boolean)
		' ファイルの SHA1 ハッシュ値を計算する

		ErrFg = False
		strSH1 = ""
		' Right compares exactly, so a name ending in ".LNK" is still hashed.
		If Right(fileName, 4) = ".lnk" Then
			Exit Sub
		End If

		'fileNameで指定したファイルが存在しない時
		Dim blfl As Boolean
		Try
			blfl = System.IO.File.Exists(fileName)
		Catch ex As System.Exception
			MessageBox.Show(fileName & vbCr & vbCr & " の 存在確認時にエラーが発生しました。" & vbCr & "エラー番号 = " & CStr(Err.Number) & vbCr & "エラーメッセージ = " & Err.Description, "[SHA1ハッシュ値の計算中]", MessageBoxButtons.OK, MessageBoxIcon.Error)
			Err.Clear()
			GoTo ErrEx
		End Try
		If Not blfl Then
			Exit Sub
		End If

		'ファイルのストリームを読み取り用で開く
		Try
			Using fs As New System.IO.FileStream( _
				fileName, _
				System.IO.FileMode.Open, _
				System.IO.FileAccess.Read)
			fs.Position = 0

			'HashAlgorithmを作成
			Dim sha1 As New System.Security.Cryptography.SHA1CryptoServiceProvider()

			'ハッシュ値を計算する
			Dim bs As Byte() = sha1.ComputeHash(fs)

			'リソースを解放する
			sha1.Clear()

			'byte型配列を16進数の文字列に変換
			strSH1 = BitConverter.ToString(bs).ToLower().Replace("-", "")
			' Processes pending window messages so the UI keeps repainting during long work.
			System.Windows.Forms.Application.DoEvents()

			End Using
		Catch ex As System.Exception
			Dim strResult As DialogResult _
			 = MessageBox.Show(fileName & vbCr & " ファイルのSHA1ハッシュ値 計算時にエラーが発生しました。" & vbCr & "エラー番号 = " & CStr(Err.Number) & vbCr & "エラーメッセージ = " & Err.Description & vbCr & "処理を続行しますか？", "エラーが発生しました処理を続行しますか？" _
				, MessageBoxButtons.YesNo _
				, MessageBoxIcon.Question _
				, MessageBoxDefaultButton.Button2 _
			   )
			Err.Clear()
			If strResult = DialogResult.No Then
				GoTo ErrEx
			End If
			strSH1 = ""
			System.Windows.Forms.Application.DoEvents()
		End Try

		Exit Sub

ErrEx:
		ErrFg = True

	End Sub

End Class
