' Builds a table of drives, with the root name, a short type tag, a state and the volume serial,
' in four parallel arrays that share one upper bound. It then translates between drive letters and
' volume serial numbers. BolSnSer and DoraivSer read the arrays that the line-array constructor
' fills, so that constructor must run first. Hiraku resolves a stored serial to a drive, checks
' the folder and file, and then opens Explorer or deletes the file. A network entry uses the root
' "\\" and the serial "Network" in place of a letter and a serial.
Imports System.IO
Imports System.Net.NetworkInformation
Imports System.Management

Public Class ClassDrvChk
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

	''' <summary>
	''' Index i of DrvNmStr, DrvTpStr, DrvOkStr and DrvSnStr describes the same drive.
	''' </summary>
	Public DrvNmStr() As String            'ドライブ名
	Public DrvTpStr() As String             'ドライブタイプ
	Public DrvOkStr() As String             '接続状態
	''' <summary>
	''' Holds the WMI VolumeSerialNumber text, or "Network" for the network entry. It stays unset
	''' for a drive whose root does not exist.
	''' </summary>
	Public DrvSnStr() As String             'シリアル番号

	'コンストラクタ
	Sub New()
	End Sub

	''' <summary>
	''' Each entry of txtLine picks a drive by its first character. A single empty string picks
	''' every drive found.
	''' </summary>
	Sub New(ByVal txtLine() As String)

		Dim DiskLtr As String
		Dim strWk As String
		Dim moWk As ManagementObject

		'===== デバイスの接続状況を確認
		Dim Drv() As String = Nothing
		Dim driveInfo As DriveInfo
		Dim nu1 As Integer

		'===== デバイスの接続状況を確認している旨のメッセージを表示
		Form2メッセージ.serText(0, 0, "デバイスの接続状況を確認中・・・")
		Form2メッセージ.Show()
		Form2メッセージ.Refresh()

		'===== 接続されているドライブリストを作成
		Dim driveInfoA As DriveInfo() = DriveInfo.GetDrives()
		Dim i As Integer = 0
		For Each driveInfo In driveInfoA

			'===== ドライブ情報配列拡張
			ReDim Preserve Drv(i)

			Drv(i) = driveInfo.Name() '識別子（C:\, D:\とか）の一覧取得
			i = i + 1   'カウントアップ

		Next

		Dim nu2 As Integer
		'==ネットワークが利用できる状態にある場合（有線、無線を問いません）はTrueを返します。
		If NetworkInterface.GetIsNetworkAvailable = True Then
			ReDim Preserve Drv(i)
			Drv(i) = "\\"
			nu1 = i
		Else
			nu1 = i - 1
		End If

		'===== ドライブリストから、指定されているドライブ状況を確認
		Dim nu3 As Integer
		Dim nu4 As Integer
		If txtLine.Length <= 1 And txtLine(0) = "" Then
			For nu2 = 0 To nu1
				ReDim Preserve DrvNmStr(nu2)
				DrvNmStr(nu2) = Drv(nu2)
			Next
			nu3 = nu1
		Else
			nu4 = 0
			For i = 0 To txtLine.Length - 1

				' Only the first character counts. "e" and "E:\foo" both give "E:\". A leading
				' backslash gives "\:\", which is rewritten to match the network entry.
				DiskLtr = Left(txtLine(i), 1).ToUpper & ":\"
				If DiskLtr = "\:\" Then
					DiskLtr = "\\"  'ネットワーク指定
				End If

				' Every match is appended, so a letter listed twice appears twice. A letter that
				' is not connected is dropped without notice.
				For nu2 = 0 To nu1
					If DiskLtr = Drv(nu2) Then
						ReDim Preserve DrvNmStr(nu4)
						DrvNmStr(nu4) = Drv(nu2)
						nu4 = nu4 + 1
					End If
				Next
			Next
			' If nothing matched, nu3 is -1, the ReDims below yield empty arrays and the state
			' loop runs zero times.
			nu3 = nu4 - 1
		End If

		ReDim Preserve DrvNmStr(nu3)
		ReDim Preserve DrvTpStr(nu3)
		ReDim Preserve DrvOkStr(nu3)
		ReDim Preserve DrvSnStr(nu3)

		'ドライブの状態を確認
		For i = 0 To nu3
			If DrvNmStr(i) = "\\" Then
				DrvTpStr(i) = "\\"
				DrvOkStr(i) = "OK"
				DrvSnStr(i) = "Network"
			Else
				driveInfo = New DriveInfo(Left(DrvNmStr(i), 1))
				strWk = ""
				' DrvTpStr gets a short code: "DVD" for optical, "HDD" for fixed or RAM, "USB" for
				' removable, "\\" for a mapped network drive, and "ANU" for no root or unknown.
				Select Case driveInfo.DriveType
					Case DriveType.CDRom
						strWk = "光ディスクドライブ(CD-ROM,DVD-ROMなど)"
						DrvTpStr(i) = "DVD"
					Case DriveType.Fixed
						strWk = "固定ディスク"
						DrvTpStr(i) = "HDD"
					Case DriveType.Network
						strWk = "ネットワークドライブ"
						DrvTpStr(i) = "\\"
					Case DriveType.NoRootDirectory
						strWk = "ルートディレクトリがない"
						DrvTpStr(i) = "ANU"
					Case DriveType.Ram
						strWk = "RAMディスク"
						DrvTpStr(i) = "HDD"
					Case DriveType.Removable
						strWk = "リムーバブルストレージデバイスフロッピーディスクドライブ、USBフラッシュドライブなど"
						DrvTpStr(i) = "USB"
					Case DriveType.Unknown
						strWk = "不明"
						DrvTpStr(i) = "ANU"
				End Select

				'フォルダーの存在
				If Not Directory.Exists(DrvNmStr(i)) Then
					DrvOkStr(i) = "NG"
				Else
					DrvOkStr(i) = "OK"

					'ドライブ情報を取得
					moWk = New ManagementObject("Win32_LogicalDisk=""" & Left(DrvNmStr(i), 2) & """")
					moWk.Get()
					DrvSnStr(i) = CType(moWk.Properties("VolumeSerialNumber").Value, String)
				End If

			End If
		Next

		Form2メッセージ.Close()

	End Sub

	''' <summary>
	''' Matches the first letter of a path, upper-cased, against each root. For example,
	''' "d:\docs\a.txt" gives the serial stored for "D:\". A path starting with "\" returns
	''' "Network". No match returns "".
	''' </summary>
	Function BolSnSer(ByVal strS As String) As String
		Dim i As Integer

		BolSnSer = ""
		Dim DiskLtr As String = strS.ToUpper

		If Left$(strS, 1) = "\" Then
			BolSnSer = "Network"
			Return BolSnSer
		End If

		For i = 0 To DrvNmStr.Length - 1
			If Left(DiskLtr, 1) & ":\" = DrvNmStr(i).ToUpper Then
				BolSnSer = DrvSnStr(i)
				Exit For
			End If
		Next

	End Function

	'シリアル番号からドライブ名に
	Function DoraivSer(ByVal strS As String) As String
		Dim i As Integer

		' Compares the trimmed serial with each stored serial in order. It returns the first
		' matching letter with a colon, for example "D:", or "" when none matches.
		DoraivSer = ""
		strS = Trim(strS)

		If strS = "Network" Then
			DoraivSer = "\\"
			Return DoraivSer
		End If

		For i = 0 To DrvSnStr.Length - 1
			If strS = DrvSnStr(i) Then
				DoraivSer = Left(DrvNmStr(i), 1) & ":"
				Exit For
			End If
		Next

	End Function

	''' <summary>
	''' strDRV is overwritten with the drive resolved from strVSN. In the network case it is
	''' cleared, so strFDA alone forms the path. Any exception is swallowed and the result stays
	''' True.
	''' </summary>
	Function Hiraku(ByVal stSW As Integer, _
		ByVal strFNM As String, ByVal strVSN As String, ByVal strFDA As String, ByVal strSBM As String, _
		ByRef strDRV As String) As Boolean
		'-----------------------------------------------------------------------------------------
		'機能    : フォルダを開く
		'引数    : stSW    IN  1:フォルダを開く 2:ファイルを削除
		'        : strFNM  IN  ファイル名
		'        : strVSN  IN  ボリュームシリアル番号
		'        : strFDA  IN  フォルダ名
		'        : strSBM  IN  識別名
		'        : strDRV  IN  ドライブ名
		'        : Hiraku  OUT true=エラー
		'-----------------------------------------------------------------------------------------
		Hiraku = True   'エラーフラグ

		Dim strPSTH As String   'ファイルパス
		Try
			strDRV = DoraivSer(strVSN)

			If strDRV = "" Then
				MessageBox.Show("識別名　　　　　　　　" & vbTab & "「" & strSBM _
				  & "」" & vbCr & "ボリュームシリアル番号" & vbTab & "「" & strVSN _
				  & "」" & vbCr & "該当ドライブを接続し、やり直して下さい。", _
						"ドライブが接続されていません。", _
						 MessageBoxButtons.OK, _
						 MessageBoxIcon.Exclamation)
				Exit Function
			ElseIf strDRV = "\\" Then ' ネットワークに接続されているか確認
				Console.WriteLine("コンピュータは、ネットワークに……")
				If My.Computer.Network.IsAvailable Then
					' コンピュータは、ネットワークに接続されています。 　　　「True」と返す
				Else
					MessageBox.Show("識別名　　　　　　　　" & vbTab & "「 " & strSBM _
					  & " 」" & vbCr & "ボリュームシリアル番号" & vbTab & "「 " & strVSN _
					  & " 」" & vbCr & "ネットワークに接続し、やり直して下さい。", _
							"ネットワークに接続されていません。", _
							 MessageBoxButtons.OK, _
							 MessageBoxIcon.Exclamation)
					Exit Function
				End If

				'フォルダ確認
				strPSTH = strFDA
				If Not Directory.Exists(strPSTH) Then
					MessageBox.Show("識別名　　　　　　　　" & vbTab & "「 " & strSBM _
						& " 」" & vbCr & "ボリュームシリアル番号" & vbTab & "「 " & strVSN _
						& " 」" & vbCr & "フォルダ　　　　　　　" & vbTab & "「 " & strPSTH _
						& " 」" & vbCr & "接続されていません　又は、フォルダが存在しません。" & vbCr _
						 & vbCr & "(フォルダの追加や削除をした場合は、該当する 識別名を「識別名の修正」で再登録して下さい)" _
						, "接続されていません　又は、フォルダが存在しません。" _
					   , MessageBoxButtons.OK _
					   , MessageBoxIcon.Exclamation _
				   )
					Exit Function
				End If

				strDRV = ""
			End If

			'フォルダ確認
			strPSTH = strDRV & strFDA
			If Not Directory.Exists(strPSTH) Then
				MessageBox.Show("識別名　　　　　　　　" & vbTab & "「 " & strSBM _
					& " 」" & vbCr & "ボリュームシリアル番号" & vbTab & "「 " & strVSN _
					& " 」" & vbCr & "フォルダ　　　　　　　" & vbTab & "「 " & strPSTH _
					& " 」 が存在しません。" & vbCr _
					& vbCr & "(フォルダの追加や削除をした場合は、該当する 識別名を「識別名の修正」で再登録して下さい)" _
					, "フォルダが存在しません。" _
					, MessageBoxButtons.OK _
					, MessageBoxIcon.Exclamation _
				)
				Exit Function
			End If

			'ファイルチェック
			If strFNM = "" Then
				' 末尾の「\」が閉じの「"」をエスケープしないように外して渡す
				Process.Start("EXPLORER.EXE", "/n,/root,""" & strPSTH.TrimEnd("\"c) & """")
				' The result stays True on this path as well.
				Exit Function
			ElseIf Not File.Exists(strPSTH.TrimEnd("\"c) & "\" & strFNM) And Not strFNM = "" Then
				MessageBox.Show("識別名　　　　　　　　" & vbTab & "「 " & strSBM _
							& " 」" & vbCr & "ボリュームシリアル番号" & vbTab & "「 " & strVSN _
							& " 」" & vbCr & "フォルダ　　　　　　　" & vbTab & "「 " & strPSTH _
							& " 」" & vbCr & "ファイル　　　　　　　" & vbTab & "「 " & strFNM _
							& " 」 が存在しません。" & vbCr _
							 & vbCr & "(ファイルの追加や削除をした場合は、該当する 識別名を「識別名の修正」で再登録して下さい)" _
						 , "ファイルが存在しません。" _
						, MessageBoxButtons.OK _
						, MessageBoxIcon.Exclamation _
					)
				Exit Function
			End If

			' Adds a trailing "\" so strPSTH & strFNM forms the file path. For example,
			' "D:\photos" and "a.jpg" give "D:\photos\a.jpg".
			If strPSTH.Substring(strPSTH.Length - 1, 1) <> "\" Then
				strPSTH &= "\"    '最終文字に「\」を追加
			End If

			Select Case stSW
				Case 1
					Process.Start("EXPLORER.EXE", "/n,/select,""" & strPSTH & strFNM & """")
				Case 2
					' Button2 makes No the default answer.
					Dim rtn As DialogResult _
					  = MessageBox.Show("識別名　　　　　　　　" & vbTab & "「 " & strSBM _
						  & " 」" & vbCr & "ボリュームシリアル番号" & vbTab & "「 " & strVSN _
						  & " 」" & vbCr & "フォルダ　　　　　　　" & vbTab & "「 " & strPSTH _
						  & " 」" & vbCr & "ファイル名　　　　　　" & vbTab & "「 " & strFNM _
						  & " 」" & vbCr & vbCr & "この ファイルを削除しますか？" _
						, "この ファイルを削除しますか？" _
					   , MessageBoxButtons.YesNo _
					   , MessageBoxIcon.Question _
					   , MessageBoxDefaultButton.Button2 _
					   )

					If (rtn = DialogResult.Yes) Then
						Try
							Dim flInfo As New FileInfo(strPSTH & strFNM)
							' ファイルの属性を標準に変更する
							If (flInfo.Attributes And FileAttributes.ReadOnly) = FileAttributes.ReadOnly Then
								flInfo.Attributes = FileAttributes.Normal
							End If
							' ファイルの削除
							flInfo.Delete()
						Catch ex As System.Exception
							' After this report, control still reaches the success line, so Hiraku
							' returns False.
							MessageBox.Show("識別名　　　　　　　　" & vbTab & "「 " & strSBM _
										  & " 」" & vbCr & "ボリュームシリアル番号" & vbTab & "「 " & strVSN _
										  & " 」" & vbCr & "フォルダ　　　　　　　" & vbTab & "「 " & strPSTH _
										  & " 」" & vbCr & "ファイル　　　　　　　" & vbTab & "「 " & strFNM _
										  & " 」" & vbCr & "削除できませんでした。" & vbCr & vbCr & ex.Message _
										, "例外が発生し削除できませんでした。" _
										, MessageBoxButtons.OK _
										, MessageBoxIcon.Exclamation _
									   )
							Err.Clear()
						End Try
					Else
						Exit Function
					End If
				' Any stSW other than 1 or 2 does nothing and returns True.
				Case Else
					Exit Function
			End Select

			Hiraku = False   '正常終了

		Catch ex As System.Exception

			Err.Clear()

		End Try

	End Function

End Class
