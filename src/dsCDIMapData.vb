''' <summary>
''' Typed data set for the map report: tbCDIMap holds one row per map, and tbValue one row per
''' point, joined by Key.
''' </summary>
Public Class dsCDIMapData
    Inherits DataSet

    ''' <summary>
    ''' Each table is built once with the data set, and the properties return these same instances,
    ''' so rows added through tbCDIMap or tbValue are the rows the data set's Tables collection
    ''' holds.
    ''' </summary>
    Private m_tbCDIMap As New tbCDIMapDataTable
    Private m_tbValue As New tbValueDataTable

    Public Sub New()
        ' The tables are added in the constructor, so a report given this data set finds them by
        ' the names tbCDIMap and tbValue; no DataRelation is set up, so Key values are matched
        ' only by whatever reads the rows.
        MyBase.New("dsCDIMapData")
        Me.Tables.Add(m_tbCDIMap)
        Me.Tables.Add(m_tbValue)
    End Sub

    Public ReadOnly Property tbCDIMap() As tbCDIMapDataTable
        Get
            Return m_tbCDIMap
        End Get
    End Property

    Public ReadOnly Property tbValue() As tbValueDataTable
        Get
            Return m_tbValue
        End Get
    End Property

    Public Class tbCDIMapDataTable
        Inherits DataTable

        Public Sub New()
            MyBase.New("tbCDIMap")
            Me.Columns.Add("Key", GetType(Integer))
            Me.Columns.Add("Name", GetType(String))
            Me.Columns.Add("Flag", GetType(Integer))
            Me.Columns.Add("Species", GetType(String))
            Me.Columns.Add("TeamName", GetType(String))
        End Sub

        ''' <summary>
        ''' NewRow builds its row through this override, so rows from tbCDIMap.NewRow() can be cast
        ''' to tbCDIMapRow; GetRowType must name the same class.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New tbCDIMapRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Type
            Return GetType(tbCDIMapRow)
        End Function
    End Class

    Public Class tbValueDataTable
        Inherits DataTable

        Public Sub New()
            MyBase.New("tbValue")
            Me.Columns.Add("Key", GetType(Integer))
            ' Value is stored as Single, so a point value keeps about seven significant digits.
            Me.Columns.Add("Value", GetType(Single))
            Me.Columns.Add("RPM", GetType(Integer))
        End Sub

        ''' <summary>
        ''' Same pattern as tbCDIMapDataTable: NewRow gives a tbValueRow.
        ''' </summary>
        Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
            Return New tbValueRow(builder)
        End Function

        Protected Overrides Function GetRowType() As Type
            Return GetType(tbValueRow)
        End Function
    End Class

    Public Class tbCDIMapRow
        Inherits DataRow

        Friend Sub New(ByVal builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub

        Public Property Key() As Integer
            Get
                ' The cell is converted on return; a row whose Key was never set holds DBNull, and
                ' reading it throws InvalidCastException instead of giving 0.
                Return Me("Key")
            End Get
            Set(ByVal value As Integer)
                Me("Key") = value
            End Set
        End Property

        Public Property Name() As String
            Get
                ' As with Key, an unset Name is DBNull, and reading it throws rather than giving
                ' Nothing.
                Return Me("Name")
            End Get
            Set(ByVal value As String)
                Me("Name") = value
            End Set
        End Property

        Public Property Flag() As Integer
            Get
                Return Me("Flag")
            End Get
            Set(ByVal value As Integer)
                Me("Flag") = value
            End Set
        End Property

        Public Property Species() As String
            Get
                Return Me("Species")
            End Get
            Set(ByVal value As String)
                Me("Species") = value
            End Set
        End Property

        Public Property TeamName() As String
            Get
                Return Me("TeamName")
            End Get
            Set(ByVal value As String)
                Me("TeamName") = value
            End Set
        End Property
    End Class

    Public Class tbValueRow
        Inherits DataRow

        Friend Sub New(ByVal builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub

        Public Property Key() As Integer
            Get
                Return Me("Key")
            End Get
            Set(ByVal value As Integer)
                Me("Key") = value
            End Set
        End Property

        Public Property Value() As Single
            Get
                ' The cell holds a Single, so the return needs no narrowing; an unset cell still
                ' throws on reading.
                Return Me("Value")
            End Get
            Set(ByVal value As Single)
                Me("Value") = value
            End Set
        End Property

        Public Property RPM() As Integer
            Get
                Return Me("RPM")
            End Get
            Set(ByVal value As Integer)
                Me("RPM") = value
            End Set
        End Property
    End Class

End Class
