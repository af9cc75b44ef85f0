''' <summary>
''' Holds a selected map number and a limit, both zero when constructed. Equals requires the exact
''' same runtime type and compares both values. Each value serializes to XML as its own element.
''' </summary>
<Serializable()> _
Public Class CDIMapSelect
    Private m_SelectMap As Integer
    Private m_Limit As Integer

    Public Sub New()
        m_SelectMap = 0
        m_Limit = 0
    End Sub

    Public Overrides Function Equals(ByVal obj As Object) As Boolean

        If (obj Is Nothing) OrElse Me.GetType IsNot obj.GetType Then
            Return False
        End If

        Dim msObj As CDIMapSelect = CType(obj, CDIMapSelect)
        Dim rt As Boolean

        ' The = comparisons bind tighter than And, so this is true only when both values match.
        rt = Me.SelectMap = msObj.SelectMap And Me.Limit = msObj.Limit

        Return rt

    End Function

    <Xml.Serialization.XmlElement("SelectMap")> _
    Public Property SelectMap() As Integer
        Get
            Return m_SelectMap
        End Get
        Set(ByVal value As Integer)
            m_SelectMap = value
        End Set
    End Property
    <Xml.Serialization.XmlElement("Limit")> _
    Public Property Limit() As Integer
        Get
            Return m_Limit
        End Get
        Set(ByVal value As Integer)
            m_Limit = value
        End Set
    End Property

End Class
