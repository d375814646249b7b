' Stand-in for the shapes of the Visual Basic power packs (Microsoft.VisualBasic.PowerPacks
' ShapeContainer / Shape / RectangleShape), written from their callers in src/: the designer files put
' rectangles into a ShapeContainer that covers the form or a panel, and mProcedure.SetGraph,
' SaveSatellite and the report forms read and move them by Left, Top, Width and Height. The container
' draws its rectangles on its parent's surface, under the parent's controls, and stays hidden and
' sizeless itself, so it takes no clicks and hides nothing of the parent.
Namespace Microsoft.VisualBasic.PowerPacks

    Public Enum BackStyle
        Transparent
        Opaque
    End Enum

    Public Class ShapeContainer
        Inherits Control

        Private ReadOnly mShapes As New ShapeCollection(Me)
        Private Host As Control

        Public ReadOnly Property Shapes As ShapeCollection
            Get
                Return mShapes
            End Get
        End Property

        Protected Overrides Sub SetVisibleCore(value As Boolean)
            MyBase.SetVisibleCore(False)
        End Sub

        ''' <summary>Keeps the designer's location but no size: under Mono a child covering its
        ''' parent, even hidden, keeps the parent's Paint from running.</summary>
        Protected Overrides Sub SetBoundsCore(x As Integer, y As Integer, width As Integer, height As Integer, specified As BoundsSpecified)
            MyBase.SetBoundsCore(x, y, 0, 0, specified)
        End Sub

        Protected Overrides Sub OnParentChanged(e As EventArgs)
            If Host IsNot Nothing Then RemoveHandler Host.Paint, AddressOf HostPaint
            Host = Parent
            If Host IsNot Nothing Then
                AddHandler Host.Paint, AddressOf HostPaint
                Host.Invalidate()
            End If
            MyBase.OnParentChanged(e)
        End Sub

        Protected Overrides Sub OnLocationChanged(e As EventArgs)
            If Host IsNot Nothing Then Host.Invalidate()
            MyBase.OnLocationChanged(e)
        End Sub

        ''' <summary>Scales the shapes with the form's controls (the form's font scaling).</summary>
        Protected Overrides Sub ScaleControl(factor As SizeF, specified As BoundsSpecified)
            For Each S As RectangleShape In mShapes
                S.Location = New Point(CInt(S.Left * factor.Width), CInt(S.Top * factor.Height))
                S.Size = New Size(CInt(S.Width * factor.Width), CInt(S.Height * factor.Height))
            Next
            MyBase.ScaleControl(factor, specified)
        End Sub

        Private Sub HostPaint(sender As Object, e As PaintEventArgs)
            e.Graphics.TranslateTransform(Left, Top)
            For Each S As Shape In mShapes
                If S.Visible Then S.Draw(e.Graphics)
            Next
            e.Graphics.TranslateTransform(-Left, -Top)
        End Sub

        ''' <summary>Repaints the part of the parent under Bounds (in container coordinates).</summary>
        Friend Sub Redraw(Bounds As Rectangle)
            If Host Is Nothing Then Exit Sub
            Bounds.Offset(Left, Top)
            Bounds.Inflate(2, 2)
            Host.Invalidate(Bounds)
        End Sub
    End Class

    ''' <summary>The shapes of a container, drawn in the order added.</summary>
    Public Class ShapeCollection
        Inherits System.Collections.ObjectModel.Collection(Of Shape)

        Private ReadOnly Owner As ShapeContainer

        Friend Sub New(Owner As ShapeContainer)
            Me.Owner = Owner
        End Sub

        Public Sub AddRange(Shapes As Shape())
            For Each S As Shape In Shapes
                Add(S)
            Next
        End Sub

        Protected Overrides Sub InsertItem(Index As Integer, Item As Shape)
            MyBase.InsertItem(Index, Item)
            Item.Owner = Owner
            Item.Redraw()
        End Sub
    End Class

    Public MustInherit Class Shape
        Inherits System.ComponentModel.Component

        Private mVisible As Boolean = True
        Friend Owner As ShapeContainer

        Public Property Name As String
        Public Property Enabled As Boolean = True

        Public Property Visible As Boolean
            Get
                Return mVisible
            End Get
            Set(value As Boolean)
                mVisible = value
                Redraw()
            End Set
        End Property

        Friend MustOverride Sub Draw(G As Graphics)
        Friend MustOverride Sub Redraw()
    End Class

    ''' <summary>A rectangle, filled with BackColor when BackStyle is Opaque and outlined in
    ''' BorderColor, with rounded corners of CornerRadius. Like a Graphics rectangle it covers
    ''' Width + 1 by Height + 1 pixels.</summary>
    Public Class RectangleShape
        Inherits Shape

        Private mBounds As Rectangle
        Private mBackColor As Color = SystemColors.Control
        Private mBackStyle As BackStyle
        Private mBorderColor As Color = SystemColors.WindowText
        Private mCornerRadius As Integer

        Public Property Location As Point
            Get
                Return mBounds.Location
            End Get
            Set(value As Point)
                SetBounds(New Rectangle(value, mBounds.Size))
            End Set
        End Property

        Public Property Size As Size
            Get
                Return mBounds.Size
            End Get
            Set(value As Size)
                SetBounds(New Rectangle(mBounds.Location, value))
            End Set
        End Property

        Public Property Left As Integer
            Get
                Return mBounds.X
            End Get
            Set(value As Integer)
                SetBounds(New Rectangle(value, mBounds.Y, mBounds.Width, mBounds.Height))
            End Set
        End Property

        Public Property Top As Integer
            Get
                Return mBounds.Y
            End Get
            Set(value As Integer)
                SetBounds(New Rectangle(mBounds.X, value, mBounds.Width, mBounds.Height))
            End Set
        End Property

        Public Property Width As Integer
            Get
                Return mBounds.Width
            End Get
            Set(value As Integer)
                SetBounds(New Rectangle(mBounds.X, mBounds.Y, value, mBounds.Height))
            End Set
        End Property

        Public Property Height As Integer
            Get
                Return mBounds.Height
            End Get
            Set(value As Integer)
                SetBounds(New Rectangle(mBounds.X, mBounds.Y, mBounds.Width, value))
            End Set
        End Property

        Public Property BackColor As Color
            Get
                Return mBackColor
            End Get
            Set(value As Color)
                mBackColor = value
                Redraw()
            End Set
        End Property

        Public Property BackStyle As BackStyle
            Get
                Return mBackStyle
            End Get
            Set(value As BackStyle)
                mBackStyle = value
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

        Public Property CornerRadius As Integer
            Get
                Return mCornerRadius
            End Get
            Set(value As Integer)
                mCornerRadius = value
                Redraw()
            End Set
        End Property

        Private Sub SetBounds(Bounds As Rectangle)
            Redraw()
            mBounds = Bounds
            Redraw()
        End Sub

        Friend Overrides Sub Redraw()
            If Owner IsNot Nothing Then Owner.Redraw(mBounds)
        End Sub

        Friend Overrides Sub Draw(G As Graphics)
            Dim R As Integer = Math.Min(mCornerRadius, Math.Min(mBounds.Width, mBounds.Height) \ 2)
            Using Path As New Drawing2D.GraphicsPath
                If R > 0 Then
                    Dim D As Integer = 2 * R
                    With mBounds
                        Path.AddArc(.Left, .Top, D, D, 180, 90)
                        Path.AddArc(.Right - D, .Top, D, D, 270, 90)
                        Path.AddArc(.Right - D, .Bottom - D, D, D, 0, 90)
                        Path.AddArc(.Left, .Bottom - D, D, D, 90, 90)
                    End With
                    Path.CloseFigure()
                Else
                    Path.AddRectangle(mBounds)
                End If
                If mBackStyle = BackStyle.Opaque Then
                    Using B As New SolidBrush(mBackColor)
                        G.FillPath(B, Path)
                    End Using
                End If
                Using P As New Pen(mBorderColor)
                    G.DrawPath(P, Path)
                End Using
            End Using
        End Sub
    End Class

End Namespace
