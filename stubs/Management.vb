' スタブ: WMI の System.Management.ManagementObject（Win32_LogicalDisk の VolumeSerialNumber）の代わり。
' 指定されたドライブ（このマシンではパス）の存在するボリュームの st_dev を 8 桁の 16 進数で返します。
' ボリュームごとに異なり、変わらず、空になりません。
Namespace Global.System.Management

    Public Class ManagementObject
        Private ReadOnly Key As String
        Private _Properties As PropertyDataCollection

        Public Sub New(ByVal path As String)
            Dim i As Integer = path.IndexOf(""""c)
            Key = If(i < 0, path, path.Substring(i + 1).TrimEnd(""""c))
        End Sub

        Public Sub [Get]()
            Dim p As String = Key.Replace("\"c, "/"c)
            If Not p.StartsWith("/") Then p = "/" & p
            Do Until System.IO.Directory.Exists(p) OrElse System.IO.File.Exists(p)
                p = System.IO.Path.GetDirectoryName(p)
            Loop
            Dim st As Mono.Unix.Native.Stat
            Mono.Unix.Native.Syscall.stat(p, st)
            _Properties = New PropertyDataCollection(CUInt(st.st_dev And &HFFFFFFFFUL).ToString("X8"))
        End Sub

        Public ReadOnly Property Properties As PropertyDataCollection
            Get
                Return _Properties
            End Get
        End Property
    End Class

    Public Class PropertyDataCollection
        Private ReadOnly Serial As String

        Friend Sub New(ByVal s As String)
            Serial = s
        End Sub

        Default Public ReadOnly Property Item(ByVal name As String) As PropertyData
            Get
                ' An unknown property name gives a PropertyData whose Value is Nothing in this
                ' stub, unlike WMI, which throws ManagementException.
                Return New PropertyData(If(name = "VolumeSerialNumber", Serial, Nothing))
            End Get
        End Property
    End Class

    Public Class PropertyData
        Public ReadOnly Property Value As Object

        Friend Sub New(ByVal v As Object)
            Value = v
        End Sub
    End Class

End Namespace
