' Result tables cut from a page as CEngine does, with its "--Row--" key column.
Public Class ParseTests

    <Fact>
    Public Sub CreateTableKeepsALastRowEndingOnADelimiter()
        Dim oParseHTML As New CParseHTML
        oParseHTML.HTML = "a|b|" & vbLf & "c|d|"
        Dim tbl As DataTable = oParseHTML.CreateTable("|", "", vbLf, New CTextTransforms, "--Row--")
        Assert.Equal(2, tbl.Rows.Count)
        Assert.Equal("d", tbl.Rows(1)(2))
    End Sub

    <Fact>
    Public Sub GetNextTableGivesEveryRowItsRowTagCell()
        Dim oParseHTML As New CParseHTML
        oParseHTML.HTML = "<table><tr class=""a""><td>1</td></tr><tr><td>2</td></tr></table>"
        Dim tbl As DataTable = oParseHTML.GetNextTable("--Row--", True)
        Assert.Equal("class=""a""", tbl.Rows(0)(1))
        Assert.Equal("", tbl.Rows(1)(1))
        Assert.Equal("2", tbl.Rows(1)(2))
    End Sub

    <Fact>
    Public Sub ConvertCRLFConvertsALineFeedAfterTheFirstCharacter()
        Assert.Equal("a" & vbCrLf & "b", g_oStrings.ConvertCRLF("a" & vbLf & "b"))
    End Sub

End Class
