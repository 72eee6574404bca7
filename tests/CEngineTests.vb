Imports System.Linq
Imports System.Net

' CEngine: its engine file, searches of the stand-in site (stubs/Site, started here on a free
' loopback port), the designer's members, and its paging, table and category rules.
Public Class CEngineTests
    Implements IDisposable

    ''' <summary>
    ''' Root URL of the local site this fixture started, with no trailing slash; tests append paths
    ''' that begin with "/", as in strBase &amp; "/search?q=linux&amp;page=3".
    ''' </summary>
    Private ReadOnly strBase As String
    ''' <summary>
    ''' Kept so Dispose can close the listener this instance started.
    ''' </summary>
    Private ReadOnly oSite As HttpListener

    ''' <summary>
    ''' The engine file read by the round-trip test, with one attribute or element for each setting
    ''' it checks. Its XML entities load as plain text: the tooltip becomes "~~Title~~" &amp; vbCrLf
    ''' &amp; "Size: ~~Size~~", and the table attribute becomes &lt;table class="r"&gt;.
    ''' </summary>
    Private Const EngineXML As String = "<engine version=""0.7b"" date=""20061231"" name=""RoundTrip"" homepage=""http://site.example"" category=""Torrents;Movies""" & _
        " tooltip=""~~Title~~&#xD;&#xA;Size: ~~Size~~"" searchpage=""search?q=~~ST~~"" searchdelimiter=""-"" pagetype=""pagenumber"" nextpage=""search?q=~~ST~~&amp;page=""" & _
        " zerobasedpages=""Y"" datatype=""delimited"" skipheader=""1"" includerowtag=""Y"" table=""&lt;table class=&quot;r&quot;&gt;"" tableskip=""1"" delimiter="",""" & _
        " bounder=""&quot;"" linebreak=""&lt;br&gt;""><login><domain>site.example</domain><loginurl>login.php</loginurl></login>" & _
        "<pagetransforms><textbetween from=""a"" to=""b"" /></pagetransforms><datafind><trim /></datafind>" & _
        "<row final=""Y""><field name=""Title"" type=""text"" column=""2""><striphtml /></field></row>" & _
        "<row name=""detail"" column=""1"" text=""S"" final=""""><field name=""Size"" type=""filesize"" column=""3"" inherit=""Y"" hidden=""Y"" /></row>" & _
        "<action name=""Open""><launchurl url=""~~Link~~"" /></action><action name=""Copy""><clipboard text=""~~Title~~"" /></action></engine>"

    ' The stand-in site's seven titles holding "linux", three to a page.
    Private Const LinuxTitles As String = "Ubuntu Linux 6.10 Desktop CD|Debian Linux 3.1 r4 DVD|Fedora Core 6 Linux DVD|Slackware Linux 11.0 Install CD|" & _
        "Knoppix Linux 5.1 Live DVD|Linux Kernel 2.6.19 Source|Linux From Scratch 6.2 Book|"

    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test gets InitProgram's state and its own
    ''' listener on a new port.
    ''' </summary>
    Public Sub New()
        InitProgram()
        Dim intPort As Integer = FreePort()
        strBase = "http://127.0.0.1:" & intPort
        oSite = StandInSite.modSite.Start(intPort)
    End Sub

    ''' <summary>
    ''' g_oSettings is global and the paging test sets MaxPagesPerEngine to 2, so it is put back to
    ''' 0 here for the tests that follow.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        oSite.Close()
        g_oSettings.MaxPagesPerEngine = 0
    End Sub

    ' An engine of the stand-in site's public search: page 1 and further pages by page number,
    ' with its result table's Title cell (column 2) stripped of HTML.
    Private Function PublicEngine(ByVal strName As String) As CEngine
        Dim oEngine As New CEngine(strName)
        oEngine.HomePage = strBase
        oEngine.SearchPage = "search?q=~~ST~~"
        oEngine.PageType = CEngine.EPageType.ptPageNumber
        ' The leading "/" joins this path to a HomePage that has no trailing slash, which gives
        ' the URL checked for page 3.
        oEngine.NextPage = "/search?q=~~ST~~&page="
        ' The pages transform looks for the text between class="next" and "Next". When it finds
        ' nothing, PageURL gives "" (see the paging test), so the search ends on the page without
        ' that link.
        oEngine.PagesTransforms.TransformsCollection.Add(NewTransform("textbetween", "from", "class=""next""", "to", "Next"))
        ' Drops the header row of the result table before rows become files.
        oEngine.SkipHeader = 1
        Dim oField As New CField
        oField.Name = "Title"
        oField.Column = 2
        oField.Row = oEngine.DefaultRow
        oField.Transforms.TransformsCollection.Add(NewTransform("striphtml"))
        oEngine.AddField(oField)
        Return oEngine
    End Function

    ''' <summary>
    ''' The ParamArray holds name/value pairs. ("textbetween", "from", "a", "to", "b") sets from=a
    ''' and to=b. A trailing name with no value is skipped because the loop stops at Length - 2.
    ''' With no pairs the loop is 0 To -2 and runs zero times.
    ''' </summary>
    Private Function NewTransform(ByVal strName As String, ByVal ParamArray astrVariables() As String) As CTextTransform
        Dim oTransform As New CTextTransform
        oTransform.Name = strName
        For nIndex As Integer = 0 To astrVariables.Length - 2 Step 2
            oTransform(astrVariables(nIndex)) = astrVariables(nIndex + 1)
        Next
        Return oTransform
    End Function

    ' Runs Search on this thread as CMultiSearch starts it, and gives the titles found; oStatuses
    ' gets each engine status raised.
    Private Function Search(ByVal oEngine As CEngine, ByVal strText As String, ByVal oStatuses As ArrayList) As String
        Dim strTitles As String = ""
        ' Init runs before the handlers are attached and before the search text is set.
        oEngine.Init()
        ' Statuses are recorded in the order they are raised, so the tests compare whole
        ' sequences.
        AddHandler oEngine.EngineStatusChanged, Sub(o As CEngine) oStatuses.Add(o.Status)
        ' Each file status change appends the Title and "|", so the result ends with "|", as
        ' LinuxTitles does.
        AddHandler oEngine.FileStatusChanged, Sub(oFile As CFile) strTitles &= oFile("Title") & "|"
        oEngine.CurrentSearchText = strText
        ' Search runs synchronously here, so every handler has fired by the time it returns.
        oEngine.Search()
        Return strTitles
    End Function

    <Fact>
    Public Sub EngineFileSavedLoadedAndSavedAgainIsUnchanged()
        Dim strFile As String = EnginesFolder & "Engine - RoundTrip.xml"
        File.WriteAllText(strFile, EngineXML)
        Dim oEngine As New CEngine("RoundTrip")
        oEngine.Filename = strFile
        ' This first save rewrites the hand-written XML in the engine's own output. The check
        ' compares two saves, not EngineXML, so the attribute order and spacing in EngineXML do
        ' not matter.
        oEngine.Save()
        Dim strSaved As String = File.ReadAllText(strFile)
        oEngine = New CEngine("RoundTrip")
        oEngine.Filename = strFile
        oEngine.Save()
        Assert.Equal(strSaved, File.ReadAllText(strFile))

        With oEngine
            Assert.Equal("0.7b", .Version)
            ' The date attribute "20061231" is read as year, month, day.
            Assert.Equal(#12/31/2006#, .EngineDate)
            Assert.Equal("~~Title~~" & vbCrLf & "Size: ~~Size~~", .ToolTip)
            ' The category attribute is split on ";".
            Assert.Equal(New String() {"Torrents", "Movies"}, .Categories)
            Assert.Equal("-", .SearchDelimiter)
            Assert.Equal(CEngine.EPageType.ptPageNumber, .PageType)
            Assert.Equal("search?q=~~ST~~&page=", .NextPage)
            ' Attributes holding "Y" load as True. And evaluates both sides, so both must be True.
            Assert.True(.ZeroBasedPages And .IncludeRowTag)
            Assert.Equal(CEngine.EDataType.dtDelimited, .DataType)
            Assert.Equal(1, .SkipHeader)
            Assert.Equal("<table class=""r"">", .TableFind.Table)
            Assert.Equal(1, .TableFind.Skip)
            Assert.Equal("""", .Bounder)
            Assert.Equal("<br>", .LineBreak)
            Assert.Equal("site.example", .Login.Domain)
            Assert.Equal("login.php", .Login.LoginURL)
            Assert.Equal(1, .PagesTransforms.TransformsCollection.Count)
            Assert.Equal(1, .DataFind.TransformsCollection.Count)
            ' Rows is a 1-based Collection. The row element with no name is the DefaultRow and
            ' comes first; the named row follows under its name as key.
            Assert.Same(.DefaultRow, .Rows(1))
            Assert.True(.DefaultRow.IsFinal)
            Assert.Equal("detail", .Rows(2).Key)
            Assert.True(.Rows("detail").Fields("Size").Hidden)
            ' AllFields lists fields row by row: Title from the default row, then Size from
            ' "detail".
            Assert.Equal("Title Size", String.Join(" ", .AllFields.Cast(Of CField).Select(Function(o) o.Name)))
            Assert.Equal("Open Copy", .Menus(1).Name & " " & .Menus(2).Name)
            ' Variable(0) is the first attribute of the command, here launchurl's url.
            Assert.Equal("~~Link~~", .Menus(1).Commands(1).Variable(0))
        End With
    End Sub

    <Fact>
    Public Sub NewEngineIsListedTickedAcrossARestartAndDeleted()
        Dim oEngine As New CEngine("Fresh")
        ' SaveNew writes the file with the category "Music". ReadEngines then rebuilds Engines
        ' from the folder, so the engine is fetched again by name.
        oEngine.SaveNew(EnginesFolder & "Engine - Fresh.xml", "Music")
        ReadEngines()
        oEngine = Engines("Fresh")
        ' SaveNew stamps the engine with today's date.
        Assert.Equal(Today, oEngine.EngineDate)
        ' The stored category "Music" matches "music", so the match ignores case.
        Assert.True(oEngine.BelongsToCategory("music") And oEngine.IsAvailable)
        oEngine.IsCurrent = True
        oEngine.IsCurrentNoSave = False
        ' ReadCurrentEngines reads the stored ticks back, so IsCurrent still being True shows the
        ' tick was stored.
        g_oSettings.ReadCurrentEngines()
        Assert.True(oEngine.IsCurrent)
        ' Settings that never stored the current engines leave each one unticked.
        Microsoft.Win32.Registry.LocalMachine.CreateSubKey("SOFTWARE\\GarneZa\\Torrent Harvester").DeleteValue("Current Engines")
        g_oSettings.ReadCurrentEngines()
        Assert.False(oEngine.IsCurrent)

        ' Delete removes both the file and the entry in Engines.
        oEngine.Delete()
        Assert.False(File.Exists(EnginesFolder & "Engine - Fresh.xml"))
        Assert.False(Engines.Contains("Fresh"))
    End Sub

    <Fact>
    Public Sub SearchFetchesEveryPageByNumberAndMaxPagesStopsEarlier()
        Dim oStatuses As New ArrayList
        Dim oEngine As CEngine = PublicEngine("Public")
        ' Seven titles at three per page come back over three pages: 3 + 3 + 1.
        Assert.Equal(LinuxTitles, Search(oEngine, "linux", oStatuses))
        Assert.Equal(3, oEngine.Pages.Count)
        ' ZeroBasedPages is off, so page 3 asks for page=3.
        Assert.Equal(strBase & "/search?q=linux&page=3", oEngine.Pages(3).URL)
        Assert.Equal(CPage.EPageStatus.psOk, oEngine.Pages(3).Status)
        ' A good search raises just two statuses: Searching, then OK.
        Assert.Equal(New Object() {CEngine.EEngineStatus.esSearching, CEngine.EEngineStatus.esOK}, oStatuses.ToArray)

        ' With a cap of 2 pages, only the first two pages are read: 2 × 3 = 6 files.
        g_oSettings.MaxPagesPerEngine = 2
        oEngine = PublicEngine("Public")
        Search(oEngine, "linux", New ArrayList)
        Assert.Equal(2, oEngine.Pages.Count)
        Assert.Equal(6, oEngine.Files.Count)
    End Sub

    <Fact>
    Public Sub MembersSearchReadsDelimitedTextAndFollowsThePageURL()
        Dim oEngine As New CEngine("Members")
        oEngine.HomePage = strBase
        oEngine.SearchPage = "members/search?q=~~ST~~"
        oEngine.Login = New CLogin
        ' The login cookie is sent with each page request; its value comes from the site module's
        ' Token.
        oEngine.Login.Cookie = "member=" & StandInSite.modSite.Token("member")
        ' With ptNextPageURL, each further page's URL is the text that the pages transform below
        ' cuts from the current page.
        oEngine.PageType = CEngine.EPageType.ptNextPageURL
        oEngine.PagesTransforms.TransformsCollection.Add(NewTransform("textbetween", "from", "class=""next"" href=""", "to", """"))
        ' Delimited data: cells are split on ",", may be quoted with ", and lines are split on
        ' "<br>".
        oEngine.DataType = CEngine.EDataType.dtDelimited
        oEngine.Delimiter = ","
        oEngine.Bounder = """"
        oEngine.LineBreak = "<br>"
        ' Only the text inside the data div is read as result lines.
        oEngine.DataFind.TransformsCollection.Add(NewTransform("textbetween", "from", "<div class=""data"">", "to", "</div>"))
        ' "T" lines hold the title and "S" lines the seeds; a file ends on its "S" line.
        Dim oRow As New CRow
        oRow.Name = "s" : oRow.Column = 1 : oRow.Text = "S" : oRow.IsFinal = True
        oEngine.Rows.Add(oRow, oRow.Key)
        ' The default row no longer ends a file, so a "T" line's Title waits for the following "S"
        ' line's Seeds.
        oEngine.DefaultRow.IsFinal = False
        Dim oField As New CField
        ' Both fields use column 2 but belong to different rows, so each reads column 2 of its own
        ' kind of line.
        oField.Name = "Title" : oField.Column = 2 : oField.Row = oEngine.DefaultRow
        oEngine.AddField(oField)
        oField = New CField
        oField.Name = "Seeds" : oField.Column = 2 : oField.Row = oRow
        oEngine.AddField(oField)

        Assert.Equal(LinuxTitles, Search(oEngine, "linux", New ArrayList))
        Assert.Equal(3, oEngine.Pages.Count)
        ' Page 2's URL is the link found on page 1, joined to HomePage.
        Assert.Equal(strBase & "/members/search?q=linux&page=2", oEngine.Pages(2).URL)
        ' Files is 1-based. Seeds "412" on the first file shows that its T and S lines were merged
        ' into one file.
        Assert.Equal("412", oEngine.Files(1)("Seeds"))
    End Sub

    <Fact>
    Public Sub SearchOfASiteThatIsDownEndsInErrorWithThePageMessage()
        Dim oStatuses As New ArrayList
        Dim oEngine As CEngine = PublicEngine("Down")
        ' A fresh free port has no listener, so the first fetch fails.
        oEngine.HomePage = "http://127.0.0.1:" & FreePort()
        Search(oEngine, "linux", oStatuses)
        ' The status sequence ends in Error instead of OK, and no other status is raised.
        Assert.Equal(New Object() {CEngine.EEngineStatus.esSearching, CEngine.EEngineStatus.esError}, oStatuses.ToArray)
        Assert.Equal(CPage.EPageStatus.psError, oEngine.Pages(1).Status)
        Assert.NotEmpty(oEngine.Pages(1).ErrorMessage)
    End Sub

    <Fact>
    Public Sub FieldAddedInTheDesignerIsSavedAndFillsACachedPage()
        Dim oEngine As New CEngine("Designed")
        ' An empty category is allowed for a new engine.
        oEngine.SaveNew(EnginesFolder & "Engine - Designed.xml", "")
        Dim oParseHTML As New CParseHTML
        oParseHTML.HTML = "<table><tr><th>Name</th></tr><tr><td><b>Alpha</b></td></tr><tr><td>Beta</td></tr></table>"
        ' The cached file name joins the engine name and the page name. GetCachedPages keys it as
        ' "a# b": the engine prefix and ".csh" are dropped, and the ":" that FixFilename cannot
        ' keep in a file name has become "#".
        oParseHTML.SaveToFile(DesignerCacheFolder & g_oStrings.FixFilename("Designed a: b.csh"), True)
        Assert.Equal(New Object() {"a# b"}, oEngine.GetCachedPages().Keys.Cast(Of Object).ToArray)

        Dim oField As New CField
        oField.Name = "Title" : oField.Column = 1 : oField.Row = oEngine.DefaultRow
        oField.Transforms.TransformsCollection.Add(NewTransform("striphtml"))
        oEngine.AddField(oField)
        ' The lookup uses "title" for the field named "Title", so it ignores case.
        Assert.True(oEngine.FieldExistsInRow(oEngine.DefaultRow, "title"))
        oEngine.SkipHeader = 1
        oEngine.Save()
        oEngine = New CEngine("Designed")
        ' A fresh engine reads the saved file, so the field and SkipHeader checked below come from
        ' disk.
        oEngine.Filename = EnginesFolder & "Engine - Designed.xml"

        ' The key's value is the cache file's path; AddPage stores it as the page's URL, which is
        ' loaded next.
        Dim oPage As CPage = oEngine.AddPage(oEngine.GetCachedPages()("a# b"))
        oParseHTML = New CParseHTML
        oParseHTML.LoadFromFile(oPage.URL, True)
        Dim tbl As DataTable = oEngine.GetTable(oParseHTML)
        ' SkipHeader 1 drops the "Name" row, so file 1 is Alpha and file 2 is Beta.
        oPage.TransformTable(tbl)
        Assert.Equal("Beta", oPage.Files(2)("Title"))
        ' GetFieldValues gives each row's raw cell as "input" and the transformed text as
        ' "output"; striphtml turns "<b>Alpha</b>" into "Alpha".
        Dim tblValues As DataTable = oEngine.GetFieldValues(oPage.GetTableByRow(tbl, oEngine.DefaultRow), oEngine.DefaultRow.Fields("Title"))
        Assert.Equal("<b>Alpha</b>", tblValues.Rows(0)("input"))
        Assert.Equal("Alpha", tblValues.Rows(0)("output"))
    End Sub

    <Fact>
    Public Sub PageURLEncodesTheWordsAndNumbersOrFindsFurtherPages()
        Dim oEngine As New CEngine("Paging")
        oEngine.HomePage = "http://site.example/"
        oEngine.SearchPage = "/find?q=~~ST~~"
        oEngine.SearchDelimiter = "-"
        ' The slashes join into one. The double space yields a single "-", and "+" and "&" are
        ' escaped in lower case as %2b and %26.
        Assert.Equal("http://site.example/find?q=c%2b%2b-dvd%26cd", oEngine.PageURL("c++  dvd&cd", 1, ""))
        ' With the default page type, page 2 has no URL.
        Assert.Equal("", oEngine.PageURL("dvd", 2, ""))

        oEngine.PageType = CEngine.EPageType.ptPageNumber
        ' The page number goes before the " POST" ending: page 3, zero-based, gives "p=2 POST".
        oEngine.NextPage = "find?q=~~ST~~&p= POST"
        oEngine.ZeroBasedPages = True
        Assert.Equal("http://site.example/find?q=dvd&p=2 POST", oEngine.PageURL("dvd", 3, ""))
        oEngine.PagesTransforms.TransformsCollection.Add(NewTransform("textbetween", "from", "<a next=""", "to", """"))
        ' Once a pages transform is set, page-number paging needs it to find its text in the page;
        ' "<p>last page</p>" has none, so no URL is given.
        Assert.Equal("", oEngine.PageURL("dvd", 3, "<p>last page</p>"))
        oEngine.PageType = CEngine.EPageType.ptStatic
        oEngine.ZeroBasedPages = False
        ' ptStatic ignores the pages transform. Not zero-based, page 3 gives p=3.
        Assert.Equal("http://site.example/find?q=dvd&p=3 POST", oEngine.PageURL("dvd", 3, "<p>last page</p>"))

        oEngine.PageType = CEngine.EPageType.ptNextPageURL
        oEngine.NextPage = ""
        ' The link text "&amp;" is decoded to "&", and the result is joined to HomePage.
        Assert.Equal("http://site.example/find?q=dvd&s=20", oEngine.PageURL("dvd", 2, "<a next=""find?q=dvd&amp;s=20"">"))
        ' No next link in the page gives "".
        Assert.Equal("", oEngine.PageURL("dvd", 2, "<p>last page</p>"))
    End Sub

    <Fact>
    Public Sub GetTableMarksSkippedRowsRowKeysAndDefaultInTheChosenTable()
        Dim oEngine As New CEngine("Rows")
        Dim oRow As New CRow
        oRow.Name = "detail" : oRow.Column = 1 : oRow.Text = "Size"
        oEngine.Rows.Add(oRow, oRow.Key)
        oEngine.SkipHeader = 1
        ' The table is chosen by its opening tag text, with Skip 1. The first <table class="r"> is
        ' passed over and the plain table in between does not count, so the third table is read.
        Dim oTableFind As New CEngine.StructTableFind
        oTableFind.Table = "<table class=""r"">"
        oTableFind.Skip = 1
        oEngine.TableFind = oTableFind
        Dim oParseHTML As New CParseHTML
        oParseHTML.HTML = "<table class=""r""><tr><td>first</td></tr></table><table><tr><td>x</td></tr></table>" & _
            "<table class=""r""><tr><td>Head</td></tr><tr><td>Title</td></tr><tr><td> Size 1 MB</td></tr></table>"
        Dim tbl As DataTable = oEngine.GetTable(oParseHTML)
        Assert.Equal("--Row--", tbl.Columns(0).Caption)
        ' "Head" is the skipped header. "Title" falls to the default row. " Size 1 MB" is keyed to
        ' "detail" by its column 1 text, despite the leading space and the text after it.
        Assert.Equal(New Object() {"SKIPPED", "DEFAULT", "detail"}, tbl.Rows.Cast(Of DataRow).Select(Function(r) r(0)).ToArray)
    End Sub

    <Fact>
    Public Sub BelongsToCategoryTakesBlankAsAllAndIgnoresCase()
        Dim oEngine As New CEngine("Cat")
        ' With no category set, Categories is empty and a blank category counts as a match.
        Assert.Empty(oEngine.Categories)
        Assert.True(oEngine.BelongsToCategory(""))
        Assert.False(oEngine.BelongsToCategory("Movies"))
        oEngine.Category = "Movies;TV"
        ' "Movies;TV" is split on ";", and "tv" matches "TV".
        Assert.True(oEngine.BelongsToCategory("tv"))
        Assert.False(oEngine.BelongsToCategory("Music"))
    End Sub

End Class
