''' <summary>
''' Holds one set of device settings: a team name, two map selections, five fixed maps and three
''' original maps, with every array filled by the constructor. CvtTrsData flattens the original
''' maps, selections and team name into carriage-return separated text. CvtRcvData reads text in a
''' longer order that starts with the fixed map values. The public properties serialize as XML
''' elements, while the default indexer reaches only the fixed maps and is kept out of XML. Equals
''' compares all four parts by value.
''' </summary>
<Serializable()> _
Public Class CDIData
    Private m_TeamName As String
    ''' <summary>
    ''' Bounds are upper indexes, so this holds 2 entries, the fixed maps 5 and the original maps 3;
    ''' entries stay Nothing until the constructor fills them.
    ''' </summary>
    Private m_MapSelect() As CDIMapSelect = New CDIMapSelect(1) {}
    Private m_FixedMap() As CDIMap = New CDIMap(4) {}
    Private m_OriginalMap() As CDIMap = New CDIMap(2) {}
    ''' <summary>
    ''' Separator for both the text CvtTrsData builds and the text CvtRcvData parses.
    ''' </summary>
    Private Delimt As Char = vbCr                       ' CR
    Public Enum CDIDataStatus
        NotSpecify
        ErData = -1
    End Enum

    Public Sub New()
        m_TeamName = ""
        For i As Integer = 0 To 1
            m_MapSelect(i) = New CDIMapSelect()
        Next i
        For i As Integer = 0 To 4
            m_FixedMap(i) = New CDIMap()
        Next i
        For i As Integer = 0 To 2
            m_OriginalMap(i) = New CDIMap()
        Next i
    End Sub

    ''' <summary>
    ''' Order is three original names, every original axis value with one decimal, two limits, two
    ''' selections, then the team name, each followed by CR; fixed maps are not included. An
    ''' exception returns the text built so far.
    ''' </summary>
    Public Function CvtTrsData() As String
        Dim sdt As String = ""

        Try
            ' original
            For Each m As CDIMap In m_OriginalMap
                sdt += m.Name
                sdt += Delimt
            Next

            ' original pts.
            For Each m As CDIMap In m_OriginalMap
                For Each c As CDIMap.Axis In m.Items
                    ' Uses the current culture, as does Single.Parse in CvtRcvData.
                    sdt += c.Value.ToString("0.0")
                    sdt += Delimt
                Next
            Next

            ' limit
            For Each msm As CDIMapSelect In m_MapSelect
                sdt += msm.Limit.ToString()
                sdt += Delimt
            Next
            ' select
            For Each msm As CDIMapSelect In m_MapSelect
                sdt += msm.SelectMap.ToString()
                sdt += Delimt
            Next

            ' teamname
            sdt += m_TeamName
            sdt += Delimt

        Catch ex As Exception
        End Try

        Return sdt

    End Function

    ''' <summary>
    ''' Reads every fixed map value, three original names, every original value, two limits, two
    ''' selections, then the team name; later fields are ignored. A missing or unparsable field
    ''' returns ErData, but fields read before it stay overwritten. Success returns NotSpecify.
    ''' </summary>
    Public Function CvtRcvData(ByVal rdt As String) As CDIDataStatus
        Dim ln As Integer = 0
        Dim sif As Integer = 0
        Dim rqst As String()
        Dim rt As CDIDataStatus = CDIDataStatus.NotSpecify

        Try
            rqst = rdt.Split(Delimt)

            ' fixed map
            For Each m As CDIMap In m_FixedMap
                For sif = 0 To UBound(m.Items)
                    m.Items(sif).Value = Single.Parse(rqst(ln))
                    ln += 1
                Next sif
                ' The received text carries no fixed map names, so each map gets this one.
                m.Name = "STD Map"
            Next

            ' original map
            For Each m As CDIMap In m_OriginalMap
                m.Name = rqst(ln)
                ln += 1
            Next

            ' original pts.
            For Each m As CDIMap In m_OriginalMap
                For sif = 0 To UBound(m.Items)
                    m.Items(sif).Value = Single.Parse(rqst(ln))
                    ln += 1
                Next sif
            Next

            ' limit
            For Each msm As CDIMapSelect In m_MapSelect
                msm.Limit = Integer.Parse(rqst(ln))
                ln += 1
            Next

            ' select
            For Each msm As CDIMapSelect In m_MapSelect
                msm.SelectMap = Integer.Parse(rqst(ln))
                ln += 1
            Next

            ' teamname
            m_TeamName = rqst(ln)

        Catch ex As Exception
            rt = CDIDataStatus.ErData
        End Try

        Return rt

    End Function

    ''' <summary>
    ''' Loops over this object's array lengths, so the other object's arrays must be at least as
    ''' long. Using And instead of AndAlso means every element is still compared after a mismatch.
    ''' </summary>
    Public Overrides Function Equals(ByVal obj As Object) As Boolean

        If (obj Is Nothing) OrElse Me.GetType IsNot obj.GetType Then
            Return False
        End If

        Dim mapObj As CDIData = CType(obj, CDIData)
        Dim rt As Boolean

        rt = Me.TeamName = mapObj.TeamName
        For i As Integer = 0 To UBound(Me.MapSelect)
            rt = rt And Me.MapSelect(i).Equals(mapObj.MapSelect(i))
        Next i
        For i As Integer = 0 To UBound(Me.FixedMap)
            rt = rt And Me.FixedMap(i).Equals(mapObj.FixedMap(i))
        Next i
        For i As Integer = 0 To UBound(Me.OriginalMap)
            rt = rt And Me.OriginalMap(i).Equals(mapObj.OriginalMap(i))
        Next i

        Return rt
    End Function

    <Xml.Serialization.XmlElement("TeamName")> _
    Public Property TeamName() As String
        Get
            Return m_TeamName
        End Get
        Set(ByVal value As String)
            m_TeamName = value
        End Set
    End Property

    <Xml.Serialization.XmlElement("MapSelect")> _
    Public Property MapSelect() As CDIMapSelect()
        Get
            Return m_MapSelect
        End Get
        Set(ByVal value As CDIMapSelect())
            m_MapSelect = value
        End Set
    End Property

    ' fixed map
    <Xml.Serialization.XmlElement("FixedMap")> _
    Public Property FixedMap() As CDIMap()
        Get
            Return m_FixedMap
        End Get
        Set(ByVal value As CDIMap())
            m_FixedMap = value
        End Set
    End Property

    ' original map
    <Xml.Serialization.XmlElement("OriginalMap")> _
    Public Property OriginalMap() As CDIMap()
        Get
            Return m_OriginalMap
        End Get
        Set(ByVal value As CDIMap())
            m_OriginalMap = value
        End Set
    End Property

    <Xml.Serialization.XmlIgnore()> _
    Default Public Property Item(ByVal Index As Integer) As CDIMap
        Get
            Return m_FixedMap(Index)
        End Get
        Set(ByVal value As CDIMap)
            m_FixedMap(Index) = value
        End Set
    End Property

End Class
