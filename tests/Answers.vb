''' <summary>
''' Answers the modal dialogs and message boxes that the program shows, one step each in order, as
''' a user would, from a timer that runs in their message loop. Titles records each one's title.
''' </summary>
Public Class Answers
    Implements IDisposable

    Public ReadOnly Titles As New List(Of String)
    Private ReadOnly m_Steps As Queue(Of Action(Of Form))
    Private ReadOnly m_Seen As New List(Of Form)
    Private WithEvents m_Timer As New Timer With {.Interval = 50}

    Public Sub New(ByVal ParamArray steps As Action(Of Form)())
        m_Steps = New Queue(Of Action(Of Form))(steps)
        m_Timer.Start()
    End Sub

    ''' <summary>
    ''' A step that presses the button with this text.
    ''' </summary>
    Public Shared Function Press(ByVal text As String) As Action(Of Form)
        Return Sub(f) Find(Of Button)(f, Function(b) b.Text = text).PerformClick()
    End Function

    ''' <summary>
    ''' A step that writes a path into a file dialog's name box and presses its button.
    ''' </summary>
    Public Shared Function FileName(ByVal path As String, ByVal button As String) As Action(Of Form)
        Return Sub(f)
                   Find(Of ComboBox)(f, Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = path
                   Press(button)(f)
               End Sub
    End Function

    Public Shared Function Find(Of T As Control)(ByVal parent As Control, ByVal match As Func(Of T, Boolean)) As T
        For Each c As Control In parent.Controls
            If TypeOf c Is T AndAlso match(CType(c, T)) Then Return CType(c, T)
            Dim inner As T = Find(c, match)
            If inner IsNot Nothing Then Return inner
        Next
        Return Nothing
    End Function

    Private Sub m_Timer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles m_Timer.Tick
        For Each f As Form In Application.OpenForms
            If f.Modal AndAlso f.Visible AndAlso Not m_Seen.Contains(f) AndAlso m_Steps.Count > 0 Then
                m_Seen.Add(f)
                Titles.Add(f.Text)
                m_Steps.Dequeue()(f)
                Exit For
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        m_Timer.Dispose()
    End Sub

End Class
