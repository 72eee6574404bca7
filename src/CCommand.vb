''' <summary>
''' One step of a menu, run against a result file. Name is the command, and its settings are
''' string variables kept by name, which CMenu.Save writes as XML attributes.
''' </summary>
Public Class CCommand
    Private _Name As String = ""
    Private _Variables As New Specialized.NameValueCollection

    ''' <summary>
    ''' Setting the name gives the command that type's variables, in their order, each blank. An
    ''' unknown name has none.
    ''' </summary>
    Public Property Name() As String
        Get
            Return _Name
        End Get
        Set(ByVal Value As String)
            _Name = Value
            ClearVariables()
            Select Case _Name
                Case CommandName_Clipboard : _Variables("text") = ""
                Case CommandName_LaunchURL : _Variables("url") = ""
                Case CommandName_ExecuteFile : _Variables("filename") = ""
                Case CommandName_CreateFile : _Variables("filename") = "" : _Variables("text") = ""
                Case CommandName_DownloadFile : _Variables("url") = "" : _Variables("filename") = ""
            End Select
        End Set
    End Property

#Region "Variables"
    Public Sub ClearVariables()
        _Variables = New Specialized.NameValueCollection
    End Sub

    Public ReadOnly Property NumVariables() As Integer
        Get
            Return _Variables.Count
        End Get
    End Property

    Public Property Variable(ByVal intIndex As Integer) As String
        Get
            Return _Variables.Item(intIndex)
        End Get
        Set(ByVal Value As String)
            _Variables.Item(VariableName(intIndex)) = Value
        End Set
    End Property

    Default Public ReadOnly Property Item(ByVal intIndex As Integer) As String
        Get
            Return Variable(intIndex)
        End Get
    End Property

    Public ReadOnly Property VariableName(ByVal intIndex As Integer) As String
        Get
            Return _Variables.GetKey(intIndex)
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Each variable is first passed through oFile.Translate, so "~~Link~~" becomes the file's
    ''' Link field. Returns False to stop the menu's later commands. Errors are shown here, since
    ''' the menu's caller ignores them.
    ''' </summary>
    Public Function Perform(ByVal oFile As CFile) As Boolean
        Dim oEngine As CEngine
        Dim strCookie As String = ""
        Dim strFilename As String

        Try
            oEngine = oFile.Page.Engine
            ' Field values come from the web page, so file names are made safe first.
            strFilename = g_oStrings.FixFilename(oFile.Translate(_Variables("filename")))
            Select Case _Name
                Case CommandName_Clipboard
                    Clipboard.SetDataObject(oFile.Translate(_Variables("text")), True)
                Case CommandName_LaunchURL
                    LaunchBrowser(oEngine.FullURL(oFile.Translate(_Variables("url"))))
                Case CommandName_DownloadFile
                    ' Sites that need a login also want its cookie for the download.
                    If Not oEngine.Login Is Nothing Then strCookie = oEngine.Login.Cookie
                    Return Download(oFile("Title"), oEngine.FullURL(oFile.Translate(_Variables("url"))), strFilename, DownloadFolder, strCookie)
                Case CommandName_CreateFile
                    IO.Directory.CreateDirectory(DownloadFolder)
                    IO.File.WriteAllText(DownloadFolder & strFilename, oFile.Translate(_Variables("text")))
                Case CommandName_ExecuteFile
                    If g_oSettings.AskBeforeExecute Then
                        If MsgBox("Execute " & strFilename & "?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Execute") = MsgBoxResult.No Then Return False
                    End If
                    LaunchBrowser(IO.Path.GetFullPath(DownloadFolder & strFilename))
            End Select
            Return True
        Catch oException As Exception
            MsgBox(oException.Message, MsgBoxStyle.Exclamation, _Name)
            Return False
        End Try
    End Function


#Region "Persistent storage"
    Public Sub New()
        ' Nothing to do
    End Sub

    Public Sub New(ByVal oXMLNode As CXMLNode)
        Load(oXMLNode)
    End Sub

    ''' <summary>
    ''' The element's name is the command and its attributes the variables. Attributes that are
    ''' not the command's variables are dropped.
    ''' </summary>
    Private Sub Load(ByVal oXMLNode As CXMLNode)
        Dim nVariable As Integer

        Name = oXMLNode.Name
        For nVariable = 0 To NumVariables - 1
            Variable(nVariable) = oXMLNode(VariableName(nVariable), "")
        Next nVariable
    End Sub
#End Region


    Public Overrides Function ToString() As String
        ' Indented so the commands show beneath their menu in the designer's list.
        Return "    " & Name
    End Function
End Class
