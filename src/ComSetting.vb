' Serializable bundle of serial port settings that ComPort applies to its SerialPort and saves or
' loads as XML through the shared Serialise. The constructor picks the first port the system
' reports and fills every other field. XmlSerializer calls that same constructor before
' overwriting fields with the ones read from the file, so a field missing from the file keeps its
' default. Equals compares all sixteen fields.
Imports System.IO.Ports
Imports System.Text

<Serializable()> _
Public Class ComSetting
    <System.Xml.Serialization.XmlElement("BaudRate")> Public BaudRate As Integer
    <System.Xml.Serialization.XmlElement("DataBits")> Public DataBits As Integer
    <System.Xml.Serialization.XmlElement("DiscardNull")> Public DiscardNull As Boolean
    <System.Xml.Serialization.XmlElement("DtrEnable")> Public DtrEnable As Boolean
    <System.Xml.Serialization.XmlElement("Handshake")> Public Handshake As Handshake
    <System.Xml.Serialization.XmlElement("Parity")> Public Parity As Parity
    <System.Xml.Serialization.XmlElement("ParityReplace")> Public ParityReplace As Byte
    <System.Xml.Serialization.XmlElement("PortName")> Public PortName As String
    <System.Xml.Serialization.XmlElement("ReadBufferSize")> Public ReadBufferSize As Integer
    <System.Xml.Serialization.XmlElement("ReadTimeout")> Public ReadTimeout As Integer
    <System.Xml.Serialization.XmlElement("ReceivedBytesThreshold")> Public ReceivedBytesThreshold As Integer
    <System.Xml.Serialization.XmlElement("RtsEnable")> Public RtsEnable As Boolean
    <System.Xml.Serialization.XmlElement("StopBits")> Public StopBits As StopBits
    <System.Xml.Serialization.XmlElement("WriteBufferSize")> Public WriteBufferSize As Integer
    <System.Xml.Serialization.XmlElement("WriteTimeout")> Public WriteTimeout As Integer
    ''' <summary>
    ''' Stored, compared and saved, but ComInitialise does not apply it to the port.
    ''' </summary>
    <System.Xml.Serialization.XmlElement("Timeout")> Public Timeout As Integer

    Enum SerialiseDir
        Save = 1
        Load = 0
    End Enum

    ''' <summary>
    ''' Queries the system's port list, so the result depends on the machine; with no ports the name
    ''' is an empty string.
    ''' </summary>
    Public Sub New()
        Dim availablePorts As String() = SerialPort.GetPortNames ' 利用可能なシリアルポート名の配列を取得
        If availablePorts.Count <> 0 Then ' 利用可能なシリアルポートの数を取得
            Me.PortName = availablePorts(0)
        Else
            Me.PortName = ""
        End If
        ' Apart from PortName and Timeout, these defaults match a new SerialPort's own, with -1
        ' being SerialPort.InfiniteTimeout.
        Me.BaudRate = 9600
        Me.DataBits = 8
        Me.DiscardNull = False
        Me.DtrEnable = False
        Me.Handshake = IO.Ports.Handshake.None
        Me.Parity = IO.Ports.Parity.None
        ' The byte substituted for incoming bytes that fail the parity check.
        Me.ParityReplace = &H3F
        Me.ReadBufferSize = 4096
        Me.ReadTimeout = -1
        Me.ReceivedBytesThreshold = 1
        Me.RtsEnable = False
        Me.StopBits = IO.Ports.StopBits.One
        Me.WriteBufferSize = 2048
        Me.WriteTimeout = -1
        Me.Timeout = 3
    End Sub

    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        If obj Is Nothing OrElse Not Me.GetType Is obj.GetType Then
            Return False
        End If
        Dim a As ComSetting = CType(obj, ComSetting)

        ' And does not short-circuit, so every field is evaluated; under VB string comparison a
        ' PortName of Nothing equals an empty one.
        Return Me.BaudRate = a.BaudRate And _
                Me.DataBits = a.DataBits And _
                Me.DiscardNull = a.DiscardNull And _
                Me.DtrEnable = a.DtrEnable And _
                Me.Handshake = a.Handshake And _
                Me.Parity = a.Parity And _
                Me.ParityReplace = a.ParityReplace And _
                Me.ReadBufferSize = a.ReadBufferSize And _
                Me.ReadTimeout = a.ReadTimeout And _
                Me.ReceivedBytesThreshold = a.ReceivedBytesThreshold And _
                Me.RtsEnable = a.RtsEnable And _
                Me.StopBits = a.StopBits And _
                Me.WriteBufferSize = a.WriteBufferSize And _
                Me.WriteTimeout = a.WriteTimeout And _
                Me.Timeout = a.Timeout And _
                Me.PortName = a.PortName

    End Function

    ''' <summary>
    ''' obj's runtime type picks the serializer, so obj must not be Nothing and should already be a
    ''' ComSetting for the load cast to succeed. A save overwrites FileName in UTF-8, a successful
    ''' load replaces obj through ByRef, and any exception returns False.
    ''' </summary>
    Public Overloads Shared Function Serialise(ByVal [FileName] As String, ByVal dir As SerialiseDir, ByRef obj As Object) As Boolean
        Dim reader As IO.StreamReader = Nothing
        Dim writer As IO.StreamWriter = Nothing
        Dim serializer As Xml.Serialization.XmlSerializer
        Dim status As Boolean = True
        Try
            serializer = New Xml.Serialization.XmlSerializer(obj.GetType)
            Select Case dir
                Case SerialiseDir.Load
                    reader = New IO.StreamReader([FileName])
                    obj = CType(serializer.Deserialize(reader), ComSetting)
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
End Class
