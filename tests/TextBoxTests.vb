''' <summary>
''' The key and paste filters of the value and name boxes, with the flags that they offer.
''' </summary>
Public Class TextBoxTests

    Private Shared Function Typed(ByVal box As TextBox, ByVal key As Char) As Boolean
        Dim e As New KeyPressEventArgs(key)
        Raise(box, "KeyPress", e)
        Return Not e.Handled
    End Function

    <Fact>
    Public Sub KeysTakeTheDotOrCommaThatTheFilterNames()
        Dim box As New TextBoxEx1 With {.EnabledKey = TextBoxExB.usageFilter.CD_NumNMark, .KeyFilter = TextBoxEx1.usageFlag1.ES_NumberSignDot}
        Assert.True(Typed(box, "."c))
        Assert.False(Typed(box, ","c))
        box.KeyFilter = TextBoxEx1.usageFlag1.ES_NumberSignCumma
        Assert.True(Typed(box, ","c))
        Assert.False(Typed(box, "."c))
    End Sub

    <Fact>
    Public Sub PastedTextKeepsWhatTheFiltersLetBeTyped()
        Dim box As New TextBoxEx1 With {.EnabledKey = TextBoxExB.usageFilter.CD_NumNMark, .KeyFilter = TextBoxEx1.usageFlag1.ES_NumberSignDot}
        box.Text = "-1.5,"
        Assert.Equal("-1.5", box.Text)
        ' With the default filters, ES_None and CD_None, every key can be typed.
        Dim plain As New TextBoxEx1
        plain.Text = "Map x!"
        Assert.Equal("Map x!", plain.Text)
    End Sub

End Class
