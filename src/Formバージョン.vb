''' <summary>バージョン情報（宣言のみ）</summary>
Public Class Formバージョン
    Inherits System.Windows.Forms.Form
End Class
