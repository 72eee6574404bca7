' An engine's menu run on a result: its commands in order, each with the result's fields filled in.
Public Class CommandTests

    ''' <summary>
    ''' The file is added to a page whose engine is set, so commands can reach Page.Engine.
    ''' </summary>
    Private Function ResultFile() As CFile
        InitProgram()
        Dim oPage As New CPage
        oPage.Engine = New CEngine("Command Site")
        Dim oFile As New CFile
        ' The "/" in the title exercises file-name fixing: it becomes "#" in "Film#Part 1.txt".
        oFile("Title") = "Film/Part 1"
        oFile("Link") = "get.php?id=9"
        oPage.AddFile(oFile)
        Return oFile
    End Function

    Private Function Menu(ByVal strXML As String) As CMenu
        Dim oDocument As New Xml.XmlDocument
        oDocument.LoadXml(strXML)
        Return New CMenu(New CXMLNode(oDocument.DocumentElement))
    End Function

    <Fact>
    Public Sub CreatefileWritesTheResultsFields()
        ' Known fields are filled in; the unknown ~~Nope~~ is left as written.
        Menu("<action name=""Save""><createfile filename=""~~Title~~.txt"" text=""~~Link~~ ~~Nope~~""/></action>").Perform(ResultFile())
        Assert.Equal("get.php?id=9 ~~Nope~~", File.ReadAllText(DownloadFolder & "Film#Part 1.txt"))
    End Sub

    <Fact>
    Public Sub AFailingCommandStopsTheMenu()
        Dim oFile As CFile = ResultFile()
        ' A folder of that name makes the first command fail, shown in a message box that is
        ' closed here once it is up.
        Directory.CreateDirectory(DownloadFolder & "busy")
        Dim oTimer As New Windows.Forms.Timer
        oTimer.Interval = 300
        ' On each tick, the first open form is closed.
        AddHandler oTimer.Tick, Sub() If Windows.Forms.Application.OpenForms.Count > 0 Then Windows.Forms.Application.OpenForms(0).Close()
        oTimer.Start()
        Menu("<action name=""Two""><createfile filename=""busy"" text=""x""/><createfile filename=""after.txt"" text=""x""/></action>").Perform(oFile)
        oTimer.Stop()
        ' After the first command fails, the second command never runs, so after.txt is not
        ' written.
        Assert.False(File.Exists(DownloadFolder & "after.txt"))
    End Sub

    <Fact>
    Public Sub LaunchurlAndExecuteGoToTheOpener()
        Dim oFile As CFile = ResultFile()
        Dim strLog As String = Path.GetFullPath(TestFolder & "opened.log")
        ' The stubs folder is put first on PATH, with ":" as separator, so the opener found there
        ' is run instead of any other.
        Environment.SetEnvironmentVariable("PATH", Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../stubs")) & ":" & Environment.GetEnvironmentVariable("PATH"))
        ' The log path is passed to that opener through XDG_OPEN_LOG; each opening adds a line.
        Environment.SetEnvironmentVariable("XDG_OPEN_LOG", strLog)
        oFile.Page.Engine.HomePage = "http://site.example"
        Menu("<action name=""Open""><launchurl url=""~~Link~~""/><execute filename=""~~Title~~.txt""/></action>").Perform(oFile)
        Dim dtEnd As Date = Now.AddSeconds(10)
        ' Checks every 100 ms for up to 10 seconds until the log holds two lines, one for each
        ' command.
        Do Until (File.Exists(strLog) AndAlso File.ReadAllLines(strLog).Length = 2) Or Now > dtEnd
            Threading.Thread.Sleep(100)
        Loop
        Dim strOpened As String = File.ReadAllText(strLog)
        ' The relative link is joined to HomePage with "/".
        Assert.Contains(" http://site.example/get.php?id=9" & vbLf, strOpened)
        ' The execute file name is resolved under DownloadFolder, with "/" fixed to "#" as in
        ' createfile.
        Assert.Contains(" " & Path.GetFullPath(DownloadFolder & "Film#Part 1.txt") & vbLf, strOpened)
    End Sub

End Class
