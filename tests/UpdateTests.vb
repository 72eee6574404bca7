Imports System.Net
Imports System.Threading
Imports System.Windows.Forms

' Downloads (CDownloader) and Help > Check for Updates, against the stand-in site (stubs/Site) and
' a small file server started here: it serves the files under Site\ and answers 404 for any other path.
Public Class UpdateTests
    Implements IDisposable

    Private ReadOnly strSite As String = TestFolder & "Site\"
    Private ReadOnly strBase As String = "http://127.0.0.1:" & FreePort()
    Private ReadOnly oListener As New HttpListener
    Private ReadOnly intStandInPort As Integer = FreePort()
    Private ReadOnly oStandIn As HttpListener = StandInSite.modSite.Start(intStandInPort)

    Public Sub New()
        InitProgram()
        Directory.CreateDirectory(strSite & "update65")
        oListener.Prefixes.Add(strBase & "/")
        oListener.Start()
        oListener.BeginGetContext(AddressOf Serve, Nothing)
    End Sub

    Private Sub Serve(ByVal ar As IAsyncResult)
        Try
            Dim oContext As HttpListenerContext = oListener.EndGetContext(ar)
            oListener.BeginGetContext(AddressOf Serve, Nothing)
            Dim strFile As String = strSite & Uri.UnescapeDataString(oContext.Request.Url.AbsolutePath.TrimStart("/"c))
            If File.Exists(strFile) Then
                Dim bytData As Byte() = File.ReadAllBytes(strFile)
                oContext.Response.ContentLength64 = bytData.Length
                oContext.Response.OutputStream.Write(bytData, 0, bytData.Length)
            Else
                oContext.Response.StatusCode = 404
            End If
            oContext.Response.Close()
        Catch
        End Try
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        oListener.Close()
        oStandIn.Close()
    End Sub

    ' Runs one download with its events raised on a control's thread, as frmDownload does, and
    ' tells how it ended: "whole" when the file was complete and closed at the final status.
    Private Function RunDownload(ByVal strFile As String, Optional ByVal strServer As String = Nothing, Optional ByVal bCancel As Boolean = False) As String
        Dim oControl As New Control
        Dim hWnd As IntPtr = oControl.Handle
        Dim oDownloader As New CDownloader(oControl)
        Dim strEnd As String = Nothing
        AddHandler oDownloader.DownloadStatus, Sub(nPercent As Integer, nBytes As Integer, nTotal As Integer)
                                                    ' The file must be closed by then: opening it alone fails otherwise.
                                                    If nBytes = nTotal Then
                                                        strEnd = "open"
                                                        Using oFile As New FileStream(DownloadFolder & strFile, FileMode.Open, FileAccess.Read, FileShare.None)
                                                            strEnd = If(oFile.Length = nBytes And nPercent = 100, "whole", "short")
                                                        End Using
                                                    End If
                                                End Sub
        Dim oThread As Thread = Thread.CurrentThread
        AddHandler oDownloader.DownloadError, Sub(strMessage As String) strEnd = If(Thread.CurrentThread Is oThread, "error", "error off the control's thread")
        oDownloader.Download(If(strServer, strBase) & "/" & strFile, DownloadFolder, strFile, "", False, True)
        If bCancel Then oDownloader.Cancel()
        Dim dteStop As Date = Now.AddSeconds(If(bCancel, 2, 20))
        Do While strEnd Is Nothing AndAlso Now < dteStop
            Application.DoEvents()
            Thread.Sleep(10)
        Loop
        oControl.Dispose()
        Return strEnd
    End Function

    <Fact>
    Public Sub DownloaderGivesTheWholeFileAndA404GivesDownloadError()
        Dim bytData(200000) As Byte
        Dim oRandom As New Random(1)
        oRandom.NextBytes(bytData)
        File.WriteAllBytes(strSite & "big.torrent", bytData)
        Assert.Equal("whole", RunDownload("big.torrent"))
        Assert.Equal(bytData, File.ReadAllBytes(DownloadFolder & "big.torrent"))
        Assert.Equal("error", RunDownload("missing.torrent"))
    End Sub

    ' Past 21 MB the byte count times 100 no longer fits in an Integer.
    <Fact>
    Public Sub PercentCompleteOfALargeDownload()
        Dim oState As New HTTPDownloadState
        oState.TotalBytes = 60000000
        oState.BytesRead = 30000000
        Assert.Equal(50, oState.PercentComplete())
    End Sub

    ' Cancelled before the server answers (it never does): the abort's error is not raised.
    <Fact>
    Public Sub CancelledDownloadRaisesNothing()
        Dim oSilent As New Sockets.TcpListener(IPAddress.Loopback, 0)
        oSilent.Start()
        Assert.Null(RunDownload("slow.torrent", "http://127.0.0.1:" & CType(oSilent.LocalEndpoint, IPEndPoint).Port, True))
        oSilent.Stop()
    End Sub

    ' The stand-in's update area offers two engines, new here; one installed, the main window loads it.
    <Fact>
    Public Sub StandInUpdateListsItsEnginesAndOneInstalls()
        Dim oUpdate As New CUpdate
        Assert.True(oUpdate.Load("http://127.0.0.1:" & intStandInPort & "/updates"))
        Dim strNames As String = ""
        For Each oUEngine As CUpdateEngine In oUpdate.UpdateEngines
            strNames &= oUEngine.Name & ";"
        Next
        Assert.Equal("Stand-in Public;Stand-in Quick;", strNames)
        oUpdate.UpdateEngines(2).Update()
        ReadEngines()
        Assert.Equal(#1/15/2007#, Engines("Stand-in Quick").EngineDate)
        Engines = New Collection
    End Sub

    ' An update file with no <program> lists the new 0.7b engines, and Update installs them.
    <Fact>
    Public Sub CheckListsNewEnginesAndUpdateInstallsThem()
        File.WriteAllText(strSite & "update65\Engine - Demo.xml", "<engine version=""0.7b"" name=""Demo""/>")
        File.WriteAllText(strSite & "updates.txt", "<updates>" & _
            "<engine version=""0.7b"" name=""Demo"" date=""20060315"" filename=""Engine - Demo.xml"" url=""update65/Engine - Demo.xml""/>" & _
            "<engine version=""0.6"" name=""Old"" date=""20060315"" filename=""Engine - Old.xml"" url=""update65/Engine - Old.xml""/></updates>")
        Dim oForm As New frmUpdate
        oForm.Show()
        oForm.txtWebsite.Text = strBase
        oForm.btnCheck.PerformClick()
        Dim oItems As ListView.ListViewItemCollection = oForm.lvwUpdate.Items
        Assert.Equal(1, oItems.Count)
        Assert.Equal("Demo none New", oItems(0).Text & " " & oItems(0).SubItems(1).Text & " " & oItems(0).SubItems(3).Text)
        oForm.btnUpdate.PerformClick()
        oForm.Dispose()
        Assert.Equal("<engine version=""0.7b"" name=""Demo""/>", File.ReadAllText(EnginesFolder & "Engine - Demo.xml"))
    End Sub

    ' Create (a button the designer hides) writes an empty <program> element, which Load must accept.
    <Fact>
    Public Sub AnUpdateFileMadeByCreateLoads()
        Dim oForm As New frmUpdate
        oForm.Show()
        oForm.btnCreateUpdate.Visible = True
        oForm.btnCreateUpdate.PerformClick()
        oForm.Dispose()
        File.Copy(TempFolder & UpdatesFilename, strSite & "updates.txt", True)
        Dim oUpdate As New CUpdate
        Assert.True(oUpdate.Load(strBase))
        Assert.Equal("0.7b", oUpdate.Version)
    End Sub

End Class
