' Stands in for Microsoft.VisualBasic.PowerPacks (VB Power Packs shapes): a container control that paints its line and oval shapes.
Namespace Microsoft.VisualBasic.PowerPacks
    ''' <summary>
    ''' Only two fill styles exist here, whereas the PowerPacks FillStyle enum also has hatch
    ''' patterns.
    ''' </summary>
    Public Enum FillStyle
        Transparent
        Solid
    End Enum

    Public Class ShapeContainer
        Inherits Control
        Public ReadOnly Shapes As New ShapeCollection(Me)
        Public Sub New()
            SetStyle(ControlStyles.SupportsTransparentBackColor Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint, True)
            BackColor = Color.Transparent
        End Sub
        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            e.Graphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
            For Each s In Shapes.Items
                If s.Visible Then s.Draw(e.Graphics)
            Next
        End Sub
    End Class

    Public Class ShapeCollection
        Private ReadOnly owner As ShapeContainer
        Friend ReadOnly Items As New List(Of Shape)
        Friend Sub New(ByVal owner As ShapeContainer)
            Me.owner = owner
        End Sub
        Public Sub AddRange(ByVal shapes As Shape())
            For Each s In shapes
                s.Parent = owner
                Items.Add(s)
            Next
            owner.Invalidate()
        End Sub
    End Class

    Public MustInherit Class Shape
        Friend Parent As ShapeContainer
        Public Name As String
        Private shown As Boolean = True
        Protected Sub Changed()
            If Parent IsNot Nothing Then Parent.Invalidate()
        End Sub
        Public Property Visible As Boolean
            Get
                Return shown
            End Get
            Set(ByVal value As Boolean)
                shown = value : Changed()
            End Set
        End Property
        Friend MustOverride Sub Draw(ByVal g As Graphics)
    End Class

    Public Class LineShape
        Inherits Shape
        Private ReadOnly p(3) As Integer
        Public Property X1 As Integer
            Get
                Return p(0)
            End Get
            Set(ByVal value As Integer)
                p(0) = value : Changed()
            End Set
        End Property
        Public Property Y1 As Integer
            Get
                Return p(1)
            End Get
            Set(ByVal value As Integer)
                p(1) = value : Changed()
            End Set
        End Property
        Public Property X2 As Integer
            Get
                Return p(2)
            End Get
            Set(ByVal value As Integer)
                p(2) = value : Changed()
            End Set
        End Property
        Public Property Y2 As Integer
            Get
                Return p(3)
            End Get
            Set(ByVal value As Integer)
                p(3) = value : Changed()
            End Set
        End Property
        Friend Overrides Sub Draw(ByVal g As Graphics)
            ' The line is always drawn with a black one-pixel pen, whereas the PowerPacks
            ' LineShape draws with its BorderColor and BorderWidth, which this stub lacks.
            g.DrawLine(Pens.Black, p(0), p(1), p(2), p(3))
        End Sub
    End Class

    Public Class OvalShape
        Inherits Shape
        Private fillC As Color = Color.Transparent, fillS As FillStyle, bounds As New Rectangle(0, 0, 75, 23)
        Public Property FillColor As Color
            Get
                Return fillC
            End Get
            Set(ByVal value As Color)
                fillC = value : Changed()
            End Set
        End Property
        Public Property FillStyle As FillStyle
            Get
                Return fillS
            End Get
            Set(ByVal value As FillStyle)
                fillS = value : Changed()
            End Set
        End Property
        Public Property Location As Point
            Get
                Return bounds.Location
            End Get
            Set(ByVal value As Point)
                bounds.Location = value : Changed()
            End Set
        End Property
        Public Property Size As Size
            Get
                Return bounds.Size
            End Get
            Set(ByVal value As Size)
                bounds.Size = value : Changed()
            End Set
        End Property
        Friend Overrides Sub Draw(ByVal g As Graphics)
            If fillS = PowerPacks.FillStyle.Solid Then
                Using b As New SolidBrush(fillC)
                    g.FillEllipse(b, bounds)
                End Using
            End If
            ' The outline is likewise always black here, whereas PowerPacks draws it with the
            ' shape's BorderColor and BorderWidth.
            g.DrawEllipse(Pens.Black, bounds)
        End Sub
    End Class
End Namespace
