Imports System.IO
Imports System.Net
Imports System.ComponentModel

''' <summary>
''' Downloads one file on other threads and raises its events on the synchronising object's thread.
''' The file is always saved as strFolder &amp; strFilename, replacing any file there; the two flags
''' of Download are not read.
''' </summary>
Public Class CDownloader
    Public Event DownloadStatus(ByVal PercentComplete As Integer, ByVal BytesTransferred As Integer, ByVal TotalBytes As Integer)
    Public Event DownloadError(ByVal strMessage As String)
    Public Event GotFilename(ByVal strFilename As String)

    Private _SynchronisingObject As ISynchronizeInvoke
    Private _oRequest As HttpWebRequest
    Private _oState As HTTPDownloadState
    Private _strFilename As String
    Private _strPath As String
    Private _bCancelled As Boolean


    Public Sub New(ByVal oSynchronisingObject As ISynchronizeInvoke)
        MyBase.New()
        _SynchronisingObject = oSynchronisingObject
    End Sub


    ' Returns once the request is sent; the response and the data arrive on other threads.
    ' Errors are reported through DownloadError, never thrown.
    Public Sub Download(ByVal strURL As String, ByVal strFolder As String, ByVal strFilename As String, _
                        ByVal strCookie As String, ByVal bUseServerFilename As Boolean, ByVal bOverwrite As Boolean)
        _bCancelled = False
        _oState = New HTTPDownloadState
        _strFilename = strFilename
        _strPath = strFolder & strFilename

        Try
            Directory.CreateDirectory(strFolder)

            'request the file as CParseHTML.GetPageHTML does
            _oRequest = DirectCast(WebRequest.Create(strURL), HttpWebRequest)
            If strCookie <> "" Then _oRequest.Headers.Add("Cookie", strCookie)
            If g_oSettings.UseProxy = True Then _oRequest.Proxy = g_oSettings.WebProxy()
            _oRequest.UserAgent = "Mozilla/4.0 (compatible; MSIE 6.0; Windows NT 5.1; {E3B73135-9619-41CA-DBFD-F10504262CE5}; .NET CLR 1.1.4322; .NET CLR 2.0.50727)"

            _oRequest.BeginGetResponse(AddressOf ResponseCallback, _oState)
        Catch ex As Exception
            Failed(_oState, ex)
        End Try
    End Sub

    ' Stops without raising events and without waiting for the other threads
    Public Sub Cancel()
        _bCancelled = True
        Try
            If Not _oRequest Is Nothing Then _oRequest.Abort()
        Catch
        End Try
        If Not _oState Is Nothing Then CloseStreams(_oState)
    End Sub


    Private Sub ResponseCallback(ByVal ar As IAsyncResult)
        Dim oState As HTTPDownloadState = CType(ar.AsyncState, HTTPDownloadState)

        Try
            oState.Response = CType(_oRequest.EndGetResponse(ar), HttpWebResponse)
            If _bCancelled Then
                CloseStreams(oState)
                Exit Sub
            End If

            ' ContentLength is -1 when the server does not send it
            oState.TotalBytes = CInt(Math.Min(oState.Response.ContentLength, Integer.MaxValue))
            oState.Inputstream = oState.Response.GetResponseStream
            SendEvent(New GotFilenameDelegate(AddressOf GotFilenameSub), _strFilename)

            oState.Outputstream = New FileStream(_strPath, FileMode.Create)
            oState.Inputstream.BeginRead(oState.Data, 0, oState.BufferSize, AddressOf ReadCallback, oState)
        Catch ex As Exception
            Failed(oState, ex)
        End Try
    End Sub

    Private Sub ReadCallback(ByVal ar As IAsyncResult)
        Dim oState As HTTPDownloadState = CType(ar.AsyncState, HTTPDownloadState)
        Dim intRead As Integer

        Try
            If _bCancelled Then
                CloseStreams(oState)
                Exit Sub
            End If

            intRead = oState.Inputstream.EndRead(ar)
            If intRead > 0 Then
                oState.Outputstream.Write(oState.Data, 0, intRead)
                oState.BytesRead += intRead

                ' An equal pair closes the form, so it is sent only at the end, once the file is
                ' closed. An empty file gets no status before that.
                If oState.BytesRead <> oState.TotalBytes Then SendStatus(oState.PercentComplete(), oState.BytesRead, oState.TotalBytes)
                oState.Inputstream.BeginRead(oState.Data, 0, oState.BufferSize, AddressOf ReadCallback, oState)
            Else
                ' Finished: the file is complete and closed before the final status
                oState.Outputstream.Close()
                CloseStreams(oState)
                SendStatus(100, oState.BytesRead, oState.BytesRead)
            End If
        Catch ex As Exception
            Failed(oState, ex)
        End Try
    End Sub

    Private Sub Failed(ByVal oState As HTTPDownloadState, ByVal ex As Exception)
        CloseStreams(oState)
        SendEvent(New DownloadErrorDelegate(AddressOf DownloadErrorSub), ex.Message)
    End Sub

    Private Sub CloseStreams(ByVal oState As HTTPDownloadState)
        Try
            If Not oState.Outputstream Is Nothing Then oState.Outputstream.Close()
        Catch
        End Try
        If oState.DontCloseInputStream Then Exit Sub
        Try
            If Not oState.Inputstream Is Nothing Then oState.Inputstream.Close()
            If Not oState.Response Is Nothing Then oState.Response.Close()
        Catch
        End Try
    End Sub


    ' Handlers for events; all raise the main event for this class but invoked thread-safe in the form
    ' A cancelled download raises nothing: Cancel runs on the form's thread, as these do.
    Private Sub DownloadStatusSub(ByVal PercentComplete As Integer, ByVal BytesTransferred As Integer, ByVal TotalBytes As Integer)
        If Not _bCancelled Then RaiseEvent DownloadStatus(PercentComplete, BytesTransferred, TotalBytes)
    End Sub
    Private Sub SendStatus(ByVal PercentComplete As Integer, ByVal BytesTransferred As Integer, ByVal TotalBytes As Integer)
        SendEvent(New DownloadStatusDelegate(AddressOf DownloadStatusSub), PercentComplete, BytesTransferred, TotalBytes)
    End Sub

    Private Sub DownloadErrorSub(ByVal strMessage As String)
        If Not _bCancelled Then RaiseEvent DownloadError(strMessage)
    End Sub

    Private Sub GotFilenameSub(ByVal strFilename As String)
        If Not _bCancelled Then RaiseEvent GotFilename(strFilename)
    End Sub

    Private Sub SendEvent(ByVal oDelegate As [Delegate], ByVal ParamArray oArgs() As Object)
        ' The form may already be closed when a late callback arrives
        Try
            If _SynchronisingObject.InvokeRequired Then
                _SynchronisingObject.Invoke(oDelegate, oArgs)
            Else
                oDelegate.DynamicInvoke(oArgs)
            End If
        Catch
        End Try
    End Sub


    ' Used to thread-safe the use of these events
    Private Delegate Sub DownloadStatusDelegate(ByVal PercentComplete As Integer, ByVal BytesTransferred As Integer, ByVal TotalBytes As Integer)
    Private Delegate Sub DownloadErrorDelegate(ByVal strMessage As String)
    Private Delegate Sub GotFilenameDelegate(ByVal strFilename As String)
End Class
