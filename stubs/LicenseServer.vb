' スタブ: ライセンスサーバーの代わり。ここからは届かないので、どのキーも認めない。
Public NotInheritable Class ClassライセンスServer
    ''' <summary>キーを照会する。常に False（認めない）。</summary>
    Public Shared Function Syoukai(ByVal Key As String) As Boolean
        Return False
    End Function
End Class
