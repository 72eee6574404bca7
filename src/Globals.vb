''' <summary>
''' Holds the application-wide state, folder paths, command and transform names, and small helpers
''' for parsing, downloading and launching. Main sets the startup order: it creates settings and
''' cookies, loads engines either behind the splash screen or directly, rescans cookies, and then
''' either picks and saves the current engines on first run or reads them back from settings before
''' showing the main form. The Download and GetFieldName helpers each open a modal form and collect
''' its result through a handled event into a module field. HTTPDownloadState, below the module,
''' carries the streams, buffer and byte counts for one HTTP download.
''' </summary>
Module modGlobal

    'Public Variables
    Public BackSlash As String = "\"
    Public g_oStrings As New CStrings
    Public g_oSettings As CSettings
    Public g_oCookies As New CCookies
    Public Pages As New Collection
    Public Files As New Collection

    ''' <summary>
    ''' Stays Nothing until ReadEngines runs, which replaces it with a new collection keyed by
    ''' engine name.
    ''' </summary>
    Public Engines As Collection
    Public g_bFirstRun As Boolean = False
    Public ProgramFolder As String = Application.StartupPath & BackSlash
    Public DefaultCookieFolder As String = ProgramFolder & "Cookies" & BackSlash

    Public Const HelpFile As String = "Torrent Harvester.chm"

    Public Const ProgramVersion As String = "0.7b"

    Public Const THWebsite As String = "http://project-home.example"
    Public Const THEmail As String = "contact@project-home.example"

    Public UpdatesFilename As String = "updates.txt"
    Public ONLINE As Boolean = True
    Public TempFolder As String = ProgramFolder & "Temp" & BackSlash
    Public DownloadFolder As String = ProgramFolder & "Download" & BackSlash
    Public EnginesFolder As String = ProgramFolder & "Engines" & BackSlash
    Public DesignerCacheFolder As String = ProgramFolder & "Designer Cache" & BackSlash

    Public Filters As New Collection

    Public CommandName_Clipboard As String = "clipboard"
    Public CommandName_LaunchURL As String = "launchurl"
    Public CommandName_ExecuteFile As String = "execute"
    Public CommandName_CreateFile As String = "createfile"
    Public CommandName_DownloadFile As String = "download"
    ''' <summary>
    ''' A hidden instance that Main shows as the main dialog and that ShowHelp uses as the parent
    ''' for the help window.
    ''' </summary>
    Private _frmTorrentHarvester As New frmTorrentHarvester()

    'Transform Names
    Public TransformName_StripHTML As String() = {"Strip HTML", _
    "striphtml"}
    Public TransformName_Replace As String() = {"Replace", _
    "replace"}
    Public TransformName_PositionAt As String() = {"Position At", _
    "positionat"}
    Public TransformName_PositionAtReverse As String() = {"Position At Reverse", _
    "positionatreverse"}
    Public TransformName_PositionAfter As String() = {"Position After", _
    "positionafter"}
    Public TransformName_PositionAfterReverse As String() = {"Position After Reverse", _
    "positionafterreverse"}
    Public TransformName_Insert As String() = {"Insert", _
    "insert"}
    Public TransformName_TextTo As String() = {"Text To", _
    "textto"}
    Public TransformName_TextToReverse As String() = {"Text To Reverse", _
    "texttoreverse"}
    Public TransformName_TextBetween As String() = {"Text Between", _
    "textbetween"}
    Public TransformName_Trim As String() = {"Trim", _
    "trim"}
    Public TransformName_RemoveBoundingQuotes As String() = {"Remove Bounding Quotes", _
    "removeboundingquotes"}
    Public TransformName_RemoveControlCharacters As String() = {"Remove Control Chanracters", _
    "removecontrolchanracters"}
    Public TransformName_PositionIncrement As String() = {"Position Increment", _
    "positionincrement"}
    Public TransformName_PositionDecrement As String() = {"Position Decrement", _
    "positiondecrement"}
    Public TransformName_TextIfBlank As String() = {"Text If Blank", _
    "textifblank"}
    Public TransformName_CopyTo As String() = {"Copy To", _
    "copyto"}
    Public TransformName_CopyToReverse As String() = {"Copy To Reverse", _
    "copytoreverse"}
    Public TransformName_Copy As String() = {"Copy", _
    "copy"}
    Public TransformName_CopyReverse As String() = {"Copy Reverse", _
    "copyreverse"}
    Public TransformName_CutTo As String() = {"Cut To", _
    "cutto"}
    Public TransformName_CutToReverse As String() = {"Cut To Reverse", _
    "cuttoreverse"}
    Public TransformName_Cut As String() = {"Cut", _
    "cut"}
    Public TransformName_CutReverse As String() = {"Cut Reverse", _
    "cutreverse"}
    Public TransformName_Paste As String() = {"Paste", _
    "paste"}
    Public TransformName_Restore As String() = {"Restore", _
    "restore"}
    Public TransformName_FormatDate As String() = {"Format Date", _
    "formatdate"}
    Public TransformName_DateDifference As String() = {"Date Difference", _
    "datedifference"}
    Public TransformName_InsertTodaysDate As String() = {"Insert Todays Date", _
    "inserttodaysdate"}
    Public TransformName_ConvertFilesizeToMB As String() = {"Convert Filesize To MB", _
    "convertfilesizetomb"}
    Public TransformName_ErrorHandler As String() = {"Error Handler", _
    "errorhandler"}
    Public TransformName_AddValue As String() = {"Add Value", _
    "addvalue"}


    ''' <summary>
    ''' The topic name gets ".html" appended and is looked up in HelpFile, a relative path, so it
    ''' resolves against the current directory.
    ''' </summary>
    Public Sub ShowHelp(ByVal strTopic As String)
        'Shows help file
        Help.ShowHelp(_frmTorrentHarvester, HelpFile, HelpNavigator.Topic, strTopic & ".html")
    End Sub

    ''' <summary>
    ''' tbTrue = -1 and tbFalse = 0 match the values CInt gives for True and False, so casts between
    ''' Boolean and this enum agree.
    ''' </summary>
    Public Enum TriBoolean As Integer
        tbUnknown = 1
        tbTrue = -1
        tbFalse = 0
    End Enum

    ''' <summary>
    ''' The unit suffix must be uppercase and at the very end. For example, "1.5 GB" gives 1.5 *
    ''' 1000 * 1000 = 1,500,000, "700 MB" gives 700,000, and a bare "350" is treated as MB and gives
    ''' 350,000. Val reads only the leading number, so text it cannot read gives 0.
    ''' </summary>
    Public Function FilesizeInKB(ByVal strFilesize As String) As Double
        'Converts filesize string to kilobytes
        Try
            If strFilesize.EndsWith("GB") Then
                FilesizeInKB = Val(strFilesize.Substring(0, strFilesize.Length - 2).Trim) * 1000 * 1000
            ElseIf strFilesize.EndsWith("MB") Then
                FilesizeInKB = Val(strFilesize.Substring(0, strFilesize.Length - 2).Trim) * 1000
            ElseIf strFilesize.EndsWith("KB") Then
                FilesizeInKB = Val(strFilesize.Substring(0, strFilesize.Length - 2).Trim)
            Else
                FilesizeInKB = Val(strFilesize) * 1000
            End If
            Exit Function
        Catch
            FilesizeInKB = 0
        End Try
    End Function

    Public Sub ReadEngines()
        Dim strFilename As String
        Dim strEngineName As String
        Dim oEngine As CEngine
        ' Replaced on every call, so engines from an earlier scan are dropped.
        Engines = New Collection()
        'Reads engine files
        strFilename = Dir(EnginesFolder & "Engine - *.xml")
        Do Until strFilename = ""
            ' Strips the 9-character "Engine - " prefix and the 4-character ".xml" suffix. For
            ' example, "Engine - Foo.xml" (16 chars) gives Substring(9, 3) = "Foo".
            strEngineName = strFilename.Substring(9, strFilename.Length - 13)
            Application.DoEvents()
            oEngine = New CEngine(strEngineName)
            oEngine.Filename = EnginesFolder & strFilename
            ' Engine files whose version differs from ProgramVersion are skipped. Adding a second
            ' engine with the same name would throw, because Name is the collection key.
            If oEngine.Version = ProgramVersion Then
                Engines.Add(oEngine, oEngine.Name)
            End If
            strFilename = Dir()
        Loop
    End Sub

    Public Sub Main()
        g_oSettings = New CSettings
        g_oCookies = New CCookies

        If g_oSettings.ShowSplashScreen Then
            'Shows splash screen
            Dim oSplash As New frmSplash
            oSplash.ShowDialog()
            oSplash = Nothing
        Else
            ReadEngines()
        End If
        Dim oEngine As CEngine
        'Load Cookies
        g_oCookies.Rescan()
        If g_bFirstRun Then
            'First run sets "Current" engines, that can log in
            For Each oEngine In Engines
                If oEngine.Login Is Nothing Then
                    oEngine.IsCurrentNoSave = True
                Else
                    ' An engine with a login counts as current only when a cookie is already
                    ' stored for it.
                    oEngine.IsCurrentNoSave = oEngine.Login.Cookie <> ""
                End If
            Next

            g_oSettings.SaveCurrentEngines()
        Else
            Call g_oSettings.ReadCurrentEngines()
        End If

        _frmTorrentHarvester.ShowDialog()
    End Sub

    Public Function LoadXMLFile(ByVal strFilename As String) As Xml.XmlDocument
        'Reads XML config files
        SyncLock "Load"
            Dim oXMLDom As New Xml.XmlDocument

            oXMLDom.Load(strFilename)

            Return oXMLDom
        End SyncLock

    End Function

    ''' <summary>
    ''' Nothing compares equal to "" here, so it also gets the default. Val takes the leading
    ''' number, so "12abc" gives 12, and CInt rounds to even, so "2.5" gives 2.
    ''' </summary>
    Public Function ConvInt(ByVal strValue As String, Optional ByVal intDefault As Integer = 0) As Integer
        If strValue <> "" Then
            Return CInt(Val(strValue))
        Else
            Return intDefault
        End If
    End Function

    Public Function ConvDate(ByVal strValue As String, Optional ByVal dteDefault As Date = #1/1/1980#) As Date
        Try
            ' Any time of day is dropped. Text that cannot be parsed gives the default.
            Return Date.Parse(strValue).Date
        Catch
            Return dteDefault
        End Try
    End Function

    Public Function ConvDateWithMask(ByVal strValue As String, ByVal strMask As String, Optional ByVal dteDefault As Date = #1/1/1980#) As Date
        Try
            If Not strValue Is Nothing Then
                ' A fresh culture whose short date pattern is the mask, so the "d" format in
                ' ParseExact parses exactly to the mask. With NoCurrentDateDefault, a mask that
                ' has no date parts gives year 1 instead of today. A Nothing value or a failed
                ' parse returns the default.
                Dim oCulture As New System.Globalization.CultureInfo("", True)
                oCulture.DateTimeFormat.ShortDatePattern = strMask
                Return Date.ParseExact(strValue, "d", oCulture, Globalization.DateTimeStyles.NoCurrentDateDefault).Date
            End If
        Catch
            Return dteDefault
        End Try
        Return dteDefault
    End Function

#Region " Download Code "

    Private WithEvents _frmDownload As frmDownload
    Private bDownloadFail As Boolean

    Public Function Download(ByVal strTitle As String, ByVal strURL As String, ByVal strFilename As String, ByVal strFolder As String, _
                             ByVal strCookie As String) As Boolean
        'Downloads file from server
        _frmDownload = New frmDownload
        With _frmDownload
            ' Reset before the dialog opens, because the Fail handler only ever sets it to True.
            bDownloadFail = False
            .Title = strTitle
            .Folder = strFolder
            .Filename = strFilename
            .URL = strURL
            .Cookie = strCookie
            .ShowDialog()
            .Dispose()
        End With
        Return Not bDownloadFail
    End Function

    Private Sub _frmDownload_Fail() Handles _frmDownload.Fail
        bDownloadFail = True
    End Sub

#End Region

#Region " Get Field Name "

    Private WithEvents _frmDesigner_AddField As frmDesigner_AddField
    Private strFieldName As String

    ''' <summary>
    ''' Returns "" when the dialog closes without raising FieldName, because the field is cleared
    ''' before the dialog is shown.
    ''' </summary>
    Public Function GetFieldName() As String
        _frmDesigner_AddField = New frmDesigner_AddField
        strFieldName = ""
        With _frmDesigner_AddField
            .ShowDialog()
        End With
        Return strFieldName
    End Function

    Private Sub _frmDesigner_AddField_FieldName(ByVal strName As String) Handles _frmDesigner_AddField.FieldName
        strFieldName = strName
    End Sub

#End Region

#Region " Launch Browser "

    Public Sub LaunchBrowser(ByVal strURL As String)
        'Launches a web browser to view torrent (used when clicking torrent links in table)
        'The web browser launched depends on the users CHOOSEN DEFAULT browser
        If ONLINE Then
            ' Mono on Linux hands nothing to the desktop's opener by itself, so it is called by name.
            If Environment.OSVersion.Platform = PlatformID.Unix Then Process.Start("xdg-open", """" & strURL & """") Else Process.Start(strURL)
        Else
            ' In offline mode the URL is only shown, not opened.
            MsgBox(strURL, , "Launch Browser")
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Every space-separated term in strTerms must occur as a substring of the lowercased text.
    ''' Empty pieces from repeated spaces are skipped, so a blank strTerms returns True.
    ''' </summary>
    Public Function CompareText(ByVal strText As String, ByVal strTerms As String) As Boolean
        'Checks regardless of capital letter
        Dim strT As String

        strText = strText.ToLower

        For Each strT In Split(strTerms, " ")
            If strT <> "" AndAlso strText.IndexOf(strT) = -1 Then
                Return False
            End If
        Next
        Return True
    End Function

End Module

''' <summary>
''' Plain state for a single HTTP download: the response, the input stream read from, the file
''' stream written to, and the progress counts.
''' </summary>
Public Class HTTPDownloadState
    Public Outputstream As System.IO.FileStream
    Public Inputstream As System.IO.Stream
    Public Response As Net.HttpWebResponse

    Private _bufferSize As Integer = 32767
    Private _data As Byte()
    Public DontCloseInputStream As Boolean
    Public BytesRead, TotalBytes As Integer

    Public Property BufferSize() As Integer
        Get
            Return _bufferSize
        End Get
        Set(ByVal Value As Integer)
            _bufferSize = Value
            ' Reading Data here allocates the buffer at the new size if it did not exist yet.
            If Data.Length = 0 Then ReDim Preserve _data(_bufferSize - 1)
        End Set
    End Property

    Public Property Data() As Byte()
        Get
            ' Allocated lazily at BufferSize bytes, so by default indexes run from 0 to 32766.
            If _data Is Nothing Then ReDim Preserve _data(_bufferSize - 1)
            Return _data
        End Get
        Set(ByVal Value As Byte())
            _data = Value
        End Set
    End Property

    Public Function PercentComplete() As Integer
        'Calculates how much has been downloaded (in percentage of total bytes)
        If TotalBytes > 0 Then
            ' Widening to Long keeps BytesRead * 100 from overflowing Integer. For example, 500 of
            ' 2000 bytes gives 50000 \ 2000 = 25. A total of zero or less gives 0.
            Return CInt((CLng(BytesRead) * 100) \ TotalBytes)
        Else
            Return 0
        End If
    End Function

End Class
