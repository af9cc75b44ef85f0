''' <summary>
''' Restricts a Windows Forms text box to chosen character classes and can turn Enter into a focus
''' move. OnKeyPress screens typed keys by EnabledKey. On every TextChanged, the overridable
''' FilterEx runs over the whole text, and the result is written back only when characters were
''' dropped, so pasted text is screened too. With FocusMove set to ES_CrMove, Enter raises
''' OnEnterFocusMove and then moves to the next control, or the previous one with Shift. OnEnter
''' records the text on entry so that RestoreValue can put it back.
''' </summary>
Public Class TextBoxExB
    Inherits System.Windows.Forms.TextBox

    Public Enum usageFlag2 As Integer
        ES_None = 0
        ES_CrMove = 1
    End Enum

    ''' <summary>
    ''' Members are bits tested with And; CD_None, zero, means no restriction rather than no allowed
    ''' keys.
    ''' </summary>
    Public Enum usageFilter As Integer
        CD_None = 0
        CD_Ctrl = 1
        CD_Mark = 2
        CD_NMark = 4
        CD_Alpha = 8
        CD_Num = 16
        CD_Spc = 32
        CD_AlphaNum = CD_Alpha Or CD_Num
        CD_AlphaNumSpc = CD_Alpha Or CD_Num Or CD_Spc
        CD_NumNMark = CD_Num Or CD_NMark
        CD_NumMark = CD_Num Or CD_NMark Or CD_Mark
        CD_AlphaMark = CD_Alpha Or CD_NMark Or CD_Mark
        CD_AlphaNumMark = CD_Alpha Or CD_Num Or CD_NMark Or CD_Mark
        CD_ALL = CD_Ctrl Or CD_Mark Or CD_NMark Or CD_Alpha Or CD_Num
    End Enum

    ''' <summary>
    ''' Protected so the derived box's OnKeyPress can read the focus-move setting.
    ''' </summary>
    Protected m_Flag2 As usageFlag2
    Protected m_Filter As usageFilter
    ''' <summary>
    ''' Holds the text as of the last OnEnter; it is Nothing until focus first arrives.
    ''' </summary>
    Private m_save As String

    Protected Overloads Overrides Sub OnKeyPress(ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Call MyBase.OnKeyPress(e)
        If (e.Handled = True) Then
            '既に入力が拒否されている
            Return
        End If

        If ((Control.ModifierKeys And Keys.Control) <> 0) Then
            '本来のTextBox動作優先
            Return
        End If

        Select Case (e.KeyChar)
            Case Chr(Keys.Back)
                '続行
                e.Handled = False

            Case Chr(Keys.Enter)
                Select Case (m_Flag2)
                    Case usageFlag2.ES_CrMove
                        ' The argument is the KeyPressEventArgs itself, so a handler that casts it
                        ' and sets Handled to True keeps focus where it is.
                        RaiseEvent OnEnterFocusMove(Me, e)
                        If (e.Handled = True) Then
                            Return
                        End If
                        ' Only Shift alone moves backwards, since Shift with Alt compares unequal.
                        ' The move visits tab-stop controls, goes into nested containers, and
                        ' wraps past the last control.
                        If (Control.ModifierKeys = Keys.Shift) Then
                            TopLevelControl.SelectNextControl(Me, False, True, True, True)
                        Else
                            TopLevelControl.SelectNextControl(Me, True, True, True, True)
                        End If
                        e.Handled = True
                End Select

            Case Else
                ' Every other key starts rejected, and each enabled class below re-admits its own
                ' codes, so the classes add up. For example, CD_AlphaNum accepts 'k' and '7' but
                ' refuses '-'.
                e.Handled = True

                If ((m_Filter And usageFilter.CD_NMark) <> 0) Then
                    Select Case (Asc(e.KeyChar))
                        Case 35 To 47, 61 To 62
                            e.Handled = False
                    End Select
                End If

                If ((m_Filter And usageFilter.CD_Mark) <> 0) Then
                    Select Case (Asc(e.KeyChar))
                        ' This set starts at the space character, so CD_Mark admits a space even
                        ' without CD_Spc.
                        Case Asc(" "c) To Asc(""""c), Asc("#"c) To Asc("/"c), Asc("["c) To Asc("`"c)
                            e.Handled = False
                    End Select
                End If
                If ((m_Filter And usageFilter.CD_Num) <> 0) Then
                    Select Case (Asc(e.KeyChar))
                        Case Asc("0"c) To Asc("9"c)
                            e.Handled = False
                    End Select
                End If
                If ((m_Filter And usageFilter.CD_Alpha) <> 0) Then
                    Select Case (Asc(e.KeyChar))
                        Case Asc("A"c) To Asc("Z"c), _
                             Asc("a"c) To Asc("z"c)
                            e.Handled = False
                    End Select
                End If
                If ((m_Filter And usageFilter.CD_Spc) <> 0) Then
                    Select Case (Asc(e.KeyChar))
                        Case Asc(" "c)
                            e.Handled = False
                    End Select
                End If

                If ((m_Filter And usageFilter.CD_Ctrl) <> 0) Then
                    Select Case (Asc(e.KeyChar))
                        Case 0 To 31
                            e.Handled = False
                    End Select
                End If

                ' CD_None lifts every restriction, undoing the rejection set at the top of this
                ' branch.
                If (m_Filter = usageFilter.CD_None) Then
                    e.Handled = False
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Setting Text below raises TextChanged again. The second pass filters already-filtered text,
    ''' finds the length unchanged and stops, so the handler does not loop.
    ''' </summary>
    Private Sub _TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.TextChanged

        Dim bb As String

        '入力文字をフィルタに通す
        bb = FilterEx(Text)

        ' Equal length means nothing was dropped, since neither FilterEx adds characters.
        If (TextLength() <> bb.Length) Then
            Dim iStart As Integer
            Dim iLen As Integer

            ' Saved first because assigning Text resets the selection.
            iStart = SelectionStart
            iLen = SelectionLength
            Text = bb
            If ((iStart >= 0) And (iLen >= 0)) Then
                SelectionStart = iStart
                SelectionLength = iLen
            End If
        End If
    End Sub

    ''' <summary>
    ''' Keeps only characters with codes 0 through 128 that belong to an enabled class. With
    ''' EnabledKey at CD_None every one of them is kept, as every key is let through. Each character
    ''' matches at most one class, so none is added twice.
    ''' </summary>
    Protected Overridable Function FilterEx(ByVal text As String) As String
        Dim Tmp As String
        ' 入力されていた文字を元に別な文字を生成して返されます。
        ' 文字の入れ替えのフィルタとして使用する。元文字数と結果文字数は異なっても良い。
        ' 文字の選択に使用しないでください 

        Tmp = ""
        ' 指定されているJIS コード外以上の全角文字(0x80h 以上)は除去されます
        For Each c As Char In text
            Dim code As Integer
            code = AscW(c)
            If (code >= 0) And (code <= 128) Then
                If (m_Filter = usageFilter.CD_None) Then
                    Tmp += c
                End If

                If ((m_Filter And usageFilter.CD_Spc) <> 0) Then
                    ' Char.IsWhiteSpace also accepts tabs and line breaks, not only spaces.
                    If (Char.IsWhiteSpace(c) = True) Then
                        Tmp += c
                    End If
                End If

                If ((m_Filter And usageFilter.CD_Alpha) <> 0) Then
                    If (Char.IsLower(c) = True) Or (Char.IsUpper(c) = True) Then
                        Tmp += c
                    End If
                End If

                If ((m_Filter And usageFilter.CD_Num) <> 0) Then
                    If (Char.IsDigit(c) = True) Then
                        Tmp += c
                    End If
                End If

                If ((m_Filter And (usageFilter.CD_NMark Or usageFilter.CD_Mark)) <> 0) Then
                    ' Either mark flag keeps only what Char.IsPunctuation accepts, such as '#',
                    ' '.', ',' and '-'; math and currency symbols such as '+', '$', '=' and '>'
                    ' are removed.
                    If (Char.IsPunctuation(c) = True) Then
                        Tmp += c
                    End If
                End If
            End If
        Next
        Return (Tmp)
    End Function

    Protected Overrides Sub OnEnter(ByVal e As System.EventArgs)
        MyBase.OnEnter(e)
        ' Captured each time focus arrives, so RestoreValue returns to the text as it stood at the
        ' latest entry.
        m_save = Text
    End Sub

    Public Sub RestoreValue()
        ' Assigning Text runs TextChanged and FilterEx again, so the restored text is filtered by
        ' the current settings.
        Text = m_save
        SelectAll()
    End Sub

    Public Event OnEnterFocusMove(ByVal sender As Object, ByVal e As System.EventArgs)

    <System.ComponentModel.Description("Focus Move"), _
     System.ComponentModel.Category("Usage"), _
     System.ComponentModel.DefaultValue(GetType(usageFlag2), "ES_None")> _
    Public Property FocusMove() As usageFlag2
        Get
            Return m_Flag2
        End Get
        Set(ByVal value As usageFlag2)
            m_Flag2 = value
        End Set
    End Property

    <System.ComponentModel.Description("Enabled Key"), _
     System.ComponentModel.Category("Usage"), _
     System.ComponentModel.DefaultValue(GetType(usageFilter), "CD_None")> _
    Public Property EnabledKey() As usageFilter
        Get
            Return m_Filter
        End Get
        Set(ByVal value As usageFilter)
            ' Existing text is left as it is until the next change runs FilterEx.
            m_Filter = value
        End Set
    End Property
End Class
