' Base class that drives a SerialPort for derived classes. ComInitialise copies the held
' ComSetting onto the port, and ComSet edits that setting in a dialog and reapplies it. ComSetSave
' and ComSetLoad keep the setting in an XML file, but a loaded setting reaches the port only when
' ComInitialise runs again. Derived classes use the protected open, write and close methods and
' receive data and errors by overriding ComReceived and ComErrorReceived, and the busy flag is set
' while those overrides run.
Imports System.IO.Ports

Public Class ComPort
    Protected WithEvents m_com As New SerialPort
    Private m_Setting As New ComSetting
    Private m_Owner As System.Windows.Forms.IWin32Window = Nothing
    ''' <summary>
    ''' True only while a receive or error override is running; it is read through RcvBusy.
    ''' </summary>
    Protected m_Busy As Boolean
    ''' <summary>
    ''' Mono's SerialPort implements neither DataReceived nor the DiscardNull, ParityReplace and
    ''' ReceivedBytesThreshold setters, which throw NotImplementedException there. frmMain reads
    ''' it for its own Mono faults.
    ''' </summary>
    Friend Shared ReadOnly m_OnMono As Boolean = Type.GetType("Mono.Runtime") IsNot Nothing
    Protected m_SettingFlag As frmComSetting.ComSettingFlag = frmComSetting.ComSettingFlag.EnableParamSet

    Enum ComInitialiseError
        NotSpecify = 0
        ErComInit1
        ErComInit2
    End Enum

    Public Sub New()

    End Sub

    Public Sub New(ByVal ow As System.Windows.Forms.IWin32Window, Optional ByVal flag As frmComSetting.ComSettingFlag = frmComSetting.ComSettingFlag.EnableParamSet)
        Me.m_Owner = ow
        Me.m_SettingFlag = flag
    End Sub

    ''' <summary>
    ''' Throws an ApplicationException with message ErComInit1 when the system reports no ports.
    ''' When the saved port name is not among the available ones, the first available port is
    ''' written into both the setting and the port before ErComInit2 is thrown. For example, with
    ''' COM5 saved and only COM1 and COM3 present, the port ends up on COM1. Otherwise returns True.
    ''' </summary>
    Public Function ComInitialise() As Boolean
        Dim availablePorts As String() = SerialPort.GetPortNames ' 利用可能なシリアルポート名の配列を取得

        If availablePorts.Count = 0 Then ' 利用可能なシリアルポートの数を取得
            Throw New ApplicationException(ComInitialiseError.ErComInit1.ToString)
        End If

        With m_com
            ' PortName and the buffer sizes cannot be set on an open port, so a transfer that is
            ' running is ended first.
            If .IsOpen Then .Close()
            .BaudRate = Me.m_Setting.BaudRate
            .DataBits = Me.m_Setting.DataBits
            ' Under Mono the DiscardNull, ParityReplace and ReceivedBytesThreshold values in the
            ' setting go unused.
            If Not m_OnMono Then .DiscardNull = m_Setting.DiscardNull
            .DtrEnable = m_Setting.DtrEnable
            .Handshake = m_Setting.Handshake
            .Parity = m_Setting.Parity
            If Not m_OnMono Then .ParityReplace = m_Setting.ParityReplace
            .ReadBufferSize = m_Setting.ReadBufferSize
            .ReadTimeout = m_Setting.ReadTimeout
            If Not m_OnMono Then .ReceivedBytesThreshold = m_Setting.ReceivedBytesThreshold
            .RtsEnable = m_Setting.RtsEnable
            .StopBits = m_Setting.StopBits
            .WriteBufferSize = m_Setting.WriteBufferSize
            .WriteTimeout = m_Setting.WriteTimeout
            ' 起動している間に使用不可能になったシリアルポートに設定されていた場合や、設定するポート名を列挙型のシリアルポート名から直に設定するような場合に、
            ' 最小限の設定だけでなく、すべての設定を行えば、使用できない名前のシリアルポートが設定されるのを防ぐことができる。
            If availablePorts.Contains(Me.m_Setting.PortName) Then ' 設定するポート名が使用できるポート名の一覧に含まれているかどうかを調べる
                .PortName = Me.m_Setting.PortName ' シリアルポート名を設定
            Else
                Me.m_Setting.PortName = availablePorts(0)
                .PortName = Me.m_Setting.PortName ' シリアルポート名を設定
                Throw New ApplicationException(ComInitialiseError.ErComInit2.ToString)
            End If
        End With
        Return True
    End Function

    ''' <summary>
    ''' Buffers are emptied straight after opening, so bytes left over from before are not handed to
    ''' ComReceived.
    ''' </summary>
    Protected Sub ComOpen()
        m_com.Open()
        m_com.DiscardInBuffer()
        m_com.DiscardOutBuffer()
        ' Under Mono a background loop hands the waiting bytes to the DataReceived handler while
        ' the port is open.
        If m_OnMono Then
            Dim th As New Threading.Thread(AddressOf PollReceived)
            th.IsBackground = True
            th.Start()
        End If
    End Sub

    ''' <summary>
    ''' Calls the receive handler every 10 ms for as long as bytes are waiting, so an override that
    ''' leaves bytes unread is called again. e is Nothing on this path, so overrides must not rely
    ''' on it. The loop ends once the port closes.
    ''' </summary>
    Private Sub PollReceived()
        Try
            While m_com.IsOpen
                If m_com.BytesToRead > 0 Then
                    m_com_DataReceived(m_com, Nothing)
                End If
                Threading.Thread.Sleep(10)
            End While
        Catch ex As Exception
            ' The port was closed while it was being read.
        End Try
    End Sub

    Protected Sub ComClose()
        m_com.Close()
    End Sub

    Protected Sub ComWrite(ByVal value As String)
        m_com.Write(value)
    End Sub

    Protected Sub ComWrite(ByVal value() As Byte, ByVal offset As Integer, ByVal Count As Integer)
        m_com.Write(value, offset, Count)
    End Sub

    ''' <summary>
    ''' On OK the edited setting replaces the current one and is applied at once, closing an open
    ''' port; exceptions from ComInitialise pass through to the caller.
    ''' </summary>
    Public Function ComSet() As Boolean
        Using frm As New frmComSetting(Me.m_Setting, Me.m_SettingFlag)
            If Windows.Forms.DialogResult.OK = frm.ShowDialog(Me.m_Owner) Then
                Me.m_Setting = frm.Setting
                ComInitialise()
            End If
        End Using
    End Function

    Public Function ComSetSave(ByVal [filename] As String) As Boolean
        Return ComSetting.Serialise([filename], ComSetting.SerialiseDir.Save, m_Setting)
    End Function

    ''' <summary>
    ''' m_Setting goes in ByRef, so a successful load replaces it and a failed load leaves it
    ''' unchanged.
    ''' </summary>
    Public Function ComSetLoad(ByVal [filename] As String) As Boolean
        Return ComSetting.Serialise([filename], ComSetting.SerialiseDir.Load, m_Setting)
    End Function


    ''' <summary>
    ''' Runs on a thread other than the UI thread, whether raised by SerialPort or by PollReceived,
    ''' so overrides that touch forms must marshal to the UI thread.
    ''' </summary>
    Private Sub m_com_DataReceived(ByVal sender As Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs) Handles m_com.DataReceived
        Me.m_Busy = True
        ComReceived(sender, e)
        Me.m_Busy = False
    End Sub


    Private Sub m_com_ErrorReceived(ByVal sender As Object, ByVal e As System.IO.Ports.SerialErrorReceivedEventArgs) Handles m_com.ErrorReceived
        Me.m_Busy = True
        ComErrorReceived(sender, e)
        Me.m_Busy = False
    End Sub

    Protected Overridable Sub ComReceived(ByVal sender As Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs)
    End Sub

    Protected Overridable Sub ComErrorReceived(ByVal sender As Object, ByVal e As System.IO.Ports.SerialErrorReceivedEventArgs)
    End Sub

    Protected ReadOnly Property Com() As System.IO.Ports.SerialPort
        Get
            Return m_com
        End Get
    End Property

    Protected ReadOnly Property Setting() As ComSetting
        Get
            Return Me.m_Setting
        End Get
    End Property

    Protected ReadOnly Property RcvBusy() As Boolean
        Get
            Return Me.m_Busy
        End Get
    End Property



End Class
