Imports System.IO.Ports

''' <summary>
''' Serial port settings. With DisableParamSet only the port can be changed. Setting holds a new
''' ComSetting with the choices after OK, and the given one after Cancel.
''' </summary>
Public Class frmComSetting

    Public Enum ComSettingFlag
        EnableParamSet
        DisableParamSet
    End Enum

    Private m_Setting As ComSetting
    Private m_Flag As ComSettingFlag

    Public Sub New(ByVal st As ComSetting, Optional ByVal flag As ComSettingFlag = ComSettingFlag.EnableParamSet)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        m_Setting = st
        m_Flag = flag
    End Sub

    Private Sub frmComSetting_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SetList(cbPort, SerialPort.GetPortNames, m_Setting.PortName)
        SetList(cbBaudRate, New Integer() {1200, 2400, 4800, 9600, 19200, 38400, 57600, 115200}, m_Setting.BaudRate)
        SetList(cbDataBits, New Integer() {7, 8}, m_Setting.DataBits)
        SetList(cbParity, [Enum].GetValues(GetType(Parity)), m_Setting.Parity)
        SetList(cbStopBits, [Enum].GetValues(GetType(StopBits)), m_Setting.StopBits)
        SetList(cbHandshake, [Enum].GetValues(GetType(Handshake)), m_Setting.Handshake)
        gbLine.Enabled = (m_Flag = ComSettingFlag.EnableParamSet)
    End Sub

    ''' <summary>
    ''' Lists the items and selects the current value, which is added when it is not among them.
    ''' </summary>
    Private Sub SetList(ByVal cb As ComboBox, ByVal items As IEnumerable, ByVal value As Object)
        For Each it As Object In items
            cb.Items.Add(it)
        Next
        If Not cb.Items.Contains(value) Then
            cb.Items.Add(value)
        End If
        cb.SelectedItem = value
    End Sub

    Private Sub btOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOK.Click
        ' The settings that the dialog does not show are carried over unchanged.
        Dim st As New ComSetting
        For Each f As Reflection.FieldInfo In GetType(ComSetting).GetFields()
            f.SetValue(st, f.GetValue(m_Setting))
        Next
        st.PortName = cbPort.SelectedItem
        st.BaudRate = cbBaudRate.SelectedItem
        st.DataBits = cbDataBits.SelectedItem
        st.Parity = cbParity.SelectedItem
        st.StopBits = cbStopBits.SelectedItem
        st.Handshake = cbHandshake.SelectedItem
        m_Setting = st
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Public ReadOnly Property Setting() As ComSetting
        Get
            Return m_Setting
        End Get
    End Property

End Class
