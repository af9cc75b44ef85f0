' Draws a chart of one or two maps, plotting each item's Value against its Category with RPM on
' the X axis and BTDC on the Y axis, and handles mouse picking of points on the first map. Three
' coordinate spaces are used: data units (the Category/Value ranges), a fixed 110 x 70 scale grid,
' and control pixels inside the margins. UnitToScale and ScaleToUnit convert between data units
' and the scale grid, and PointToAxis and AxisToPoint convert between the scale grid and pixels.
' Paint calls DrawChart, which draws background, grid, labels, titles, legend and series in that
' order, each step resetting the Graphics transform. m_CapIndex and m_CapValue hold the point
' being dragged between mouse events, and DrawSeries redraws its neighbouring segments.
Option Explicit On

Imports System.Drawing.Drawing2D

Partial Public Class ucCDIGraph
    Inherits ucGraph

    ''' <summary>
    ''' Mouse phase passed to CaptureMouseAxis: the MouseMove handler passes MouseMove and the
    ''' MouseUp handler passes MouseUp.
    ''' </summary>
    Enum CDIGrpSts
        NotSpecify = 0
        MouseMove
        MouseDown
        MouseUp
    End Enum


    ''' <summary>
    ''' BWidth x BHeight is the base size of the background square, stretched to the whole control
    ''' by DrawChartArea; FSizeX x FSizeY is the plot size in scale units, 110 wide by 70 high.
    ''' </summary>
    Private Const BWidth = 190.0!
    Private Const BHeight = 120.0!
    Private Const FSizeX = 110.0!
    Private Const FSizeY = 70.0!

    ''' <summary>
    ''' Pixel margins around the plot area.
    ''' </summary>
    Private Const FSpcT = 20.0!
    Private Const FSpcL = 40.0!
    Private Const FSpcR = 40.0!
    Private Const FSpcB = 30.0!

    ''' <summary>
    ''' Data-unit range of the axes; UnitToScale maps Min..Max onto 0..FSizeX or 0..FSizeY, so Max
    ''' must differ from Min.
    ''' </summary>
    Private m_CategoryMin As Single     'unit value
    Private m_CategoryMax As Single
    Private m_ValueMin As Single
    Private m_ValueMax As Single

    Private m_Map1 As CDIMap
    Private m_Map2 As CDIMap
    ''' <summary>
    ''' Index into m_Map1.Items of the point being dragged, or -1 when none is captured; the MouseUp
    ''' handler sets it back to -1.
    ''' </summary>
    Private m_CapIndex As Integer = -1
    ''' <summary>
    ''' Captured point in data units: Y is the value shown while dragging and X positions the value
    ''' label.
    ''' </summary>
    Private m_CapValue As PointF

    Private m_Cancel As Boolean

    Public Event Changed(ByVal sender As Object, ByVal e As GraphEventArgs)

    ''' <summary>
    ''' These ranges match the hard-coded label strings (4000..15000 and 15..45) placed at fixed
    ''' scale positions, so the labels are only correct for these values.
    ''' </summary>
    Public Sub New()
        m_CategoryMin = 4000.0!
        m_CategoryMax = 15000.0!
        m_ValueMin = 15.0!
        m_ValueMax = 50.0!

        ' Wires the MouseDown handler by hand, while MouseMove, MouseUp and Paint are bound with
        ' Handles clauses.
        AddHandler Me.MouseDown, AddressOf ucCDIGraph_MouseDown
    End Sub

#Region "--- Property ---"


    ''' <summary>
    ''' Font fields are declared before the label arrays below, because field initializers run in
    ''' declaration order and those arrays read these fields when they are built.
    ''' </summary>
    Private m_FFamily As FontFamily = FontFamily.GenericSansSerif
    Private m_FStyle As Integer = FontStyle.Regular
    Private m_FSize As Single = 11

    ''' <summary>
    ''' Pens and brushes are set before m_LegendMp and m_LegendMpC are built, so the legend lines
    ''' take the same colours as the series they describe.
    ''' </summary>
    Private m_CapPen As Pen = Pens.DarkCyan
    Private m_MapPen As Pen = Pens.Red
    Private m_MapBrush As Brush = Brushes.Red

    Private m_MapCPen As Pen = Pens.Blue
    Private m_MapCBrush As Brush = Brushes.Blue

#End Region
#Region "--- Mouse Events ---"

    Private Sub ucCDIGraph_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        ' Plot area in pixels, grown by 10 px on each side. For example, a 520 x 330 control gives
        ' (40,20,440,280), which becomes (30,10,460,300).
        Dim rect As New RectangleF(FSpcL, FSpcT, Me.Width - FSpcL - FSpcR, Me.Height - FSpcT - FSpcB)
        rect.Inflate(10, 10)

        ' While CaptureMouseAxis reports a capture update, only a repaint is needed; otherwise the
        ' cursor shows what a click would do.
        If CaptureMouseAxis(e, CDIGrpSts.MouseMove) Then

            Me.Invalidate()

        Else
            ' The cursor is left alone while a point is captured. Over a point of m_Map1 it
            ' becomes a hand, elsewhere in the plot a cross.
            If m_CapIndex = -1 Then
                If rect.Contains(e.Location) Then

                    If -1 = CheckPoint(e.Location) Then
                        Cursor.Current = Cursors.Cross
                    Else
                        Cursor.Current = Cursors.Hand
                    End If

                Else
                    Cursor.Current = Cursors.Default
                End If
            End If
        End If

    End Sub

    Private Sub ucCDIGraph_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp


        If e.Button = Windows.Forms.MouseButtons.Left Then


            ' Gives CaptureMouseAxis the release before the capture is cleared, so it can still
            ' see which point was held.
            CaptureMouseAxis(e, CDIGrpSts.MouseUp)

            m_CapIndex = -1

        End If

        ' Repaints for any button so the capture marker and value label drawn by DrawSeries
        ' disappear.
        Me.Invalidate()

    End Sub

    Private Sub ucCDIGraph_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint

        DrawChart(e.Graphics)

    End Sub

    ''' <summary>
    ''' Pixels per scale unit for each axis. A 520 x 330 control gives (520-40-40)/110 = 4 and
    ''' (330-20-30)/70 = 4. The steps run in painting order, so later layers cover earlier ones.
    ''' </summary>
    Private Function DrawChart(ByRef gr As Graphics) As Boolean


        Dim rtX As Single = (Me.Width - FSpcL - FSpcR) / FSizeX
        Dim rtY As Single = (Me.Height - FSpcT - FSpcB) / FSizeY

        'DrawZoom Mode
        DrawChartArea(gr, Me.Width / BWidth, Me.Height / BHeight)
        DrawGrid(gr, rtX, rtY)
        DrawUnit(gr, rtX, rtY)
        DrawTitle(gr, rtX, rtY)
        DrawLegend(gr, rtX, rtY)
        DrawSeries(gr, rtX, rtY)


    End Function

#End Region
#Region "--- Draw Local Function ---"

    ''' <summary>
    ''' The background uses the base size BWidth x BHeight; DrawChartArea passes Width/BWidth and
    ''' Height/BHeight as ratios so it covers the whole control.
    ''' </summary>
    Private m_DrBack As New ArrayList(New DBase()() {New DBase() { _
                                                        New DSquare(0.0!, 0.0!, BWidth, BHeight, 20.0!, 20.0!, Brushes.Ivory _
                                                                    , DBase.ScaleFlag.Use)}})

    ''' <summary>
    ''' Three groups in scale units: horizontal lines every 10 units (5 degrees), vertical lines
    ''' every 10 units (1000 RPM), and 1-unit ticks at the odd multiples of 5 (every 500 RPM from
    ''' 4500).
    ''' </summary>
    Private m_DrGraphL As New ArrayList(New DBase()() { _
    New DBase() { _
                New DLine(0.0!, 0.0!, FSizeX, 0.0!, Pens.DarkGray) _
                , New DLine(0.0!, 10.0!, FSizeX, 10.0!, Pens.DarkGray) _
                , New DLine(0.0!, 20.0!, FSizeX, 20.0!, Pens.DarkGray) _
                , New DLine(0.0!, 30.0!, FSizeX, 30.0!, Pens.DarkGray) _
                , New DLine(0.0!, 40.0!, FSizeX, 40.0!, Pens.DarkGray) _
                , New DLine(0.0!, 50.0!, FSizeX, 50.0!, Pens.DarkGray) _
                , New DLine(0.0!, 60.0!, FSizeX, 60.0!, Pens.DarkGray) _
                , New DLine(0.0!, FSizeY, FSizeX, FSizeY, Pens.DarkGray)}, _
    New DBase() { _
                New DLine(0.0!, 0.0!, 0.0!, FSizeY, Pens.DarkGray) _
                , New DLine(10.0!, 0.0!, 10.0!, FSizeY, Pens.DarkGray) _
                , New DLine(20.0!, 0.0!, 20.0!, FSizeY, Pens.DarkGray) _
                , New DLine(30.0!, 0.0!, 30.0!, FSizeY, Pens.DarkGray) _
                , New DLine(40.0!, 0.0!, 40.0!, FSizeY, Pens.DarkGray) _
                , New DLine(50.0!, 0.0!, 50.0!, FSizeY, Pens.DarkGray) _
                , New DLine(60.0!, 0.0!, 60.0!, FSizeY, Pens.DarkGray) _
                , New DLine(70.0!, 0.0!, 70.0!, FSizeY, Pens.DarkGray) _
                , New DLine(80.0!, 0.0!, 80.0!, FSizeY, Pens.DarkGray) _
                , New DLine(90.0!, 0.0!, 90.0!, FSizeY, Pens.DarkGray) _
                , New DLine(100.0!, 0.0!, 100.0!, FSizeY, Pens.DarkGray) _
                , New DLine(FSizeX, 0.0!, FSizeX, FSizeY, Pens.DarkGray)}, _
    New DBase() { _
                New DLine(5.0!, 0.0!, 5.0!, 1.0!, Pens.DarkGray) _
                , New DLine(15.0!, 0.0!, 15.0!, 1.0!, Pens.DarkGray) _
                , New DLine(25.0!, 0.0!, 25.0!, 1.0!, Pens.DarkGray) _
                , New DLine(35.0!, 0.0!, 35.0!, 1.0!, Pens.DarkGray) _
                , New DLine(45.0!, 0.0!, 45.0!, 1.0!, Pens.DarkGray) _
                , New DLine(55.0!, 0.0!, 55.0!, 1.0!, Pens.DarkGray) _
                , New DLine(65.0!, 0.0!, 65.0!, 1.0!, Pens.DarkGray) _
                , New DLine(75.0!, 0.0!, 75.0!, 1.0!, Pens.DarkGray) _
                , New DLine(85.0!, 0.0!, 85.0!, 1.0!, Pens.DarkGray) _
                , New DLine(95.0!, 0.0!, 95.0!, 1.0!, Pens.DarkGray) _
                , New DLine(105.0!, 0.0!, 105.0!, 1.0!, Pens.DarkGray)}})


    ''' <summary>
    ''' X labels sit at each vertical grid line (every 10 scale units) with text rising by 1000 per
    ''' line from 4000.
    ''' </summary>
    Private m_DrScaleX As New ArrayList(New DBase()() {New DBase() { _
                                                        New DString(0.0!, 0.0!, "4000", m_FFamily, m_FStyle, m_FSize, Brushes.Black) _
                                                        , New DString(10.0!, 0.0!, "5000", m_FFamily, m_FStyle, m_FSize, Brushes.Black) _
                                                        , New DString(20.0!, 0.0!, "6000", m_FFamily, m_FStyle, m_FSize, Brushes.Black) _
                                                        , New DString(30.0!, 0.0!, "7000", m_FFamily, m_FStyle, m_FSize, Brushes.Black) _
                                                        , New DString(40.0!, 0.0!, "8000", m_FFamily, m_FStyle, m_FSize, Brushes.Black) _
                                                        , New DString(50.0!, 0.0!, "9000", m_FFamily, m_FStyle, m_FSize, Brushes.Black) _
                                                        , New DString(60.0!, 0.0!, "10000", m_FFamily, m_FStyle, m_FSize, Brushes.Black) _
                                                        , New DString(70.0!, 0.0!, "11000", m_FFamily, m_FStyle, m_FSize, Brushes.Black) _
                                                        , New DString(80.0!, 0.0!, "12000", m_FFamily, m_FStyle, m_FSize, Brushes.Black) _
                                                        , New DString(90.0!, 0.0!, "13000", m_FFamily, m_FStyle, m_FSize, Brushes.Black) _
                                                        , New DString(100.0!, 0.0!, "14000", m_FFamily, m_FStyle, m_FSize, Brushes.Black) _
                                                        , New DString(FSizeX, 0.0!, "15000", m_FFamily, m_FStyle, m_FSize, Brushes.Black)}})

    ''' <summary>
    ''' Y labels are drawn without the Y flip used by the grid, so the scale position counts
    ''' downward: "15" at 70 lands at the bottom and "45" at 10 near the top.
    ''' </summary>
    Private m_DrScaleY As New ArrayList(New DBase()() {New DBase() { _
                                                        New DString(0.0!, FSizeY, "15", m_FFamily, m_FStyle, m_FSize, Brushes.Black) _
                                                        , New DString(0.0!, 60.0!, "20", m_FFamily, m_FStyle, m_FSize, Brushes.Black) _
                                                        , New DString(0.0!, 50.0!, "25", m_FFamily, m_FStyle, m_FSize, Brushes.Black) _
                                                        , New DString(0.0!, 40.0!, "30", m_FFamily, m_FStyle, m_FSize, Brushes.Black) _
                                                        , New DString(0.0!, 30.0!, "35", m_FFamily, m_FStyle, m_FSize, Brushes.Black) _
                                                        , New DString(0.0!, 20.0!, "40", m_FFamily, m_FStyle, m_FSize, Brushes.Black) _
                                                        , New DString(0.0!, 10.0!, "45", m_FFamily, m_FStyle, m_FSize, Brushes.Black)}})

    Private m_DrTitleY As New ArrayList(New DBase()() {New DBase() { _
                                                        New DString(0.0!, 0.0!, "BTDC", m_FFamily, m_FStyle, m_FSize, Brushes.Black) _
                                                        }})

    ''' <summary>
    ''' Titles are drawn with ratio 1, so these offsets are in pixels relative to the translation
    ''' set in DrawTitle.
    ''' </summary>
    Private m_DrTitleX As New ArrayList(New DBase()() {New DBase() { _
                                                        New DString(0.0!, -2.0!, "RPM", m_FFamily, m_FStyle, m_FSize, Brushes.Black) _
                                                        }})


    Private m_LegendMp As New ArrayList(New DBase()() {New DBase() { _
                                                        New DString(60.0!, 4, "Original Map", m_FFamily, m_FStyle, m_FSize, Brushes.Black) _
                                                        }, _
        New DBase() { _
                    New DLine(130.0!, 10.0!, 180.0!, 10.0!, m_MapPen) _
        }})

    Private m_LegendMpC As New ArrayList(New DBase()() {New DBase() { _
                                                        New DString(200.0!, 4, "Penetrate Map", m_FFamily, m_FStyle, m_FSize, Brushes.Black) _
                                                        }, _
        New DBase() { _
                    New DLine(280.0!, 10.0!, 330.0!, 10.0!, m_MapCPen) _
        }})

#End Region

#Region "--- Draw Chart ---"

    ''' <summary>
    ''' Anti-aliasing and high-quality pixel offset set here carry over to DrawGrid, which only
    ''' overrides the smoothing mode.
    ''' </summary>
    Private Sub DrawChartArea(ByRef gr As Graphics, Optional ByVal rtX As Single = 1, Optional ByVal rtY As Single = 1)
        gr.SmoothingMode = SmoothingMode.AntiAlias
        gr.PixelOffsetMode = PixelOffsetMode.HighQuality

        DrawGrpDataArray(gr, m_DrBack, rtX, rtY)

    End Sub

    Private Sub DrawGrid(ByRef gr As Graphics, Optional ByVal rtX As Single = 1, Optional ByVal rtY As Single = 1)
        gr.ResetTransform()
        gr.SmoothingMode = SmoothingMode.None

        ' With the default prepend order the translation acts on points first, so scale point
        ' (x,y) lands at pixel (x+FSpcL, Height-FSpcB-y): y = 0 is the bottom margin and y grows
        ' upward.
        gr.ScaleTransform(1.0!, -1.0!)
        gr.TranslateTransform(FSpcL, -1 * (Me.Height - FSpcB))

        DrawGrpDataArray(gr, m_DrGraphL, rtX, rtY)
    End Sub

    Private Sub DrawUnit(ByRef gr As Graphics, Optional ByVal rtX As Single = 1, Optional ByVal rtY As Single = 1)
        gr.ResetTransform()
        gr.SmoothingMode = SmoothingMode.AntiAlias
        ' X labels start 20 px from the left edge and 5 px below the plot bottom, 20 px left of
        ' where the grid starts.
        gr.TranslateTransform(20.0!, Me.Height - FSpcB + 5.0!)
        DrawGrpDataArray(gr, m_DrScaleX, rtX, rtY)

        'Draw Label Left margin

        gr.ResetTransform()
        ' A fresh transform without the flip places the Y labels 10 px from the left and 10 px
        ' down.
        gr.TranslateTransform(10.0!, 10.0!)
        DrawGrpDataArray(gr, m_DrScaleY, rtX, rtY)


    End Sub

    Private Sub DrawTitle(ByRef gr As Graphics, Optional ByVal rtX As Single = 1, Optional ByVal rtY As Single = 1)


        gr.ResetTransform()
        gr.PixelOffsetMode = PixelOffsetMode.HighQuality
        ' The second translation is added to the first, so "RPM" is offset from (Width-40,
        ' Height-10) pixels in total, near the bottom-right corner.
        gr.TranslateTransform(0.0!, FSpcT)
        DrawGrpDataArray(gr, m_DrTitleY, 1, 1)
        gr.TranslateTransform(Me.Width - FSpcL, Me.Height - FSpcB)
        DrawGrpDataArray(gr, m_DrTitleX, 1, 1)


    End Sub

    Private Sub DrawLegend(ByRef gr As Graphics, Optional ByVal rtX As Single = 1, Optional ByVal rtY As Single = 1)

        gr.ResetTransform()
        gr.PixelOffsetMode = PixelOffsetMode.Default
        gr.TranslateTransform(0.0!, 0.0!)

        ' The second map's legend is drawn only when the first map is also set, whereas DrawSeries
        ' draws either series alone.
        If m_Map1 IsNot Nothing Then

            DrawGrpDataArray(gr, m_LegendMp, 1, 1)

            If m_Map2 IsNot Nothing Then
                DrawGrpDataArray(gr, m_LegendMpC, 1, 1)
            End If
        End If


    End Sub

    Private Sub DrawSeries(ByRef gr As Graphics, Optional ByVal rtX As Single = 1, Optional ByVal rtY As Single = 1)

        gr.ResetTransform()
        gr.SmoothingMode = SmoothingMode.None


        gr.SmoothingMode = SmoothingMode.HighQuality
        ' Uses the same flipped transform as DrawGrid, so series points in scale units line up
        ' with the grid.
        gr.ScaleTransform(1.0!, -1.0!)
        gr.TranslateTransform(FSpcL, -1 * (Me.Height - FSpcB))
        ' The second map is drawn first so the first map's line and markers paint over it where
        ' they overlap.
        If m_Map2 IsNot Nothing Then
            DrawSeriesLine(gr, m_Map2, m_MapCPen, m_MapCBrush, rtX, rtY)
        End If
        If m_Map1 IsNot Nothing Then
            DrawSeriesLine(gr, m_Map1, m_MapPen, m_MapBrush, rtX, rtY)
        End If
        gr.SmoothingMode = SmoothingMode.None

        ' The capture overlay always uses m_Map1, the only map that CheckPoint picks points from.
        If m_CapIndex <> -1 Then
            DrawCapturePoint(gr, m_Map1, rtX, rtY)
        End If

    End Sub

#End Region
#Region "--- Local Utility ---"

    ''' <summary>
    ''' Hit test in pixels: each item of m_Map1 is converted to pixels and tested against a 10 x 10
    ''' box centred on lc. The loop returns the first matching index, or -1 when there is no map, no
    ''' items or no hit.
    ''' </summary>
    Private Function CheckPoint(ByVal lc As PointF) As Integer

        Dim rt As Integer = -1

        If m_Map1 Is Nothing Then Return -1
        Dim capRectF As New RectangleF(lc, New SizeF(0.0!, 0.0!))

        capRectF.Inflate(5.0!, 5.0!)

        For i As Integer = 0 To UBound(m_Map1.Items)
            Dim ptVal As PointF = PointToAxis(UnitToScale(m_Map1.Items(i).Category, m_Map1.Items(i).Value))

            If capRectF.Contains(ptVal) Then
                rt = i
                Exit For
            End If

        Next

        Return rt


    End Function


    Private Function DrawSeriesLine(ByRef gr As Graphics, ByRef map As CDIMap, ByVal pen As Pen, ByVal brush As Brush, Optional ByVal rtX As Single = 1, Optional ByVal rtY As Single = 1) As Boolean


        ' Array of UBound+1 slots. The segment loop fills slots 0..n-2 and leaves the last slot
        ' Nothing; an n-point map has n-1 segments.
        Dim drArr As New ArrayList(New DBase()() {New DBase(UBound(map.Items)) {}})

        For i As Integer = 1 To UBound(map.Items)
            Dim s0 As PointF = UnitToScale(map.Items(i - 1).Category, map.Items(i - 1).Value)
            Dim s1 As PointF

            s1 = UnitToScale(map.Items(i).Category, map.Items(i).Value)

            'Line from previous To present

            drArr(0)(i - 1) = New DLine(s0, s1, pen)


        Next

        DrawGrpDataArray(gr, drArr, rtX, rtY)

        ' The same array is reused: every slot is overwritten with a filled 4 x 4 marker offset by
        ' (2,2) from its point, including the last slot left empty by the segment loop.
        For i1 As Integer = 0 To UBound(map.Items)

            Dim s0 As PointF = UnitToScale(map.Items(i1).Category, map.Items(i1).Value)

            drArr(0)(i1) = New DSquare(s0 - New SizeF(2.0, 2.0), New SizeF(4.0, 4.0), Nothing, brush, DBase.ScaleFlag.NoUse)

        Next

        DrawGrpDataArray(gr, drArr, rtX, rtY)


    End Function


    Private Function DrawCapturePoint(ByRef gr As Graphics, ByRef map As CDIMap, Optional ByVal rtX As Single = 1, Optional ByVal rtY As Single = 1) As Boolean

        Dim lc As PointF
        Dim cc As PointF
        Dim rc As PointF

        Dim drArr As New ArrayList(New DBase()() {New DBase(1) {}})
        ' Draws only the segments touching the captured point, moved to the dragged value. Index 0
        ' has just the segment to its right, the last index just the one to its left, and any
        ' other index both.
        Select Case m_CapIndex
            Case -1
                Return False
            Case 0
                cc = UnitToScale(map.Items(m_CapIndex).Category, m_CapValue.Y)
                rc = UnitToScale(map.Items(m_CapIndex + 1).Category, map.Items(m_CapIndex + 1).Value)
                drArr(0)(0) = New DLine(cc, rc, m_CapPen)

            Case UBound(map.Items)
                lc = UnitToScale(map.Items(m_CapIndex - 1).Category, map.Items(m_CapIndex - 1).Value)
                cc = UnitToScale(map.Items(m_CapIndex).Category, m_CapValue.Y)
                drArr(0)(0) = New DLine(lc, cc, m_CapPen)

            Case Else
                lc = UnitToScale(map.Items(m_CapIndex - 1).Category, map.Items(m_CapIndex - 1).Value)
                cc = UnitToScale(map.Items(m_CapIndex).Category, m_CapValue.Y)
                drArr(0)(0) = New DLine(lc, cc, m_CapPen)
                cc = UnitToScale(map.Items(m_CapIndex).Category, m_CapValue.Y)
                rc = UnitToScale(map.Items(m_CapIndex + 1).Category, map.Items(m_CapIndex + 1).Value)
                drArr(0)(1) = New DLine(cc, rc, m_CapPen)

        End Select
        DrawGrpDataArray(gr, drArr, rtX, rtY)

        ' Slot 1 is cleared so the second pass draws only the 8 x 8 outlined marker at the dragged
        ' position.
        drArr(0)(0) = New DSquare(UnitToScale(map.Items(m_CapIndex).Category, m_CapValue.Y) - New SizeF(4.0, 4.0), New SizeF(8.0, 8.0), Nothing, m_CapPen, DBase.ScaleFlag.NoUse)

        drArr(0)(1) = Nothing

        DrawGrpDataArray(gr, drArr, rtX, rtY)

        gr.ScaleTransform(1, 1)
        ' The transform is reset so the value label is positioned and drawn in plain pixels,
        ' unflipped and unscaled.
        gr.ResetTransform()

        Dim cap As New Font(m_FFamily, 8)
        Dim tp As PointF
        tp = PointToAxis(UnitToScale(m_CapValue.X, m_CapValue.Y))
        ' Subtracting (-8, 8) moves the label 8 px right and 8 px up from the point. The value is
        ' shown with one decimal, so 27.36 becomes "27.4".
        tp -= New SizeF(-8.0, 8.0)
        gr.DrawString(m_CapValue.Y.ToString("0.0"), cap, Brushes.DarkGreen, tp)
        cap.Dispose()

        Return True

    End Function


#End Region
#Region "--- Chart Function ---"

    ''' <summary>
    ''' GetPoint X,Y on chart from Scale X,Y
    ''' </summary>
    Private Function AxisToPoint(ByVal ps As PointF) As PointF


        Dim rtX As Single = (Me.Width - FSpcL - FSpcR) / FSizeX
        Dim rtY As Single = (Me.Height - FSpcT - FSpcB) / FSizeY

        Return New PointF((ps.X - FSpcL) / rtX, (Me.Height - FSpcB - ps.Y) / rtY)

    End Function

    ''' <summary>
    ''' CvtPointF applies the pixel-per-unit ratios; then FSpcL is added to X and Y is measured up
    ''' from the bottom margin at Height - FSpcB.
    ''' </summary>
    Private Function PointToAxis(ByVal ps As PointF) As PointF

        Dim rtX As Single = (Me.Width - FSpcL - FSpcR) / FSizeX
        Dim rtY As Single = (Me.Height - FSpcT - FSpcB) / FSizeY

        Dim ll As PointF = DBase.CvtPointF(ps, rtX, rtY)

        Return New PointF(ll.X + FSpcL, Me.Height - FSpcB - ll.Y)

    End Function
    Private Function UnitToScale(ByVal ps As PointF) As PointF
        Return UnitToScale(ps.X, ps.Y)
    End Function

    ''' <summary>
    ''' Linear map from data units to scale units. For example, (9000, 30) gives
    ''' ((9000-4000)*110/11000, (30-15)*70/35) = (50, 30).
    ''' </summary>
    Private Function UnitToScale(ByVal vx As Single, ByVal vy As Single) As PointF

        Return New PointF( _
                        (vx - m_CategoryMin) * FSizeX / (m_CategoryMax - m_CategoryMin) _
                        , (vy - m_ValueMin) * FSizeY / (m_ValueMax - m_ValueMin))

    End Function

    Private Function ScaleToUnit(ByVal ps As PointF) As PointF
        Return ScaleToUnit(ps.X, ps.Y)
    End Function

    ''' <summary>
    ''' Inverse of UnitToScale. Scale point (50,30) gives 50*11000/110+4000 = 9000 and 30*35/70+15 =
    ''' 30.
    ''' </summary>
    Private Function ScaleToUnit(ByVal vx As Single, ByVal vy As Single) As PointF

        Return New PointF( _
                        vx * (m_CategoryMax - m_CategoryMin) / FSizeX + m_CategoryMin _
                        , vy * (m_ValueMax - m_ValueMin) / FSizeY + m_ValueMin)

    End Function


    ''' <summary>
    ''' Public data-unit-to-pixel conversion, using the control's current size for the ratios.
    ''' </summary>
    Public Function GetScaleAxis(ByVal vx As Single, ByVal vy As Single) As PointF
        Return PointToAxis(UnitToScale(vx, vy))
    End Function

    Public Function GetScaleAxis(ByVal ps As PointF) As PointF
        Return PointToAxis(UnitToScale(ps))
    End Function

#End Region

#Region "Data Interface"

    ''' <summary>
    ''' Setting this map enables picking, the capture overlay and the first legend, and repaints the
    ''' control.
    ''' </summary>
    Public Property Map() As CDIMap
        Get
            Return m_Map1
        End Get
        Set(ByVal value As CDIMap)
            m_Map1 = value

            Me.Invalidate()

        End Set
    End Property

    ''' <summary>
    ''' The second map is only drawn, in the blue pen, beneath the first; it is never picked.
    ''' </summary>
    Public Property CpMap() As CDIMap
        Get
            Return m_Map2
        End Get
        Set(ByVal value As CDIMap)
            m_Map2 = value

            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Default indexer over the first map's item values: it reads 0 and ignores writes when no map
    ''' is set, and an index outside Items raises the array's bounds error.
    ''' </summary>
    Default Public Property MapValue(ByVal index As Integer) As Single
        Get
            If m_Map1 Is Nothing Then
                Return 0
            End If

            Return m_Map1.Items(index).Value
        End Get
        Set(ByVal value As Single)
            If m_Map1 IsNot Nothing Then
                m_Map1.Items(index).Value = value
                Me.Invalidate()

            End If
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes m_Cancel directly, with no repaint and no event.
    ''' </summary>
    Public Property Handled() As Boolean
        Get
            Return m_Cancel
        End Get
        Set(ByVal value As Boolean)
            m_Cancel = value

        End Set
    End Property

#End Region

End Class
