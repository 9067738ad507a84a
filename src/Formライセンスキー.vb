''' <summary>ライセンスキー登録（宣言のみ）</summary>
Public Class Formライセンスキー
    Inherits System.Windows.Forms.Form
End Class
