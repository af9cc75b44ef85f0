''' <summary>
''' User control that paints groups of shapes. The constructor turns on user painting, double
''' buffering, redraw on resize and a transparent background before InitializeComponent runs.
''' DrawGrpDataArray expects an ArrayList whose items are DBase arrays. Each array is merged into
''' one path and drawn in a single call, using the tool of its last non-Nothing element.
''' </summary>
Public Class ucGraph

    Public Sub New()

        Me.SetStyle(ControlStyles.SupportsTransparentBackColor, True)
        Me.SetStyle(ControlStyles.UserPaint, True)
        Me.SetStyle(ControlStyles.ResizeRedraw, True)
        Me.SetStyle(ControlStyles.DoubleBuffer, True)
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)

        Me.BackColor = Color.Transparent

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
    End Sub

    Private Sub ucGraph_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint

    End Sub

    Protected Sub DrawGrpDataArray(ByRef gr As Graphics, ByRef gArray As ArrayList, Optional rtx As Single = 1, Optional rty As Single = 1)
        Dim fDwGo As Boolean = False
        Dim drwPrv As Object
        drwPrv = Nothing

        Dim gp As Drawing2D.GraphicsPath = New Drawing2D.GraphicsPath

        ' Every item must be a DBase array. Any other item type throws InvalidCastException when
        ' the loop reaches it.
        For Each arElec As DBase() In gArray
            For Each el As DBase In arElec
                If el Is Nothing Then Continue For

                el.AddGraphicsPath(gp, rtx, rty)

                If el.DrWay.Equals(drwPrv) Then
                    fDwGo = True
                End If

                drwPrv = el.DrWay
            Next
            fDwGo = True

            If fDwGo Then
                Select Case True
                    Case TypeOf drwPrv Is Pen
                        gr.DrawPath(drwPrv, gp)
                    Case TypeOf drwPrv Is Brush
                        ' Winding fill mode keeps overlapping figures in one group solid instead
                        ' of alternating them into holes.
                        gp.FillMode = Drawing2D.FillMode.Winding
                        gr.FillPath(drwPrv, gp)
                End Select
                drwPrv = Nothing
                fDwGo = True
                ' One path is reused for every group: Reset empties it for the next array, and it
                ' is disposed after the loop.
                gp.Reset()
            End If
        Next
        gp.Dispose()
    End Sub
End Class
