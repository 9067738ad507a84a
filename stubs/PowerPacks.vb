' スタブ: Microsoft.VisualBasic.PowerPacks（ShapeContainer / Shape / LineShape）の代わり。
' Windows の PowerPacks はこのマシンに無いため、デザイナーが設定するメンバーだけを持ち、
' コンテナが表示中の線を描きます（フォーカス枠の表示・非表示）。線の外はクリックを通します。
Namespace Global.Microsoft.VisualBasic.PowerPacks

    Public Class ShapeContainer
        Inherits System.Windows.Forms.Control

        Public ReadOnly Property Shapes As New ShapeCollection(Me)

        Public Sub New()
            SetStyle(ControlStyles.SupportsTransparentBackColor, True)
            BackColor = Color.Transparent
            Region = New Region(Rectangle.Empty)
        End Sub

        '表示中の線の部分だけを領域とし、描き直す
        Friend Sub Koushin()
            Dim rg As New Region(Rectangle.Empty)
            For Each s As Shape In Shapes
                If s.Visible Then rg.Union(s.Waku())
            Next
            Region = rg
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            For Each s As Shape In Shapes
                If s.Visible Then s.Draw(e.Graphics)
            Next
        End Sub
    End Class

    Public Class ShapeCollection
        Inherits System.Collections.ObjectModel.Collection(Of Shape)
        Private ReadOnly Owner As ShapeContainer

        Friend Sub New(ByVal c As ShapeContainer)
            Owner = c
        End Sub

        ''' <summary>
        ''' Only AddRange sets Parent and refreshes the region here. In PowerPacks, adding a shape
        ''' in any way also sets its Parent.
        ''' </summary>
        Public Sub AddRange(ByVal shapes() As Shape)
            For Each s As Shape In shapes
                s.Parent = Owner
                Add(s)
            Next
            Owner.Koushin()
        End Sub
    End Class

    Public MustInherit Class Shape
        Private _Visible As Boolean = True
        Public Property Parent As ShapeContainer
        Public Property Name As String
        ''' <summary>
        ''' This stub stores Anchor but never applies it, so lines do not move when the container
        ''' resizes, unlike PowerPacks shapes.
        ''' </summary>
        Public Property Anchor As AnchorStyles
        Public Property BorderColor As Color = SystemColors.WindowText
        Public Property BorderWidth As Integer = 1

        Public Property Visible As Boolean
            Get
                Return _Visible
            End Get
            Set(value As Boolean)
                _Visible = value
                If Parent IsNot Nothing Then Parent.Koushin()
            End Set
        End Property

        Friend MustOverride Function Waku() As Rectangle
        Friend MustOverride Sub Draw(ByVal g As Graphics)
    End Class

    Public Class LineShape
        Inherits Shape
        Public Property X1 As Integer
        Public Property X2 As Integer
        Public Property Y1 As Integer
        Public Property Y2 As Integer

        Friend Overrides Function Waku() As Rectangle
            Dim r As Rectangle = Rectangle.FromLTRB(Math.Min(X1, X2), Math.Min(Y1, Y2), Math.Max(X1, X2) + 1, Math.Max(Y1, Y2) + 1)
            r.Inflate(BorderWidth, BorderWidth)
            Return r
        End Function

        Friend Overrides Sub Draw(ByVal g As Graphics)
            Using p As New Pen(BorderColor, BorderWidth)
                g.DrawLine(p, X1, Y1, X2, Y2)
            End Using
        End Sub
    End Class

End Namespace
