' Defines drawable shapes (text, line, elliptical arc, and box with optional rounded corners) that
' each add their outline to a shared GraphicsPath. Every coordinate is multiplied by separate x
' and y ratios through CvtPointF. Each shape holds either a pen for stroking or a brush for
' filling, and DrWay reports which one to use. A caller creates one path, calls AddGraphicsPath on
' each shape in turn, then strokes or fills the path with a DrWay value. GraphEventArgs carries a
' status code, a message and an attached object to event handlers.
Imports System.Drawing.Drawing2D

''' <summary>
''' Common base for all shapes. It holds the drawing tool, and its AddGraphicsPath does nothing, so
''' a plain DBase contributes no geometry.
''' </summary>
Public Class DBase
    ''' <summary>
    ''' Read only by DSquare. Use scales both corners of the box. NoUse scales only the centre and
    ''' keeps the original width and height.
    ''' </summary>
    Enum ScaleFlag
        NoUse = 0
        Use
    End Enum

    ''' <summary>
    ''' Declared Friend so subclass constructors can assign them directly. Each tool-taking
    ''' constructor sets just one of the two, leaving the other Nothing.
    ''' </summary>
    Friend m_brush As Brush = Nothing
    Friend m_pen As Pen = Nothing


    ''' <summary>
    ''' rtx and rty multiply x and y coordinates independently, and the default of 1 leaves them
    ''' unchanged. Overrides append figures to the caller's path instead of creating a new one.
    ''' </summary>
    Public Overridable Sub AddGraphicsPath(ByRef gp As GraphicsPath, Optional rtx As Single = 1, Optional rty As Single = 1)
    End Sub

    ''' <summary>
    ''' Scales about the origin with no offset. For example, (10, 20) with rtx 2 and rty 0.5 gives
    ''' (20, 10).
    ''' </summary>
    Public Shared Function CvtPointF(p1x As Single, p1y As Single, rtx As Single, rty As Single) As PointF
        Return New PointF(p1x * rtx, p1y * rty)
    End Function

    Public Shared Function CvtPointF(pt As PointF, rtx As Single, rty As Single) As PointF
        Return New PointF(pt.X * rtx, pt.Y * rty)
    End Function

    Public Property Brush As Brush
        Get
            Return m_brush
        End Get
        Set(ByVal value As Brush)
            m_brush = value
        End Set
    End Property

    Public Property Pen As Pen
        Get
            Return m_pen
        End Get
        Set(ByVal value As Pen)
            m_pen = value
        End Set
    End Property

    ''' <summary>
    ''' A brush wins when both tools are set, a pen is returned when only it is set, and Nothing is
    ''' returned when neither is set. Callers test the runtime type to choose between DrawPath and
    ''' FillPath.
    ''' </summary>
    Public ReadOnly Property DrWay As Object
        Get
            If m_brush Is Nothing Then
                Return m_pen
            End If
            Return m_brush
        End Get
    End Property
End Class

''' <summary>
''' Text whose glyph outlines are placed with their layout origin at m_p1.
''' </summary>
Public Class DString : Inherits DBase
    Private m_p1 As PointF
    Private m_text As String, m_family As FontFamily
    ''' <summary>
    ''' The style integer goes straight to GraphicsPath.AddString as FontStyle bits, and m_size is
    ''' the em size in path units.
    ''' </summary>
    Private m_style As Integer
    Private m_size As Single

    Public Sub New()
    End Sub

    ''' <summary>
    ''' The pen is stored as a reference, not copied, so later changes to that Pen object show up in
    ''' the next drawing.
    ''' </summary>
    Sub New(p1 As PointF, text As String, family As FontFamily, style As Integer, size As Single, ByRef pen As Pen)
        m_p1 = p1
        m_text = text
        m_family = family
        m_style = style
        m_size = size
        m_pen = pen
    End Sub

    Sub New(p1 As PointF, text As String, family As FontFamily, style As Integer, size As Single, ByRef brush As Brush)
        m_p1 = p1
        m_text = text
        m_family = family
        m_style = style
        m_size = size
        m_brush = brush
    End Sub

    Sub New(p1x As Single, p1y As Single, text As String, family As FontFamily, style As Integer, size As Single, ByRef pen As Pen)
        m_p1.X = p1x
        m_p1.Y = p1y
        m_text = text
        m_family = family
        m_style = style
        m_size = size
        m_pen = pen
    End Sub

    Sub New(p1x As Single, p1y As Single, text As String, family As FontFamily, style As Integer, size As Single, ByRef brush As Brush)
        m_p1.X = p1x
        m_p1.Y = p1y
        m_text = text
        m_family = family
        m_style = style
        m_size = size
        m_brush = brush
    End Sub

    ''' <summary>
    ''' Only the anchor point is scaled. m_size is not multiplied by rtx or rty, so the glyphs keep
    ''' the same size when the ratios change.
    ''' </summary>
    Public Overrides Sub AddGraphicsPath(ByRef gp As GraphicsPath, Optional rtx As Single = 1, Optional rty As Single = 1)
        gp.AddString(m_text, m_family, m_style, m_size, CvtPointF(m_p1, rtx, rty), StringFormat.GenericDefault)
    End Sub


    Public Property P1 As PointF
        Get
            Return m_p1
        End Get
        Set(ByVal value As PointF)
            m_p1 = value
        End Set
    End Property

    Public Property Text As String
        Get
            Return m_text
        End Get
        Set(ByVal value As String)
            m_text = value
        End Set
    End Property

    Public Property Family As FontFamily
        Get
            Return m_family
        End Get
        Set(ByVal value As FontFamily)
            m_family = value
        End Set
    End Property

    Public Property Style As Integer
        Get
            Return m_style
        End Get
        Set(ByVal value As Integer)
            m_style = value
        End Set
    End Property

    Public Property Size As Single
        Get
            Return m_size
        End Get
        Set(ByVal value As Single)
            m_size = value
        End Set
    End Property
End Class


''' <summary>
''' Straight segment from m_p1 to m_p2.
''' </summary>
Public Class DLine : Inherits DBase
    Private m_p1, m_p2 As PointF

    Public Sub New()
    End Sub

    Sub New(p1 As PointF, p2 As PointF, ByRef pen As Pen)
        m_p1 = p1
        m_p2 = p2
        m_pen = pen
    End Sub

    Sub New(p1 As PointF, p2 As PointF, ByRef brush As Brush)
        m_p1 = p1
        m_p2 = p2
        m_brush = brush
    End Sub

    Sub New(p1x As Single, p1y As Single, p2x As Single, p2y As Single, ByRef pen As Pen)
        m_p1.X = p1x
        m_p1.Y = p1y
        m_p2.X = p2x
        m_p2.Y = p2y
        m_pen = pen
    End Sub

    Sub New(p1x As Single, p1y As Single, p2x As Single, p2y As Single, ByRef brush As Brush)
        m_p1.X = p1x
        m_p1.Y = p1y
        m_p2.X = p2x
        m_p2.Y = p2y
        m_brush = brush
    End Sub

    Public Overrides Sub AddGraphicsPath(ByRef gp As GraphicsPath, Optional rtx As Single = 1, Optional rty As Single = 1)
        ' Starting a new figure keeps this line from being joined to the last point of whatever
        ' shape was added to the path before it.
        gp.StartFigure()
        gp.AddLine(CvtPointF(m_p1, rtx, rty), CvtPointF(m_p2, rtx, rty))
    End Sub


    Public Property P1 As PointF
        Get
            Return m_p1
        End Get
        Set(ByVal value As PointF)
            m_p1 = value
        End Set
    End Property

    Public Property P2 As PointF
        Get
            Return m_p2
        End Get
        Set(ByVal value As PointF)
            m_p2 = value
        End Set
    End Property
End Class

''' <summary>
''' Part of the ellipse that fits m_r1. It starts at angle m_a1 and sweeps m_a2 degrees, measured
''' clockwise from the x axis as GDI+ does.
''' </summary>
Public Class DArc : Inherits DBase
    Private m_r1 As RectangleF
    Private m_a1, m_a2 As Single

    Public Sub New()
    End Sub

    Sub New(p1 As PointF, w As Single, h As Single, a1 As Single, a2 As Single, ByRef pen As Pen)
        m_r1.X = p1.X
        m_r1.Y = p1.Y
        m_r1.Width = w
        m_r1.Height = h
        m_a1 = a1
        m_a2 = a2
        m_pen = pen
    End Sub

    Sub New(p1 As PointF, w As Single, h As Single, a1 As Single, a2 As Single, ByRef brush As Brush)
        m_r1.X = p1.X
        m_r1.Y = p1.Y
        m_r1.Width = w
        m_r1.Height = h
        m_a1 = a1
        m_a2 = a2
        m_brush = brush
    End Sub

    Sub New(p1x As Single, p1y As Single, ByVal w As Single, ByVal h As Single, a1 As Single, ByRef a2 As Single, pen As Pen)
        m_r1.X = p1x
        m_r1.Y = p1y
        m_r1.Width = w
        m_r1.Height = h
        m_a1 = a1
        m_a2 = a2
        m_pen = pen
    End Sub

    Sub New(p1x As Single, p1y As Single, w As Single, h As Single, a1 As Single, ByRef a2 As Single, brush As Brush)
        m_r1.X = p1x
        m_r1.Y = p1y
        m_r1.Width = w
        m_r1.Height = h
        m_a1 = a1
        m_a2 = a2
        m_brush = brush
    End Sub

    Public Overrides Sub AddGraphicsPath(ByRef gp As GraphicsPath, Optional rtx As Single = 1, Optional rty As Single = 1)
        ' The corners are scaled, not the size, so the width becomes (Right - Left) * rtx. For
        ' example, X 10 and Width 40 with rtx 2 give a left edge of 20, a right edge of 100 and a
        ' width of 80.
        Dim rpt0 As PointF = CvtPointF(m_r1.Left, m_r1.Top, rtx, rty)
        Dim rpt1 As PointF = CvtPointF(m_r1.Right, m_r1.Bottom, rtx, rty)
        gp.StartFigure()
        gp.AddArc(rpt0.X, rpt0.Y, rpt1.X - rpt0.X, rpt1.Y - rpt0.Y, m_a1, m_a2)
    End Sub

    Public Property R1 As RectangleF
        Get
            Return m_r1
        End Get
        Set(ByVal value As RectangleF)
            m_r1 = value
        End Set
    End Property

    Public Property A1 As Single
        Get
            Return m_a1
        End Get
        Set(ByVal value As Single)
            m_a1 = value
        End Set
    End Property

    Public Property A2 As Single
        Get
            Return m_a2
        End Get
        Set(ByVal value As Single)
            m_a2 = value
        End Set
    End Property

    ''' <summary>
    ''' P1 and Size are rebuilt from m_r1 on each read, so they follow any change made through R1.
    ''' </summary>
    Public ReadOnly Property P1 As PointF
        Get
            Return New PointF(m_r1.X, m_r1.Y)
        End Get
    End Property

    Public ReadOnly Property Size As SizeF
        Get
            Return New SizeF(m_r1.Width, m_r1.Height)
        End Get
    End Property
End Class

''' <summary>
''' Box given by m_r1, drawn with rounded corners when m_rd is non-empty.
''' </summary>
Public Class DSquare : Inherits DBase
    Private m_r1 As RectangleF
    ''' <summary>
    ''' Width and height of the ellipse used for each corner. This size is never multiplied by rtx
    ''' or rty.
    ''' </summary>
    Private m_rd As SizeF
    ''' <summary>
    ''' Every constructor that takes this value defaults it to Use.
    ''' </summary>
    Private m_sc As ScaleFlag

    Public Sub New()
    End Sub

    Sub New(r1 As RectangleF, rsz As SizeF, ByRef pen As Pen, Optional sc As ScaleFlag = ScaleFlag.Use)
        m_r1 = r1
        m_rd = rsz
        m_pen = pen
        m_sc = sc
    End Sub

    Sub New(r1 As RectangleF, rsz As SizeF, ByRef brush As Brush, Optional sc As ScaleFlag = ScaleFlag.Use)
        m_r1 = r1
        m_rd = rsz
        m_brush = brush
        m_sc = sc
    End Sub

    Sub New(p1x As Single, p1y As Single, w As Single, h As Single, rw As Single, rh As Single, ByRef brush As Brush, Optional sc As ScaleFlag = ScaleFlag.Use)
        m_r1 = New RectangleF(p1x, p1y, w, h)
        m_rd = New SizeF(rw, rh)
        m_brush = brush
        m_sc = sc
    End Sub

    Sub New(p1 As PointF, sz As SizeF, rsz As SizeF, ByRef pen As Pen, Optional sc As ScaleFlag = ScaleFlag.Use)
        m_r1 = New RectangleF(p1, sz)
        m_rd = rsz
        m_pen = pen
        m_sc = sc
    End Sub

    Sub New(p1 As PointF, sz As SizeF, rsz As SizeF, ByRef brush As Brush, Optional sc As ScaleFlag = ScaleFlag.Use)
        m_r1 = New RectangleF(p1, sz)
        m_rd = rsz
        m_brush = brush
        m_sc = sc
    End Sub

    Public Overrides Sub AddGraphicsPath(ByRef gp As GraphicsPath, Optional rtx As Single = 1, Optional rty As Single = 1)
        ' After the Select, rpt0 holds the scaled top-left corner and rpt1 holds the scaled
        ' bottom-right corner.
        Dim rpt0, rpt1 As PointF

        gp.StartFigure()
        Select Case m_sc
            Case ScaleFlag.NoUse
                ' For example, with R1 (10, 20, 40, 30) and ratios 2 and 2, the centre (30, 35)
                ' becomes (60, 70), which gives rpt0 (40, 55) and rpt1 (80, 85): the box moves but
                ' keeps its 40 by 30 size.
                Dim rpt = New PointF(m_r1.X + m_r1.Width / 2, m_r1.Y + m_r1.Height / 2)
                rpt = CvtPointF(rpt.X, rpt.Y, rtx, rty)
                rpt0 = New PointF(rpt.X - m_r1.Width / 2, rpt.Y - m_r1.Height / 2)
                rpt1 = New PointF(rpt.X + m_r1.Width / 2, rpt.Y + m_r1.Height / 2)
            ' With the same R1 and ratios, rpt0 becomes (20, 40) and rpt1 becomes (100, 100), so
            ' the box doubles in size.
            Case ScaleFlag.Use
                rpt0 = CvtPointF(m_r1.Left, m_r1.Top, rtx, rty)
                rpt1 = CvtPointF(m_r1.Right, m_r1.Bottom, rtx, rty)
        End Select

        ' IsEmpty is true only when both width and height are zero. In the rounded branch the four
        ' corner arcs sit in one open figure, so GDI+ joins consecutive arcs with straight edges.
        ' Repeating the top-right arc at the end adds the final top edge back to the starting
        ' corner.
        If m_rd.IsEmpty Then
            '四角
            gp.AddLine(rpt0.X, rpt0.Y, rpt1.X, rpt0.Y)
            gp.AddLine(rpt1.X, rpt1.Y, rpt0.X, rpt1.Y)
            gp.AddLine(rpt0.X, rpt0.Y, rpt1.X, rpt0.Y)
        Else
            '上
            gp.AddArc(rpt1.X - m_rd.Width, rpt0.Y, m_rd.Width, m_rd.Height, 270, 90)
            '右
            gp.AddArc(rpt1.X - m_rd.Width, rpt1.Y - m_rd.Height, m_rd.Width, m_rd.Height, 0, 90)
            '下
            gp.AddArc(rpt0.X, rpt1.Y - m_rd.Height, m_rd.Width, m_rd.Height, 90, 90)
            '左
            gp.AddArc(rpt0.X, rpt0.Y, m_rd.Width, m_rd.Height, 180, 90)
            '再上
            gp.AddArc(rpt1.X - m_rd.Width, rpt0.Y, m_rd.Width, m_rd.Height, 270, 90)
        End If
    End Sub

    Public Property R1 As RectangleF
        Get
            Return m_r1
        End Get
        Set(ByVal value As RectangleF)
            m_r1 = value
        End Set
    End Property

    ''' <summary>
    ''' Exposes the corner ellipse size m_rd.
    ''' </summary>
    Public Property SzR As SizeF
        Get
            Return m_rd
        End Get
        Set(ByVal value As SizeF)
            m_rd = value
        End Set
    End Property
End Class

''' <summary>
''' Status and Message are fixed when the object is created, while Object can be replaced by
''' handlers.
''' </summary>
Public Class GraphEventArgs : Inherits EventArgs

    Private m_Status As Integer
    Private m_Message As String
    Private m_Obj As Object
    Public Sub New(sts As Integer, mes As String, Optional ByRef obj As Object = Nothing)
        m_Status = sts
        m_Message = mes
        m_Obj = obj
    End Sub

    Public ReadOnly Property Status As Integer
        Get
            Return m_Status
        End Get
    End Property

    Public ReadOnly Property Message As String
        Get
            Return m_Message
        End Get
    End Property

    Public Property [Object] As Object
        Get
            Return m_Obj
        End Get
        Set(ByVal value As Object)
            m_Obj = value
        End Set
    End Property
End Class
