''' <summary>
''' Shows one download's name, address and progress, and raises Fail when it is cancelled or reports
''' an error.
''' </summary>
Public Class frmDownload

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Public Filename, Folder, URL, Title, Cookie As String

    Public Event Fail()

    Private WithEvents _oDownloader As CDownloader

    Private Sub frmDownload_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Downloading: " & Title
        lblFilename.Text = Filename
        lblURL.Text = URL
        pbrDownload.Value = 0
    End Sub

    ''' <summary>
    ''' PercentComplete must stay within the bar's range, 0 to 100 by default.
    ''' </summary>
    Private Sub _oDownloader_DownloadStatus(ByVal PercentComplete As Integer, ByVal BytesTransferred As Integer, ByVal TotalBytes As Integer) Handles _oDownloader.DownloadStatus
        ' Update progress bar
        pbrDownload.Value = PercentComplete

        ' If finished, close form
        If BytesTransferred = TotalBytes Then Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Cancel download
        _oDownloader.Cancel()

        ' Fire fail event
        RaiseEvent Fail()

        Me.Close()
    End Sub

    ''' <summary>
    ''' Activated fires each time the form regains focus; the static flag starts the download only
    ''' once.
    ''' </summary>
    Private Sub frmDownload_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        ' Start downloading after load
        Static bInit As Boolean

        Try
            If Not bInit Then
                ' Set before starting so a reactivation during the call cannot begin a second
                ' download.
                bInit = True

                ' Create downloader
                _oDownloader = New CDownloader(Me)

                ' Begin download
                _oDownloader.Download(URL, Folder, Filename, Cookie, False, True)
            End If
        Catch
        End Try
    End Sub

    Private Sub _oDownloader_DownloadError(ByVal strMessage As String) Handles _oDownloader.DownloadError
        ' Something bad has occured, show the error message and close
        MsgBox(strMessage, MsgBoxStyle.OkOnly + MsgBoxStyle.Exclamation, Title:="Download Error")

        ' Fire fail event
        RaiseEvent Fail()

        Me.Close()
    End Sub

    ''' <summary>
    ''' The name reported by the downloader replaces the one passed in Filename.
    ''' </summary>
    Private Sub _oDownloader_GotFilename(ByVal strFilename As String) Handles _oDownloader.GotFilename
        lblFilename.Text = strFilename
    End Sub

End Class
