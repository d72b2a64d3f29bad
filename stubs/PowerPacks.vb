' Stand-in for the Visual Basic PowerPacks shapes, which are not to be had here: only what the
' form's Designer calls. A ShapeContainer is a control that draws the border of each shape.
Namespace Global.Microsoft.VisualBasic.PowerPacks

    Public Class Shape
        Public Property BorderColor As Color = Color.Black
        Public Property Location As Point
        Public Property Name As String
        Public Property Size As Size
    End Class

    Public Class RectangleShape
        Inherits Shape
    End Class

    Public Class ShapeContainer
        Inherits Control

        Public ReadOnly Property Shapes As New List(Of Shape)

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            For Each s As Shape In Shapes
                Using p As New Pen(s.BorderColor)
                    e.Graphics.DrawRectangle(p, New Rectangle(s.Location, s.Size))
                End Using
            Next
        End Sub
    End Class

End Namespace
