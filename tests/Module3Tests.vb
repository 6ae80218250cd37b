''' <summary>
''' Checks Gs and Ss on short lines: Gs cuts at the first comma, and Ss gives 0 for matches in
''' comments while skipping quoted text, REMARK names and DATA items.
''' </summary>
Public Class Module3Tests
    <Fact>
    Public Sub GsTakesTextBeforeFirstComma()
        Assert.Equal("10", Gs("10,20", 0))
        Assert.Equal("ABC", Gs("ABC", 0))
    End Sub

    <Fact>
    Public Sub SsSkipsMatchInsideQuotes()
        Assert.Equal(12, Ss(1, "PRINT ""A:B"":X", ":"))
    End Sub

    <Theory>
    <InlineData("X=1 ' A:B", ":", 0)>
    <InlineData("X=1 REM A:B", ":", 0)>
    <InlineData("A:REMARK=1", "=", 9)>
    <InlineData("DATA A,B:X,Y", ",", 11)>
    Public Sub SsHonoursCommentsAndData(line As String, find As String, expected As Integer)
        Assert.Equal(expected, Ss(1, line, find))
    End Sub
End Class
