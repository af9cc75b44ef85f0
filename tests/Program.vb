Imports System.Reflection

''' <summary>
''' Starts the main window as the program does, on the stand-in unit's port, and drives it.
''' </summary>
Module Program

    Public ReadOnly Folder As String = AppDomain.CurrentDomain.BaseDirectory
    Public Const UnitPort As String = "/dev/ttyUSB0"
    Public Const SilentPort As String = "/dev/ttyUSB1"

    Public Sub SavePort(ByVal port As String)
        Dim st As Object = New ComSetting With {.PortName = port}
        ComSetting.Serialise(Folder & "CDIComSetting.xml", ComSetting.SerialiseDir.Save, st)
    End Sub

    Public Function LoadPort() As String
        Dim st As Object = New ComSetting
        ComSetting.Serialise(Folder & "CDIComSetting.xml", ComSetting.SerialiseDir.Load, st)
        Return st.PortName
    End Function

    ''' <summary>
    ''' Opens the main window on the unit's port and imports from the unit.
    ''' </summary>
    Public Function OpenImported() As frmMain
        SavePort(UnitPort)
        Dim f As New frmMain
        f.Show()
        Using a As New Answers(Answers.Press("OK"))
            f.btImport.PerformClick()
        End Using
        Return f
    End Function

    Public Sub Mouse(ByVal c As Control, ByVal what As String, ByVal pt As PointF)
        Dim e As New MouseEventArgs(MouseButtons.Left, 1, CInt(pt.X), CInt(pt.Y), 0)
        GetType(Control).GetMethod("On" & what, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, New Object() {e})
    End Sub

End Module
