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

        ' A select with no options, directly followed by another field
        oParseHTML.HTML = "<form><select name=""a""><input name=""b""><select name=""c""></form>"
        strNames = ""
        For Each oElement As CFormElement In New CForms(oParseHTML).FormElementsCollection(1)
            strNames &= oElement.Name & ";"
        Next
        Assert.Equal(";a;b;c;", strNames)
    End Sub

End Class
