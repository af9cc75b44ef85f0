' Shared helpers: save and open dialog wrappers that return the chosen path or an empty string, a
' Shift-JIS text reader and appender that reports success as a Boolean, and a builder of sample
' CDIData. Option Strict On forces explicit narrowing, such as the CSng in SetDummyData.
Option Strict On

Imports System.Windows.Forms

Module mdCommon

    Public Function FileSaveDialog(Optional ByVal fn As String = "", _
                                    Optional ByVal fl As String = "All Files(*.*)|*.*", _
                                    Optional ByVal tl As String = "File Select", _
                                    Optional ByVal op As Boolean = False, _
                                    Optional ByVal ow As System.Windows.Forms.IWin32Window = Nothing _
                                    ) As String
        Dim dg As New SaveFileDialog
        Dim rt As String = ""
        With dg
            Dim dir As String = ""
            Dim fn2 As String = ""
            ' fn is split into a starting folder and a file name. For fn = "logs\*.*" the dialog
            ' opens in logs with a blank name box, since a bare wildcard is cleared; a name
            ' without a folder gives an empty InitialDirectory.
            If fn <> "" Then
                dir = IO.Path.GetDirectoryName(fn)
                fn2 = IO.Path.GetFileName(fn)
                If fn2 = "*.*" Then fn2 = ""
            End If
            .InitialDirectory = dir
            .FileName = fn2
            .Filter = fl
            .FilterIndex = 1
            .Title = tl
            ' RestoreDirectory puts the process current directory back after the dialog closes, so
            ' relative paths used elsewhere still resolve the same way.
            .RestoreDirectory = True
            .OverwritePrompt = op
            .CheckPathExists = True
            If System.Windows.Forms.DialogResult.OK = .ShowDialog(ow) Then
                rt = .FileName
            End If
        End With
        ' Disposed after the result is read; an empty rt means the dialog was not confirmed with
        ' OK.
        dg.Dispose()
        Return rt
    End Function

    Public Function FileOpenDialog(Optional ByVal fn As String = "", _
                                    Optional ByVal fl As String = "All Files(*.*)|*.*", _
                                    Optional ByVal tl As String = "File Select", _
                                    Optional ByVal ow As System.Windows.Forms.IWin32Window = Nothing) As String
        Dim dg As New OpenFileDialog
        Dim rt As String = ""
        With dg
            Dim dir As String = ""
            Dim fn2 As String = ""
            If fn <> "" Then
                dir = IO.Path.GetDirectoryName(fn)
                fn2 = IO.Path.GetFileName(fn)
                If fn2 = "*.*" Then fn2 = ""
            End If
            .InitialDirectory = dir
            .FileName = fn2
            .Filter = fl
            .FilterIndex = 1
            .Title = tl
            .RestoreDirectory = True
            ' Unlike the save helper's dialog, this one accepts a name that does not exist yet;
            ' only its folder must exist.
            .CheckFileExists = False
            .CheckPathExists = True
            If System.Windows.Forms.DialogResult.OK = .ShowDialog(ow) Then
                rt = .FileName
            End If
        End With
        dg.Dispose()
        Return rt
    End Function

    Public Enum TextFlag
        Read
        Write
    End Enum

    ''' <summary>
    ''' On Read, st gets the whole file decoded as Shift-JIS (code page 932). On Write, st is
    ''' appended, never overwriting. Any exception is swallowed, leaving st and the file as they
    ''' were before the failing call, and the call returns False.
    ''' </summary>
    Public Function Text(ByVal filename As String, ByVal dir As TextFlag, ByRef st As String) As Boolean

        Try
            ' The encoding is fetched inside the Try, so an unavailable code page 932 also yields
            ' False instead of an exception.
            Dim sjis As System.Text.Encoding = System.Text.Encoding.GetEncoding(932)
            Select Case dir
                Case TextFlag.Read
                    st = System.IO.File.ReadAllText(filename, sjis)
                Case TextFlag.Write
                    System.IO.File.AppendAllText(filename, st, sjis)
            End Select
            Return True
        Catch ex As System.Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Replaces the caller's reference with a newly built CDIData rather than filling the passed
    ''' one.
    ''' </summary>
    Public Sub SetDummyData(ByRef cd As CDIData)
        Dim i As Integer
        Dim j As CDIMap
        Dim mi As Single
        Dim work As New CDIData
        mi = 0
        work.TeamName = "Team Name Test"
        With work.MapSelect(0)
            .Limit = 10000
            .SelectMap = 1
        End With
        With work.MapSelect(1)
            .Limit = 11000
            .SelectMap = 2
        End With
        For Each j In work.FixedMap
            j.Name = "A STD Map" & (mi + 1).ToString
            ' UBound is inclusive, so every item gets 20 + i*0.5: item 0 gets 20 and item 3 gets
            ' 21.5. A zero-length Items array skips the loop.
            For i = 0 To UBound(j.Items)
                j.Items(i).Value = CSng(20 + (i * 0.5))
            Next
            mi += 1
        Next
        mi = 0
        For Each j In work.OriginalMap
            j.Name = "A Original Map" & (mi + 1).ToString
            For i = 0 To UBound(j.Items)
                j.Items(i).Value = CSng(20 + (i * 0.5))
            Next
            mi += 1
            ' Only the first two original maps are named and filled. mi starts at 0, so their
            ' names end in 1 and 2.
            If mi = 2 Then Exit For
        Next
        cd = work
    End Sub

End Module
