Imports System.Reflection

''' <summary>
''' Starts the main window as the program does, on the stand-in unit's port, and drives it.
''' </summary>
Module Program

    Public ReadOnly Folder As String = AppDomain.CurrentDomain.BaseDirectory
    Public Const UnitPort As String = "/dev/ttyUSB0"
    Public Const SilentPort As String = "/dev/ttyUSB1"

    ''' <summary>
    ''' The stand-in unit's memory, in the order of an import reply.
    ''' </summary>
    Public Function UnitMemory() As String()
        Return IO.File.ReadAllLines(IO.Path.Combine(Folder, "../../../../stubs/CDIUnit/CDIUnit.txt"))
    End Function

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

    ''' <summary>
    ''' Raises a control's event through its On method, as Windows Forms does for user input.
    ''' </summary>
    Public Sub Raise(ByVal c As Control, ByVal what As String, ByVal e As EventArgs)
        GetType(Control).GetMethod("On" & what, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, New Object() {e})
    End Sub

    Public Sub Mouse(ByVal c As Control, ByVal what As String, ByVal pt As PointF)
        Raise(c, what, New MouseEventArgs(MouseButtons.Left, 1, CInt(pt.X), CInt(pt.Y), 0))
    End Sub

    ''' <summary>
    ''' Types text into a box as a user would, and leaves it; returns whether the box accepted it.
    ''' </summary>
    Public Function TypeInto(ByVal box As TextBox, ByVal text As String) As Boolean
        Raise(box, "Enter", EventArgs.Empty)
        box.Text = text
        box.Modified = True
        Dim e As New ComponentModel.CancelEventArgs
        Raise(box, "Validating", e)
        Return Not e.Cancel
    End Function

End Module
