''' <summary>
''' CDICom and CDIData against the stand-in unit on a pseudo-terminal.
''' </summary>
Public Class CDIUnitTests

    ''' <summary>
    ''' Each call builds and initialises a fresh CDICom from the settings file, after SavePort has
    ''' been given the port, so every exchange starts from a newly opened port.
    ''' </summary>
    Private Shared Function OpenCom(ByVal port As String) As CDICom
        SavePort(port)
        Dim com As New CDICom
        com.ComSetLoad(Folder & "CDIComSetting.xml")
        com.ComInitialise()
        Return com
    End Function

    ''' <summary>
    ''' Both the exchange status and the conversion result are asserted here, so any test that
    ''' imports fails at once when the unit's reply cannot be read.
    ''' </summary>
    Private Shared Function Import() As CDIData
        Dim rc As String = ""
        Assert.Equal(CDICom.CDIComStatus.Received, OpenCom(UnitPort).CommandSequence(CDICom.CDIComCmd.CmdImport, "", rc))
        Dim d As New CDIData
        Assert.Equal(CDIData.CDIDataStatus.NotSpecify, d.CvtRcvData(rc))
        Return d
    End Function

    Private Shared Function Export(ByVal d As CDIData) As CDICom.CDIComStatus
        Return OpenCom(UnitPort).CommandSequence(CDICom.CDIComCmd.CmdExport, d.CvtTrsData(), "")
    End Function

    <Fact>
    Public Sub ImportFillsTheDataFromTheUnit()
        Dim memory As String() = UnitMemory()
        Dim d As CDIData = Import()
        For m As Integer = 0 To 4
            Assert.Equal("STD Map", d(m).Name)
            For i As Integer = 0 To 22
                Assert.Equal(CSng(memory(m * 23 + i)), d.FixedMap(m).Items(i).Value)
            Next
        Next
        Assert.NotEqual("", d.OriginalMap(0).Name)
        Assert.NotEqual("", d.TeamName)
    End Sub

    <Fact>
    Public Sub ExportThenImportReturnsTheExportedData()
        ' before is a second, untouched import; the Finally exports it back, so the unit's memory
        ' ends as it began even when an assert in the Try fails.
        Dim before As CDIData = Import()
        Dim d As CDIData = Import()
        d.OriginalMap(2).Name = "Exported"
        d.OriginalMap(2).Items(5).Value = 31.5
        d.MapSelect(0).Limit = 15000
        d.MapSelect(1).SelectMap = 7
        d.TeamName = "Other チーム"
        Try
            Assert.Equal(CDICom.CDIComStatus.Received, Export(d))
            Assert.True(d.Equals(Import()))
        Finally
            Assert.Equal(CDICom.CDIComStatus.Received, Export(before))
        End Try
    End Sub

    <Fact>
    Public Sub MalformedExportIsRefused()
        Assert.Equal(CDICom.CDIComStatus.ErCDI, OpenCom(UnitPort).CommandSequence(CDICom.CDIComCmd.CmdExport, "X" & vbCr, ""))
    End Sub

    <Fact>
    Public Sub NoAnswerIsATimeout()
        Assert.Equal(CDICom.CDIComStatus.ErTimeout, OpenCom(SilentPort).CommandSequence(CDICom.CDIComCmd.CmdImport, "", ""))
    End Sub

End Class
