' Stand-in for Microsoft.VisualBasic.PowerPacks (ShapeContainer, Shape, LineShape), which no
' package registry serves. It holds only the members that the QuadeNix designer code uses.
Imports System.Collections.Generic
Imports System.Drawing
Imports System.Windows.Forms

Namespace Global.Microsoft.VisualBasic.PowerPacks

    ''' <summary>
    ''' Holds the shapes of a form. When it is created, each visible line gets a window of its own,
    ''' the box the line covers, in the container's place among its parent's controls, and the
    ''' container shrinks to nothing (Mono does not clip a child window to a region). So a level or
    ''' upright line hides nothing that lies behind it; a slanted one hides its box.
    ''' </summary>
    Public Class ShapeContainer
        Inherits UserControl

        Public ReadOnly Property Shapes As New ShapeCollection()

        Protected Overrides Sub OnCreateControl()
            MyBase.OnCreateControl()
            ' Once the parent has made all its windows, so that the order holds.
            BeginInvoke(New MethodInvoker(AddressOf PlaceLines))
        End Sub

        Private Sub PlaceLines()
            Dim place As Integer = Parent.Controls.GetChildIndex(Me)
            For Each line As LineShape In Shapes
                If line.Visible Then
                    Dim drawn As New LineWindow(line, Location)
                    Parent.Controls.Add(drawn)
                    Parent.Controls.SetChildIndex(drawn, place)
                End If
            Next
            Size = Size.Empty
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
    End Class

    ''' <summary>The window that draws one line, over the box the line covers in its width.</summary>
    Friend Class LineWindow
        Inherits Control

        Private ReadOnly Line As LineShape
        ' The line's top left corner, less half its width, in the container.
        Private ReadOnly Origin As Point

        Friend Sub New(ByVal line As LineShape, ByVal offset As Point)
            Me.Line = line
            Origin = New Point(Math.Min(line.X1, line.X2) - line.BorderWidth \ 2, Math.Min(line.Y1, line.Y2) - line.BorderWidth \ 2)
            SetStyle(ControlStyles.SupportsTransparentBackColor, True)
            BackColor = Color.Transparent
            Bounds = New Rectangle(Origin.X + offset.X, Origin.Y + offset.Y, Math.Abs(line.X2 - line.X1) + line.BorderWidth, Math.Abs(line.Y2 - line.Y1) + line.BorderWidth)
            Anchor = line.Anchor
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Using pen As New Pen(Line.BorderColor, Line.BorderWidth)
                e.Graphics.DrawLine(pen, Line.X1 - Origin.X, Line.Y1 - Origin.Y, Line.X2 - Origin.X, Line.Y2 - Origin.Y)
            End Using
        End Sub
    End Class

End Namespace
