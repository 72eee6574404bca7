' Forms scraped from a page as the designer's Scrape dialog does.
Public Class FormsTests

    <Fact>
    Public Sub FormEndsAtFormEndAfterAnOpenSelect()
        Dim oParseHTML As New CParseHTML
        oParseHTML.HTML = "<form action=""s.php""><input name=""q""><select name=""cat""><option value=""0"">All</form><input name=""newsletter"" value=""yes""></body>"
        Dim oForms As New CForms(oParseHTML)
        Dim strNames As String = ""
        For Each oElement As CFormElement In oForms.FormElementsCollection(1)
            strNames &= oElement.Name & ";"
        Next
        Assert.Equal(";q;cat;", strNames)
    End Sub

End Class
