' Main window of an editor for maps held in a CDI unit, reached over a serial link: maps come in
' by Import, are edited in 23 value boxes and a graph, and go back by Export. m_CDIData is the
' working copy. SetControlData and SetControlDataMap push it into the controls, while
' GetControlData and GetControlDataMap pull edits back and raise m_ModifyFlag whenever anything
' differs. ControlEnabled switches the form between its initial, imported and editing states, and
' ControlInitialise and SetRreference rebuild the combo boxes and the reference list from the
' data. Reference maps can also come from map files on disk, and window placement is kept in an
' XML file beside the executable.
Imports System.Xml
Imports System.IO
Imports System.Text
Imports System.Xml.Serialization
Imports System.ComponentModel
Imports System.Threading

Public Class frmMain

    ''' <summary>
    ''' Both setting files are looked up in the application's base directory; the file named by
    ''' ST_CDIFileName is where frmMain_Load and frmMain_FormClosing read and write the window
    ''' position.
    ''' </summary>
    Private Const ST_ComFileName As String = "CDIComSetting.xml"
    Private Const ST_CDIFileName As String = "CDISetting.xml"
    Private Const ST_MapFileFilter As String = "rwm File(*.rwm)|*.rwm|All Files(*.*)|*.*"

    ''' <summary>
    ''' Declared WithEvents so that m_Com_Progress receives its Progress events during a transfer.
    ''' </summary>
    Private WithEvents m_Com As CDICom

    ''' <summary>
    ''' Working copy of all map data: CvtRcvData fills it on Import, CvtTrsData reads it on Export,
    ''' and the edit handlers compare against it to decide whether anything changed.
    ''' </summary>
    Private m_CDIData As CDIData = New CDIData()
    ''' <summary>
    ''' The 23 value boxes in axis order, so index n matches map item n and graph point n. It stays
    ''' Nothing until frmMain_Load fills it, and frmMain_Resize tests for that.
    ''' </summary>
    Private m_TbValue() As TextBoxEx1
    ''' <summary>
    ''' Its First flag stays False until RestoreWindowLocate runs, so frmMain_Resize skips layout
    ''' until then.
    ''' </summary>
    Private m_WindowLocate As WindowLocate = New WindowLocate()

    Private m_ComFilePath As String
    Private m_CDIFilePath As String
    ''' <summary>
    ''' Raised whenever pulled edits differ from m_CDIData and cleared after a successful Import or
    ''' Export; while it is set, closing asks for confirmation with M1.
    ''' </summary>
    Private m_ModifyFlag As Boolean = False

    Private m_ToolTip As ToolTip
    ''' <summary>
    ''' Viewer process started for the help file, kept so that mnHelp_Click does not start a second
    ''' one and so that it can be ended on close.
    ''' </summary>
    Private m_oProc As Process
    Private m_HelpFilePath As String

    Private Enum EditSts As Integer
        STInit = 0
        STImport = 1
        STEdit = 2
    End Enum

    ''' <summary>
    ''' Bit flags: AreaAll is AreaTeam Or AreaMap (1 Or 2 = 3), and GetControlData and
    ''' SetControlData test each bit with And.
    ''' </summary>
    Private Enum EditArea As Integer
        AreaTeam = 1
        AreaMap = 2
        AreaAll = 3
    End Enum

    ''' <summary>
    ''' STDMap1 to STDMap5 index the fixed maps, and a value minus OriginalMap1 gives the original
    ''' map slot, e.g. OriginalMap2 (6) - 5 = slot 1. A list entry whose value is none of these
    ''' members marks a map loaded from a file.
    ''' </summary>
    Private Enum MapList As Integer
        STDMap1 = 0
        STDMap2 = 1
        STDMap3 = 2
        STDMap4 = 3
        STDMap5 = 4
        OriginalMap1 = 5
        OriginalMap2 = 6
        OriginalMap3 = 7
    End Enum

    ''' <summary>
    ''' One message box definition. Number holds a MesDef value, and Prompt may contain "#1", which
    ''' Message replaces with extra text.
    ''' </summary>
    Private Structure Msg
        Public Number As Integer
        Public Title As String
        Public Buttons As MsgBoxStyle
        Public Prompt As String
        Public Sub New(ByVal n As Integer, ByVal t As String, ByVal b As MsgBoxStyle, ByVal p As String)
            Number = n
            Title = t
            Buttons = b
            Prompt = p
        End Sub
    End Structure

    ''' <summary>
    ''' Values count up from Notspecify = 0, so E1 to E11 are 1 to 11 and M1 to M11 are 12 to 22.
    ''' Notspecify has no entry in m_Message and serves as "no error" in the button handlers.
    ''' </summary>
    Private Enum MesDef As Integer
        Notspecify = 0

        E1     'Error:Timeout
        E2     'Error:Serial Error
        E3     'Error:NAK
        E4     'Error: Import Convert Error
        E5     'Error: Export Convert Error
        E6     'Error: File Load Error 
        E7     'Error: File Save Error 
        E8     'Error: There are no Com port to available.
        E9     'Error: CDI Action Cancel
        E10    'Error: Help File access Error
        E11    'Error: Default Com port is temporarily used

        M1     'Confirmation: Map data changed. Are you quit program?
        M2     'Confirmation: Map data was chosen at 'Table'.If you want to clear this data, remove selected map at table '.
        M3     'Confirmation: Map data had already enterd reference list.
        M4     'Confirmation: Map name deleted,but Value exists.If you want to clear this data, press [OK] to clear this Map data, otherwise press [Cancel] to continue edit.
        M5     'Confirmation: Map data was chosen at 'Table'.If you want to clear this data, remove selected map at table '.
        M6     'Confirmation: Import data from CDI?
        M7     'Confirmation: Export data to CDI?
        M8     'Confirmation: Copy data from reference data?
        M9     'Confirmation: Clear data?
        M10    'Confirmation: There are no data to save
        M11    'Confirmation: There are no data to print

    End Enum


    ''' <summary>
    ''' Message looks entries up by Number, so their order here does not matter; the upper bound 21
    ''' gives room for the 22 entries E1 to M11.
    ''' </summary>
    Private m_Message As Msg() = New Msg(21) {
            New Msg(MesDef.E1, "Error: Comunications port", MsgBoxStyle.Critical, "Comunications port Timeout Error" & vbCrLf & "Check Com device properties or Com Line, and try again."),
            New Msg(MesDef.E2, "Error: Comunications port", MsgBoxStyle.Critical, "Comunications port Error (Serial Error)" & vbCrLf & "Check Com device properties or Com Line, and try again."),
            New Msg(MesDef.E3, "Error: Host Replay 'NAK'", MsgBoxStyle.Critical, "CDI Replay 'NAK'" & vbCrLf & "CDI map data did not transfer correct, please press [Export]/[Import] one more time."),
            New Msg(MesDef.E4, "Error: Import Error", MsgBoxStyle.Critical, "Cant convert map data correctly." & vbCrLf & "CDI Map data, import from CDI, maight be broken." & vbCrLf & "Please press [Import] one more time."),
            New Msg(MesDef.E5, "Error: Export Error", MsgBoxStyle.Critical, "Cant convert map data correctly." & vbCrLf & "CDI Map data, export to CDI, maight be broken." & vbCrLf & "Check Map data, and press [Export] one more time."),
            New Msg(MesDef.E6, "Error: File load Error", MsgBoxStyle.Critical, "Cannot load CDI Map file." & vbCrLf & "Selected file is not CDI map file." & vbCrLf & "Check map data, and press [Open] again."),
            New Msg(MesDef.E7, "Error: File save Error", MsgBoxStyle.Critical, "CDI Map file save failure." & vbCrLf & "Check file name, and press [Save] again."),
            New Msg(MesDef.E8, "Error: Comunications port", MsgBoxStyle.Critical, "There are no Com port to available." & vbCrLf & "Cannot continue,Check your computer and try again. Press [OK] to exit program."),
            New Msg(MesDef.E9, "Error: Help File", MsgBoxStyle.Critical, "Help file cannot display." & vbCrLf & "Need to install Acrobat reader to show help file. Press [OK] to exit."),
            New Msg(MesDef.E10, "Error: Help File", MsgBoxStyle.Critical, "Help file Error." & vbCrLf & "#1" & vbCrLf & "Press [OK] to exit."),
            New Msg(MesDef.E11, "Error: Comunications port", MsgBoxStyle.Critical, "System maight be changed. Check System, Com Port." & vbCrLf & "Default Com port is temporarily used."),
            New Msg(MesDef.M1, "Comfirmation:Map data changed", MsgBoxStyle.OkCancel Or MsgBoxStyle.Information, "Map data was changed. Quit program?" & vbCrLf & "If you want to export map data press [Cancel]." & vbCrLf & "Finish program, press [OK]."),
            New Msg(MesDef.M2, "Comfirmation:Clear data confirm", MsgBoxStyle.Information, "Map data was chosen at 'Table'." & vbCrLf & "If you want to clear this data, You have to remove selected map at 'Table'."),
            New Msg(MesDef.M3, "Comfirmation:Map data entry", MsgBoxStyle.Information, "Map data had already enterd reference list."),
            New Msg(MesDef.M4, "Comfirmation:Map data entry", MsgBoxStyle.OkCancel Or MsgBoxStyle.Information, "Map name deleted,but Value exists." & vbCrLf & "If you want to clear this data, press [OK] to clear this Map data, otherwise press [Cancel] to continue edit."),
            New Msg(MesDef.M5, "Comfirmation:Map data entry", MsgBoxStyle.Information, "Map data was chosen at 'Table'." & vbCrLf & "If you want to clear this data, You have to remove selected map at 'Table'."),
            New Msg(MesDef.M6, "Comfirmation:Import Data", MsgBoxStyle.OkCancel Or MsgBoxStyle.Information, "Import data from CDI?" & vbCrLf & "Press [OK] to proceed, [Cancel] to abort."),
            New Msg(MesDef.M7, "Comfirmation:Export Data", MsgBoxStyle.OkCancel Or MsgBoxStyle.Information, "Export data to CDI?" & vbCrLf & "Press [OK] to proceed, [Cancel] to abort."),
            New Msg(MesDef.M8, "Comfirmation:Copy Data", MsgBoxStyle.OkCancel Or MsgBoxStyle.Information, "Copy data from reference data?" & vbCrLf & "Press [OK] to proceed, [Cancel] to abort."),
            New Msg(MesDef.M9, "Comfirmation:Clear Data", MsgBoxStyle.OkCancel Or MsgBoxStyle.Information, "Clear map data?" & vbCrLf & "Press [OK] to proceed, [Cancel] to abort."),
            New Msg(MesDef.M10, "Comfirmation:Save Map Data", MsgBoxStyle.Information, "There is no data to save." & vbCrLf & "Press [OK] to abort."),
            New Msg(MesDef.M11, "Comfirmation:Print Map Data", MsgBoxStyle.Information, "There is no data to print." & vbCrLf & "Press [OK] to abort.")
        }

    ''' <summary>
    ''' Item type for the combo boxes and the reference list. Value is the bound value member, Text
    ''' is the display member, and Contents holds the file path of a map loaded from disk and is
    ''' empty for built-in maps.
    ''' </summary>
    Public Class ListItem
        Public Sub New()
        End Sub

        Public Sub New(ByVal tx As String, ByVal vl As Integer, Optional ByVal cs As String = "")
            m_Text = tx
            m_Value = vl
            m_Contents = cs
        End Sub

        ''' <summary>
        ''' Returns only the number, e.g. "6" for OriginalMap2, not the display text.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return m_Value.ToString()
        End Function

        ''' <summary>
        ''' Equality over all three fields. ArrayList.Contains and Remove in btOpen_Click,
        ''' btClose_Click and SetRreference depend on it, so a freshly built item matches one that
        ''' is already in a list.
        ''' </summary>
        Public Overrides Function Equals(ByVal obj As Object) As Boolean
            If obj Is Nothing Then
                Return False
            End If

            ' 型の比較
            If Not Me.GetType().Equals(obj.GetType()) Then
                Return False
            End If

            Dim p As ListItem = CType(obj, ListItem)

            ' 比較
            If (Text = p.Text) And (Value = p.Value) And (Contents = p.Contents) Then
                Return True
            Else
                Return False
            End If
        End Function

        Dim m_Text As String
        Public Property Text As String
            Get
                Return m_Text
            End Get
            Set(ByVal Value As String)
                m_Text = Value
            End Set
        End Property

        Dim m_Value As Integer
        Public Property Value As Integer
            Get
                Return m_Value
            End Get
            Set(ByVal Value As Integer)
                m_Value = Value
            End Set
        End Property

        Dim m_Contents As String
        Public Property Contents() As String
            Get
                Return m_Contents
            End Get
            Set(ByVal Value As String)
                m_Contents = Value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Window rectangle and state, written to and read from XML with XmlSerializer; First is kept
    ''' out of the file.
    ''' </summary>
    <Serializable()> _
    Public Class WindowLocate
        Public Sub New()
        End Sub

        Public Sub New(ByVal rc As System.Drawing.Rectangle, ByVal ws As FormWindowState)
            WindowRect = rc
            WindowState = ws
            m_First = False
        End Sub

        <XmlElement(ElementName:="WindowRect")> _
        Public WindowRect As System.Drawing.Rectangle

        <XmlElement(ElementName:="WindowState")> _
        Public WindowState As FormWindowState

        ''' <summary>
        ''' Reads the file into a fresh instance and applies it to frm. First is set before
        ''' DesktopBounds is assigned, so the Resize raised by that assignment already lays out the
        ''' value boxes. When loading fails, the form keeps its designer bounds, First is still set,
        ''' and the function returns False.
        ''' </summary>
        Public Function RestoreWindowLocate(ByVal filename As String, ByRef frm As Form) As Boolean
            Dim wl As New WindowLocate
            If wl.Serialise(filename, SerialiseDir.Load, wl) Then
                WindowRect = wl.WindowRect
                WindowState = wl.WindowState

                m_First = True
                frm.DesktopBounds = WindowRect
                frm.WindowState = WindowState
            Else
                m_First = True
                Return False
            End If
            Return True
        End Function

        ''' <summary>
        ''' SaveWindowLocate
        ''' </summary>
        Public Function SaveWindowLocate(ByVal filename As String, ByRef frm As Form) As Boolean
            ' For a maximised or minimised window, RestoreBounds holds the normal-size rectangle
            ' that is saved instead of the current bounds. A minimised window is saved as normal,
            ' so the next start does not open minimised.
            Dim rc As Rectangle
            'Windows状態に関して
            If frm.WindowState = FormWindowState.Normal Then
                rc = frm.DesktopBounds
            Else
                rc = frm.RestoreBounds    '最小化で保存した値が格納される可能性がある
            End If
            Dim wl As WindowLocate = New WindowLocate(rc, IIf(frm.WindowState = FormWindowState.Minimized, FormWindowState.Normal, frm.WindowState))
            Return wl.Serialise(filename, SerialiseDir.Save, wl)
        End Function

        Enum SerialiseDir
            Save = 1
            Load = 0
        End Enum

        ''' <summary>
        ''' Loads or saves obj as XML, building the serializer from obj's runtime type; on Load, obj
        ''' is replaced by the object read from the file. Any exception, such as a missing or
        ''' malformed file, gives False instead of propagating, so callers only need to test the
        ''' result.
        ''' </summary>
        Public Shared Function Serialise(ByVal FileName As String, ByVal dir As SerialiseDir, ByRef obj As Object) As Boolean

            Dim sw As StreamWriter = Nothing, sr As StreamReader = Nothing
            Dim ret As Boolean = True

            Try
                Dim xs As New System.Xml.Serialization.XmlSerializer(obj.GetType())

                Select Case dir
                    Case SerialiseDir.Load
                        sr = New StreamReader(FileName)
                        ' The reader refuses DTDs and has no resolver, so no external resources
                        ' named in the file are fetched while deserializing.
                        Using xr As XmlReader = XmlReader.Create(sr, New XmlReaderSettings() With {.DtdProcessing = DtdProcessing.Prohibit, .XmlResolver = Nothing})
                            obj = CType(xs.Deserialize(xr), WindowLocate)
                        End Using
                        sr.Close()
                    Case SerialiseDir.Save
                        ' Passing False as the append argument overwrites any existing file, and
                        ' the text is written as UTF-8.
                        sw = New StreamWriter(FileName, False, System.Text.Encoding.UTF8)
                        xs.Serialize(sw, obj)
                        sw.Close()
                End Select

            Catch ex As Exception
                ret = False

            Finally
                If sr IsNot Nothing Then sr.Dispose()
                If sw IsNot Nothing Then sw.Dispose()

            End Try
            Return ret

        End Function

        ''' <summary>
        ''' Set by RestoreWindowLocate in both of its branches, and tested by frmMain_Resize before
        ''' it lays out the boxes.
        ''' </summary>
        Dim m_First As Boolean = False
        <XmlIgnore()> _
        Public Property First() As Boolean
            Get
                Return m_First
            End Get
            Set(ByVal Value As Boolean)
                m_First = Value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Text and progress for the status strip. A negative Value, such as the -1 from the
    ''' parameterless constructor, makes SetStatusBar hide the progress bar.
    ''' </summary>
    Public Class StatusBarItem
        Public Sub New()
            m_Message1 = "Status:"
            m_Message2 = ""
            m_Value = -1
        End Sub

        Public Sub New(ByVal mes1 As String, ByVal mes2 As String, ByVal value As Integer)
            ' Message1 always carries the "Status: " prefix, e.g. "Status: Import Map data from
            ' CDI...".
            m_Message1 = "Status: " + mes1
            m_Message2 = mes2
            m_Value = value
        End Sub

        Dim m_Message1 As String
        Public ReadOnly Property Message1() As String
            Get
                Return m_Message1
            End Get
        End Property

        Dim m_Message2 As String
        Public ReadOnly Property Message2() As String
            Get
                Return m_Message2
            End Get
        End Property

        Dim m_Value As Integer
        Public ReadOnly Property Value() As Integer
            Get
                Return m_Value
            End Get
        End Property
    End Class


    ''' <summary>
    ''' m_TbValue is built before the window position is restored, because setting the bounds raises
    ''' Resize, which walks m_TbValue. The form then starts in STInit, where only Import is enabled.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        m_TbValue = New TextBoxEx1() {tbValue0, tbValue1, tbValue2, tbValue3, tbValue4, tbValue5, tbValue6, tbValue7, tbValue8, tbValue9, tbValue10, tbValue11, tbValue12, tbValue13, tbValue14, tbValue15, tbValue16, tbValue17, tbValue18, tbValue19, tbValue20, tbValue21 _
         , tbValue22}
        m_CDIFilePath = System.AppDomain.CurrentDomain.BaseDirectory & ST_CDIFileName

        m_WindowLocate.RestoreWindowLocate(m_CDIFilePath, Me)
        m_Com = New CDICom(Me, frmComSetting.ComSettingFlag.DisableParamSet)
        ControlEnabled(EditSts.STInit)
        SetStatusBar(New StatusBarItem())

        Me.m_ToolTip = New ToolTip()

        ' Com setup errors are recognised by their message text, which is matched against the
        ' ComInitialiseError names. ErComInit1 shows E8 and closes the program, ErComInit2 shows
        ' E11 and loading continues, and any other exception is swallowed.
        Try
            m_ComFilePath = System.AppDomain.CurrentDomain.BaseDirectory & ST_ComFileName
            m_Com.ComSetLoad(m_ComFilePath)
            m_Com.ComInitialise()
        Catch ex As Exception
            Select Case ex.Message
                Case ComPort.ComInitialiseError.ErComInit1.ToString
                    Message(MesDef.E8)
                    Close()
                Case ComPort.ComInitialiseError.ErComInit2.ToString
                    Message(MesDef.E11)

            End Select

        End Try
    End Sub

    ''' <summary>
    ''' M1 is asked only when m_ModifyFlag is set. Cancel keeps the form open and returns at once,
    ''' so the window position is saved and the help viewer ended only when closing actually goes
    ''' ahead.
    ''' </summary>
    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Mono validates every child control before closing and starts with e.Cancel True when
        ' one fails, such as an empty value box; .NET Framework validates only the active control.
        If ComPort.m_OnMono Then e.Cancel = False
        ' Change data
        If m_ModifyFlag Then
            Select Case Message(MesDef.M1)
                Case MsgBoxResult.Ok
                Case MsgBoxResult.Cancel
                    e.Cancel = True
                    Exit Sub
            End Select
        End If

        ' Writes the same file that RestoreWindowLocate reads at start.
        m_WindowLocate.SaveWindowLocate(m_CDIFilePath, Me)

        ' Errors while ending the viewer, for example when it exits between HasExited and Kill,
        ' are ignored so that they cannot block closing.
        Try
            If m_oProc IsNot Nothing Then
                If Not m_oProc.HasExited Then
                    ' Under Mono m_oProc is xdg-open, which waits for its viewer: that one ends first.
                    If ComPort.m_OnMono Then Process.Start("pkill", "-P " & m_oProc.Id).WaitForExit()
                    m_oProc.Kill()
                End If
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Centres each value box under its category on the graph axis, taking the axis items from a
    ''' fresh CDIMap. Panels 765 pixels wide or narrower use two staggered rows, odd indexes at top
    ''' 28 and even ones at top 3, in a 50-pixel panel. Wider panels use one row at top 5 in a
    ''' 25-pixel panel. The graph takes the rest of pGr2's height.
    ''' </summary>
    Private Sub frmMain_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Dim Map As CDIMap

        ' Resize can fire during designer initialisation, before frmMain_Load has filled
        ' m_TbValue.
        If m_TbValue Is Nothing Then
            Exit Sub
        End If
        If Not (m_WindowLocate.First) Then
            Exit Sub
        End If
        Map = New CDIMap()
        Dim ax As CDIMap.Axis
        Dim sc As PointF
        ' The pGr3 height and the graph height are set inside the loop, with the same values on
        ' every pass.
        For idx As Integer = 0 To UBound(m_TbValue, 1)

            ax = Map.Items(idx)
            sc = Me.ucCDIGraph.GetScaleAxis(ax.Category, ax.Value)

            '専用コントロール解像度によりTopの設定値が異なることが判明
            m_TbValue(idx).Left = sc.X - (m_TbValue(idx).Width / 2)

            If (pGr3.Width <= 765) Then
                m_TbValue(idx).Top = IIf((idx And &H1) <> 0, 28, 3)
                pGr3.Height = 50
                Dim i = pGr2.Height - pGr3.Height
                pGr3.Top = i
                Me.ucCDIGraph.Height = i
            Else
                m_TbValue(idx).Top = 5
                pGr3.Height = 25
                Dim i = pGr2.Height - pGr3.Height
                Me.ucCDIGraph.Height = i
                pGr3.Top = i
            End If
        Next

    End Sub

    ''' <summary>
    ''' After confirmation, CommandSequence runs the CmdImport exchange, and the reply read from rcv
    ''' is converted by m_CDIData. Each failure maps to one error: timeout to E1, serial to E2, NAK
    ''' to E3 and conversion to E4. Only when none occurs are the lists rebuilt, all controls
    ''' refilled, the form put into STImport and m_ModifyFlag cleared, since the controls then match
    ''' the CDI.
    ''' </summary>
    Private Sub btImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btImport.Click, mnImport.Click
        Dim rcv As String = ""
        Dim snd As String = ""
        Dim [err] As MesDef = MesDef.Notspecify
        Select Case Message(MesDef.M6)
            Case MsgBoxResult.Ok
            Case MsgBoxResult.Cancel
                Exit Sub
        End Select

        Select Case (m_Com.CommandSequence(CDICom.CDIComCmd.CmdImport, snd, rcv))
            Case CDICom.CDIComStatus.Received
                Select Case (m_CDIData.CvtRcvData(rcv))
                    Case CDIData.CDIDataStatus.NotSpecify
                    Case CDIData.CDIDataStatus.ErData
                        [err] = MesDef.E4
                End Select
            Case CDICom.CDIComStatus.ErTimeout
                [err] = MesDef.E1
            Case CDICom.CDIComStatus.ErCom
                [err] = MesDef.E2
            Case CDICom.CDIComStatus.ErCDI
                [err] = MesDef.E3
        End Select
        Select Case [err]
            Case MesDef.Notspecify
                ControlInitialise()
                SetControlData(EditArea.AreaAll)
                ControlEnabled(EditSts.STImport)
                m_ModifyFlag = False
            Case Else
                Message([err])
        End Select
        ' Resets the status strip to "Status:" and hides the progress bar, whatever the outcome.
        SetStatusBar(New StatusBarItem)

    End Sub

    ''' <summary>
    ''' Edits are pulled into m_CDIData first, so changes still sitting in the boxes are sent. An
    ''' empty string from CvtTrsData counts as a conversion failure (E5) and jumps past the transfer
    ''' to Lb_Exit. m_ModifyFlag, which GetControlData may have raised, is cleared only after a
    ''' Received status.
    ''' </summary>
    Private Sub btExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btExport.Click, mnExport.Click
        Dim rcv As String = ""
        Dim [err] As MesDef = MesDef.Notspecify
        Select Case Message(MesDef.M7)
            Case MsgBoxResult.Ok
            Case MsgBoxResult.Cancel
                Exit Sub
        End Select

        GetControlData(EditArea.AreaAll)
        Dim snd As String = m_CDIData.CvtTrsData
        If snd = "" Then
            [err] = MesDef.E5
            GoTo Lb_Exit
        End If
        Select Case m_Com.CommandSequence(CDICom.CDIComCmd.CmdExport, snd, rcv)
            Case CDICom.CDIComStatus.Received
            Case CDICom.CDIComStatus.ErTimeout
                [err] = MesDef.E1
            Case CDICom.CDIComStatus.ErCom
                [err] = MesDef.E2
            Case CDICom.CDIComStatus.ErCDI
                [err] = MesDef.E3
        End Select
' Both the early conversion error and the transfer result are reported from here.
Lb_Exit:
        Select Case [err]
            Case MesDef.Notspecify
                m_ModifyFlag = False
            Case Else
                Message([err])
        End Select

        SetStatusBar(New StatusBarItem)

    End Sub

    ''' <summary>
    ''' Adds a map file to the reference list. fPath is Static, so the dialog reopens in the folder
    ''' of the last file loaded. The entry gets Value 100, which is not a MapList member, so
    ''' btClose_Click may remove it and SetRreference carries it over. A file already listed with
    ''' the same map name and path is refused with M3.
    ''' </summary>
    Private Sub btOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btOpen.Click
        Static fPath As String = ""
        Dim filepath As String
        Dim lst As ArrayList
        Dim s As ListItem
        Dim mapData As CDIMap = New CDIMap()

        If fPath = "" Then
            fPath = System.AppDomain.CurrentDomain.BaseDirectory
        End If
        filepath = FileOpenDialog(fPath & "*.*", ST_MapFileFilter, "File Select", Me)
        If Not (filepath = "") Then
            ' The file is loaded here only to check it and read its name; GetLbReferenceMap reads
            ' it again each time the entry is used.
            If Not mapData.Serialise(filepath, CDIMap.SerialiseDir.Load, mapData) Then
                ' Error
                Message(MesDef.E6)
                Exit Sub
            End If
            lst = CType(lbReference.DataSource, ArrayList)

            s = New ListItem(mapData.Name, 100, filepath)
            If lst.Contains(s) Then
                Message(MesDef.M3)
                Exit Sub
            End If

            lst.Add(s)
            ' An ArrayList raises no change notification, so the binding is cleared and set again
            ' to make the list box show the new item.
            lbReference.DataSource = Nothing
            lbReference.DisplayMember = "Text"
            lbReference.ValueMember = "Value"
            lbReference.DataSource = lst
            lbReference.SelectedItem = s
            ' The trailing backslash is needed because the next call joins fPath directly with
            ' "*.*".
            fPath = Path.GetDirectoryName(filepath) & "\"
        End If
    End Sub

    ''' <summary>
    ''' Removes the selected file entry from the reference list; built-in entries, whose values are
    ''' MapList members, stay in place. The selection keeps its index and moves back to the new last
    ''' item when the last one was removed, e.g. removing index 4 of 5 items selects index 3.
    ''' </summary>
    Private Sub btClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btClose.Click
        Dim li As ListItem
        Dim lst As ArrayList
        Dim index As Integer

        li = CType(Me.lbReference.SelectedItem, ListItem)
        Dim t As MapList = CType(li.Value, MapList)
        lst = CType(lbReference.DataSource, ArrayList)
        index = lbReference.SelectedIndex
        Select Case t
            Case MapList.STDMap1, MapList.STDMap2, MapList.STDMap3 _
              , MapList.STDMap4, MapList.STDMap5, MapList.OriginalMap1 _
              , MapList.OriginalMap2, MapList.OriginalMap3
                Exit Sub
        End Select

        With Me.lbReference
            lst.Remove(li)
            .DataSource = Nothing
            ' A new list gets a new position: Mono keeps the old list's one, past its new end.
            .DataSource = New ArrayList(lst)
            .DisplayMember = "Text"
            .ValueMember = "Value"
            If (index > (lst.Count - 1)) Then
                index = lst.Count - 1
            End If
            .SelectedIndex = index

        End With

    End Sub

    ''' <summary>
    ''' Copies the selected reference map into the original map slot chosen in cbMapSelect. The
    ''' boxes are pulled first so that the comparison sees current edits, and nothing changes when
    ''' the slot already equals the reference. A slot that already has a name keeps it, so only the
    ''' values are taken over; an unnamed slot takes the reference's name.
    ''' </summary>
    Private Sub btCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCopy.Click
        Dim name As String
        Select Case Message(MesDef.M8)
            Case MsgBoxResult.Ok
            Case MsgBoxResult.Cancel
                Exit Sub
        End Select

        Dim org As CDIMap = GetLbReferenceMap()
        ' A reference file that no longer loads gives an empty map, which is not copied.
        If org.IsEmpty Then
            Message(MesDef.E6)
            Exit Sub
        End If
        GetControlData(EditArea.AreaAll)
        ' SelectedValue holds a MapList value from OriginalMap1 upward, e.g. 7 - 5 gives slot 2.
        Dim index As Integer = Me.cbMapSelect.SelectedValue - MapList.OriginalMap1
        If Not m_CDIData.OriginalMap(index).Equals(org) Then
            name = m_CDIData.OriginalMap(index).Name
            m_CDIData.OriginalMap(index) = org
            If "" <> name Then
                m_CDIData.OriginalMap(index).Name = name
            End If
            m_ModifyFlag = True
            SetControlData(EditArea.AreaAll)
        End If

    End Sub

    ''' <summary>
    ''' Only switches the controls into STEdit; no data changes until btFix_Click.
    ''' </summary>
    Private Sub btEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btEdit.Click
        ControlEnabled(EditSts.STEdit)

    End Sub

    ''' <summary>
    ''' Clears the selected original map slot. A map chosen in either table combo cannot be cleared
    ''' and shows M2 instead. The cbPenetrate handler is called directly so that a reference overlay
    ''' showing this slot is reloaded.
    ''' </summary>
    Private Sub btClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btClear.Click
        ' Check data
        If 0 <> IsMapSelected(Me.cbMapSelect.SelectedValue) Then
            Message(MesDef.M2)
            Exit Sub
        End If

        Select Case Message(MesDef.M9)
            Case MsgBoxResult.Ok
            Case MsgBoxResult.Cancel
                Exit Sub
        End Select

        GetControlData(EditArea.AreaAll)
        Dim index As Integer = Me.cbMapSelect.SelectedValue - MapList.OriginalMap1

        Dim map As New CDIMap
        ' Comparing with a new CDIMap keeps m_ModifyFlag down when the slot is already empty.
        If Not m_CDIData.OriginalMap(index).Equals(map) Then
            m_CDIData.OriginalMap(index) = map
            m_ModifyFlag = True
            SetControlData(EditArea.AreaAll)
            cbPenetrate_CheckedChanged(Me.cbPenetrate, New System.EventArgs)
        End If

    End Sub

    ''' <summary>
    ''' Ends editing. If the name was deleted while values remain, M4 is asked: OK blanks the fields
    ''' so the slot is stored empty, and Cancel stays in STEdit. Otherwise the edits are stored, the
    ''' lists are rebuilt so that a newly named or cleared slot appears in or drops out of the table
    ''' combos and the reference list, and the form returns to STImport.
    ''' </summary>
    Private Sub btFix_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btFix.Click
        ' Check map data
        Dim flag As Boolean = True
        Dim map As CDIMap = New CDIMap()
        GetControlDataMap(map)
        If map.Name = "" Then
            If Not map.IsEmpty Then
                Select Case Message(MesDef.M4)
                    Case MsgBoxResult.Ok
                        flag = True
                        SetControlDataMap(New CDIMap())
                    Case MsgBoxResult.Cancel
                        flag = False
                End Select
            End If
        End If
        Select Case flag
            Case True
                GetControlData(EditArea.AreaAll)
                ControlInitialise()
                SetControlData(EditArea.AreaAll)
                ControlEnabled(EditSts.STImport)
                SetRreference()
            Case Else
        End Select
    End Sub

    ''' <summary>
    ''' Saves the selected original map to a file, offering the map name as the default file name;
    ''' an unnamed map counts as no data and shows M10. As in btOpen_Click, the Static fPath
    ''' remembers the last folder.
    ''' </summary>
    Private Sub btSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSave.Click
        Static fPath As String = ""
        Dim filepath, filename As String

        If fPath = "" Then
            fPath = System.AppDomain.CurrentDomain.BaseDirectory
        End If

        Dim indx As Integer = Me.cbMapSelect.SelectedValue - MapList.OriginalMap1
        filename = m_CDIData.OriginalMap(indx).Name
        If "" = filename Then
            Message(MesDef.M10)
            Exit Sub
        End If

        filepath = FileSaveDialog(fPath & filename, ST_MapFileFilter, "File Select", True, Me)
        If "" = filepath Then
            Exit Sub
        End If
        ' Writes the stored slot from m_CDIData; btSave is disabled in STEdit, so the boxes cannot
        ' hold anything newer.
        If Not m_CDIData.OriginalMap(indx).Serialise(filepath, CDIMap.SerialiseDir.Save, m_CDIData.OriginalMap(indx)) Then
            ' Error
            Message(MesDef.E7)
            Exit Sub
        End If
        fPath = Path.GetDirectoryName(filepath) & "\"
    End Sub


    ''' <summary>
    ''' Opens a modeless preview of the selected original map, passing the combo text and the team
    ''' name; an unnamed map shows M11 instead.
    ''' </summary>
    Private Sub mnPrint_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnPrint.Click
        Dim indx As Integer = Me.cbMapSelect.SelectedValue - MapList.OriginalMap1
        ' Validate mapdata for print,but I think that this is optional.
        If m_CDIData.OriginalMap(indx).Name = "" Then
            Message(MesDef.M11)
            Exit Sub
        End If
        Dim s As ListItem = Me.cbMapSelect.SelectedItem
        Dim frm As New frmPreView(m_CDIData.OriginalMap(indx), s.Text, Me.TeamName)
        frm.Show(Me)

    End Sub

    Private Sub mnExit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Only OK writes the name, to both m_CDIData and the group box caption, so a later
    ''' GetControlData sees no difference and does not raise m_ModifyFlag.
    ''' </summary>
    Private Sub mnTeamName_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnTeamName.Click
        Dim frm As New frmTeamNameEdit(m_CDIData.TeamName)
        If Windows.Forms.DialogResult.OK = frm.ShowDialog(Me) Then
            m_CDIData.TeamName = frm.TeamName
            Me.TeamName = frm.TeamName
            gbTeam.Invalidate()
        End If
    End Sub


    ''' <summary>
    ''' The team name lives in gbTeam's caption inside square brackets. The getter takes the text
    ''' from the first "[" and drops its first and last characters, e.g. "[Alpha]" gives
    ''' Substring(1, 7 - 2) = "Alpha", so it depends on the format the setter writes.
    ''' </summary>
    Private Property TeamName() As String
        Get
            Dim s As String = Me.gbTeam.Text.Substring(Me.gbTeam.Text.IndexOf("["c))
            Return s.Substring(1, s.Count - 2)
        End Get
        Set(ByVal Value As String)
            Me.gbTeam.Text = "[" & Value & "]"
        End Set
    End Property


    ''' <summary>
    ''' Opens the port settings and saves them to the com settings file; setup errors are handled as
    ''' in frmMain_Load.
    ''' </summary>
    Private Sub mnSerialSetting_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnSerialSetting.Click
        Try
            m_Com.ComSet()
            m_Com.ComSetSave(m_ComFilePath)
        Catch ex As Exception
            Select Case ex.Message
                Case ComPort.ComInitialiseError.ErComInit1.ToString
                    Message(MesDef.E8)
                    Me.Close()
                Case ComPort.ComInitialiseError.ErComInit2.ToString
                    Message(MesDef.E11)
            End Select
        End Try
    End Sub


    ''' <summary>
    ''' Opens the first PDF that Directory.GetFiles returns from the base directory; with no PDF
    ''' present, the path from an earlier call, if any, is kept. Nothing happens while a viewer
    ''' started earlier is still running. A failed start shows E10 with the exception text in place
    ''' of "#1".
    ''' </summary>
    Private Sub mnHelp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnHelp.Click
        ' Get Help file name
        Dim sr() As String = Directory.GetFiles(System.AppDomain.CurrentDomain.BaseDirectory, "*.pdf")
        If sr.Count > 0 Then
            m_HelpFilePath = sr(0)
        End If

        ' Show HelpFile
        Try
            If m_oProc IsNot Nothing Then
                If Not m_oProc.HasExited Then
                    Exit Sub
                End If
            End If

        Catch ex As Exception

        End Try

        Try
            ' Mono's Process.Start(document) runs the document itself, so there xdg-open opens an
            ' existing file; a missing one still fails below.
            If ComPort.m_OnMono AndAlso File.Exists(m_HelpFilePath) Then
                m_oProc = System.Diagnostics.Process.Start("xdg-open", """" & m_HelpFilePath & """")
            Else
                m_oProc = System.Diagnostics.Process.Start(m_HelpFilePath)
            End If
        Catch ex As Exception
            Message(MesDef.E10, ex.Message)
            ' Cleared so that later calls and FormClosing do not test a process that was never
            ' started.
            m_oProc = Nothing
        End Try
    End Sub

    Private Sub mnVersion_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnVersion.Click
        Dim frm As New frmAboutBox
        frm.ShowDialog(Me)

    End Sub

    ''' <summary>
    ''' SelectedValue is Nothing while the combo's DataSource is being set, so the refresh waits for
    ''' a real value; only the map area is refilled.
    ''' </summary>
    Private Sub cbMapSelect_SelectedValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbMapSelect.SelectedValueChanged

        Dim c As ComboBox = CType(sender, ComboBox)
        If Not (c.SelectedValue Is Nothing) Then
            SetControlData(EditArea.AreaMap)
        End If

    End Sub

    ''' <summary>
    ''' When checked, the graph's CpMap shows the selected reference map behind the edited one; an
    ''' unnamed reference map clears it.
    ''' </summary>
    Private Sub cbPenetrate_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbPenetrate.CheckedChanged
        Dim map As CDIMap
        Dim chk As CheckBox = CType(sender, CheckBox)
        If chk.Checked Then
            map = GetLbReferenceMap()
            If "" <> map.Name Then
                Me.ucCDIGraph.CpMap = map
            Else
                Me.ucCDIGraph.CpMap = Nothing
            End If
        Else
            Me.ucCDIGraph.CpMap = Nothing
        End If

    End Sub
    ''' <summary>
    ''' Keeps the overlay in step with the reference selection and shows a tooltip with the map's
    ''' file path or its MapList name, such as "STDMap3". The tooltip appears only while the list
    ''' has focus, so selections set from code while another control is focused show none.
    ''' </summary>
    Private Sub lbReference_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lbReference.SelectedIndexChanged
        Dim map As CDIMap
        Dim lb As ListBox = CType(sender, ListBox)

        ' The selection can be empty while SetRreference or btClose_Click rebinds the list.
        If lb.SelectedItem Is Nothing Then
            Exit Sub
        End If

        If Me.cbPenetrate.Checked Then
            map = GetLbReferenceMap()
            If "" <> map.Name Then
                Me.ucCDIGraph.CpMap = map
            Else
                Me.ucCDIGraph.CpMap = Nothing
            End If
        End If

        If lbReference.Focused Then
            With m_ToolTip
                .RemoveAll()
                .InitialDelay = 100
                .ReshowDelay = 500
                .AutoPopDelay = 1000
                .ShowAlways = False
                .Show(GetLbReferenceMapInfo(), lbReference)
            End With
        End If

    End Sub

    Private Sub lbReference_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles lbReference.LostFocus
        With m_ToolTip
            .Hide(lbReference)
        End With
    End Sub

    ''' <summary>
    ''' Checks a value box when focus leaves it and skips boxes that were not modified. TryParse
    ''' leaves vl at 0 for non-numeric text, which then fails CheckValue, whose lower limit is never
    ''' below 20. A passing value is written back rounded to the nearest 0.5, e.g. "32.27" becomes
    ''' "32.5", and sent to the graph. A failing value shows its allowed range, keeps focus on the
    ''' box through e.Cancel and calls RestoreValue.
    ''' </summary>
    Private Sub tbValue_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles tbValue0.Validating, tbValue1.Validating, tbValue2.Validating, tbValue3.Validating, tbValue4.Validating, tbValue5.Validating, tbValue6.Validating, tbValue7.Validating, tbValue8.Validating _
     , tbValue9.Validating, tbValue10.Validating, tbValue11.Validating, tbValue12.Validating, tbValue13.Validating, tbValue14.Validating, tbValue15.Validating, tbValue16.Validating, tbValue17.Validating, tbValue18.Validating, tbValue19.Validating _
     , tbValue20.Validating, tbValue21.Validating, tbValue22.Validating
        For index As Integer = 0 To UBound(m_TbValue, 1)
            If sender Is m_TbValue(index) Then
                If Not m_TbValue(index).Modified Then
                    ' No Changes
                    Exit For
                End If
                Dim vl As Single = 0
                Dim min, max As Single
                Single.TryParse(m_TbValue(index).Text, vl)
                If CheckValue(index, vl, min, max) Then
                    m_TbValue(index).Text = vl.ToString("0.0")
                    Me.ucCDIGraph(index) = vl
                Else
                    MsgBox("You can Input the value, Range (" & min.ToString("0.0") & " To " & max.ToString("0.0") & ")", MsgBoxStyle.Information, "Input Check")
                    e.Cancel = True
                    m_TbValue(index).RestoreValue()
                End If
                Exit For
            End If
        Next

    End Sub

    ''' <summary>
    ''' Makes the focus move wrap around the 23 boxes: with Shift on the first box it jumps to the
    ''' last, and without Shift on the last box it jumps to the first. ModifierKeys is compared for
    ''' equality, so Shift combined with other modifiers does not count. Handled is set so the box's
    ''' own move does not follow.
    ''' </summary>
    Private Sub tbValue_OnEnterFocusMove(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbValue0.OnEnterFocusMove, tbValue22.OnEnterFocusMove
        If sender Is m_TbValue(0) AndAlso Control.ModifierKeys = Keys.Shift Then
            m_TbValue(22).Focus()
            CType(e, KeyPressEventArgs).Handled = True
        End If

        If sender Is m_TbValue(22) AndAlso Control.ModifierKeys <> Keys.Shift Then
            m_TbValue(0).Focus()
            CType(e, KeyPressEventArgs).Handled = True
        End If

    End Sub

    ''' <summary>
    ''' A blank name is refused with M5 while the selected map is chosen in a table combo. A name
    ''' typed while the graph holds no map starts a new CDIMap built from that name, which is shown
    ''' in both the graph and the boxes.
    ''' </summary>
    Private Sub tbMapName_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles tbMapName.Validating
        Dim s As TextBoxExB = CType(sender, TextBoxExB)

        If "" = s.Text Then
            If 0 <> IsMapSelected(Me.cbMapSelect.SelectedValue) Then
                Message(MesDef.M5)
                s.RestoreValue()
                e.Cancel = True
            End If

        Else
            If Me.ucCDIGraph.Map Is Nothing Then
                Dim map As New CDIMap(s.Text)
                Me.ucCDIGraph.Map = map
                ' Clear map data
                SetControlDataMap(map)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Range-checks a point moved on the graph. The category gives the box index, e.g. (6500 -
    ''' 4000) / 500 = 5, and 15000 gives 22, the last box. For an out-of-range value, Handled is set
    ''' on the graph and neither the box nor the graph point is written.
    ''' </summary>
    Private Sub ucCDIGraph_Changed(ByVal sender As Object, ByVal e As GraphEventArgs) Handles ucCDIGraph.Changed
        Dim ax As CDIMap.Axis = CType(e.Object, CDIMap.Axis)
        Dim index As Integer = (ax.Category - 4000.0F) / 500.0F

        If CheckValue(index, ax.Value) Then
            ' Only MouseUp writes the value into the box and the graph. Other statuses are only
            ' range-checked.
            If ucCDIGraph.CDIGrpSts.MouseUp = e.Status Then
                m_TbValue(index).Text = ax.Value.ToString("0.0")
                Me.ucCDIGraph(index) = ax.Value
            End If
        Else
            CType(sender, ucCDIGraph).Handled = True
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' check入力値 
    ''' </summary>
    Private Function CheckValue(ByVal index As Integer, ByRef vl As Single, Optional ByRef min As Single = 0, Optional ByRef max As Single = 0) As Boolean
        ' Rounds vl to the nearest 0.5, then checks it against a window around its neighbours:
        ' each value may differ from an adjacent one by at most 10, and all values must lie within
        ' 20 to 50. A middle index takes the intersection of both neighbours' windows, while the
        ' first and last indexes have one neighbour each. For example, neighbours 30 and 35 give
        ' 20..40 and 25..45, which intersect to 25..40, so 41 is rejected. min and max return the
        ' window for the caller's message.
        Dim v1, v2 As Single

        ' Round 0.5
        vl = CInt(CInt(vl * 10) / 5) * 5 / 10

        Select Case index
            Case 0 ' First item
                min = CType(m_TbValue(index + 1).Text, Single) - 10.0
                max = CType(m_TbValue(index + 1).Text, Single) + 10.0
            Case 22
                min = CType(m_TbValue(index - 1).Text, Single) - 10.0
                max = CType(m_TbValue(index - 1).Text, Single) + 10.0
            Case Else

                v1 = CType(m_TbValue(index - 1).Text, Single) - 10.0
                v2 = CType(m_TbValue(index - 1).Text, Single) + 10.0

                min = CType(m_TbValue(index + 1).Text, Single) - 10.0
                max = CType(m_TbValue(index + 1).Text, Single) + 10.0

                min = IIf(min > v1, min, v1)
                max = IIf(max < v2, max, v2)
        End Select
        If min < 20.0 Then
            min = 20.0
        End If
        If max > 50.0 Then
            max = 50.0
        End If
        If (vl < min) Or (vl > max) Then
            Return False
        End If
        Return True

    End Function

    ''' <summary>
    ''' e.Object carries the progress count out of 100, e.g. 37 gives "(37/100) proceed" with the
    ''' bar at 37. Statuses other than the two start statuses leave the first text blank.
    ''' </summary>
    Private Sub m_Com_Progress(ByVal sender As Object, ByVal e As ComEventArgs) Handles m_Com.Progress

        Dim s As String = ""
        Select Case e.Status
            Case CDICom.CDIComStatus.ExportStart
                s = "Export Map data To CDI..."
            Case CDICom.CDIComStatus.ImportStart
                s = "Import Map data from CDI..."
        End Select
        SetStatusBar(New StatusBarItem(s, "(" & CType(e.Object, Integer).ToString() & "/100) proceed", CType(e.Object, Integer)))
    End Sub

    ''' <summary>
    ''' Width 0 hides the bar without removing it from the strip, and the range is set back to
    ''' 0..100 ready for the next progress report.
    ''' </summary>
    Private Sub SetStatusBar(ByVal item As StatusBarItem)
        If item.Value < 0 Then
            Me.tsProgressBar.Minimum = 0
            Me.tsProgressBar.Maximum = 100
            Me.tsProgressBar.Width = 0
        Else
            Me.tsProgressBar.Width = 150
            Me.tsProgressBar.Value = item.Value
        End If
        Me.tsStatusLabel1.Text = item.Message1
        Me.tsStatusLabel2.Text = item.Message2

    End Sub

    ''' <summary>
    ''' Returns 1 or 2 for the table combo whose selected value equals index, and 0 when neither
    ''' does; callers only test for non-zero.
    ''' </summary>
    Private Function IsMapSelected(ByVal index As MapList) As Integer
        If cbTable1.SelectedValue = index Then
            Return 1
        End If
        If cbTable2.SelectedValue = index Then
            Return 2
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Rebuilds the combo lists from m_CDIData. Fixed and original maps appear in the table combos
    ''' only when they have a name, while cbMapSelect lists every original slot. lstMap and lstRef
    ''' are separate ArrayLists holding the same items, so each table combo keeps its own selection.
    ''' cbMapSelect and lbReference are bound only the first time, so later calls keep their
    ''' selection and any file entries.
    ''' </summary>
    Private Sub ControlInitialise()
        Dim lstMap As New ArrayList()
        Dim lstRef As New ArrayList()
        Dim lstSelect As New ArrayList()
        Dim lstLimit1 As New ArrayList()
        Dim lstLimit2 As New ArrayList()
        Dim lst As ListItem

        For idx As Integer = 0 To UBound(m_CDIData.FixedMap)
            If Not (m_CDIData(idx).Name = "") Then
                lst = New ListItem("STD Map" & (idx + 1).ToString, idx + MapList.STDMap1)
                lstMap.Add(lst)
                lstRef.Add(lst)
            End If
        Next

        For idx As Integer = 0 To UBound(m_CDIData.OriginalMap)
            lst = New ListItem("Original Map" & (idx + 1).ToString, idx + MapList.OriginalMap1)
            If Not (m_CDIData.OriginalMap(idx).Name = "") Then
                lstMap.Add(lst)
                lstRef.Add(lst)
            End If
            lstSelect.Add(lst)
        Next

        ' Six limits from 10000 to 15000, shown as "10,000rpm" and so on, with the plain number as
        ' the value.
        For idx As Integer = 10000 To 15000 Step 1000
            lst = New ListItem(idx.ToString("#,##0") + "rpm", idx)
            lstLimit1.Add(lst)
            lstLimit2.Add(lst)
        Next

        cbTable1.DataSource = lstMap
        cbTable2.DataSource = lstRef
        cbLimit1.DataSource = lstLimit1
        cbLimit2.DataSource = lstLimit2
        If cbMapSelect.DataSource Is Nothing Then
            cbMapSelect.DataSource = lstSelect
        End If
        If lbReference.DataSource Is Nothing Then
            SetRreference()
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the reference list with a built-in entry for each named fixed or original map,
    ''' followed by the file entries carried over from the current list. Entries with a MapList
    ''' value are never carried over, so a built-in map whose name was cleared drops out. The old
    ''' selection is kept when it is still present; otherwise the item before its index is selected,
    ''' e.g. index 3 becomes 2.
    ''' </summary>
    Private Sub SetRreference()
        Dim lstRef As New ArrayList()
        Dim lst As ListItem

        For idx As Integer = 0 To UBound(m_CDIData.FixedMap)
            If Not (m_CDIData(idx).Name = "") Then
                lst = New ListItem("STD Map" & (idx + 1).ToString, idx + MapList.STDMap1)
                lstRef.Add(lst)
            End If
        Next

        For idx As Integer = 0 To UBound(m_CDIData.OriginalMap)
            lst = New ListItem("Original Map" & (idx + 1).ToString, idx + MapList.OriginalMap1)
            If Not (m_CDIData.OriginalMap(idx).Name = "") Then
                lstRef.Add(lst)
            End If
        Next

        ' Check
        If lbReference.DataSource IsNot Nothing Then
            ' Contains relies on ListItem.Equals, so an item rebuilt with the same text and value
            ' counts as already present.
            For Each li As ListItem In lbReference.DataSource
                If Not lstRef.Contains(li) Then
                    Select Case li.Value
                        Case MapList.STDMap1, MapList.STDMap2, MapList.STDMap3 _
                          , MapList.STDMap4, MapList.STDMap5, MapList.OriginalMap1 _
                          , MapList.OriginalMap2, MapList.OriginalMap3
                            ' Do not thing
                        Case Else
                            lstRef.Add(li)
                    End Select
                End If
            Next
        End If

        Dim s As ListItem = Me.lbReference.SelectedItem
        Dim i As Integer = Me.lbReference.SelectedIndex
        With Me.lbReference
            .DataSource = Nothing
            .DataSource = lstRef
            .DisplayMember = "Text"

            If s IsNot Nothing Then
                If lstRef.Contains(s) Then
                    .SelectedItem = s
                Else
                    Me.lbReference.SelectedIndex = i - 1
                End If
            End If
        End With

    End Sub

    ''' <summary>
    ''' STInit allows only Import. STImport allows browsing, Import, Export, printing and saving but
    ''' keeps the map fields locked. STEdit unlocks the map name, graph, copy, clear and Fix, and
    ''' locks map selection, Import, Export and the team area, so the slot being edited cannot
    ''' change during editing.
    ''' </summary>
    Private Sub ControlEnabled(ByVal flg As EditSts)
        Select Case flg
            Case EditSts.STInit
                Me.gbTeam.Enabled = False
                Me.gp2.Enabled = False

                Me.gp3.Enabled = True
                Me.btImport.Enabled = True
                Me.btExport.Enabled = False
                Me.mnImport.Enabled = True
                Me.mnExport.Enabled = False
                Me.mnPrint.Enabled = False
                Me.mnTeamName.Enabled = False
            Case EditSts.STImport
                Me.gbTeam.Enabled = True
                Me.gp2.Enabled = True
                Me.cbMapSelect.Enabled = True
                Me.tbMapName.Enabled = False
                Me.ucCDIGraph.Enabled = False
                Me.pGr3.Enabled = False
                Me.btCopy.Enabled = False
                Me.btEdit.Enabled = True
                Me.btClear.Enabled = False
                Me.btFix.Enabled = False
                Me.btSave.Enabled = True

                Me.gp3.Enabled = True
                Me.btImport.Enabled = True
                Me.btExport.Enabled = True
                Me.mnImport.Enabled = True
                Me.mnExport.Enabled = True
                Me.mnPrint.Enabled = True
                Me.mnTeamName.Enabled = True
            Case EditSts.STEdit
                Me.gbTeam.Enabled = False
                Me.gp2.Enabled = True
                Me.cbMapSelect.Enabled = False
                Me.tbMapName.Enabled = True
                Me.ucCDIGraph.Enabled = True
                Me.pGr3.Enabled = True
                Me.btCopy.Enabled = True
                Me.btEdit.Enabled = False
                Me.btClear.Enabled = True
                Me.btFix.Enabled = True
                Me.btSave.Enabled = False

                Me.gp3.Enabled = False
                Me.btImport.Enabled = False
                Me.btExport.Enabled = False
                Me.mnImport.Enabled = False
                Me.mnExport.Enabled = False
                Me.mnPrint.Enabled = False
                Me.mnTeamName.Enabled = False
        End Select

    End Sub

    ''' <summary>
    ''' Pulls control values into m_CDIData for the areas set in flg and raises m_ModifyFlag only
    ''' for fields that differ, so calls made without any edit leave it unchanged. The map area is
    ''' read into a fresh CDIMap and stored as a whole only when it differs from the selected slot.
    ''' </summary>
    Private Sub GetControlData(Optional ByVal flg As EditArea = EditArea.AreaAll)
        Dim map As CDIMap
        Dim index As Integer

        With m_CDIData
            If (flg And EditArea.AreaTeam) Then
                If .TeamName <> TeamName Then
                    .TeamName = TeamName
                    m_ModifyFlag = True
                End If
                If .MapSelect(0).Limit <> cbLimit1.SelectedValue Then
                    .MapSelect(0).Limit = cbLimit1.SelectedValue
                    m_ModifyFlag = True
                End If
                If .MapSelect(1).Limit <> cbLimit2.SelectedValue Then
                    .MapSelect(1).Limit = cbLimit2.SelectedValue
                    m_ModifyFlag = True
                End If
                If .MapSelect(0).SelectMap <> cbTable1.SelectedValue Then
                    .MapSelect(0).SelectMap = cbTable1.SelectedValue
                    m_ModifyFlag = True
                End If
                If .MapSelect(1).SelectMap <> cbTable2.SelectedValue Then
                    .MapSelect(1).SelectMap = cbTable2.SelectedValue
                    m_ModifyFlag = True
                End If
            End If
            If (flg And EditArea.AreaMap) Then
                index = cbMapSelect.SelectedValue - MapList.OriginalMap1
                ' Clear map
                map = New CDIMap
                GetControlDataMap(map)
                If Not .OriginalMap(index).Equals(map) Then
                    .OriginalMap(index) = map
                    m_ModifyFlag = True
                End If
            End If
        End With

    End Sub

    ''' <summary>
    ''' A blank box leaves that item's value as the map already holds it. The loop runs over
    ''' map.Items and expects one box per item.
    ''' </summary>
    Private Sub GetControlDataMap(ByRef map As CDIMap)
        Dim vl As String
        map.Name = Me.tbMapName.Text
        For idx As Integer = 0 To UBound(map.Items)
            vl = m_TbValue(idx).Text
            If "" <> vl Then
                map.Items(idx).Value = CType(vl, Single)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Pushes m_CDIData into the controls for the areas set in flg. When no map is selected, the
    ''' first original slot is selected. The graph gets a clone, so moving points changes m_CDIData
    ''' only through GetControlData; an empty map leaves the graph with no map.
    ''' </summary>
    Private Sub SetControlData(Optional ByVal flg As EditArea = EditArea.AreaAll)
        Dim map As CDIMap
        Dim index As Integer

        With m_CDIData
            If (flg And EditArea.AreaTeam) Then
                Me.TeamName = .TeamName

                cbTable1.SelectedValue = .MapSelect(0).SelectMap
                cbTable2.SelectedValue = .MapSelect(1).SelectMap
                cbLimit1.SelectedValue = .MapSelect(0).Limit
                cbLimit2.SelectedValue = .MapSelect(1).Limit

            End If
            If (flg And EditArea.AreaMap) Then
                If cbMapSelect.SelectedValue Is Nothing Then
                    ' Set as an Integer, matching the Integer values of the bound ListItems.
                    cbMapSelect.SelectedValue = CInt(MapList.OriginalMap1)
                End If
                index = cbMapSelect.SelectedValue - MapList.OriginalMap1
                ' 編集内容を消さないようにインスタンスを作る
                map = .OriginalMap(index).Clone()
                SetControlDataMap(map)
                If map.IsEmpty() Then
                    Me.ucCDIGraph.Map = Nothing
                Else
                    Me.ucCDIGraph.Map = map
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' An empty map blanks the name and every box and disables the boxes; any other map shows its
    ''' name and its values formatted to one decimal.
    ''' </summary>
    Private Sub SetControlDataMap(ByRef map As CDIMap)
        Dim f As Boolean = map.IsEmpty

        Me.tbMapName.Text = IIf(Not f, map.Name, "")

        For idx As Integer = 0 To UBound(map.Items)
            m_TbValue(idx).Text = IIf(Not f, map.Items(idx).Value.ToString("0.0"), "")
            m_TbValue(idx).Enabled = Not f
        Next
    End Sub

    ''' <summary>
    ''' Returns the file path for a file entry, otherwise the MapList member name.
    ''' </summary>
    Private Function GetLbReferenceMapInfo() As String
        Dim li As ListItem = Me.lbReference.SelectedItem
        If "" <> li.Contents Then
            Return li.Contents

        End If
        Return CType(li.Value, MapList).ToString()

    End Function

    ''' <summary>
    ''' Returns a map the caller may change: file entries are read from disk again, and built-in
    ''' entries are clones. A file that fails to load leaves the new CDIMap, which btCopy_Click
    ''' detects as empty.
    ''' </summary>
    Private Function GetLbReferenceMap() As CDIMap
        Dim li As ListItem = Me.lbReference.SelectedItem
        Dim map = New CDIMap()

        If "" <> li.Contents Then
            If Not map.Serialise(li.Contents, CDIMap.SerialiseDir.Load, map) Then

            End If
        Else
            Select Case CType(li.Value, MapList)
                Case MapList.STDMap1, MapList.STDMap2, MapList.STDMap3 _
                  , MapList.STDMap4, MapList.STDMap5
                    map = m_CDIData(li.Value - MapList.STDMap1).Clone()
                Case MapList.OriginalMap1, MapList.OriginalMap2, MapList.OriginalMap3
                    map = m_CDIData.OriginalMap(li.Value - MapList.OriginalMap1).Clone()
            End Select

        End If
        Return map

    End Function

    ''' <summary>
    ''' Shows the m_Message entry whose Number equals mn, with "#1" in its prompt replaced by
    ''' addStr, and returns the button pressed. A number with no entry, such as Notspecify, shows
    ''' nothing and returns Ok, so a confirmation would then proceed.
    ''' </summary>
    Private Function Message(ByVal mn As MesDef, Optional ByVal addStr As String = "") As MsgBoxResult
        Dim s As String
        Dim rc As MsgBoxResult = MsgBoxResult.Ok
        Dim entry As Msg

        For Each entry In m_Message
            If entry.Number = mn Then
                s = entry.Prompt.Replace("#1", addStr)
                rc = MsgBox(s, entry.Buttons, entry.Title)
                Exit For
            End If
        Next
        Return rc

    End Function

End Class
