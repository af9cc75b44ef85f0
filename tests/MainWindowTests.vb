Imports CrystalDecisions.CrystalReports.Engine

''' <summary>
''' The main window's jobs, used through its controls as the program joins them.
''' </summary>
Public Class MainWindowTests

    ''' <summary>
    ''' Edits item 3 of the imported map by dragging its point on the graph. The first drag moves
    ''' two units up through a move event, and the second jumps from there with no move between.
    ''' </summary>
    <Fact>
    Public Sub DraggingAPointWritesTheValueIntoTheMapAndItsBox()
        Using f As frmMain = OpenImported()
            ' The edit button is clicked before any mouse event, as a user would do before
            ' dragging.
            f.btEdit.PerformClick()
            Dim g As ucCDIGraph = f.ucCDIGraph
            Dim ax As CDIMap.Axis = g.Map.Items(3)
            ' GetScaleAxis turns a category and value into a point on the graph, and Mouse rounds
            ' that point to whole pixels and raises the event with the left button.
            Mouse(g, "MouseDown", g.GetScaleAxis(ax.Category, ax.Value))
            Mouse(g, "MouseMove", g.GetScaleAxis(ax.Category, ax.Value + 2))
            Mouse(g, "MouseUp", g.GetScaleAxis(ax.Category, ax.Value + 2))
            Assert.Equal(ax.Value + 2, g.Map.Items(3).Value)
            ' The box for item 3 shows the new value with one decimal, so a value of 12 reads
            ' "12.0".
            Assert.Equal((ax.Value + 2).ToString("0.0"), f.tbValue3.Text)

            ' More than 10 above its neighbours is refused.
            Mouse(g, "MouseDown", g.GetScaleAxis(ax.Category, ax.Value + 2))
            ' The release lands 12 above the original value, and the map and box must still hold
            ' the value of the first drag.
            Mouse(g, "MouseUp", g.GetScaleAxis(ax.Category, ax.Value + 14))
            Assert.Equal(ax.Value + 2, g.Map.Items(3).Value)
            Assert.Equal((ax.Value + 2).ToString("0.0"), f.tbValue3.Text)
        End Using
    End Sub

    <Fact>
    Public Sub PrintPreviewHoldsTheMapAndTheTeamName()
        Using f As frmMain = OpenImported(), a As New Answers(Answers.Press("OK"))
            f.cbMapSelect.SelectedValue = 7
            f.mnPrint.PerformClick()
            ' For map 7 the only dialog is the print confirmation, and pressing OK on it opens no
            ' owned form.
            Assert.Equal({"Comfirmation:Print Map Data"}, a.Titles)
            Assert.Empty(f.OwnedForms)
            f.cbMapSelect.SelectedValue = 5
            f.mnPrint.PerformClick()
            ' For map 5 a preview opens as the first owned form, and its report's data source is
            ' read back as the typed dataset.
            Dim pv As frmPreView = f.OwnedForms(0)
            Dim ds As dsCDIMapData = CType(pv.CrystalReportViewer1.ReportSource, ReportDocument).DataSource
            Assert.Equal(f.tbMapName.Text, ds.tbCDIMap.Rows(0)("Name"))
            Assert.Equal("Team Test", ds.tbCDIMap.Rows(0)("TeamName"))
            ' Indexes 0 to 22 make 23 value rows, and the last is at 15000 RPM with the value
            ' shown in box 22.
            Assert.Equal(23, ds.tbValue.Rows.Count)
            Assert.Equal(15000, ds.tbValue.Rows(22)("RPM"))
            Assert.Equal(CSng(f.tbValue22.Text), ds.tbValue.Rows(22)("Value"))
            ' The predicate accepts every tab page, so the page that Find returns carries the
            ' report title.
            Assert.Equal("CDI Map Report", Answers.Find(Of TabPage)(pv, Function(t) True).Text)
        End Using
    End Sub

    ''' <summary>
    ''' The answers are used in order: choose SilentPort and OK, then choose UnitPort and Cancel,
    ''' then confirm the import, then choose UnitPort and OK, then close the error box.
    ''' </summary>
    <Fact>
    Public Sub SerialPortDialogSavesTheChosenPortAndCancelChangesNothing()
        Using f As New frmMain
            SavePort(UnitPort)
            f.Show()
            Using a As New Answers(Sub(d)
                                       Answers.Find(Of ComboBox)(d, Function(c) c.Name = "cbPort").SelectedItem = SilentPort
                                       Answers.Press("OK")(d)
                                   End Sub,
                                   Sub(d)
                                       Answers.Find(Of ComboBox)(d, Function(c) c.Name = "cbPort").SelectedItem = UnitPort
                                       Answers.Press("Cancel")(d)
                                   End Sub,
                                   Answers.Press("OK"),
                                   Sub(d)
                                       Answers.Find(Of ComboBox)(d, Function(c) c.Name = "cbPort").SelectedItem = UnitPort
                                       Answers.Press("OK")(d)
                                   End Sub,
                                   Answers.Press("OK"))
                f.mnSerialSetting.PerformClick()
                Assert.Equal(SilentPort, LoadPort())
                f.mnSerialSetting.PerformClick()
                ' Cancel keeps the saved port at SilentPort even though UnitPort was picked in the
                ' list.
                Assert.Equal(SilentPort, LoadPort())

                ' Chosen while an import waits on the open port, which nobody answers.
                Using later As New Timer With {.Interval = 500}
                    AddHandler later.Tick, Sub()
                                               ' The timer is stopped before the dialog opens, so a
                                               ' later tick cannot open the dialog a second time.
                                               later.Stop()
                                               f.mnSerialSetting.PerformClick()
                                           End Sub
                    later.Start()
                    ' The import starts on SilentPort after its confirmation, the timer's dialog
                    ' switches the saved port to UnitPort, and the import ends with the
                    ' communications error box.
                    f.btImport.PerformClick()
                End Using
                Assert.Equal(UnitPort, LoadPort())
                Assert.Equal({"Serial Port", "Serial Port", "Comfirmation:Import Data", "Serial Port", "Error: Comunications port"}, a.Titles)
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Waits up to 10 s until this many help viewers run, and returns how many run.
    ''' </summary>
    Private Shared Function Viewers(ByVal wanted As Integer) As Integer
        Dim n As Integer
        For i As Integer = 1 To 100
            ' The count is polled 100 times at 100 ms intervals. If the count never matches, the
            ' last count is returned so the assertion shows it.
            n = Process.GetProcessesByName("mupdf-x11").Length
            If n = wanted Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Return n
    End Function

    <Fact>
    Public Sub HelpOpensTheHelpFileInAViewerThatClosingEnds()
        Using f As New frmMain, a As New Answers(Answers.Press("OK"))
            f.Show()
            f.mnHelp.PerformClick()
            Assert.Equal(1, Viewers(1))
            ' Opening help raises no dialog.
            Assert.Empty(a.Titles)
            f.Close()
            ' Closing the main window must also end the viewer it started.
            Assert.Equal(0, Viewers(0))
        End Using
    End Sub

    <Fact>
    Public Sub VersionShowsTheAboutBox()
        Using f As New frmMain, a As New Answers(Answers.Press("OK"))
            f.Show()
            f.mnVersion.PerformClick()
            ' The version item opens exactly one dialog, the about box.
            Assert.Equal({"About CDI R/W Editor"}, a.Titles)
        End Using
    End Sub

End Class
