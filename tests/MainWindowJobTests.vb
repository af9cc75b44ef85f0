''' <summary>
''' Each job of the main window, used as a new user would, with the message boxes answered. The
''' unit holds Original A (used by Table2) and Original B; Original Map3 is empty.
''' </summary>
Public Class MainWindowJobTests

    ''' <summary>
    ''' Table and reference lists are bound to frmMain.ListItem objects; comparing their Text checks
    ''' the names the user sees.
    ''' </summary>
    Private Shared Function Names(ByVal items As IEnumerable) As List(Of String)
        Return items.Cast(Of frmMain.ListItem).Select(Function(li) li.Text).ToList()
    End Function

    <Fact>
    Public Sub StartTakesTheSavedPlaceAndSavesItOnClosing()
        ' Declared As Object, so the WindowRect read after loading is late bound; the same
        ' variable is passed to both the save and the load.
        Dim place As Object = New frmMain.WindowLocate(New Rectangle(40, 30, 760, 560), FormWindowState.Normal)
        frmMain.WindowLocate.Serialise(Folder & "CDISetting.xml", frmMain.WindowLocate.SerialiseDir.Save, place)
        ' The port does not exist, so starting the window shows one communications error box,
        ' which the Answers step closes with OK.
        SavePort("/dev/ttyGONE")
        Dim f As New frmMain
        ' Answers must exist before Show, because the box opens during Show and only the timer,
        ' running in the box's message loop, can close it.
        Using a As New Answers(Answers.Press("OK"))
            f.Show()
            Assert.Equal({"Error: Comunications port"}, a.Titles)
        End Using
        Assert.Equal(New Rectangle(40, 30, 760, 560), f.DesktopBounds)
        f.DesktopBounds = New Rectangle(60, 50, 780, 580)
        f.Close()
        Assert.False(f.Visible)
        ' Closing is expected to have saved the new bounds; loading the file back into place shows
        ' whether it did.
        frmMain.WindowLocate.Serialise(Folder & "CDISetting.xml", frmMain.WindowLocate.SerialiseDir.Load, place)
        Assert.Equal(New Rectangle(60, 50, 780, 580), place.WindowRect)
    End Sub

    <Fact>
    Public Sub ChoosingAMapShowsItsNameValuesAndCurve()
        Dim memory As String() = UnitMemory()
        Using f As frmMain = OpenImported()
            f.cbMapSelect.SelectedValue = 6
            Assert.Equal(memory(116), f.tbMapName.Text)
            Assert.Equal(memory(118 + 23 + 22), f.tbValue22.Text)
            Assert.Equal(CSng(memory(118 + 23 + 22)), f.ucCDIGraph.Map.Items(22).Value)
        End Using
    End Sub

    <Fact>
    Public Sub TypedValuesAreCheckedRoundedAndEnterMovesOn()
        ' The single OK answers the Input Check box shown for the out-of-range value below.
        Using f As frmMain = OpenImported(), a As New Answers(Answers.Press("OK"))
            f.btEdit.PerformClick()
            ' The neighbours hold 24.0 and 25.0, so 20 to 34 is allowed.
            Assert.True(TypeInto(f.tbValue5, "26.3"))
            ' The test expects 26.3 to be stored as 26.5, both in the box and in the graph's map.
            Assert.Equal("26.5", f.tbValue5.Text)
            Assert.Equal(26.5!, f.ucCDIGraph.Map.Items(5).Value)
            ' The refused value gives one Input Check box and leaves the accepted 26.5 in place.
            Assert.False(TypeInto(f.tbValue5, "34.5"))
            Assert.Equal({"Input Check"}, a.Titles)
            Assert.Equal("26.5", f.tbValue5.Text)

            f.tbValue21.Focus()
            ' Enter moves focus from tbValue21 to tbValue22, and from the last box wraps round to
            ' tbValue0.
            Raise(f.tbValue21, "KeyPress", New KeyPressEventArgs(ChrW(13)))
            Assert.True(f.tbValue22.Focused)
            Raise(f.tbValue22, "KeyPress", New KeyPressEventArgs(ChrW(13)))
            Assert.True(f.tbValue0.Focused)
        End Using
    End Sub

    <Fact>
    Public Sub NamingAndFixingAMap()
        ' The three answers go, in order, to the Fix of the new name, the first Fix of the
        ' nameless map and the second; the Fix of Original A asks nothing.
        Using f As frmMain = OpenImported(), a As New Answers(Answers.Press("OK"), Answers.Press("Cancel"), Answers.Press("OK"))
            f.cbMapSelect.SelectedValue = 7
            f.btEdit.PerformClick()
            Assert.True(TypeInto(f.tbMapName, "New Map"))
            ' Naming the empty Original Map3 fills its values, the first shown as 20.0, and passes
            ' the name to the graph.
            Assert.Equal("20.0", f.tbValue0.Text)
            Assert.Equal("New Map", f.ucCDIGraph.Map.Name)
            f.btFix.PerformClick()
            Assert.Equal("New Map", f.tbMapName.Text)
            ' Both lists show the slot name Original Map3, not the map's own name, once the map
            ' has data.
            Assert.Contains("Original Map3", Names(f.cbTable1.DataSource))
            Assert.Contains("Original Map3", Names(f.lbReference.DataSource))

            ' Table2 uses Original Map1, so its name stays.
            f.cbMapSelect.SelectedValue = 5
            f.btEdit.PerformClick()
            ' Original A is used by Table2, so the empty name is refused, TypeInto returns False
            ' and the old name comes back.
            Assert.False(TypeInto(f.tbMapName, ""))
            Assert.Equal("Original A", f.tbMapName.Text)
            f.btFix.PerformClick()

            ' Values without a name: Cancel stays in Edit, OK clears the map.
            f.cbMapSelect.SelectedValue = 6
            f.btEdit.PerformClick()
            Assert.True(TypeInto(f.tbMapName, ""))
            f.btFix.PerformClick()
            ' Cancel on the confirmation leaves Fix enabled, so the form is still in Edit mode.
            Assert.True(f.btFix.Enabled)
            f.btFix.PerformClick()
            Assert.False(f.btFix.Enabled)
            Assert.Equal("", f.tbValue0.Text)
            ' OK empties Original Map2, so it is no longer offered as a choice for Table1.
            Assert.DoesNotContain("Original Map2", Names(f.cbTable1.DataSource))
            Assert.Equal({"Comfirmation:Map data entry", "Comfirmation:Map data entry", "Comfirmation:Map data entry"}, a.Titles)
        End Using
    End Sub

    <Fact>
    Public Sub ClearIsRefusedForATableMapAndEmptiesAnother()
        ' The imported form starts on Original A; the first OK answers the refused clear of that
        ' table map, the second the clear of Original Map2.
        Using f As frmMain = OpenImported(), a As New Answers(Answers.Press("OK"), Answers.Press("OK"))
            f.btEdit.PerformClick()
            f.btClear.PerformClick()
            Assert.Equal("Original A", f.tbMapName.Text)
            f.btFix.PerformClick()
            f.cbMapSelect.SelectedValue = 6
            f.btEdit.PerformClick()
            f.btClear.PerformClick()
            Assert.Equal("", f.tbMapName.Text)
            ' Clearing Original Map2 leaves the graph with no map at all, not an empty one.
            Assert.Null(f.ucCDIGraph.Map)
            Assert.Equal({"Comfirmation:Clear data confirm", "Comfirmation:Clear Data"}, a.Titles)
        End Using
    End Sub

    <Fact>
    Public Sub CopyTakesTheReferenceValuesAndKeepsTheName()
        Dim memory As String() = UnitMemory()
        Using f As frmMain = OpenImported(), a As New Answers(Answers.Press("OK"))
            f.cbMapSelect.SelectedValue = 6
            f.btEdit.PerformClick()
            f.lbReference.SelectedIndex = 0
            f.btCopy.PerformClick()
            Assert.Equal({"Comfirmation:Copy Data"}, a.Titles)
            Assert.Equal(memory(116), f.tbMapName.Text)
            Assert.Equal(memory(22), f.tbValue22.Text)
            Assert.Equal(CSng(memory(22)), f.ucCDIGraph.Map.Items(22).Value)
        End Using
    End Sub

    <Fact>
    Public Sub ExportSendsTheTeamSettings()
        Using f As frmMain = OpenImported(), a As New Answers(Answers.Press("OK"), Answers.Press("OK"), Answers.Press("OK"))
            ' The old values are kept so that the Finally can export them back and leave the unit
            ' as the other tests expect it.
            Dim limit As Object = f.cbLimit1.SelectedValue, table As Object = f.cbTable1.SelectedValue
            f.cbLimit1.SelectedValue = 15000
            f.cbTable1.SelectedValue = 6
            Try
                f.btExport.PerformClick()
                ' Importing after the export reads the unit back, so the asserted values come from
                ' the unit, not from the form's own state.
                f.btImport.PerformClick()
                Assert.Equal(15000, f.cbLimit1.SelectedValue)
                Assert.Equal(6, f.cbTable1.SelectedValue)
            Finally
                f.cbLimit1.SelectedValue = limit
                f.cbTable1.SelectedValue = table
                f.btExport.PerformClick()
            End Try
            ' Each export and import asks for confirmation once, and each box is answered with OK.
            Assert.Equal({"Comfirmation:Export Data", "Comfirmation:Import Data", "Comfirmation:Export Data"}, a.Titles)
        End Using
    End Sub

    <Fact>
    Public Sub TeamNameDialogChangesTheTeamNameAndCancelDoesNot()
        Using f As frmMain = OpenImported(), a As New Answers(Sub(d)
                                                                  ' Controls indexed by name finds only direct
                                                                  ' children of the dialog, so tbTeamName must sit
                                                                  ' directly on it.
                                                                  d.Controls("tbTeamName").Text = "New Team"
                                                                  Answers.Press("OK")(d)
                                                              End Sub,
                                                              Sub(d)
                                                                  d.Controls("tbTeamName").Text = "Other Team"
                                                                  Answers.Press("Cancel")(d)
                                                              End Sub)
            f.mnTeamName.PerformClick()
            Assert.Equal("[New Team]", f.gbTeam.Text)
            f.mnTeamName.PerformClick()
            ' The Cancel step changed the box, yet the group box keeps the name accepted by OK.
            Assert.Equal("[New Team]", f.gbTeam.Text)
        End Using
    End Sub

    <Fact>
    Public Sub SaveAndTheReferenceList()
        Dim file As String = IO.Path.Combine(Folder, "Original A.rwm")
        Dim bad As String = IO.Path.Combine(Folder, "bad.rwm")
        IO.File.Delete(file)
        IO.File.WriteAllText(bad, "not a map")
        ' The answers are, in order: OK for the save of empty Original Map3, the save dialog for
        ' Original A, two opens of that file with a Map data entry box answered OK on the second,
        ' then the open of the bad file and OK on its load error.
        Using f As frmMain = OpenImported(), a As New Answers(Answers.Press("OK"), Answers.FileName(file, "Save"),
                                                              Answers.FileName(file, "Open"), Answers.FileName(file, "Open"), Answers.Press("OK"),
                                                              Answers.FileName(bad, "Open"), Answers.Press("OK"))
            f.cbMapSelect.SelectedValue = 7
            f.btSave.PerformClick()
            f.cbMapSelect.SelectedValue = 5
            f.btSave.PerformClick()
            Dim count As Integer = f.lbReference.Items.Count
            f.btOpen.PerformClick()
            Dim li As frmMain.ListItem = f.lbReference.SelectedItem
            Assert.Equal("Original A", li.Text)
            Assert.Equal(file, li.Contents)
            f.btOpen.PerformClick()
            f.btOpen.PerformClick()
            ' Opening the same file twice and then a file that cannot be read adds exactly one
            ' reference.
            Assert.Equal(count + 1, f.lbReference.Items.Count)
            Assert.Equal({"Comfirmation:Save Map Data", "File Select", "File Select", "File Select", "Comfirmation:Map data entry", "File Select", "Error: File load Error"}, a.Titles)

            f.cbPenetrate.Checked = True
            ' Checking cbPenetrate puts the selected reference, the opened Original A, on the
            ' graph as CpMap.
            Assert.Equal("Original A", f.ucCDIGraph.CpMap.Name)
            f.btClose.PerformClick()
            ' Close removes the opened reference; with index 0 selected, Close leaves the list
            ' unchanged.
            Assert.Equal(count, f.lbReference.Items.Count)
            f.lbReference.SelectedIndex = 0
            f.btClose.PerformClick()
            Assert.Equal(count, f.lbReference.Items.Count)
        End Using
    End Sub

    <Fact>
    Public Sub ExitAsksOnlyWithUnexportedChanges()
        Dim f As frmMain = OpenImported()
        Using a As New Answers(Answers.Press("Cancel"), Answers.Press("OK"))
            f.btEdit.PerformClick()
            ' The return value is not checked; the value only has to differ so that an unexported
            ' change exists.
            TypeInto(f.tbValue5, "26.5")
            f.btFix.PerformClick()
            ' Cancel on the change warning keeps the window open; the second exit, answered OK,
            ' closes it.
            f.mnExit.PerformClick()
            Assert.True(f.Visible)
            f.mnExit.PerformClick()
            Assert.False(f.Visible)
            Assert.Equal({"Comfirmation:Map data changed", "Comfirmation:Map data changed"}, a.Titles)
        End Using
        f = OpenImported()
        ' A freshly imported form without edits exits without any box, so an empty Answers is
        ' enough.
        Using a As New Answers()
            f.mnExit.PerformClick()
            Assert.False(f.Visible)
            Assert.Empty(a.Titles)
        End Using
    End Sub

End Class
