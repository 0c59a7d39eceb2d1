' Stand-in for the Visual Basic PowerPacks line shapes, which can't be had here: only the members
' that FrmMain's designer calls. A ShapeContainer is a control that draws each of its LineShapes,
' scaled with the form as its controls are, and standing above the form's other controls over just
' the box that they fill, so that a menu bar drawn taller than designed doesn't hide a line under it.
Namespace Global.Microsoft.VisualBasic.PowerPacks

    Public MustInherit Class Shape
        Public Property Name As String

        Friend MustOverride Sub Draw(ByVal g As System.Drawing.Graphics)
        Friend MustOverride ReadOnly Property Bounds As System.Drawing.Rectangle
        Friend MustOverride Sub Scale(ByVal factor As System.Drawing.SizeF)
    End Class

    Public Class LineShape
        Inherits Shape
        Public Property X1 As Integer
        Public Property Y1 As Integer
        Public Property X2 As Integer
        Public Property Y2 As Integer

        Friend Overrides Sub Draw(ByVal g As System.Drawing.Graphics)
            g.DrawLine(System.Drawing.Pens.Black, X1, Y1, X2, Y2)
        End Sub

        Friend Overrides ReadOnly Property Bounds As System.Drawing.Rectangle
            Get
                Return System.Drawing.Rectangle.FromLTRB(Math.Min(X1, X2), Math.Min(Y1, Y2), Math.Max(X1, X2) + 1, Math.Max(Y1, Y2) + 1)
            End Get
        End Property

        Friend Overrides Sub Scale(ByVal factor As System.Drawing.SizeF)
            X1 = CInt(X1 * factor.Width)
            X2 = CInt(X2 * factor.Width)
            Y1 = CInt(Y1 * factor.Height)
            Y2 = CInt(Y2 * factor.Height)
        End Sub
    End Class

    Public Class ShapeContainer
        Inherits System.Windows.Forms.Control
        Public ReadOnly Property Shapes As New System.Collections.Generic.List(Of Shape)
        Private box As System.Drawing.Rectangle

        Protected Overrides Sub ScaleControl(ByVal factor As System.Drawing.SizeF, ByVal specified As System.Windows.Forms.BoundsSpecified)
            MyBase.ScaleControl(factor, specified)
            For Each s As Shape In Shapes
                s.Scale(factor)
            Next
        End Sub

        Protected Overrides Sub OnHandleCreated(ByVal e As System.EventArgs)
            MyBase.OnHandleCreated(e)
            For Each s As Shape In Shapes
                box = If(box.IsEmpty, s.Bounds, System.Drawing.Rectangle.Union(box, s.Bounds))
            Next
            Bounds = New System.Drawing.Rectangle(Left + box.X, Top + box.Y, box.Width, box.Height)
            BringToFront()
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
            MyBase.OnPaint(e)
            e.Graphics.TranslateTransform(-box.X, -box.Y)
            For Each s As Shape In Shapes
                s.Draw(e.Graphics)
            Next
        End Sub
    End Class
End Namespace
