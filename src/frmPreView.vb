''' <summary>
''' Shows a Crystal Reports preview of one CDI map. On Load, the held map, species and team name
''' become a dsCDIMapData bound to a crCDIMap2 report. The form then takes its owner's bounds and
''' renames the viewer's first tab. Set the map through a constructor or CDIMapData before Load,
''' because the report is built only there.
''' </summary>
Public Class frmPreView
    Private m_CDIMap As CDIMap
    Private m_Species As String
    Private m_TeamName As String

    Public Sub New()

        ' Without arguments the form still gets a map, but species and team name stay Nothing when
        ' passed to ToDataSet.
        m_CDIMap = New CDIMap

        ' この呼び出しは デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
    End Sub

    Public Sub New(ByVal CDIMapData As CDIMap, Optional ByVal spc As String = "", Optional ByVal team As String = "")

        m_CDIMap = CDIMapData
        m_Species = spc
        m_TeamName = team

        ' この呼び出しは デザイナで必要です。
        InitializeComponent()

    End Sub

    Private Sub frmPreView_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim ds As dsCDIMapData
        Dim rpt As CrystalDecisions.CrystalReports.Engine.ReportClass

        ds = m_CDIMap.ToDataSet(m_Species, m_TeamName)
        rpt = New crCDIMap2
        rpt.SetDataSource(ds)

        rpt.PrintOptions.PaperSize = CrystalDecisions.Shared.PaperSize.PaperA4
        CrystalReportViewer1.ReportSource = rpt
        CrystalReportViewer1.RefreshReport()

        ' Only an owned form is moved and sized onto its owner; an unowned one keeps its designer
        ' bounds.
        If Not Me.Owner Is Nothing Then
            With Me.Owner
                Me.Top = .Top
                Me.Left = .Left
                Me.Width = .Width
                Me.Height = .Height
            End With
        End If

        CrystalReportViewer1.Zoom(1)

        SetTabText("CDI Map Report")
    End Sub

    Private Sub SetTabText(ByVal newText As String)
        Dim a As Object
        Dim c As Object
        ' Finds the viewer's inner controls by type name, and c is reached late-bound as Object.
        ' The tab is renamed only if a PageView holding a TabControl exists; otherwise nothing
        ' changes.
        For Each c In CrystalReportViewer1.Controls

            If c.GetType.Name = "PageView" Then

                For Each a In c.Controls

                    If a.GetType.Name = "TabControl" Then

                        CType(a, TabControl).TabPages(0).Text = newText

                    End If

                Next

            End If

        Next

    End Sub

    Public Property CDIMapData() As CDIMap
        Get
            Return m_CDIMap
        End Get
        Set(ByVal value As CDIMap)
            m_CDIMap = value
        End Set
    End Property

End Class
