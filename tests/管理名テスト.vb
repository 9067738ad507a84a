''' <summary>
''' Drives Form管理名 in its add, edit and delete modes, and Form表示順, by clicking their buttons. The
''' dialogs captured by 応答 are checked first and the database afterwards. Each test starts from a
''' fresh database made by 新しいDB. 名前 reads the names back in the order DbGetSqlComboBox fills a
''' combo box, and 値 checks single columns. Answers queued in 応答 are used in the order the dialogs
''' appear.
''' </summary>
Public Class 管理名テスト
    Private ReadOnly db As Class共通＿DB = 新しいDB()

    Private Function 開く(ByVal sw As String) As Form管理名
        Dim f As New Form管理名 With {.MnuSW2 = sw}
        f.Show()
        Return f
    End Function

    Private Function 名前() As String
        Dim cb As New ComboBox
        db.DbGetSqlComboBox(0, cb)
        ' The names are joined with commas, so two entries read as "写真,書類".
        Return String.Join(",", cb.Items.Cast(Of String))
    End Function

    Private Sub 追加(ByVal f As Form管理名, ByVal n As String)
        f.TextBoxKNRI.Text = n
        f.Button2.PerformClick()
    End Sub

    <Fact>
    Sub 追加して空白と登録済みの名前を断る()
        Using m As New 応答
            Dim f As Form管理名 = 開く("追加")
            Assert.Equal("00001", f.Label7.Text)
            追加(f, "写真")
            追加(f, "Tom's DVD")
            追加(f, "  ")
            追加(f, "Tom's DVD")
            f.Close()
            Assert.Equal({"追加完了|[管理名] [写真]を　追加しました。", "追加完了|[管理名] [Tom's DVD]を　追加しました。",
                          "管理名に空白は登録できません。|管理名が空白です。", "登録済|[管理名] [Tom's DVD]は、登録済みです。"}, m.文)
        End Using
        Assert.Equal("写真,Tom's DVD", 名前())
        ' The doubled quote escapes the apostrophe in SQL. The second name added is given 表示順 2.
        Assert.Equal("2", 値("Select 表示順 From M管理名 Where 管理名 = 'Tom''s DVD'"))
        Assert.True(Form1.SaiGetSW)
    End Sub

    <Fact>
    Sub 修正で名前を変える()
        Using m As New 応答
            Dim f As Form管理名 = 開く("追加")
            追加(f, "写真")
            追加(f, "Tom's DVD")
            f.Close()
            f = 開く("修正")
            Assert.Equal("00002 00002 Tom's DVD", f.ComboBoxKNRI.Items(1))
            選ぶ(f.ComboBoxKNRI, 1)
            追加(f, "写真")
            追加(f, "Tom's CD")
            f.Close()
            Assert.Equal("登録済|[管理名] [写真]は、登録済みです。", m.文(2))
        End Using
        Assert.Equal("写真,Tom's CD", 名前())
    End Sub

    <Fact>
    Sub 削除は識別名が有る間は断り確認して消す()
        ' The first three OK answers go to the two add confirmations and the refusal for 写真. No
        ' then cancels the first delete of the second name, and Yes confirms the retry.
        Using m As New 応答(DialogResult.OK, DialogResult.OK, DialogResult.OK, DialogResult.No, DialogResult.Yes)
            Dim f As Form管理名 = 開く("追加")
            追加(f, "写真")
            追加(f, "Tom's DVD")
            f.Close()
            db.DbCmmSQL("Insert Into T1識別名 (識別ID, 識別名, 表示順, 管理ID) Values (1, '旅行', 1, 1)")
            f = 開く("削除")
            選ぶ(f.ComboBoxKNRI, 0)
            f.Button2.PerformClick()
            選ぶ(f.ComboBoxKNRI, 1)
            f.Button2.PerformClick()
            Assert.Equal("写真,Tom's DVD", 名前())
            選ぶ(f.ComboBoxKNRI, 1)
            f.Button2.PerformClick()
            f.Close()
            Assert.StartsWith("削除できません|[管理名] [写真]には 識別名が 1 件", m.文(2))
        End Using
        Assert.Equal("写真", 名前())
    End Sub

    <Fact>
    Sub 表示順を入れ替えて保存する()
        db.DbCmmSQL("Insert Into M管理名 (管理ID, 管理名, 表示順) Values (1, '写真', 1)")
        db.DbCmmSQL("Insert Into M管理名 (管理ID, 管理名, 表示順) Values (2, '書類', 2)")
        Using m As New 応答
            Dim f As New Form表示順 With {.MnuSW = "管理名"}
            f.Show()
            ' Selecting row 1 (書類) and pressing ButtonUE moves it above 写真 before Button2 saves
            ' the order.
            f.DataGridView1.CurrentCell = f.DataGridView1.Item(2, 1)
            f.ButtonUE.PerformClick()
            f.Button2.PerformClick()
        End Using
        Assert.Equal("書類,写真", 名前())
    End Sub
End Class
