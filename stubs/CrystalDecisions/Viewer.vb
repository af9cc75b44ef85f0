' Stand-in for the report viewer: it shows the report's data source as plain text, one table row
' a line, on the single tab page of a PageView.
Namespace Global.CrystalDecisions.Windows.Forms

    Public Class CrystalReportViewer
        Inherits UserControl

        Private m_PageView As New PageView

        Public Sub New()
            m_PageView.Dock = DockStyle.Fill
            Me.Controls.Add(m_PageView)
        End Sub

        Public Property ReportSource() As Object
        Public Property ActiveViewIndex() As Integer
        Public Property DisplayGroupTree() As Boolean
        Public Property DisplayStatusBar() As Boolean
        Public Property SelectionFormula() As String
        Public Property ShowGotoPageButton() As Boolean
        Public Property ShowPageNavigateButtons() As Boolean
        Public Property ShowRefreshButton() As Boolean
        Public Property ViewTimeSelectionFormula() As String

        Public Sub RefreshReport()
            Dim lines As New List(Of String)
            Dim rpt = TryCast(ReportSource, CrystalDecisions.CrystalReports.Engine.ReportDocument)
            Dim ds = If(rpt Is Nothing, Nothing, TryCast(rpt.DataSource, DataSet))
            If ds IsNot Nothing Then
                For Each tb As DataTable In ds.Tables
                    lines.Add("[" & tb.TableName & "]")
                    For Each row As DataRow In tb.Rows
                        lines.Add(String.Join(vbTab, row.ItemArray))
                    Next
                Next
            End If
            m_PageView.Page.Lines = lines.ToArray()
        End Sub

        ''' <summary>
        ''' The plain text page has one size, so every zoom level shows it as it is.
        ''' </summary>
        Public Sub Zoom(ByVal zoomLevel As Integer)
        End Sub
    End Class

    Public Class PageView
        Inherits Control

        Friend Page As New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Both, .Dock = DockStyle.Fill}

        Public Sub New()
            Dim tab As New TabControl With {.Dock = DockStyle.Fill}
            tab.TabPages.Add(New TabPage())
            tab.TabPages(0).Controls.Add(Page)
            Me.Controls.Add(tab)
        End Sub
    End Class

End Namespace
