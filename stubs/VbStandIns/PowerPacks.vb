' Stand-in for the Visual Basic Power Packs (Microsoft.VisualBasic.PowerPacks), which can't be had
' here: only the members that FrmMain and its Designer call. The container draws its rectangles.
Namespace Microsoft.VisualBasic.PowerPacks
    Public Enum BackStyle
        Transparent = 0
        Opaque = 1
    End Enum

    Public MustInherit Class Shape
        Inherits System.ComponentModel.Component
        Friend Owner As ShapeContainer
        Public Property Name As String

        Protected Sub Repaint()
            If Owner IsNot Nothing Then Owner.Invalidate()
        End Sub

        Friend MustOverride Sub Draw(ByVal g As Graphics)
    End Class

    Public Class RectangleShape
        Inherits Shape
        Private mBackColor As Color = SystemColors.Control
        Private mSize As Size
        Public Property BackStyle As BackStyle = BackStyle.Transparent
        Public Property BorderColor As Color = SystemColors.WindowText
        Public Property FillColor As Color
        ''' <summary>
        ''' Only the BackColor and Size setters repaint in this stub; Power Packs shapes also redraw
        ''' when Location, BorderColor or BackStyle change.
        ''' </summary>
        Public Property Location As Point

        Public Property BackColor As Color
            Get
                Return mBackColor
            End Get
            Set(ByVal value As Color)
                mBackColor = value
                Repaint()
            End Set
        End Property

        Public Property Size As Size
            Get
                Return mSize
            End Get
            Set(ByVal value As Size)
                mSize = value
                Repaint()
            End Set
        End Property

        Public Property Width As Integer
            Get
                Return mSize.Width
            End Get
            Set(ByVal value As Integer)
                Size = New Size(value, mSize.Height)
            End Set
        End Property

        Friend Overrides Sub Draw(ByVal g As Graphics)
            Dim bounds As New Rectangle(Location, mSize)
            If BackStyle = BackStyle.Opaque Then
                Using brush As New SolidBrush(mBackColor)
                    g.FillRectangle(brush, bounds)
                End Using
            End If
            Using pen As New Pen(BorderColor)
                g.DrawRectangle(pen, bounds)
            End Using
        End Sub
    End Class

    Public Class ShapeCollection
        Inherits System.Collections.ObjectModel.Collection(Of Shape)
        Private ReadOnly mOwner As ShapeContainer

        Friend Sub New(ByVal owner As ShapeContainer)
            mOwner = owner
        End Sub

        ''' <summary>
        ''' Only AddRange sets a shape's owner here, so a shape added with Add draws but never
        ''' triggers a repaint.
        ''' </summary>
        Public Sub AddRange(ByVal shapes() As Shape)
            For Each s As Shape In shapes
                s.Owner = mOwner
                Add(s)
            Next
            mOwner.Invalidate()
        End Sub
    End Class

    Public Class ShapeContainer
        Inherits UserControl
        Public ReadOnly Property Shapes As New ShapeCollection(Me)

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            For Each s As Shape In Shapes
                s.Draw(e.Graphics)
            Next
        End Sub
    End Class
End Namespace
