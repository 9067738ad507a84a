''' <summary>
''' Validates folder or file paths typed one per line into a text box, and compares drive values
''' stored for an identifier with the drives that back those paths now. DirTxtChk removes repeated
''' lines through CyoufukuDel, checks each line's drive letter against a ClassDrvChk built from the
''' lines, checks that each path exists, then fills the caller's arrays and writes the cleaned list
''' back to the box. DraivCdChk matches rows read through ClaDbSubs with BolSnSer values for the
''' box's lines and may offer to rewrite the box. StFocus highlights the offending line after a
''' message. Both checks return True to make the caller stop and False to let it continue.
''' </summary>
Public Class Class識別名SUB
    Implements IDisposable
    ''' <summary>
    ''' Used only by DraivCdChk, to read the stored drive rows for an identifier.
    ''' </summary>
    Dim ClaDbSubs As New Class共通＿DB

    ''' <summary>
    ''' Returns False only when every check passes and the user accepts any duplicate removal. Any
    ''' stopping message jumps to nextD and returns True. On success, txtFd and txtBs end with one
    ''' entry per existing path, in box order.
    ''' </summary>
    Public Function DirTxtChk(ByRef TxtBx As System.Windows.Forms.TextBox,
                              ByVal strQfile As String,
                              ByVal strMSG As String,
                              ByRef txtFd() As String,
                              ByRef txtBs() As String) As Boolean
        Dim strT As String
        Dim i As Integer
        Dim GfMax As Integer
        Dim ClaDrvChk As ClassDrvChk

        DirTxtChk = False
        If Trim(TxtBx.Text) = "" Then
            MessageBox.Show(strMSG & "を 指定して下さい。", "[" & strQfile & "]", _
                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            TxtBx.Select()
        Else
            Dim A As Integer
            Dim bl As Boolean
            Dim txtLn As String
            Dim k As Integer = 0
            Dim f As Boolean
            Dim Ans As System.Windows.Forms.DialogResult

            Dim Exist As Boolean
            Dim strT2 As String

            Dim txtFd2() As String = Nothing
            Dim strGabage() As String = Nothing
            ' Two copies are taken because CyoufukuDel blanks duplicates in txtLine, while
            ' txtLine2 keeps the user's text so it can be restored if they decline.
            Dim txtLine() As String = TxtBx.Lines()
            Dim txtLine2() As String = TxtBx.Lines()

            Call CyoufukuDel(txtLine, strGabage, GfMax)
            ' Lets the form process pending messages between steps.
            System.Windows.Forms.Application.DoEvents()

            ClaDrvChk = New ClassDrvChk(txtLine)
            System.Windows.Forms.Application.DoEvents()

            For A = 0 To txtLine.Length - 1
                ' Only the first character is taken, so "d:\data" gives "D", which is then
                ' compared as "D:\" with each uppercased DrvNmStr entry.
                strT = Left(txtLine(A), 1).ToUpper
                txtLn = txtLine(A)

                ' Blank lines and lines starting with "\" skip the drive check. Any other first
                ' character must name a listed drive.
                If Trim(strT) <> "" And strT <> "\" Then
                    bl = False
                    For i = 0 To ClaDrvChk.DrvNmStr.Length - 1
                        If strT & ":\" = ClaDrvChk.DrvNmStr(i).ToUpper Then
                            If ClaDrvChk.DrvOkStr(i) = "NG" Then
                                MessageBox.Show(txtLn & vbCr & vbCr & strT & ": ドライブの" & _
                                    "準備ができていません。", "[" & strQfile & "]", _
                                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                Call StFocus(TxtBx, txtLine(A))
                                GoTo nextD
                            Else
                                bl = True
                            End If
                        End If
                    Next i
                    ' bl stays False when no DrvNmStr entry matched the letter, so the drive is
                    ' reported as absent.
                    If Not bl Then
                        MessageBox.Show(txtLn & vbCr & vbCr & strT & ": ドライブは" & _
                            "存在しません。", "[" & strQfile & "]", _
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Call StFocus(TxtBx, txtLine(A))
                        GoTo nextD
                    End If
                End If
            Next A

            ' k counts accepted paths and is the next free index in txtFd and txtBs.
            k = 0
            For A = 0 To txtLine.Length - 1
                txtLn = txtLine(A)
                strT = txtLn

                If Trim(strT) <> "" Then
                    Exist = False

                    Try
                        If strMSG = "フォルダ" Then
                            ' Folder paths get a trailing "\", so "C:\data" is tested and stored
                            ' as "C:\data\".
                            If strT.Substring(strT.Length - 1, 1) <> "\" Then
                                strT = strT & "\"
                            End If
                            Exist = System.IO.Directory.Exists(strT)
                        Else
                            Exist = System.IO.File.Exists(strT)
                        End If

                    Catch ex As Exception
                        System.Windows.Forms.MessageBox.Show(strT & vbCr & vbCr _
                            & "（" & strMSG & "）の存在確認時にエラーが発生しました。" _
                            & vbCr & "エラー番号 = " & Err.Number _
                            & vbCr & "エラーメッセージ = " & Err.Description,
                            "[" & strQfile & "] エラー発生",
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Error)
                        Err.Clear()
                        Call StFocus(TxtBx, txtLn)
                        GoTo nextD
                    End Try

                    If Exist Then
                        ' Each accepted path grows both output arrays by one, so they end with
                        ' exactly k entries.
                        ReDim Preserve txtFd(k)
                        ReDim Preserve txtBs(k)

                        txtFd(k) = strT
                        txtBs(k) = ClaDrvChk.BolSnSer(strT)
                        k += 1
                    Else
                        MessageBox.Show(strT & vbCr & vbCr _
                            & "（" & strMSG & "）が存在しません 確認して下さい。", "[" & strQfile & "]", _
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Call StFocus(TxtBx, txtLn)
                        GoTo nextD
                    End If
                End If
            Next A

            ' Reached when every line was blank, including lines blanked as duplicates.
            If k = 0 Then
                MessageBox.Show(strMSG & "を 指定して下さい。", "[" & strQfile & "]", _
                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                TxtBx.Select()
                GoTo nextD
            End If

            ' Replaces the box text with the accepted paths only, dropping blanks and duplicates
            ' and keeping any added trailing "\".
            TxtBx.Lines = txtFd
            System.Windows.Forms.Application.DoEvents()

            If GfMax > 0 Then
                ' At most ten duplicates are listed. For example, GfMax = 12 lists the first ten
                ' followed by a "・" line.
                If GfMax > 10 Then
                    A = 10
                    strT2 = "   ・" & vbCr
                Else
                    A = GfMax
                    strT2 = vbCr
                End If
                strT = ""
                For i = 0 To A - 1
                    strT = strT & vbCr & strGabage(i)
                Next i
                Ans = MessageBox.Show(strT & vbCr & strT2 _
                    & "同じ" & strMSG & "が指定されていたので一方を削除しました。" _
                    & vbCr & "処理を続行しますか？", "[" & strQfile & "] " _
                    & strMSG & "の重複を削除", MessageBoxButtons.YesNo, _
                    MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)

                ' Declining restores the original lines and selects the first duplicate. The
                ' stored duplicate is uppercased, but StFocus searches without regard to case.
                If Ans = System.Windows.Forms.DialogResult.No Then
                    TxtBx.Lines = txtLine2
                    Call StFocus(TxtBx, strGabage(0))
                    GoTo nextD
                End If
            End If

            ' Success path: releases the checker and leaves the result False.
            If Not ClaDrvChk Is Nothing Then ClaDrvChk.Dispose()
            Exit Function

        End If
nextD:
        DirTxtChk = True
        If Not ClaDrvChk Is Nothing Then ClaDrvChk.Dispose()
    End Function

    ''' <summary>
    ''' Does nothing if strS is not found in the box text.
    ''' </summary>
    Public Sub StFocus(ByVal TxtBx As System.Windows.Forms.TextBox, ByVal strS As String)
        Dim NowTxt As String
        Dim A As Integer

        NowTxt = TxtBx.Text
        A = InStr(NowTxt, strS, CompareMethod.Text)
        If A > 0 Then
            TxtBx.Focus()
            ' InStr is 1-based but Select takes a zero-based start. For example, "ab" & vbCrLf &
            ' "D:\x" gives InStr 5 for "D:\x", so selection starts at 4.
            TxtBx.Select(A - 1, strS.Length)
            TxtBx.ScrollToCaret()
        End If

    End Sub

    ''' <summary>
    ''' Blanks each later line equal to an earlier one, ignoring case. Each removal adds the
    ''' uppercased text to txtGf and counts it in GfMax. With one line or none, it returns at once
    ''' and GfMax is not touched.
    ''' </summary>
    Public Sub CyoufukuDel(ByRef txtLine() As String, _
                           ByRef txtGf() As String, _
                           ByRef GfMax As Integer)
        Dim strS1 As String
        Dim strS1N As String
        Dim A As Integer
        Dim J As Integer
        Dim i As Integer

        If txtLine.Length <= 1 Then Exit Sub
        GfMax = 0
        For A = 0 To txtLine.Length - 1
            strS1 = txtLine(A).ToUpper
            For J = A + 1 To txtLine.Length - 1
                strS1N = txtLine(J).ToUpper
                ' The blank test on the later line stops already blanked lines from matching each
                ' other and being counted again.
                If strS1 = strS1N And Trim(txtLine(J)) <> "" Then
                    txtLine(J) = ""
                    ReDim Preserve txtGf(GfMax)
                    txtGf(GfMax) = strS1
                    GfMax += 1
                End If
            Next J
        Next A
    End Sub

    ''' <summary>
    ''' Returns True when the caller should stop: the database read returns True, the user answers
    ''' No to the missing-device question, or the user answers Cancel to the drive-letter question.
    ''' Otherwise it returns False.
    ''' </summary>
    Public Function DraivCdChk(ByVal SkbtID As Integer,
                         ByRef TextBoxFL As System.Windows.Forms.TextBox) As Boolean
        DraivCdChk = False
        Dim DriveSerialN() As String = Nothing
        Dim DriveSerialN2() As String = Nothing
        Dim DrvFolder() As String = Nothing

        Dim ClaDrvChk As ClassDrvChk
        Dim strMSG1() As String = {""}

        Dim Ans As System.Windows.Forms.DialogResult
        Dim Exist2 As Boolean
        Dim DrivCdS() As String = Nothing

        Dim DrvLetter() As String = Nothing

        Dim DNO As Integer


        Dim strOmoteTyo() As String = Nothing
        Dim NowString As String = Nothing


        Dim I As Integer
        Dim A As Integer

        Dim DriveLet2 As String
        Dim objNotExist() As String

        Dim strT As String
        Dim jk As Boolean
        ClaDrvChk = New ClassDrvChk(strMSG1)
        System.Windows.Forms.Application.DoEvents()

        DriveSerialN = Nothing
        DriveSerialN2 = Nothing

        ' Only nonblank lines are kept, so DriveSerialN and DriveSerialN2 are indexed by nonblank
        ' position, not by line number.
        strMSG1 = TextBoxFL.Lines

        DNO = 0
        For A = 0 To strMSG1.Length - 1
            NowString = strMSG1(A)
            DriveLet2 = NowString
            If Trim(DriveLet2) <> "" Then

                ' Each path gets a trailing "\" before BolSnSer is called, the same form DirTxtChk
                ' stores for folders.
                If DriveLet2.Substring(DriveLet2.Length - 1, 1) <> "\" Then
                    DriveLet2 = DriveLet2 & "\"

                End If
                ReDim Preserve DriveSerialN(DNO)
                ReDim Preserve DriveSerialN2(DNO)

                DriveSerialN(DNO) = DriveLet2
                DriveSerialN2(DNO) = ClaDrvChk.BolSnSer(DriveLet2)
                DNO += 1

            End If

        Next A

        ' A True result from DbGetT6Drv ends the check with True. A Nothing DrivCdS means there is
        ' nothing stored to compare.
        jk = ClaDbSubs.DbGetT6Drv(SkbtID, DrivCdS, DrvFolder, DrvLetter)
        If jk Then
            DraivCdChk = True
            GoTo NextX
        End If
        If DrivCdS Is Nothing Then
            GoTo NextX
        End If
        ' Stored rows are matched to paths by position, so the check is skipped when there are
        ' more stored rows than non-blank lines.
        If DrivCdS.Length = 0 Or DrivCdS.Length > DNO Then
            GoTo NextX
        End If
        Exist2 = False
        For I = 0 To DrivCdS.Length - 1
            ' Values are compared after trimming. If every stored value matches the current one,
            ' the check ends with False.
            If Trim(DrivCdS(I)) <> Trim(DriveSerialN2(I)) Then
                Exist2 = True
            End If
        Next
        If Not Exist2 Then
            GoTo NextX
        End If

        ReDim objNotExist(DrivCdS.Length - 1)

        For I = 0 To DrivCdS.Length - 1
            objNotExist(I) = ClaDrvChk.DoraivSer(DrivCdS(I))
            ' An empty DoraivSer result for a stored value means that device was not found. Only
            ' the first such row is reported.
            If objNotExist(I) = "" Then
                ' The first three characters give the drive root, for example "E:\" from
                ' "E:\photos\".
                NowString = Left(DriveSerialN(I), 3)

                Ans = MessageBox.Show("前回登録時のデバイス（メディア)が接続されていません。" & vbCr _
                    & "登録時   の ボリュームシリアル番号「" & Trim(DrivCdS(I)) & "」" _
                    & vbCr & vbCr & _
                    "現在 " & NowString & " の ボリュームシリアル番号「" & _
                    DriveSerialN2(I) & "」" & vbCr & vbCr & _
                    "この状態で登録処理を実行しますか？", "この状態で登録処理を実行しますか？",
                    MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)

                ' Yes continues without rewriting and returns False. No stops with True.
                If Ans = System.Windows.Forms.DialogResult.Yes Then
                    GoTo NextX
                Else
                    If Ans = System.Windows.Forms.DialogResult.No Then
                        DraivCdChk = True
                        GoTo NextX
                    End If
                End If
                Exit For
            End If
        Next

        ' Each new line joins the DoraivSer result with the stored folder for that row.
        NowString = ""
        For I = 0 To DrivCdS.Length - 1
            objNotExist(I) = ClaDrvChk.DoraivSer(DrivCdS(I))

            ' Each new line is the DoraivSer result followed by the stored DrvFolder entry.
            NowString = NowString & objNotExist(I) & DrvFolder(I) & vbCrLf
            DriveSerialN(I) = objNotExist(I) & DrvFolder(I)
        Next
        ' The default button is Cancel. Yes writes the proposed lines into the box, No keeps the
        ' box as it is, and both return False.
        Ans = MessageBox.Show("前回登録時の ドライブ記号と変わっています。" & _
            vbCr & vbCr & "ドライブ記号を" & vbCr _
            & vbCr & NowString & vbCr & vbCr & "へ変更し再登録しますか？" & vbCr & vbCr _
            & "（ はい:変更し処理続行 , いいえ:そのまま処理続行 , キャンセル:何もせず戻る ）", _
            "ドライブ記号を自動変更し再登録しますか？", _
            MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button3)

        If Ans = System.Windows.Forms.DialogResult.Yes Then
            TextBoxFL.Text = NowString
        Else
            ' Cancel returns True so the caller does nothing further.
            If Ans = System.Windows.Forms.DialogResult.Cancel Then
                DraivCdChk = True
            End If
        End If
NextX:
        ' Every exit of DraivCdChk passes through here, so the checker is always disposed.
        If Not ClaDrvChk Is Nothing Then ClaDrvChk.Dispose()
    End Function
#Region "IDisposable Support"
    Private disposedValue As Boolean = False        ' 重複する呼び出しを検出するには

    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' This class owns no resources, so this only records that Dispose has run.
        If Not Me.disposedValue Then
            If disposing Then

            End If

        End If
        Me.disposedValue = True
    End Sub

    ' このコードは、破棄可能なパターンを正しく実装できるように Visual Basic によって追加されました。
    Public Sub Dispose() Implements IDisposable.Dispose
        ' このコードを変更しないでください。クリーンアップ コードを上の Dispose(disposing As Boolean) に記述します。
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
