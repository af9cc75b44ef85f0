' Runs one request and reply exchange with a device over the serial port from the ComPort base
' class. CommandSequence frames an export or import command between STX and ETX and sends it byte
' by byte. It then polls until the receive handler sees ETX or the port stays silent for the
' configured timeout, and maps the reply's leading T or F to a status. The serial event handlers
' share m_Status and m_Buffer with that polling, and CommandSequence resets both before each
' exchange.
Imports System.IO.Ports

Public Class CDICom
    Inherits ComPort

    ''' <summary>
    ''' Reply length in characters counted as 100 percent for import progress; a 507-character
    ''' buffer reports CInt(507 / 1015 * 100) = 50.
    ''' </summary>
    Private Const CT_MAX_RECIEVE As Integer = 1015

    Public Enum CDIComStatus
        NotSpecify
        Receiving
        Received
        ExportStart
        ImportStart

        'Error
        ErTimeout = -1
        ErCom = -2
        ErCDI = -3
    End Enum

    Public Enum CDIComCmd
        CmdExport
        CmdImport
    End Enum

    ' Device Constants
    Private Enum CDIConstants As Integer

        ' Command Code
        CmdExport = &H45 '"E"
        CmdImport = &H49 '"I"
        CmdTrue = &H54 '"T"
        CmdFalse = &H46 '"F"

        ' Data Code
        DtSTX = &H2
        DtETX = &H3

    End Enum

    ''' <summary>
    ''' Set by the serial event handlers and polled by CommandSequence; reaching Received ends both
    ''' the send loop and the wait loop.
    ''' </summary>
    Private m_Status As CDIComStatus = CDIComStatus.NotSpecify
    ''' <summary>
    ''' Reply text between the frame bytes; its first character is the device's T or F answer code.
    ''' </summary>
    Private m_Buffer As String
    ' Decodes the received code page 932 bytes, keeping a lead byte until its trail byte comes.
    Private m_Decoder As System.Text.Decoder = System.Text.Encoding.GetEncoding(932).GetDecoder()
    Public Event Progress(ByVal sender As Object, ByVal e As ComEventArgs)

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal ow As IWin32Window, _
                   Optional ByVal flag As frmComSetting.ComSettingFlag = frmComSetting.ComSettingFlag.EnableParamSet)
        MyBase.New(ow, flag)
    End Sub

    ''' <summary>
    ''' Returns Received and sets rc to the reply after the leading T; a leading F gives ErCDI, a
    ''' reply without ETX gives ErTimeout, and any exception gives ErCom. The port is closed on
    ''' every path.
    ''' </summary>
    Public Function CommandSequence(ByVal cmd As CDIComCmd, ByVal tr As String, ByRef rc As String) As CDIComStatus
        Dim cnt As Integer
        Dim sdt As String = ""
        Dim xdt() As Byte
        Dim dSt As DateTime
        Dim i As Integer
        Dim rt As Integer
        Try
            ComOpen()
            m_Buffer = ""
            m_Decoder.Reset()
            m_Status = CDICom.CDIComStatus.NotSpecify

            Select Case cmd
                Case CDICom.CDIComCmd.CmdExport
                    sdt = Chr(CDICom.CDIConstants.DtSTX)
                    sdt += Chr(CDICom.CDIConstants.CmdExport)
                    sdt += tr
                    sdt += Chr(CDICom.CDIConstants.DtETX)
                Case CDICom.CDIComCmd.CmdImport
                    sdt = Chr(CDICom.CDIConstants.DtSTX)
                    sdt += Chr(CDICom.CDIConstants.CmdImport)
                    sdt += Chr(CDICom.CDIConstants.DtETX)
            End Select
            xdt = System.Text.Encoding.GetEncoding(932).GetBytes(sdt)
            For i = 0 To UBound(xdt)
                Application.DoEvents()
                ' Sending one byte at a time lets progress be reported and lets sending stop early
                ' if the device has already answered.
                ComWrite(xdt, i, 1)
                If cmd = CDICom.CDIComCmd.CmdExport Then
                    ' An export frame has at least 3 bytes, so UBound is never 0; with 11 bytes,
                    ' byte 5 reports 5 / 10 * 100 = 50.
                    RaiseEvent Progress(Me, New ComEventArgs(CDIComStatus.ExportStart, "", CInt(i / UBound(xdt) * 100)))
                End If

                If m_Status = CDICom.CDIComStatus.Received Then
                    Exit For
                End If
            Next i

            dSt = Date.Now
            ' Timeout is in seconds and counts from the last time the buffer grew, so a slow but
            ' steady reply does not time out.
            While (Setting.Timeout * 1000) > Date.Now.Subtract(dSt).TotalMilliseconds
                cnt = m_Buffer.Count
                Application.DoEvents()

                If cmd = CDICom.CDIComCmd.CmdImport Then
                    RaiseEvent Progress(Me, New ComEventArgs(CDIComStatus.ImportStart, "", CInt(m_Buffer.Count / CT_MAX_RECIEVE * 100)))
                End If

                If m_Status = CDICom.CDIComStatus.Received Then
                    ' Polls RcvBusy every 50 ms and reads the buffer only once it is clear.
                    While RcvBusy
                        Threading.Thread.Sleep(50)
                    End While
                    Exit While
                Else
                    System.Threading.Thread.Sleep(100)
                End If

                If cnt <> m_Buffer.Count Then
                    dSt = Date.Now
                End If
            End While

            ' A serial error does not end the wait loop, so ErCom is reported only after the idle
            ' timeout, and later frame bytes can still overwrite it.
            Select Case m_Status
                Case CDIComStatus.ErCom
                    rt = CDIComStatus.ErCom

                Case CDIComStatus.ErTimeout

                Case CDIComStatus.Received
                    ' An empty reply makes Substring throw, and the catch turns that into ErCom.
                    Select Case m_Buffer.Substring(0, 1)
                        Case "T"
                            rc = m_Buffer.Substring(1)
                            rt = m_Status

                        Case "F"
                            rt = CDIComStatus.ErCDI

                        Case Else
                            rt = CDIComStatus.ErTimeout
                    End Select

                Case CDIComStatus.Receiving
                    rt = CDIComStatus.ErTimeout

                Case CDIComStatus.NotSpecify
                    rt = CDIComStatus.ErTimeout
            End Select
        Catch ex As Exception
            rt = CDIComStatus.ErCom
        Finally
            ComClose()
        End Try

        Return rt

    End Function

    ''' <summary>
    ''' STX and ETX only change m_Status and are not stored. Every other byte is decoded from code
    ''' page 932 and appended, so a multibyte character is appended with its last byte.
    ''' </summary>
    Protected Overrides Sub ComReceived(ByVal sender As Object, _
                                        ByVal e As IO.Ports.SerialDataReceivedEventArgs)
        Dim ch As Integer
        Dim chs(1) As Char

        If Com.BytesToRead <= 0 Then
            Exit Sub
        End If

        Try
            ' Drains every byte already buffered in one event call.
            While Com.BytesToRead > 0
                ch = m_com.ReadByte()

                Select Case ch
                    Case CDIConstants.DtSTX
                        m_Status = CDIComStatus.Receiving

                    Case CDIConstants.DtETX
                        m_Status = CDIComStatus.Received

                    Case Else
                        m_Buffer += New String(chs, 0, m_Decoder.GetChars(New Byte() {CByte(ch)}, 0, 1, chs, 0))
                End Select
            End While
        Catch ex As Exception
            ' A read failure marks the exchange failed; the wait loop then runs to the idle
            ' timeout.
            m_Status = CDIComStatus.ErCom
        End Try

    End Sub

    Protected Overrides Sub ComErrorReceived(ByVal sender As Object, _
                                             ByVal e As IO.Ports.SerialErrorReceivedEventArgs)

        m_Status = CDIComStatus.ErCom

    End Sub

End Class
