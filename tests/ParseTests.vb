Imports System.Net
Imports System.Threading

' Pages fetched, and result tables cut from a page as CEngine does, with its "--Row--" key column.
Public Class ParseTests

    ' A fetch stopped by Thread.Abort, as a search's Stop does, lets its connection go: after two
    ' (all that a site gets at once under Mono), the same site still answers.
    <Fact>
    Public Sub StoppedFetchesLetTheirConnectionsGo()
        InitProgram()
        Dim strSite As String = "http://127.0.0.1:" & FreePort() & "/"
        Dim oListener As New HttpListener
        oListener.Prefixes.Add(strSite)
        oListener.Start()
        ' Answers every page but /hang, which it never answers.
        Dim oServer As New Thread(Sub()
                                      Try
                                          Do
                                              Dim oContext As HttpListenerContext = oListener.GetContext()
                                              If oContext.Request.Url.AbsolutePath <> "/hang" Then
                                                  Dim abytPage() As Byte = Text.Encoding.ASCII.GetBytes("<p>answered</p>")
                                                  oContext.Response.OutputStream.Write(abytPage, 0, abytPage.Length)
                                                  oContext.Response.Close()
                                              End If
                                          Loop
                                      Catch
                                      End Try
                                  End Sub)
        oServer.IsBackground = True
        oServer.Start()
        Dim oParseHTML As New CParseHTML
        Try
            For nStop As Integer = 1 To 2
                Dim oFetch As New Thread(Sub() oParseHTML.GetPageHTML(strSite & "hang", ""))
                oFetch.Start()
                Thread.Sleep(500)
                oFetch.Abort()
                oFetch.Join()
            Next
            oParseHTML.GetPageHTML(strSite, "")
        Finally
            oListener.Close()
        End Try
        Assert.Equal("<p>answered</p>", oParseHTML.HTML)
    End Sub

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

    ' A page ending inside a table: after a comment with little or nothing behind it, or a comment
    ' never closed, the rows read so far make the table; with no table left, it is empty.
    <Fact>
    Public Sub GetNextTableEndsAtThePageEndAndGivesNoTableWhenNoneFollows()
        For Each strEnd As String In New String() {"<!-- x -->ab", "<!-- x -->", "<!-- never closed"}
            Dim oParseHTML As New CParseHTML
            oParseHTML.HTML = "<table><tr><td>1</td></tr>" & strEnd
            Dim oRead As Tasks.Task(Of DataTable) = Tasks.Task.Run(Function() oParseHTML.GetNextTable("", False))
            Assert.True(oRead.Wait(5000), strEnd)
            Assert.Equal("1", oRead.Result.Rows(0)(0))
            Assert.Equal(0, oParseHTML.GetNextTable("", False).Rows.Count)
        Next
    End Sub

    ' A page fetched into the parser that read another page is searched in its own text, whatever the case.
    <Fact>
    Public Sub ASecondPageIsSearchedIgnoringCase()
        InitProgram()
        Dim intPort As Integer = FreePort()
        Dim oSite As HttpListener = StandInSite.modSite.Start(intPort)
        Dim oParseHTML As New CParseHTML
        Try
            oParseHTML.GetPageHTML("http://127.0.0.1:" & intPort & "/search?q=ubuntu", "")
            Assert.True(oParseHTML.PositionAtNext("UBUNTU", False))
            oParseHTML.GetPageHTML("http://127.0.0.1:" & intPort & "/search?q=debian", "")
        Finally
            oSite.Close()
        End Try
        Assert.True(oParseHTML.PositionAtNext("DEBIAN", False))
        Assert.Equal(oParseHTML.HTML.ToLower.IndexOf("debian"), oParseHTML.Position)
    End Sub

    <Fact>
    Public Sub ConvertCRLFConvertsALineFeedAfterTheFirstCharacter()
        Assert.Equal("a" & vbCrLf & "b", g_oStrings.ConvertCRLF("a" & vbLf & "b"))
    End Sub

End Class
