' Stand-in for Microsoft.VisualBasic.PowerPacks (ShapeContainer, Shape, LineShape), which no
' package registry serves. It holds only the members that the QuadeNix designer code uses.
Imports System.Collections.Generic
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms

Namespace Global.Microsoft.VisualBasic.PowerPacks

    ''' <summary>
    ''' A control that draws its visible shapes. Its region is the area of those shapes alone, so
    ''' it hides nothing that lies behind it.
    ''' </summary>
    Public Class ShapeContainer
        Inherits UserControl

        Public ReadOnly Property Shapes As New ShapeCollection()

        Protected Overrides Sub OnHandleCreated(ByVal e As EventArgs)
            MyBase.OnHandleCreated(e)
            Dim area As New Region(Rectangle.Empty)
            For Each line As LineShape In Shapes
                If line.Visible Then area.Union(line.Outline())
            Next
            Region = area
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            For Each line As LineShape In Shapes
                If line.Visible Then
                    Using pen As New Pen(line.BorderColor, line.BorderWidth)
                        e.Graphics.DrawLine(pen, line.X1, line.Y1, line.X2, line.Y2)
                    End Using
                End If
            Next
        End Sub
    End Class

    Public Class ShapeCollection
        Inherits List(Of Shape)
    End Class

    Public MustInherit Class Shape
        Public Property Anchor As AnchorStyles
        Public Property BorderColor As Color = SystemColors.ControlText
        Public Property BorderWidth As Integer = 1
        Public Property Enabled As Boolean = True
        Public Property Name As String
        Public Property Visible As Boolean = True
    End Class

    Public Class LineShape
        Inherits Shape

        Public Property X1 As Integer
        Public Property Y1 As Integer
        Public Property X2 As Integer
        Public Property Y2 As Integer

        ''' <summary>The area the line covers when drawn in its width.</summary>
        Friend Function Outline() As GraphicsPath
            Dim length As Double = Math.Max(1, Math.Sqrt((X2 - X1) ^ 2 + (Y2 - Y1) ^ 2))
            Dim dx As Single = CSng((X2 - X1) / length * (BorderWidth + 1) / 2)
            Dim dy As Single = CSng((Y2 - Y1) / length * (BorderWidth + 1) / 2)
            Dim path As New GraphicsPath()
            path.AddPolygon(New PointF() {New PointF(X1 - dx + dy, Y1 - dy - dx), New PointF(X2 + dx + dy, Y2 + dy - dx),
                                          New PointF(X2 + dx - dy, Y2 + dy + dx), New PointF(X1 - dx - dy, Y1 - dy + dx)})
            Return path
        End Function
    End Class

End Namespace
