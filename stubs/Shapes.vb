' Stand-in for Microsoft.VisualBasic.PowerPacks.ShapeContainer and LineShape, which are not to be
' had here: only the members that ScNet calls.
Imports System.Collections.ObjectModel
Imports System.Drawing.Drawing2D

Namespace PowerPacks

    ''' <summary>
    ''' Holds line shapes in its parent control. It covers only the box that its visible lines
    ''' take, so they show above the parent's other children without hiding what the parent paints.
    ''' </summary>
    Public Class ShapeContainer
        Inherits Control

        Public ReadOnly Shapes As New ShapeCollection(Me)

        Friend Sub Arrange()
            Dim box As Rectangle = Rectangle.Empty
            For Each line As LineShape In Shapes
                If line.Visible Then
                    Dim lineBox As Rectangle = Rectangle.FromLTRB(Math.Min(line.X1, line.X2), Math.Min(line.Y1, line.Y2), Math.Max(line.X1, line.X2) + line.BorderWidth, Math.Max(line.Y1, line.Y2) + line.BorderWidth)
                    box = If(box.IsEmpty, lineBox, Rectangle.Union(box, lineBox))
                End If
            Next
            Bounds = box
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            For Each line As LineShape In Shapes
                If line.Visible Then
                    Using p As New Pen(line.BorderColor, line.BorderWidth)
                        p.DashStyle = line.BorderStyle
                        e.Graphics.DrawLine(p, line.X1 - Left, line.Y1 - Top, line.X2 - Left, line.Y2 - Top)
                    End Using
                End If
            Next
            MyBase.OnPaint(e)
        End Sub

    End Class

    Public Class ShapeCollection
        Inherits Collection(Of LineShape)

        Private ReadOnly Owner As ShapeContainer

        Friend Sub New(ByVal Owner As ShapeContainer)
            Me.Owner = Owner
        End Sub

        Protected Overrides Sub InsertItem(ByVal Index As Integer, ByVal Item As LineShape)
            MyBase.InsertItem(Index, Item)
            Item.Parent = Owner
            Owner.Arrange()
        End Sub

    End Class

    ''' <summary>
    ''' A line in its container's coordinates. Its fields take effect at the next Invalidate or
    ''' BringToFront, which its callers make after setting them.
    ''' </summary>
    Public Class LineShape
        Friend Parent As ShapeContainer
        Public X1, Y1, X2, Y2 As Integer
        Public BorderColor As Color = Color.Black
        Public BorderStyle As DashStyle = DashStyle.Solid
        Public BorderWidth As Integer = 1
        Public Visible As Boolean = True
        Public Name As String
        Public Tag As Object

        Public Sub Invalidate()
            Parent.Arrange()
        End Sub

        Public Sub BringToFront()
            Parent.Arrange()
            Parent.BringToFront()
        End Sub

    End Class

End Namespace
