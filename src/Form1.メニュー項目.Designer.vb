Partial Class Form1
    Inherits System.Windows.Forms.Form

    Friend WithEvents XMLToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CSVToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TAB区切りToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 検索ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents データベースのバックアップToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents バックアップToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 復元FToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 一覧表HToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HTMLファイル出力ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EXCELToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents XMLファイル出力XToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CSVToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TAB区切りテキストファイル出力TToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 重複チェックCToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ファイル名が同じ物ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 検索SToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ファイル名の検索XToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 別名の検索YToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ヘルプHToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents このソフトの説明ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 登録の説明UToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 一覧表の説明IToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 重複チェックFToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 検索の説明ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents その他BToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents バージョン情報VToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ライセンスキー登録ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip2 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 内容が同じ物ZToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 重複チェック準備1ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 重複チェック結果ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 追加登録XToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 再登録YToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents 終了CToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents フォームのサイズを元に戻すCToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
End Class
