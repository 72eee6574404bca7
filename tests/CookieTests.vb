' The cookie folder: Rescan gives login engines the cookies of their domain.
Public Class CookieTests

    Private Function LoginEngine() As CEngine
        InitProgram()
        Dim oEngine As New CEngine("Cookie Login")
        oEngine.Login = New CLogin
        ' Cookies are matched to this engine by this domain.
        oEngine.Login.Domain = "127.0.0.1"
        Engines = New Collection
        Engines.Add(oEngine, oEngine.Name)
        Return oEngine
    End Function

    Private Function CookieFolder(ByVal strName As String, ByVal strFile As String, ByVal strText As String) As String
        Dim strFolder As String = TestFolder & strName & "\"
        Directory.CreateDirectory(strFolder)
        ' An empty strFile leaves the folder empty.
        If strFile <> "" Then File.WriteAllText(strFolder & strFile, strText)
        Return strFolder
    End Function

    <Fact>
    Public Sub RescanSetsTheLoginCookieOfTheEnginesDomain()
        Dim oEngine As CEngine = LoginEngine()
        ' Each cookie takes nine lines ending in "*". The second cookie's path is /members/, and
        ' the third belongs to another host.
        g_oSettings.SelectedCookieFolder = CookieFolder("IE", "member@127.0.0.1[1].txt", _
            "uid" & vbLf & "7" & vbLf & "127.0.0.1/" & vbLf & "1024" & vbLf & "3128338816" & vbLf & "32108254" & vbLf & "1558503424" & vbLf & "29830556" & vbLf & "*" & vbLf & _
            "pass" & vbLf & "x1" & vbLf & "127.0.0.1/members/" & vbLf & "1024" & vbLf & "0" & vbLf & "32108254" & vbLf & "0" & vbLf & "29830556" & vbLf & "*" & vbLf & _
            "other" & vbLf & "1" & vbLf & "elsewhere.test/" & vbLf & "1024" & vbLf & "0" & vbLf & "32108254" & vbLf & "0" & vbLf & "29830556" & vbLf & "*" & vbLf)
        g_oCookies.Rescan()
        Assert.Equal("uid=7; pass=x1", oEngine.Login.Cookie)
        Assert.True(oEngine.IsAvailable)
        ' All three cookies are read, including the one for the other host.
        Assert.Equal(3, g_oCookies.Cookies.Count)
        ' The expiry joins the sixth line as the high 32 bits and the fifth line as the low 32
        ' bits of a file time.
        Assert.Equal(Date.FromFileTime(32108254L << 32 Or 3128338816L), CType(g_oCookies.Cookies(1), CCookie).Expire)
    End Sub

    <Fact>
    Public Sub EmptyMissingOrNonCookieFoldersGiveNoCookies()
        Dim oEngine As CEngine = LoginEngine()
        For Each strFolder As String In New String() {CookieFolder("Empty", "", ""), TestFolder & "Missing\", _
                                                      CookieFolder("Text", "notes.txt", "a" & vbLf & "b" & vbLf)}
            ' A stale cookie is set each time, to show that Rescan clears it when it finds
            ' nothing.
            oEngine.Login.Cookie = "stale=1"
            g_oSettings.SelectedCookieFolder = strFolder
            g_oCookies.Rescan()
            Assert.Equal(0, g_oCookies.Cookies.Count)
            Assert.Equal("", oEngine.Login.Cookie)
            ' A login engine with no cookie is not available.
            Assert.False(oEngine.IsAvailable)
        Next
    End Sub

End Class
