''' <summary>
''' The file helpers of mdCommon.
''' </summary>
Public Class CommonTests

    <Fact>
    Public Sub TextTellsWhetherTheFileWasWrittenOrRead()
        Dim file As String = IO.Path.Combine(Folder, "text.txt")
        ' Deleting first makes the write create the file, so the read that follows can only see
        ' what this test wrote.
        IO.File.Delete(file)
        Assert.True(mdCommon.Text(file, mdCommon.TextFlag.Write, "チーム"))
        Dim st As String = ""
        Assert.True(mdCommon.Text(file, mdCommon.TextFlag.Read, st))
        Assert.Equal("チーム", st)
        ' The folder "none" is never created, so the read must fail and return False rather than
        ' throw.
        Assert.False(mdCommon.Text(IO.Path.Combine(Folder, "none", "text.txt"), mdCommon.TextFlag.Read, st))
    End Sub

    <Fact>
    Public Sub OpenDialogListsEveryFileByDefault()
        Dim dir As String = IO.Path.Combine(Folder, "dialog")
        IO.Directory.CreateDirectory(dir)
        IO.File.WriteAllText(IO.Path.Combine(dir, "map.rwm"), "")
        ' listed stays -1 if the dialog step never ran, so the final assert also fails when no
        ' dialog was shown.
        Dim listed As Integer = -1
        Using a As New Answers(Sub(d)
                                   listed = Answers.Find(Of ListView)(d, Function(l) True).Items.Count
                                   Answers.Press("Cancel")(d)
                               End Sub)
            ' The folder holds only map.rwm, so a "*.*" filter lists exactly one item; pressing
            ' Cancel makes FileOpenDialog return "".
            Assert.Equal("", mdCommon.FileOpenDialog(dir & "/*.*"))
        End Using
        Assert.Equal(1, listed)
    End Sub

End Class
