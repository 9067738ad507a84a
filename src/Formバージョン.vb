Imports System.Reflection

''' <summary>バージョン情報。製品名・バージョン・著作権はアセンブリ情報から読む。</summary>
Public Class Formバージョン
    Inherits System.Windows.Forms.Form

    Friend Label1 As New Label With {.Location = New Point(20, 20), .AutoSize = True}
    ''' <summary>
    ''' Because the button's DialogResult is OK, a click closes the modal dialog without a click
    ''' handler, and AcceptButton makes Enter do the same.
    ''' </summary>
    Friend WithEvents ButtonEND As New Button With {.Text = "OK", .Location = New Point(290, 100), .Size = New Size(90, 30), .DialogResult = DialogResult.OK}

    Public Sub New()
        Me.ClientSize = New Size(400, 142)
        Me.Text = "バージョン情報"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterParent
        Me.AcceptButton = ButtonEND
        Me.Controls.AddRange(New Control() {Label1, ButtonEND})
        ' All four attributes must be present on the assembly: GetCustomAttribute returns Nothing
        ' for a missing one, and reading its property would then throw.
        Dim asm As Assembly = Assembly.GetExecutingAssembly()
        Label1.Text = asm.GetCustomAttribute(Of AssemblyProductAttribute)().Product & vbCrLf &
                      asm.GetCustomAttribute(Of AssemblyDescriptionAttribute)().Description & vbCrLf & vbCrLf &
                      "バージョン " & asm.GetCustomAttribute(Of AssemblyInformationalVersionAttribute)().InformationalVersion & vbCrLf &
                      asm.GetCustomAttribute(Of AssemblyCopyrightAttribute)().Copyright
    End Sub
End Class
