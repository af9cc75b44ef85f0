' Stand-in for the report engine: a report holds its data source, print options and sections.
Namespace Global.CrystalDecisions.CrystalReports.Engine

    Public Class ReportDocument
        Inherits System.ComponentModel.Component

        Private m_DataSource As Object
        Private m_PrintOptions As New PrintOptions
        Private m_ReportDefinition As New ReportDefinition

        Public Sub SetDataSource(ByVal dataSet As Object)
            m_DataSource = dataSet
        End Sub

        Public ReadOnly Property DataSource() As Object
            Get
                Return m_DataSource
            End Get
        End Property

        Public ReadOnly Property PrintOptions() As PrintOptions
            Get
                Return m_PrintOptions
            End Get
        End Property

        Public ReadOnly Property ReportDefinition() As ReportDefinition
            Get
                Return m_ReportDefinition
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Base of a report class built into the program, named by its embedded resource.
    ''' </summary>
    Public Class ReportClass
        Inherits ReportDocument

        Public Overridable Property ResourceName() As String
        Public Overridable Property NewGenerator() As Boolean
        Public Overridable Property FullResourceName() As String
    End Class

    Public Class PrintOptions
        Public Property PaperSize() As CrystalDecisions.Shared.PaperSize
    End Class

    ''' <summary>
    ''' The five sections of a plain report: report header, page header, details, report footer
    ''' and page footer.
    ''' </summary>
    Public Class ReportDefinition
        Private m_Sections As New List(Of Section)

        Public Sub New()
            For Each n As String In New String() {"ReportHeader", "PageHeader", "Details", "ReportFooter", "PageFooter"}
                m_Sections.Add(New Section(n))
            Next
        End Sub

        Public ReadOnly Property Sections() As List(Of Section)
            Get
                Return m_Sections
            End Get
        End Property
    End Class

    Public Class Section
        Public Sub New(ByVal name As String)
            Me.Name = name
        End Sub

        Public Property Name() As String
    End Class

End Namespace
