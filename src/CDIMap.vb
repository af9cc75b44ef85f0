' Holds a named, flagged map of 23 points, each pairing a category with a value, and converts it
' to a typed DataSet, to and from an XML file, and into separate copies. Both constructors go
' through Initialise, so a new map starts in the state that IsEmpty tests for. Items hands out the
' internal array that Equals, IsEmpty and ToDataSet read, so edits made through it show up in all
' three.
Imports System.Xml
Imports System.Xml.Serialization

<Serializable()> _
Public Class CDIMap
    Private m_Name As String
    ''' <summary>
    ''' Indices 0 to 22, which gives 23 points.
    ''' </summary>
    Private m_Value(22) As Axis
    Private m_Flag As CDIMapFlag

    <Serializable()> _
    Public Structure Axis
        Public Category As Single
        Public Value As Single

        Public Sub New(ByVal c As Single, ByVal v As Single)
            Me.Category = c
            Me.Value = v
        End Sub
    End Structure

    Enum CDIMapFlag
        NotSpecify = 0
        [ReadOnly]
    End Enum

    Enum SerialiseDir
        Save = 1
        Load = 0
    End Enum

    Sub New()
        Initialise()
    End Sub

    Sub New(ByVal name As String)
        Initialise()
        Me.m_Name = name
    End Sub

    ''' <summary>
    ''' Categories rise by 500 from 4000, so point 1 is 4500 and point 22 is 15000, and every value
    ''' starts at 20.
    ''' </summary>
    Private Sub Initialise()
        Me.m_Name = ""
        For i As Integer = 0 To 22
            Me.m_Value(i).Value = 20
            Me.m_Value(i).Category = 4000 + i * 500
        Next
        Me.m_Flag = CDIMapFlag.NotSpecify
    End Sub

    ''' <summary>
    ''' Returns a new dsCDIMapData with one header row keyed 1 and one tbValue row per point
    ''' carrying the same key, so each value row joins to that header; spc and team go only into the
    ''' header.
    ''' </summary>
    Public Function ToDataSet(Optional ByVal spc As String = "", Optional ByVal team As String = "") As dsCDIMapData
        Dim ds As New dsCDIMapData
        ds.Clear()

        Dim hcdi As dsCDIMapData.tbCDIMapRow
        Dim hvalue As dsCDIMapData.tbValueRow

        hcdi = ds.tbCDIMap.NewRow
        hcdi.BeginEdit()
        hcdi.Key = 1
        hcdi.Name = Me.m_Name
        hcdi.Flag = Me.m_Flag
        hcdi.Species = spc
        hcdi.TeamName = team
        hcdi.EndEdit()
        ds.tbCDIMap.Rows.Add(hcdi)

        For Each ax As Axis In Me.m_Value
            hvalue = ds.tbValue.NewRow
            hvalue.BeginEdit()
            hvalue.Key = hcdi.Key
            hvalue.Value = ax.Value
            ' CInt rounds to the nearest integer, with a half going to the even neighbour, so a
            ' category of 4500.5 is stored as 4500.
            hvalue.RPM = CInt(ax.Category)
            hvalue.EndEdit()
            ds.tbValue.Rows.Add(hvalue)
        Next

        Return ds
    End Function

    ''' <summary>
    ''' Saves obj as UTF-8 XML, overwriting FileName, or loads into obj through ByRef. The
    ''' serializer is built from obj's runtime type, so obj must be set even for a load. Any
    ''' exception returns False, and a failed load leaves obj as it was.
    ''' </summary>
    Public Overloads Shared Function Serialise(ByVal [FileName] As String, ByVal dir As SerialiseDir, ByRef obj As Object) As Boolean
        Dim reader As IO.StreamReader = Nothing
        Dim writer As IO.StreamWriter = Nothing
        Dim serializer As XmlSerializer
        Dim status As Boolean = True
        Try
            serializer = New XmlSerializer(obj.GetType)
            Select Case dir
                Case SerialiseDir.Load
                    reader = New IO.StreamReader([FileName])
                    obj = CType(serializer.Deserialize(reader), CDIMap)
                    reader.Close()
                Case SerialiseDir.Save
                    writer = New IO.StreamWriter([FileName], False, System.Text.Encoding.UTF8)
                    serializer.Serialize(writer, obj)
                    writer.Close()
            End Select
        Catch ex As System.Exception
            status = False
        Finally
            If reader IsNot Nothing Then
                reader.Dispose()
            End If
            If writer IsNot Nothing Then
                writer.Dispose()
            End If
        End Try
        Return status
    End Function

    ''' <summary>
    ''' Compares name, flag and each Value but not Category. The loop runs over this map's bounds,
    ''' so the other map's array must be at least as long.
    ''' </summary>
    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        If obj Is Nothing OrElse Not Me.GetType Is obj.GetType Then
            Return False
        End If
        Dim a As CDIMap = CType(obj, CDIMap)
        Dim status As Boolean = (Me.Name = a.Name)
        status = status And (Me.Flag = a.Flag)
        For j As Integer = 0 To UBound(Me.m_Value)
            status = status And (Me.m_Value(j).Value) = a.m_Value(j).Value
        Next
        Return status
    End Function

    ''' <summary>
    ''' True only when all values are 20 and the name is empty, as Initialise leaves them;
    ''' categories and flag are ignored.
    ''' </summary>
    Public Function IsEmpty() As Boolean
        Dim status = True
        For Each value In Me.Items
            If Not value.Value = 20 Then
                status = False
                Exit For
            End If
        Next
        Return status And (Me.Name = "")
    End Function

    ''' <summary>
    ''' Axis is a structure, so each element assignment copies the pair into the clone's own array,
    ''' and later edits to either map stay separate.
    ''' </summary>
    Public Function Clone() As CDIMap
        Dim obj As New CDIMap
        obj.m_Name = Me.m_Name
        obj.m_Flag = Me.m_Flag

        For i As Integer = 0 To UBound(Me.m_Value)
            obj.m_Value(i) = Me.m_Value(i)
        Next

        Return obj
    End Function

    <System.Xml.Serialization.XmlElement("Name")> _
    Public Property Name() As String
        Get
            Return Me.m_Name
        End Get
        Set(ByVal value As String)
            Me.m_Name = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElement("Items")> _
    Public Property Items() As Axis()
        Get
            ' The internal array itself, not a copy.
            Return Me.m_Value
        End Get
        Set(ByVal value As Axis())
            Me.m_Value = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElement("Flag")> _
    Public Property Flag() As CDIMapFlag
        Get
            Return Me.m_Flag
        End Get

        Set(ByVal value As CDIMapFlag)
            Me.m_Flag = value
        End Set
    End Property

End Class
