Imports System.Web

''' <summary>
''' One search engine: the site, how its result pages are fetched and read, and the row and field
''' rules that turn them into result files. It is loaded from and saved to its engine XML file.
''' </summary>
Public Class CEngine
    Public Enum EEngineStatus
        ' The image list of the engines view follows this order.
        esNone
        esWaiting
        esSearching
        esOK
        esError
        esStopped
    End Enum

    Public Enum EPageType
        ptSingle
        ptPageNumber
        ptNextPageURL
        ptStatic
    End Enum

    Public Enum EDataType
        dtTable
        dtDelimited
    End Enum

    ''' <summary>
    ''' Table is the opening tag of the page's table, and Skip the number of earlier tables with
    ''' the same tag. Empty means the first table.
    ''' </summary>
    Public Structure StructTableFind
        Public Table As String
        Public Skip As Integer
    End Structure

    Public Event EngineStatusChanged(ByVal oEngine As CEngine)
    Public Event PageStatusChanged(ByVal oPage As CPage)
    Public Event FileStatusChanged(ByVal oFile As CFile)

    Private _strName As String
    Private _strFilename As String
    Private _strVersion As String = ""
    Public EngineDate As Date
    Public Category As String = ""
    Public ToolTip As String = ""
    Public Login As CLogin
    Private _bIsCurrent As Boolean
    Public Expanded As Boolean

    Public Status As EEngineStatus
    Public CurrentSearchText As String
    Public DiscardedCount As Integer
    Public Pages As Collection
    Public Files As Collection

    Public HomePage As String = ""
    Public SearchPage As String = ""
    Public SearchDelimiter As String = ""
    Public PageType As EPageType
    Public NextPage As String = ""
    Public ZeroBasedPages As Boolean
    Private _oPagesTransforms As CTextTransforms

    Public DataType As EDataType
    Public TableFind As StructTableFind
    Public IncludeRowTag As Boolean
    Public SkipHeader As Integer
    Public Delimiter As String = ""
    Public Bounder As String = ""
    Public LineBreak As String = ""
    Private _oDataFind As CTextTransforms

    Private _oRows As Collection
    Private _oMenus As Collection


    Public Sub New(ByVal strName As String)
        _strName = strName
        Clear()
    End Sub

    ' A blank definition: one final DEFAULT row, no login, menus or transforms
    Private Sub Clear()
        Dim oRow As New CRow
        oRow.IsDefault = True
        oRow.IsFinal = True
        _oRows = New Collection
        _oRows.Add(oRow, oRow.Key)
        _oMenus = New Collection
        _oPagesTransforms = New CTextTransforms
        _oDataFind = New CTextTransforms
        Login = Nothing
    End Sub

    Public ReadOnly Property Name() As String
        Get
            Return _strName
        End Get
    End Property

    Public Property Filename() As String
        Get
            Return _strFilename
        End Get
        Set(ByVal Value As String)
            ' Setting the file loads it, so Version can be read straight after.
            _strFilename = Value
            Load()
        End Set
    End Property

    Public ReadOnly Property Version() As String
        Get
            Return _strVersion
        End Get
    End Property

    Public ReadOnly Property Categories() As String()
        Get
            Dim oCategories As New ArrayList
            Dim strCategory As String
            For Each strCategory In Split(Category, ";")
                If Trim(strCategory) <> "" Then oCategories.Add(Trim(strCategory))
            Next
            Return CType(oCategories.ToArray(GetType(String)), String())
        End Get
    End Property

    Public Function BelongsToCategory(ByVal strCategory As String) As Boolean
        ' The blank category shows every engine. Names compare ignoring case.
        If strCategory = "" Then Return True
        Dim strName As String
        For Each strName In Categories
            If String.Compare(strName, strCategory, True) = 0 Then Return True
        Next
        Return False
    End Function

    Public ReadOnly Property IsAvailable() As Boolean
        Get
            ' No login is needed, or a login cookie was found for it
            Return (Login Is Nothing) OrElse (Login.Cookie <> "")
        End Get
    End Property

    Public Property IsCurrent() As Boolean
        Get
            Return _bIsCurrent
        End Get
        Set(ByVal Value As Boolean)
            _bIsCurrent = Value
            g_oSettings.SaveCurrentEngines()
        End Set
    End Property

    Public Property IsCurrentNoSave() As Boolean
        Get
            Return _bIsCurrent
        End Get
        Set(ByVal Value As Boolean)
            _bIsCurrent = Value
        End Set
    End Property

    Public ReadOnly Property StatusString() As String
        Get
            Select Case Status
                Case EEngineStatus.esWaiting
                    Return "Waiting"
                Case EEngineStatus.esSearching
                    Return "Searching"
                Case EEngineStatus.esOK
                    Return "OK"
                Case EEngineStatus.esError
                    Return "Error"
                Case EEngineStatus.esStopped
                    Return "Stopped"
                Case Else
                    Return ""
            End Select
        End Get
    End Property

    Public ReadOnly Property ImageIndex() As Integer
        Get
            Return CInt(Status)
        End Get
    End Property

    Public ReadOnly Property PagesTransforms() As CTextTransforms
        Get
            Return _oPagesTransforms
        End Get
    End Property

    Public ReadOnly Property DataFind() As CTextTransforms
        Get
            Return _oDataFind
        End Get
    End Property

    Public ReadOnly Property Rows() As Collection
        Get
            Return _oRows
        End Get
    End Property

    Public ReadOnly Property Menus() As Collection
        Get
            Return _oMenus
        End Get
    End Property


#Region "URLs"
    Public Function FullURL(ByVal strURL As String) As String
        If strURL Is Nothing Then strURL = ""

        If strURL.IndexOf("://") <> -1 Then
            ' already an absolute path
            Return strURL
        End If
        Dim strBase As String = HomePage
        If strBase.EndsWith("/") Then strBase = strBase.Substring(0, strBase.Length - 1)
        If strURL.StartsWith("/") Then strURL = strURL.Substring(1)
        If strURL.StartsWith(":") Then
            Return strBase & strURL
        Else
            Return strBase & "/" & strURL
        End If
    End Function

    Public Function RelativeURL(ByVal strURL As String) As String
        strURL = Trim(strURL)
        If HomePage <> "" AndAlso strURL.StartsWith(HomePage, StringComparison.OrdinalIgnoreCase) Then
            strURL = strURL.Substring(HomePage.Length)
            If strURL.StartsWith("/") Then strURL = strURL.Substring(1)
        End If
        Return strURL
    End Function

    ''' <summary>
    ''' The address of result page intPage, or "" when there is no such page. Page 1 is Search Page;
    ''' further pages come from Next Page by the page type. ~~ST~~ becomes the search words, each
    ''' URL-encoded and joined with Search Delimiter ("+" when blank).
    ''' </summary>
    Public Function PageURL(ByVal strSearchText As String, ByVal intPage As Integer, ByVal strPreviousHTML As String) As String
        Dim strURL As String
        Dim strWord As String
        Dim strWords As String = ""
        Dim strDelimiter As String = SearchDelimiter
        Dim intNumber As Integer

        If strDelimiter = "" Then strDelimiter = "+"
        For Each strWord In Split(strSearchText, " ")
            If strWord <> "" Then
                If strWords <> "" Then strWords &= strDelimiter
                strWords &= HttpUtility.UrlEncode(strWord)
            End If
        Next

        If intPage = 1 Then
            strURL = SearchPage
        Else
            Select Case PageType
                Case EPageType.ptSingle
                    Return ""
                Case EPageType.ptNextPageURL
                    ' The page transforms cut the next page's link out of the previous page
                    strURL = PagesTransforms.Transform(strPreviousHTML)
                    If strURL = "" Then Return ""
                    Return FullURL(NextPage & System.Net.WebUtility.HtmlDecode(strURL))
                Case Else
                    ' For Page Number, page transforms that give nothing mean there is no next page
                    If PageType = EPageType.ptPageNumber AndAlso PagesTransforms.TransformsCollection.Count > 0 Then
                        If PagesTransforms.Transform(strPreviousHTML) = "" Then Return ""
                    End If
                    intNumber = intPage
                    If ZeroBasedPages Then intNumber -= 1
                    strURL = NextPage
                    If strURL.EndsWith(" POST") Then
                        strURL = strURL.Substring(0, strURL.Length - 5) & intNumber.ToString & " POST"
                    Else
                        strURL &= intNumber.ToString
                    End If
            End Select
        End If
        Return FullURL(Replace(strURL, "~~ST~~", strWords))
    End Function
#End Region


#Region "Rows and fields"
    Public ReadOnly Property DefaultRow() As CRow
        Get
            Return CType(_oRows("DEFAULT"), CRow)
        End Get
    End Property

    ''' <summary>
    ''' Each field name once, from the rows in order (DEFAULT first). Built afresh on every read, as
    ''' the designer changes rows and fields directly and several searches read it at once.
    ''' </summary>
    Public ReadOnly Property AllFields() As Collection
        Get
            Dim oFields As New Collection
            Dim oRow As CRow
            Dim oField As CField
            For Each oRow In _oRows
                For Each oField In oRow.Fields
                    If Not oFields.Contains(oField.Name) Then oFields.Add(oField, oField.Name)
                Next
            Next
            Return oFields
        End Get
    End Property

    Public Sub AddField(ByVal oField As CField)
        oField.Row.Fields.Add(oField, oField.RowKey)
    End Sub

    Public Sub RemoveField(ByVal oField As CField)
        oField.Row.Fields.Remove(oField.RowKey)
    End Sub

    Public Sub RemoveRow(ByVal oRow As CRow)
        ' The DEFAULT row stays; the row's fields go with it
        If Not oRow.IsDefault Then _oRows.Remove(oRow.Key)
    End Sub

    Public Function FieldExistsInRow(ByVal oRow As CRow, ByVal strFieldName As String) As Boolean
        Return oRow.Fields.Contains(strFieldName)
    End Function

    ''' <summary>
    ''' For each row of a row's input table (no row column), the field's raw cell and its
    ''' transformed value, in the columns "input" and "output".
    ''' </summary>
    Public Function GetFieldValues(ByVal tblInput As DataTable, ByVal oField As CField) As DataTable
        Dim tblValues As New DataTable
        Dim rowInput As DataRow
        Dim rowValue As DataRow

        tblValues.Columns.Add("input", GetType(String))
        tblValues.Columns.Add("output", GetType(String))
        For Each rowInput In tblInput.Rows
            rowValue = tblValues.NewRow
            Try
                rowValue("input") = rowInput(oField.Column - 1).ToString
            Catch
                rowValue("input") = ""
            End Try
            Try
                rowValue("output") = oField.Transform(rowInput, 0)
            Catch
                rowValue("output") = ""
            End Try
            tblValues.Rows.Add(rowValue)
        Next
        Return tblValues
    End Function

    ''' <summary>
    ''' The full table of one page. Column 0, "--Row--", holds SKIPPED for the header rows, else
    ''' the key of the first row rule that matches, else DEFAULT. The data starts at column 1.
    ''' </summary>
    Public Function GetTable(ByVal oParseHTML As CParseHTML) As DataTable
        Dim tbl As DataTable
        Dim row As DataRow
        Dim oRow As CRow
        Dim strKey As String
        Dim intFound As Integer
        Dim intPosition As Integer
        Dim intIndex As Integer

        If DataType = EDataType.dtDelimited Then
            tbl = oParseHTML.CreateTable(Delimiter, Bounder, LineBreak, DataFind, "--Row--")
        Else
            oParseHTML.PositionAtStart()
            If TableFind.Table <> "" Then
                ' Find the (Skip + 1)th table whose opening tag is the one recorded
                Do
                    If Not oParseHTML.PositionAtNext("<table", False) Then Throw New Exception("Table not found")
                    intPosition = oParseHTML.Position
                    If oParseHTML.GetNextData() = TableFind.Table Then intFound += 1
                Loop Until intFound > TableFind.Skip
                oParseHTML.Position = intPosition
            End If
            tbl = oParseHTML.GetNextTable("--Row--", IncludeRowTag)
        End If

        For Each row In tbl.Rows
            If intIndex < SkipHeader Then
                strKey = "SKIPPED"
            Else
                strKey = DefaultRow.Key
                For Each oRow In _oRows
                    If (Not oRow.IsDefault) AndAlso oRow.Matches(row) Then
                        strKey = oRow.Key
                        Exit For
                    End If
                Next
            End If
            row(0) = strKey
            intIndex += 1
        Next
        Return tbl
    End Function
#End Region


#Region "Searching"
    Public Sub Init()
        Pages = Nothing
        Files = Nothing
        DiscardedCount = 0
        Status = EEngineStatus.esNone
        ' Handlers of earlier searches go; the next search attaches its own
        EngineStatusChangedEvent = Nothing
        PageStatusChangedEvent = Nothing
        FileStatusChangedEvent = Nothing
    End Sub

    Public Function AddPage(ByVal strURL As String) As CPage
        Dim oPage As New CPage
        If Pages Is Nothing Then Pages = New Collection
        oPage.Engine = Me
        oPage.URL = strURL
        Pages.Add(oPage)
        oPage.Index = Pages.Count
        Return oPage
    End Function

    ''' <summary>
    ''' Runs on its own thread. Fetches page after page until one has no results, the page type
    ''' gives no further page, a URL comes again, or the settings' limits (above 0) are reached.
    ''' Ends with one final status: OK, Error, or Stopped when the thread is aborted.
    ''' </summary>
    Public Sub Search()
        Dim oPage As CPage = Nothing
        Dim oFetched As CPage
        Dim oFile As CFile
        Dim oParseHTML As CParseHTML
        Dim strURL As String
        Dim intPage As Integer = 1

        Try
            Status = EEngineStatus.esSearching
            RaiseEvent EngineStatusChanged(Me)

            strURL = PageURL(CurrentSearchText, intPage, "")
            Do While strURL <> ""
                oPage = AddPage(strURL)
                oPage.Status = CPage.EPageStatus.psDownloading
                RaiseEvent PageStatusChanged(oPage)

                oParseHTML = New CParseHTML
                If Login Is Nothing Then
                    oParseHTML.GetPageHTML(strURL, "")
                Else
                    oParseHTML.GetPageHTML(strURL, Login.Cookie)
                End If

                oPage.Status = CPage.EPageStatus.psExamining
                RaiseEvent PageStatusChanged(oPage)
                oPage.TransformTable(GetTable(oParseHTML))
                For Each oFile In oPage.Files
                    RaiseEvent FileStatusChanged(oFile)
                Next
                If oPage.Files.Count = 0 Then
                    oPage.Status = CPage.EPageStatus.psNoResults
                Else
                    oPage.Status = CPage.EPageStatus.psOk
                End If
                RaiseEvent PageStatusChanged(oPage)

                ' Stop here?
                If oPage.Files.Count = 0 Then Exit Do
                If g_oSettings.MaxPagesPerEngine > 0 AndAlso Pages.Count >= g_oSettings.MaxPagesPerEngine Then Exit Do
                If g_oSettings.MaxResultsPerEngine > 0 AndAlso Files.Count >= g_oSettings.MaxResultsPerEngine Then Exit Do

                intPage += 1
                strURL = PageURL(CurrentSearchText, intPage, oParseHTML.HTML)
                For Each oFetched In Pages
                    If oFetched.URL = strURL Then strURL = ""
                Next
            Loop
            Status = EEngineStatus.esOK
        Catch ex As Exception When TypeOf ex Is Threading.ThreadAbortException OrElse (Threading.Thread.CurrentThread.ThreadState And Threading.ThreadState.AbortRequested) <> 0
            ' Under Mono an abort during a download comes wrapped in the request's own exception
            Status = EEngineStatus.esStopped
            If oPage IsNot Nothing AndAlso (oPage.Status = CPage.EPageStatus.psDownloading Or oPage.Status = CPage.EPageStatus.psExamining) Then
                oPage.Status = CPage.EPageStatus.psStopped
                Try
                    RaiseEvent PageStatusChanged(oPage)
                Catch
                End Try
            End If
        Catch ex As Exception
            Status = EEngineStatus.esError
            If oPage IsNot Nothing Then
                ' Kept for Page Error Details
                oPage.ErrorMessage = ex.Message
                oPage.Status = CPage.EPageStatus.psError
                Try
                    RaiseEvent PageStatusChanged(oPage)
                Catch
                End Try
            End If
        Finally
            Try
                RaiseEvent EngineStatusChanged(Me)
            Catch
            End Try
        End Try
    End Sub
#End Region


#Region "Designer cache"
    ''' <summary>
    ''' The search texts of this engine's test pages in the Designer Cache folder, each keyed to its
    ''' file. A file is named FixFilename(Name &amp; " " &amp; search text &amp; ".csh").
    ''' </summary>
    Public Function GetCachedPages() As SortedList
        Dim oPages As New SortedList
        Dim strPrefix As String = g_oStrings.FixFilename(Name) & " "
        Dim strFile As String

        If IO.Directory.Exists(DesignerCacheFolder) Then
            For Each strFile In IO.Directory.GetFiles(DesignerCacheFolder, strPrefix & "*.csh")
                strFile = IO.Path.GetFileName(strFile)
                oPages(strFile.Substring(strPrefix.Length, strFile.Length - strPrefix.Length - 4)) = DesignerCacheFolder & strFile
            Next
        End If
        Return oPages
    End Function
#End Region


#Region "Persistent storage"
    Private Const Key_Engine As String = "engine"
    Private Const Key_Engine_Version As String = "version"
    Private Const Key_Engine_Date As String = "date"
    Private Const Key_Engine_Name As String = "name"
    Private Const Key_Engine_HomePage As String = "homepage"
    Private Const Key_Engine_Category As String = "category"
    Private Const Key_Engine_ToolTip As String = "tooltip"
    Private Const Key_Engine_SearchPage As String = "searchpage"
    Private Const Key_Engine_SearchDelimiter As String = "searchdelimiter"
    Private Const Key_Engine_PageType As String = "pagetype"
    Private Const Key_Engine_NextPage As String = "nextpage"
    Private Const Key_Engine_ZeroBasedPages As String = "zerobasedpages"
    Private Const Key_Engine_DataType As String = "datatype"
    Private Const Key_Engine_SkipHeader As String = "skipheader"
    Private Const Key_Engine_IncludeRowTag As String = "includerowtag"
    Private Const Key_Engine_Table As String = "table"
    Private Const Key_Engine_TableSkip As String = "tableskip"
    Private Const Key_Engine_Delimiter As String = "delimiter"
    Private Const Key_Engine_Bounder As String = "bounder"
    Private Const Key_Engine_LineBreak As String = "linebreak"
    Private Const Key_Login As String = "login"
    Private Const Key_PageTransforms As String = "pagetransforms"
    Private Const Key_DataFind As String = "datafind"
    Private Const Key_Row As String = "row"
    Private Const Key_Action As String = "action"

    ' Stored names of the page and data types, in the order of their enums
    Private PageType_Names As String() = {"single", "pagenumber", "nextpageurl", "static"}
    Private DataType_Names As String() = {"table", "delimited"}

    ''' <summary>
    ''' Replaces the whole definition with the file's. A file that cannot be read leaves Version
    ''' blank, so the engine is not listed.
    ''' </summary>
    Public Sub Load()
        Dim oXMLNode As CXMLNode
        Dim oNode As CXMLNode
        Dim oRow As CRow
        Dim oMenu As CMenu

        Clear()
        DefaultRow.IsFinal = False
        Try
            oXMLNode = New CXMLNode(_strFilename).SelectNode(Key_Engine)
            With oXMLNode
                _strVersion = .StringAttribute(Key_Engine_Version, "")
                EngineDate = ConvDateWithMask(.StringAttribute(Key_Engine_Date, ""), "yyyyMMdd", #1/1/1980#)
                HomePage = .StringAttribute(Key_Engine_HomePage, "")
                Category = .StringAttribute(Key_Engine_Category, "")
                ToolTip = .StringAttribute(Key_Engine_ToolTip, "")
                SearchPage = .StringAttribute(Key_Engine_SearchPage, "")
                SearchDelimiter = .StringAttribute(Key_Engine_SearchDelimiter, "")
                PageType = CType(Math.Max(0, Array.IndexOf(PageType_Names, .StringAttribute(Key_Engine_PageType, ""))), EPageType)
                NextPage = .StringAttribute(Key_Engine_NextPage, "")
                ZeroBasedPages = .BooleanAttribute(Key_Engine_ZeroBasedPages)
                DataType = CType(Math.Max(0, Array.IndexOf(DataType_Names, .StringAttribute(Key_Engine_DataType, ""))), EDataType)
                SkipHeader = .IntegerAttribute(Key_Engine_SkipHeader, 0)
                IncludeRowTag = .BooleanAttribute(Key_Engine_IncludeRowTag)
                TableFind = New StructTableFind
                TableFind.Table = .StringAttribute(Key_Engine_Table, "")
                TableFind.Skip = .IntegerAttribute(Key_Engine_TableSkip, 0)
                Delimiter = .StringAttribute(Key_Engine_Delimiter, "")
                Bounder = .StringAttribute(Key_Engine_Bounder, "")
                LineBreak = .StringAttribute(Key_Engine_LineBreak, "")
            End With

            For Each oNode In oXMLNode.ChildNodes
                Select Case oNode.Name
                    Case Key_Login
                        Login = New CLogin(oNode)
                    Case Key_PageTransforms
                        _oPagesTransforms = New CTextTransforms(oNode)
                    Case Key_DataFind
                        _oDataFind = New CTextTransforms(oNode)
                    Case Key_Row
                        oRow = New CRow(oNode)
                        If oRow.IsDefault Then
                            ' The DEFAULT row is always the first
                            _oRows.Remove(oRow.Key)
                            If _oRows.Count = 0 Then
                                _oRows.Add(oRow, oRow.Key)
                            Else
                                _oRows.Add(oRow, oRow.Key, 1)
                            End If
                        Else
                            _oRows.Add(oRow, oRow.Key)
                        End If
                    Case Key_Action
                        oMenu = New CMenu(oNode)
                        _oMenus.Add(oMenu, oMenu.Key)
                End Select
            Next
        Catch
            _strVersion = ""
        End Try

        ' At least one row must be final
        For Each oRow In _oRows
            If oRow.IsFinal Then Exit Sub
        Next
        DefaultRow.IsFinal = True
    End Sub

    Public Sub Save()
        Dim oXMLDocument As New CXMLNode
        Dim oXMLNode As CXMLNode
        Dim oRow As CRow
        Dim oMenu As CMenu

        _strVersion = ProgramVersion
        oXMLNode = oXMLDocument.Create(Key_Engine)
        With oXMLNode
            .AddAttribute(Key_Engine_Version, ProgramVersion)
            .AddAttribute(Key_Engine_Date, Format(EngineDate, "yyyyMMdd"))
            .AddAttribute(Key_Engine_Name, Name)
            .AddAttribute(Key_Engine_HomePage, HomePage)
            .AddAttribute(Key_Engine_Category, Category)
            .AddAttribute(Key_Engine_ToolTip, ToolTip)
            .AddAttribute(Key_Engine_SearchPage, SearchPage)
            .AddAttribute(Key_Engine_SearchDelimiter, SearchDelimiter)
            .AddAttribute(Key_Engine_PageType, PageType_Names(PageType))
            .AddAttribute(Key_Engine_NextPage, NextPage)
            ' Flags are written as "Y" when true and "" when false.
            .AddAttribute(Key_Engine_ZeroBasedPages, IIf(ZeroBasedPages, "Y", "").ToString)
            .AddAttribute(Key_Engine_DataType, DataType_Names(DataType))
            .AddAttribute(Key_Engine_SkipHeader, SkipHeader.ToString)
            .AddAttribute(Key_Engine_IncludeRowTag, IIf(IncludeRowTag, "Y", "").ToString)
            .AddAttribute(Key_Engine_Table, TableFind.Table)
            .AddAttribute(Key_Engine_TableSkip, TableFind.Skip.ToString)
            .AddAttribute(Key_Engine_Delimiter, Delimiter)
            .AddAttribute(Key_Engine_Bounder, Bounder)
            .AddAttribute(Key_Engine_LineBreak, LineBreak)
        End With

        ' Each part saves itself; the transform chains each need a node of their own
        If Login IsNot Nothing Then Login.Save(oXMLNode)
        PagesTransforms.Save(oXMLNode.Create(Key_PageTransforms))
        DataFind.Save(oXMLNode.Create(Key_DataFind))
        For Each oRow In _oRows
            oRow.Save(oXMLNode)
        Next
        For Each oMenu In _oMenus
            oMenu.Save(oXMLNode)
        Next
        oXMLDocument.Save(_strFilename)
    End Sub

    ''' <summary>
    ''' Saves a new engine to strFilename, in the category being viewed.
    ''' </summary>
    Public Sub SaveNew(ByVal strFilename As String, ByVal strCategory As String)
        _strFilename = strFilename
        Category = strCategory
        EngineDate = Today
        IO.Directory.CreateDirectory(EnginesFolder)
        Save()
    End Sub

    ''' <summary>
    ''' Removes the file and the engine from Engines and from the current engines.
    ''' </summary>
    Public Sub Delete()
        IO.File.Delete(_strFilename)
        Engines.Remove(Name)
        g_oSettings.SaveCurrentEngines()
    End Sub
#End Region

End Class
