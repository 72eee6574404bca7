' Stand-in for the program's outside hosts: a torrent site (public search, members' area with a
' login cookie, details pages, .torrent files) and the update site (/updates/, and /newer/ offering a newer
' program with its installer), on 127.0.0.1 only.
' Run: mono StandInSite.exe PORT. Tests: StandInSite.modSite.Start(intPort), then .Close().
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Threading

Public Module modSite
    Private Const PageSize As Integer = 3
    Private Const CookieName As String = "member"
    ' The engines the update area offers are dated this day, later than the installed copies.
    Private Const UpdateDate As String = "20070115"
    ' The program version that the second update area (/newer/) offers, newer than the one running.
    Private Const NewerVersion As String = "0.8"

    Private _aoTorrents As CTorrent() = { _
        New CTorrent(1, "Software", "Ubuntu Linux 6.10 Desktop CD", 698.4, "2006-10-26", 412, 57), _
        New CTorrent(2, "Software", "Debian Linux 3.1 r4 DVD", 4370, "2006-12-27", 198, 21), _
        New CTorrent(3, "Software", "Fedora Core 6 Linux DVD", 3350, "2006-10-24", 250, 40), _
        New CTorrent(4, "Software", "Slackware Linux 11.0 Install CD", 650.2, "2006-10-02", 75, 9), _
        New CTorrent(5, "Software", "Knoppix Linux 5.1 Live DVD", 3900, "2006-12-30", 160, 44), _
        New CTorrent(6, "Software", "Linux Kernel 2.6.19 Source", 40.4, "2006-11-29", 33, 2), _
        New CTorrent(7, "Books", "Linux From Scratch 6.2 Book", 3.2, "2006-08-20", 20, 0), _
        New CTorrent(8, "Movies", "Night of the Living Dead, 1968", 700, "2006-09-14", 88, 12), _
        New CTorrent(9, "Movies", "Elephants Dream Open Movie HD", 1400, "2006-05-18", 140, 30), _
        New CTorrent(10, "Music", "Creative Commons Music Sampler Vol 1", 85.6, "2006-08-03", 60, 5), _
        New CTorrent(11, "Books", "Project Gutenberg Classics Collection", 512.3, "2006-07-04", 45, 6), _
        New CTorrent(12, "Software", "OpenOffice.org 2.1 for Windows", 104.9, "2006-12-12", 300, 25), _
        New CTorrent(13, "Music", "Free Software Song Collection", 12.5, "2006-11-01", 5, 1)}

    ' The members' accounts: user name and password.
    Private _astrAccounts As String(,) = {{"member", "harvest"}}

    Public Sub Main(ByVal astrArgs() As String)
        Dim intPort As Integer = 8765
        If astrArgs.Length > 0 Then intPort = CInt(astrArgs(0))
        Start(intPort)
        Console.WriteLine("Stand-in site listening on http://127.0.0.1:" & intPort & "/")
        Thread.Sleep(Timeout.Infinite)
    End Sub

    Public Function Start(ByVal intPort As Integer) As HttpListener
        Dim oListener As New HttpListener
        oListener.Prefixes.Add("http://127.0.0.1:" & intPort & "/")
        oListener.Start()
        Dim oThread As New Thread(AddressOf Listen)
        oThread.IsBackground = True
        oThread.Start(oListener)
        Return oListener
    End Function

    Private Sub Listen(ByVal oListener As Object)
        Do While CType(oListener, HttpListener).IsListening
            Try
                ThreadPool.QueueUserWorkItem(AddressOf Answer, CType(oListener, HttpListener).GetContext())
            Catch
                Exit Do
            End Try
        Loop
    End Sub

    Private Sub Answer(ByVal oState As Object)
        Dim oContext As HttpListenerContext = CType(oState, HttpListenerContext)
        Dim oRequest As HttpListenerRequest = oContext.Request
        Dim oResponse As HttpListenerResponse = oContext.Response
        Dim strPath As String = Uri.UnescapeDataString(oRequest.Url.AbsolutePath)
        Dim strSearch As String = oRequest.QueryString("q") & ""
        Dim intPage As Integer = 1
        Dim oTorrent As CTorrent = Nothing
        Try
            If oRequest.QueryString("page") <> "" Then intPage = CInt(oRequest.QueryString("page"))
            If strPath = "/" Then
                SendHTML(oResponse, "Stand-in Torrents", "<form action=""/search"">Search <input name=""q""> <input type=""submit"" value=""Search""></form>" & _
                    "<p><a href=""/members/login"">Members' area</a></p>")
            ElseIf strPath = "/search" Then
                SendHTML(oResponse, "Search: " & strSearch, PublicResults(strSearch, intPage))
            ElseIf strPath.StartsWith("/details/") AndAlso Find(strPath.Substring(9), oTorrent) Then
                SendHTML(oResponse, oTorrent.Title, Details(oTorrent))
            ElseIf strPath.StartsWith("/torrents/") AndAlso strPath.EndsWith(".torrent") AndAlso Find(strPath.Substring(10, strPath.Length - 18), oTorrent) Then
                SendTorrent(oRequest, oResponse, oTorrent)
            ElseIf strPath = "/members/login" AndAlso oRequest.HttpMethod = "POST" Then
                LogIn(oRequest, oResponse)
            ElseIf strPath.StartsWith("/members/") AndAlso Not IsMember(oRequest) Then
                oResponse.StatusCode = IIf(strPath.StartsWith("/members/torrents/"), 403, 200)
                SendHTML(oResponse, "Members' login", LoginForm(""))
            ElseIf strPath = "/members/login" Then
                SendHTML(oResponse, "Members' login", "<p>You are logged in. <a href=""/members/search?q="">Members' search</a></p>")
            ElseIf strPath = "/members/search" Then
                SendHTML(oResponse, "Members' search: " & strSearch, MemberResults(strSearch, intPage))
            ElseIf strPath.StartsWith("/members/torrents/") AndAlso strPath.EndsWith(".torrent") AndAlso Find(strPath.Substring(18, strPath.Length - 26), oTorrent) Then
                SendTorrent(oRequest, oResponse, oTorrent)
            ElseIf strPath = "/updates/updates.txt" Then
                Send(oResponse, "text/plain", Encoding.UTF8.GetBytes(UpdateFile("0.7b", "Version 0.7b is the latest release.&#10;Engines for the stand-in site are listed below.")))
            ElseIf strPath = "/newer/updates.txt" Then
                Send(oResponse, "text/plain", Encoding.UTF8.GetBytes(UpdateFile(NewerVersion, "Version " & NewerVersion & " is out.&#10;- Faster searches&#10;- New engines")))
            ElseIf strPath = "/newer/Torrent Harvester " & NewerVersion & ".upd" Then
                Send(oResponse, "application/octet-stream", Encoding.UTF8.GetBytes("Stand-in installer of Torrent Harvester " & NewerVersion & vbLf))
            ElseIf (strPath.StartsWith("/updates/Engine - ") OrElse strPath.StartsWith("/newer/Engine - ")) AndAlso OfferedEngine(strPath.Substring(strPath.IndexOf("/", 1) + 1)) <> "" Then
                Send(oResponse, "text/xml", Encoding.UTF8.GetBytes(OfferedEngine(strPath.Substring(strPath.IndexOf("/", 1) + 1))))
            Else
                oResponse.StatusCode = 404
                SendHTML(oResponse, "Not Found", "<p>There is no page " & WebUtility.HtmlEncode(strPath) & " here.</p>")
            End If
        Catch ex As Exception
            Try
                oResponse.StatusCode = 500
                SendHTML(oResponse, "Error", "<p>" & WebUtility.HtmlEncode(ex.Message) & "</p>")
            Catch
            End Try
        End Try
    End Sub

    Private Function Find(ByVal strId As String, ByRef oTorrent As CTorrent) As Boolean
        For Each oTorrent In _aoTorrents
            If oTorrent.Id.ToString = strId Then Return True
        Next
        oTorrent = Nothing
        Return False
    End Function

    ' The torrents matching the search text on page intPage (1-based), and whether a later page exists.
    Private Function Matching(ByVal strSearch As String, ByVal intPage As Integer, ByRef bMore As Boolean) As Collection
        Dim colResult As New Collection
        Dim intCount As Integer = 0
        bMore = False
        For Each oTorrent As CTorrent In _aoTorrents
            If oTorrent.Matches(strSearch) Then
                intCount += 1
                If intCount > intPage * PageSize Then
                    bMore = True
                ElseIf intCount > (intPage - 1) * PageSize Then
                    colResult.Add(oTorrent)
                End If
            End If
        Next
        Return colResult
    End Function

    Private Function NextLink(ByVal strPath As String, ByVal strSearch As String, ByVal intPage As Integer, ByVal bMore As Boolean) As String
        If Not bMore Then Return "<p>Page " & intPage & "</p>"
        Return "<p>Page " & intPage & " <a class=""next"" href=""" & strPath & "?q=" & Uri.EscapeDataString(strSearch) & "&amp;page=" & (intPage + 1) & """>Next</a></p>"
    End Function

    Private Function PublicResults(ByVal strSearch As String, ByVal intPage As Integer) As String
        Dim bMore As Boolean
        Dim oBuilder As New StringBuilder
        oBuilder.Append("<form action=""/search"">Search <input name=""q"" value=""" & WebUtility.HtmlEncode(strSearch) & """> <input type=""submit"" value=""Search""></form>" & vbLf)
        oBuilder.Append("<table class=""results"">" & vbLf & "<tr><th>Category</th><th>Title</th><th>Size</th><th>Added</th><th>Seeds</th><th>Peers</th><th>Torrent</th></tr>" & vbLf)
        For Each oTorrent As CTorrent In Matching(strSearch, intPage, bMore)
            With oTorrent
                oBuilder.Append("<tr><td>" & .Category & "</td><td><a href=""/details/" & .Id & """>" & WebUtility.HtmlEncode(.Title) & "</a></td><td>" & .SizeString & _
                    "</td><td>" & .DateString & "</td><td>" & .Seeds & "</td><td>" & .Peers & "</td><td><a href=""/torrents/" & .Id & ".torrent"">Download</a></td></tr>" & vbLf)
            End With
        Next
        oBuilder.Append("</table>" & vbLf & NextLink("/search", strSearch, intPage, bMore))
        Return oBuilder.ToString
    End Function

    ' Two comma-separated lines per torrent, each ended by <br>: T,"title",category,size,dd/MM/yyyy and S,seeds,peers,link.
    Private Function MemberResults(ByVal strSearch As String, ByVal intPage As Integer) As String
        Dim bMore As Boolean
        Dim oBuilder As New StringBuilder("<div class=""data"">")
        For Each oTorrent As CTorrent In Matching(strSearch, intPage, bMore)
            With oTorrent
                oBuilder.Append(vbLf & "T,""" & WebUtility.HtmlEncode(.Title) & """," & .Category & "," & .SizeString & "," & .Added.ToString("dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture) & "<br>")
                oBuilder.Append(vbLf & "S," & .Seeds & "," & .Peers & ",/members/torrents/" & .Id & ".torrent<br>")
            End With
        Next
        oBuilder.Append("</div>" & vbLf & NextLink("/members/search", strSearch, intPage, bMore))
        Return oBuilder.ToString
    End Function

    Private Function Details(ByVal oTorrent As CTorrent) As String
        With oTorrent
            Return "<table class=""details""><tr><td>Category</td><td>" & .Category & "</td></tr><tr><td>Size</td><td>" & .SizeString & _
                "</td></tr><tr><td>Added</td><td>" & .DateString & "</td></tr><tr><td>Seeds</td><td>" & .Seeds & "</td></tr><tr><td>Peers</td><td>" & .Peers & _
                "</td></tr></table>" & vbLf & "<p><a href=""/torrents/" & .Id & ".torrent"">Download the torrent</a></p>"
        End With
    End Function

    Private Function LoginForm(ByVal strMessage As String) As String
        Return strMessage & "<p>Please log in to use the members' area.</p><form method=""post"" action=""/members/login"">User <input name=""user""> Password <input name=""password"" type=""password""> <input type=""submit"" value=""Log in""></form>"
    End Function

    ' The cookie value a member gets: a hash of the user name, so the same member always gets the same value.
    Public Function Token(ByVal strUser As String) As String
        Dim abytHash() As Byte = System.Security.Cryptography.SHA1.Create().ComputeHash(Encoding.UTF8.GetBytes("stand-in site:" & strUser))
        Return BitConverter.ToString(abytHash, 0, 8).Replace("-", "").ToLower
    End Function

    Private Sub LogIn(ByVal oRequest As HttpListenerRequest, ByVal oResponse As HttpListenerResponse)
        Dim oForm As Specialized.NameValueCollection
        Dim nIndex As Integer
        Using oReader As New StreamReader(oRequest.InputStream)
            oForm = Web.HttpUtility.ParseQueryString(oReader.ReadToEnd)
        End Using
        For nIndex = 0 To _astrAccounts.GetUpperBound(0)
            If oForm("user") = _astrAccounts(nIndex, 0) AndAlso oForm("password") = _astrAccounts(nIndex, 1) Then
                oResponse.Headers.Add("Set-Cookie", CookieName & "=" & Token(oForm("user")) & "; expires=Fri, 31-Dec-2037 23:59:59 GMT; path=/")
                SendHTML(oResponse, "Members' login", "<p>You are logged in. <a href=""/members/search?q="">Members' search</a></p>")
                Exit Sub
            End If
        Next
        oResponse.StatusCode = 403
        SendHTML(oResponse, "Members' login", LoginForm("<p>Wrong user name or password.</p>"))
    End Sub

    Private Function IsMember(ByVal oRequest As HttpListenerRequest) As Boolean
        Dim strPair As String
        Dim nIndex As Integer
        For Each strPair In Split(oRequest.Headers("Cookie") & "", ";")
            For nIndex = 0 To _astrAccounts.GetUpperBound(0)
                If strPair.Trim = CookieName & "=" & Token(_astrAccounts(nIndex, 0)) Then Return True
            Next
        Next
        Return False
    End Function

    ' The update file as CUpdate.Load reads it: a program element of this version with release notes, then the engines offered.
    Private Function UpdateFile(ByVal strVersion As String, ByVal strNotes As String) As String
        Dim oBuilder As New StringBuilder("<updates>" & vbLf)
        oBuilder.Append("<program version=""" & strVersion & """ filename=""Torrent Harvester " & strVersion & ".exe"" url=""Torrent Harvester " & strVersion & ".upd"">" & strNotes & "</program>" & vbLf)
        For Each strName As String In New String() {"Stand-in Public", "Stand-in Quick"}
            oBuilder.Append("<engine version=""0.7b"" name=""" & strName & """ date=""" & UpdateDate & """ filename=""Engine - " & strName & ".xml"" url=""Engine - " & strName & ".xml"" />" & vbLf)
        Next
        Return oBuilder.Append("</updates>" & vbLf).ToString
    End Function

    ' An engine file the update area offers, dated UpdateDate; "" when there is none of that name.
    Private Function OfferedEngine(ByVal strFilename As String) As String
        Dim oStream As Stream = GetType(modSite).Assembly.GetManifestResourceStream(strFilename)
        If oStream Is Nothing Then Return ""
        Using oReader As New StreamReader(oStream)
            Return Text.RegularExpressions.Regex.Replace(oReader.ReadToEnd, "\bdate=""\d{8}""", "date=""" & UpdateDate & """")
        End Using
    End Function

    Private Sub SendTorrent(ByVal oRequest As HttpListenerRequest, ByVal oResponse As HttpListenerResponse, ByVal oTorrent As CTorrent)
        ' The announce URL names /announce on this same host, which Answer routes to its 404 page,
        ' so no tracker answers here.
        Send(oResponse, "application/x-bittorrent", oTorrent.TorrentFile("http://" & oRequest.Url.Authority & "/announce"))
    End Sub

    Private Sub SendHTML(ByVal oResponse As HttpListenerResponse, ByVal strTitle As String, ByVal strBody As String)
        strTitle = WebUtility.HtmlEncode(strTitle)
        Send(oResponse, "text/html; charset=utf-8", Encoding.UTF8.GetBytes("<html><head><title>" & strTitle & "</title></head><body>" & vbLf & _
            "<h1>" & strTitle & "</h1>" & vbLf & strBody & vbLf & "</body></html>" & vbLf))
    End Sub

    Private Sub Send(ByVal oResponse As HttpListenerResponse, ByVal strType As String, ByVal abytBody() As Byte)
        oResponse.ContentType = strType
        oResponse.ContentLength64 = abytBody.Length
        oResponse.OutputStream.Write(abytBody, 0, abytBody.Length)
        oResponse.Close()
    End Sub
End Module
