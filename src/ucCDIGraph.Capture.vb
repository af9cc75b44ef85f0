Option Explicit On

Partial Public Class ucCDIGraph

    ''' <summary>
    ''' A left-button press on a point of Map starts a drag of that point.
    ''' </summary>
    Private Sub ucCDIGraph_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        If e.Button = Windows.Forms.MouseButtons.Left Then
            m_CapIndex = CheckPoint(e.Location)
            If m_CapIndex <> -1 Then
                m_CapValue = ScaleToUnit(AxisToPoint(e.Location))
                Me.Invalidate()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Raises Changed with the dragged point's own RPM and the pointer's degrees. A handler that
    ''' sets Handled refuses the value, and m_CapValue keeps the last accepted one. Returns False
    ''' when no point is dragged or the value is refused.
    ''' </summary>
    Private Function CaptureMouseAxis(ByVal e As System.Windows.Forms.MouseEventArgs, ByVal sts As CDIGrpSts) As Boolean

        If m_CapIndex = -1 Then
            Return False
        End If

        Dim pt As PointF = ScaleToUnit(AxisToPoint(e.Location))
        Dim ax As New CDIMap.Axis(m_Map1.Items(m_CapIndex).Category, pt.Y)

        m_Cancel = False
        RaiseEvent Changed(Me, New GraphEventArgs(sts, "", ax))
        If m_Cancel Then
            Return False
        End If

        m_CapValue = pt
        Return True

    End Function

End Class
