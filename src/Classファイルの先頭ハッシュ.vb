' Computes an MD5 over a fixed-size buffer read from the start of a file, giving a quick
' fingerprint of the file's head rather than of its whole contents. The result comes back through
' the ByRef strMD5 as lowercase hex. Paths ending in ".lnk" and missing files return "" with ErrFg
' False. ErrFg becomes True only when the existence check throws, or when the user answers No
' after a read or hash error.
Imports System.IO

Public Class Classファイルの先頭ハッシュ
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

	Sub New(ByVal fileName As String, ByRef strMD5 As String, ByRef ErrFg As Boolean)
		' ファイルの先頭ハッシュ値を計算する

		ErrFg = False
		strMD5 = ""
		If Right(fileName, 4) = ".lnk" Then
			Exit Sub
		End If

		'fileNameで指定したファイルが存在しない時
		Dim blfl As Boolean
		Try
			blfl = System.IO.File.Exists(fileName)
		Catch ex As System.Exception
			MessageBox.Show(fileName & vbCr & vbCr & " の 存在確認時にエラーが発生しました。" & vbCr & "エラー番号 = " & CStr(Err.Number) & vbCr & "エラーメッセージ = " & Err.Description, "[ファイルの先頭部ハッシュ値の計算中]", MessageBoxButtons.OK, MessageBoxIcon.Error)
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

			' New Byte(65536) has upper bound 65536, so it holds 65537 bytes. One Read call copies
			' up to that many from the start. Bytes it does not fill stay zero and are hashed too,
			' so a 10-byte file is hashed as its 10 bytes plus 65527 zeros.
			Dim bma() As Byte = New Byte(65536) {} 'バイト配列取得
			fs.Read(bma, 0, bma.Length)

			'ハッシュアルゴリズムオブジェクトを生成する
			Dim md5 As New System.Security.Cryptography.MD5CryptoServiceProvider()

			'ハッシュ値を計算する
			Dim bs() As Byte = md5.ComputeHash(bma)
			'解放
			md5.Clear()
			' Gives 32 lowercase hex characters for the 16-byte MD5 digest.
			strMD5 = BitConverter.ToString(bs).ToLower().Replace("-", "")
			System.Windows.Forms.Application.DoEvents()

			End Using
		Catch ex As System.Exception
			Dim strResult As DialogResult _
			 = MessageBox.Show(fileName & vbCr & " ファイルの先頭ハッシュ値 計算時にエラーが発生しました。" & vbCr & "エラー番号 = " & CStr(Err.Number) & vbCr & "エラーメッセージ = " & Err.Description & vbCr & "処理を続行しますか？", "エラーが発生しました処理を続行しますか？" _
				, MessageBoxButtons.YesNo _
				, MessageBoxIcon.Question _
				, MessageBoxDefaultButton.Button2 _
			   )
			Err.Clear()
			If strResult = DialogResult.No Then
				GoTo ErrEx
			End If
			strMD5 = ""
			System.Windows.Forms.Application.DoEvents()
		End Try

		Exit Sub

ErrEx:
		ErrFg = True

	End Sub
End Class
