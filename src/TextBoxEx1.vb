' Narrows the base text box to numeric, hexadecimal, decimal-point, comma and sign input, chosen
' by KeyFilter, and range-checks the result on validation. A typed key goes through the base
' OnKeyPress first and reaches this class's checks only if the base left it unhandled. Text
' changes pass the base FilterEx before the same KeyFilter rules are applied to every character.
' OnValidating then reads the text as a Single, in hex when the hex bit is set, and keeps focus in
' the box while the value lies outside MinValue to MaxValue.
Option Strict On

Public Class TextBoxEx1
    Inherits TextBoxExB

    ''' <summary>
    ''' Single-bit members can be combined, but both filters compare m_Flag1 with whole named values
    ''' rather than testing bits. An unnamed mix such as ES_Hex Or ES_Dot (6) therefore matches no
    ''' listed Case, and its digits, letters and marks are all refused.
    ''' </summary>
    Public Enum usageFlag1
        ES_None = 0
        ES_Number = 1
        ES_Hex = 2
        ES_Dot = 4
        ES_Cumma = 8
        ES_Sign = 16

        ES_DotCumma = ES_Dot Or ES_Cumma
        ES_NumberDot = ES_Number Or ES_Dot
        ES_NumberCumma = ES_Number Or ES_Cumma
        ES_NumberDotCumma = ES_Number Or ES_Dot Or ES_Cumma
        ES_NumberSign = ES_Number Or ES_Sign

        ES_NumberSignDot = ES_Number Or ES_Sign Or ES_Dot
        ES_NumberSignCumma = ES_Number Or ES_Sign Or ES_Cumma
        ES_NumberSignDotCumma = ES_Number Or ES_Sign Or ES_Dot Or ES_Cumma
        ES_HexCumma = ES_Hex Or ES_Cumma
    End Enum


    ''' <summary>
    ''' Starts at zero, ES_None, which lets every key through this layer.
    ''' </summary>
    Private m_Flag1 As usageFlag1
    ''' <summary>
    ''' MinValue and MaxValue both start at zero; while they are equal, OnValidating skips the range
    ''' check.
    ''' </summary>
    Private m_Min As Single
    Private m_Max As Single

    Protected Overloads Overrides Sub OnKeyPress(ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' The base filter runs first, and anything it rejects or consumes returns at the next
        ' check. One example is Enter when FocusMove is ES_CrMove.
        Call MyBase.OnKeyPress(e)
        If (e.Handled = True) Then
            '既に入力が拒否されている
            Return
        End If

        If ((System.Windows.Forms.Control.ModifierKeys And System.Windows.Forms.Keys.Control) <> 0) Then
            '本来のTextBox動作優先
            Return
        End If

        Select Case (e.KeyChar)
            Case "0"c To "9"c
                Select Case (m_Flag1)
                    ' Digits pass for ES_None, ES_Hex and every named value carrying the number
                    ' bit; ES_Dot, ES_Cumma, ES_DotCumma and ES_HexCumma refuse them.
                    Case usageFlag1.ES_None, usageFlag1.ES_Number, usageFlag1.ES_Hex, usageFlag1.ES_NumberDot, usageFlag1.ES_NumberCumma, usageFlag1.ES_NumberDotCumma, usageFlag1.ES_NumberSign, usageFlag1.ES_NumberSignDot, usageFlag1.ES_NumberSignCumma, usageFlag1.ES_NumberSignDotCumma
                        e.Handled = False
                    Case Else
                        e.Handled = True
                End Select
            ' Only A to F in either case count here; G to Z fall to Case Else and are refused
            ' unless the flag is ES_None.
            Case "A"c To "F"c, "a"c To "f"c
                Select Case (m_Flag1)
                    Case usageFlag1.ES_None, usageFlag1.ES_Hex, usageFlag1.ES_HexCumma
                        e.Handled = False
                    Case Else
                        e.Handled = True
                End Select
            Case "."c
                Select Case (m_Flag1)
                    Case usageFlag1.ES_None, usageFlag1.ES_Dot, usageFlag1.ES_DotCumma, usageFlag1.ES_NumberDot, usageFlag1.ES_NumberDotCumma, usageFlag1.ES_NumberSignDot, usageFlag1.ES_NumberSignDotCumma
                        e.Handled = False
                    Case Else
                        e.Handled = True
                End Select
            Case ","c
                Select Case (m_Flag1)
                    Case usageFlag1.ES_None, usageFlag1.ES_Cumma, usageFlag1.ES_DotCumma, usageFlag1.ES_NumberCumma, usageFlag1.ES_HexCumma, usageFlag1.ES_NumberDotCumma, usageFlag1.ES_NumberSignCumma, usageFlag1.ES_NumberSignDotCumma
                        e.Handled = False
                    Case Else
                        e.Handled = True
                End Select
            ' Only the character is checked, not its position or how many signs the text already
            ' holds.
            Case "+"c, "-"c
                Select Case (m_Flag1)
                    Case usageFlag1.ES_None, usageFlag1.ES_NumberSign, usageFlag1.ES_NumberSignDot, usageFlag1.ES_NumberSignCumma, usageFlag1.ES_NumberSignDotCumma
                        e.Handled = False
                    Case Else
                        e.Handled = True
                End Select

            ' Backspace passes under every KeyFilter value, so text can always be deleted by key.
            Case Chr(Keys.Back)
                '続行
                e.Handled = False

            ' With FocusMove at ES_None no Case matches, and Enter passes through unhandled.
            Case Chr(Keys.Enter)
                Select Case (m_Flag2)
                    Case usageFlag2.ES_CrMove
                        If (System.Windows.Forms.Control.ModifierKeys = Keys.Shift) Then
                            TopLevelControl.SelectNextControl(Me, False, True, True, True)
                        Else
                            TopLevelControl.SelectNextControl(Me, True, True, True, True)
                        End If
                        e.Handled = True
                End Select
            Case Else
                Select Case (m_Flag1)
                    Case usageFlag1.ES_None
                        e.Handled = False
                    Case Else
                        e.Handled = True
                End Select
        End Select
    End Sub

    ''' <summary>
    ''' Called from the base TextChanged handler, so pasted or assigned text meets the same
    ''' KeyFilter rules as typed keys. Example: with KeyFilter ES_NumberDot and EnabledKey CD_None,
    ''' "1a.5," becomes "1.5". The 'a' and ',' are dropped because their branches do not list
    ''' ES_NumberDot.
    ''' </summary>
    Protected Overrides Function FilterEx(ByVal text As String) As String
        ' 入力されていた文字を元に別な文字を生成して返されます。
        ' 文字の入れ替えのフィルタとして使用する。元文字数と結果文字数は異なっても良い。
        ' 文字の選択に使用しないでください 



        '書式が合えば入力を有効とする
        Dim Tmp As String
        Tmp = ""

        '  全角文字用のチェックを追加
        text = MyBase.FilterEx(text)

        ' Only what the base keeps reaches this loop, so EnabledKey has to admit the same character
        ' classes.
        For Each c As Char In text

            ' Visual Basic Case blocks do not fall through. An empty Case that matches simply
            ' leaves the inner Select and reaches the Tmp += c line, while Case Else skips the
            ' character with Continue For.
            Select Case (c)
                Case "0"c To "9"c
                    Select Case (m_Flag1)
                        Case usageFlag1.ES_None
                        Case usageFlag1.ES_Number
                        Case usageFlag1.ES_Hex
                        Case usageFlag1.ES_NumberDot
                        Case usageFlag1.ES_NumberCumma
                        Case usageFlag1.ES_NumberDotCumma
                        Case usageFlag1.ES_NumberSign
                        Case usageFlag1.ES_NumberSignDot
                        Case usageFlag1.ES_NumberSignCumma
                        Case usageFlag1.ES_NumberSignDotCumma

                        Case Else
                            Continue For
                    End Select
                    Tmp += c

                Case "A"c To "F"c, "a"c To "f"c
                    Select Case (m_Flag1)
                        Case usageFlag1.ES_None
                        Case usageFlag1.ES_Hex
                        Case usageFlag1.ES_HexCumma

                        Case Else
                            Continue For
                    End Select
                    Tmp += c

                Case "."c
                    Select Case (m_Flag1)
                        Case usageFlag1.ES_None
                        Case usageFlag1.ES_Dot
                        Case usageFlag1.ES_DotCumma
                        Case usageFlag1.ES_NumberDot
                        Case usageFlag1.ES_NumberDotCumma
                        Case usageFlag1.ES_NumberSignDot
                        Case usageFlag1.ES_NumberSignDotCumma

                        Case Else
                            Continue For
                    End Select
                    Tmp += c

                Case ","c
                    Select Case (m_Flag1)
                        Case usageFlag1.ES_None
                        Case usageFlag1.ES_Cumma
                        Case usageFlag1.ES_DotCumma
                        Case usageFlag1.ES_NumberCumma
                        Case usageFlag1.ES_HexCumma
                        Case usageFlag1.ES_NumberDotCumma
                        Case usageFlag1.ES_NumberSignCumma
                        Case usageFlag1.ES_NumberSignDotCumma

                        Case Else
                            Continue For
                    End Select
                    Tmp += c

                Case "+"c, "-"c
                    Select Case (m_Flag1)
                        Case usageFlag1.ES_None
                        Case usageFlag1.ES_NumberSign
                        Case usageFlag1.ES_NumberSignDot
                        Case usageFlag1.ES_NumberSignCumma
                        Case usageFlag1.ES_NumberSignDotCumma

                        Case Else
                            Continue For
                    End Select
                    Tmp += c

                ' Any other character is kept only when KeyFilter is ES_None, as in OnKeyPress.
                Case Else
                    If (m_Flag1 = usageFlag1.ES_None) Then
                        Tmp += c
                    End If
            End Select
        Next
        Return Tmp
    End Function

    ''' <summary>
    ''' Setting e.Cancel to True keeps focus in this control until the text passes.
    ''' </summary>
    Protected Overrides Sub OnValidating(ByVal e As System.ComponentModel.CancelEventArgs)
        Call MyBase.OnValidating(e)

        Dim ErrFlg As Boolean = False
        If (m_Min = m_Max) Then
            '検査なし
            Return
        End If
        ' The comma bit is set in ES_Cumma, ES_DotCumma, ES_NumberCumma, ES_HexCumma and every
        ' other value containing 8. Without this skip, Val would read "1,234" as 1.
        If ((m_Flag1 And usageFlag1.ES_Cumma) <> 0) Then
            '検査なし
            Return
        End If
        Try
            Dim sng As Single

            ' Only ES_Hex reaches the hex path, because ES_HexCumma returned above. Val reads "&H"
            ' plus the text as a hex literal, so "FF" gives 255. Decimal text such as "12.5kg"
            ' gives 12.5, since Val stops at the first character it cannot use.
            If ((m_Flag1 And usageFlag1.ES_Hex) <> 0) Then
                sng = CSng(Val("&H" & Text))
            Else
                sng = CSng(Val(Text))
            End If
            ' Both limits are inclusive: with MinValue 1 and MaxValue 100, "100" passes while "0"
            ' and "150" fail.
            If ((sng < m_Min) Or (sng > m_Max)) Then
                ErrFlg = True
            End If
        Catch ex As Exception
            ' A conversion exception is treated the same as an out-of-range value.
            ErrFlg = True
        Finally
            If (ErrFlg = True) Then
                ' Selecting everything lets the next keystroke replace the rejected entry.
                SelectAll()
                e.Cancel = True
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The setter only stores the value; existing text is not refiltered until the next key press
    ''' or text change.
    ''' </summary>
    <System.ComponentModel.Description("Key Filter"), _
     System.ComponentModel.Category("Usage"), _
     System.ComponentModel.DefaultValue(GetType(usageFlag1), "ES_None")> _
    Public Property KeyFilter() As usageFlag1
        Get
            Return (m_Flag1)
        End Get
        Set(ByVal value As usageFlag1)
            m_Flag1 = value
        End Set
    End Property

    <System.ComponentModel.Description("Max Value"), _
     System.ComponentModel.Category("Limit"), _
     System.ComponentModel.DefaultValue(0)> _
    Public Property MaxValue() As Single
        Get
            Return (m_Max)
        End Get
        Set(ByVal value As Single)
            m_Max = value
        End Set
    End Property

    ''' <summary>
    ''' Nothing orders the limits; if MinValue is set above MaxValue, every value fails the range
    ''' test.
    ''' </summary>
    <System.ComponentModel.Description("Min Value"), _
     System.ComponentModel.Category("Limit"), _
     System.ComponentModel.DefaultValue(0)> _
    Public Property MinValue() As Single
        Get
            Return (m_Min)
        End Get
        Set(ByVal value As Single)
            m_Min = value
        End Set
    End Property

End Class
