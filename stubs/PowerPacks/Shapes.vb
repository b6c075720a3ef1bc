' Stands in for the Visual Basic Power Packs shapes (Microsoft.VisualBasic.PowerPacks): a
' ShapeContainer control covering its parent that draws its shapes (RectangleShape) at their places.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

Namespace Microsoft.VisualBasic.PowerPacks

    ''' <summary>A shape drawn by the ShapeContainer it belongs to.</summary>
    Public MustInherit Class Shape
        Inherits Component

        Public Property Name As String
        Friend Property Owner As ShapeContainer

        Friend MustOverride Sub Draw(g As Graphics)

        Protected Sub Redraw()
            If Owner IsNot Nothing Then Owner.Invalidate()
        End Sub
    End Class

    ''' <summary>A rectangle outline, placed in the coordinates of the container's parent.</summary>
    Public Class RectangleShape
        Inherits Shape

        Private mLocation As Point
        Private mSize As New Size(75, 23)
        Private mBorderColor As Color = SystemColors.WindowText
        Private mBorderWidth As Integer = 1

        Public Property Location As Point
            Get
                Return mLocation
            End Get
            Set(value As Point)
                mLocation = value
                Redraw()
            End Set
        End Property

        Public Property Size As Size
            Get
                Return mSize
            End Get
            Set(value As Size)
                mSize = value
                Redraw()
            End Set
        End Property

        Public Property BorderColor As Color
            Get
                Return mBorderColor
            End Get
            Set(value As Color)
                mBorderColor = value
                Redraw()
            End Set
        End Property

        Public Property BorderWidth As Integer
            Get
                Return mBorderWidth
            End Get
            Set(value As Integer)
                mBorderWidth = Math.Max(1, value)
                Redraw()
            End Set
        End Property

        ''' <summary>
        ''' Only the outline is drawn in this stub, and the class has no settings for anything else,
        ''' whereas the Power Packs RectangleShape also has fill colour, fill style, back style and
        ''' corner radius settings.
        ''' </summary>
        Friend Overrides Sub Draw(g As Graphics)
            Using pen As New Pen(mBorderColor, mBorderWidth)
                g.DrawRectangle(pen, New Rectangle(mLocation, mSize))
            End Using
        End Sub
    End Class

    Public Class ShapeCollection
        Inherits System.Collections.ObjectModel.Collection(Of Shape)

        Private ReadOnly mOwner As ShapeContainer

        Friend Sub New(owner As ShapeContainer)
            mOwner = owner
        End Sub

        Public Sub AddRange(shapes As Shape())
            For Each s As Shape In shapes
                Add(s)
            Next
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As Shape)
            item.Owner = mOwner
            MyBase.InsertItem(index, item)
            mOwner.Invalidate()
        End Sub

        Protected Overrides Sub SetItem(index As Integer, item As Shape)
            item.Owner = mOwner
            MyBase.SetItem(index, item)
            mOwner.Invalidate()
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            mOwner.Invalidate()
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            mOwner.Invalidate()
        End Sub
    End Class

    ''' <summary>A see-through control filling its parent, on which the shapes are drawn.</summary>
    Public Class ShapeContainer
        Inherits Control

        Public Sub New()
            SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.ResizeRedraw, True)
            BackColor = Color.Transparent
            Dock = DockStyle.Fill
            Shapes = New ShapeCollection(Me)
        End Sub

        Public ReadOnly Property Shapes As ShapeCollection

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            For Each s As Shape In Shapes
                s.Draw(e.Graphics)
            Next
        End Sub
    End Class

End Namespace
