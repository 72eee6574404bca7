' Holds one HTML page as a string and walks it with a single read cursor, splitting it into tags
' and text runs and building DataTables from it. The page arrives through the HTML property, from
' a file or from an HTTP fetch. Every set clears the lazily built lowercase and CRLF-converted
' copies and moves the cursor to the start. PositionAt, PositionAtNext and PositionAfterNext place
' the cursor. GetNextData then returns the next tag or text run, skipping HTML comments, and
' advances the cursor. GetNextTable builds on both, with TagID classifying each piece, while
' CreateTable and GetStrippedTable work on whole strings and tables instead.
Option Strict On
Imports System
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Data

Public Class CParseHTML
    Private _strHTML As String
    ''' <summary>
    ''' Lowercase and CRLF-converted copies of _strHTML, built on first use by the read-only
    ''' properties below. Nothing means not built yet, and the HTML setter sets them back to Nothing
    ''' so they never describe an earlier page.
    ''' </summary>
    Private _strHTMLLower As String
    Private _strHTMLCRLFConverted As String
    Private _strHTMLCRLFConvertedLower As String

    ''' <summary>
    ''' Read cursor, an index into _strHTML shared by the Position methods, GetNextData,
    ''' GetNextTable and EOF; a failed search leaves it at -1.
    ''' </summary>
    Private _intPos As Integer
    Private _intPreviousPos As Integer
    Private _strURL As String

#Region "Load/Save"
    ''' <summary>
    ''' XORs every character code with 255, so running the result through again gives back the
    ''' original text; LoadFromFile and SaveToFile use it as a matching pair.
    ''' </summary>
    Private Function SimpleEncryptDecrypt(ByVal strText As String, ByVal bytXOR As Byte) As String
        Dim x As Integer
        Dim sbBuffer As New StringBuilder(strText)
        For x = 0 To sbBuffer.Length - 1
            sbBuffer.Chars(x) = Chr(Asc(sbBuffer.Chars(x)) Xor 255)
        Next
        SimpleEncryptDecrypt = sbBuffer.ToString
    End Function

    ''' <summary>
    ''' Goes through the HTML setter, so the cached copies are dropped and the cursor returns to 0.
    ''' A file saved with bEncrypt must be loaded with bEncrypt to get readable text back.
    ''' </summary>
    Public Sub LoadFromFile(ByVal strFilename As String, Optional ByVal bEncrypt As Boolean = False)
        Dim oSR As New StreamReader(strFilename)
        If bEncrypt = True Then
            HTML = SimpleEncryptDecrypt(oSR.ReadToEnd, 255)
        Else
            HTML = oSR.ReadToEnd
        End If
        oSR.Close()
    End Sub

    ''' <summary>
    ''' Writes the current page, XOR-transformed when bEncrypt is set, in the form LoadFromFile
    ''' expects.
    ''' </summary>
    Public Sub SaveToFile(ByVal strFilename As String, Optional ByVal bEncrypt As Boolean = False)
        Dim oSW As New StreamWriter(strFilename)
        If bEncrypt = True Then
            oSW.Write(SimpleEncryptDecrypt(HTML, 255))
        Else
            oSW.Write(HTML)
        End If
        oSW.Close()
    End Sub
#End Region

#Region "HTML"
    Public Property HTML() As String
        Get
            ' Turns a never-set page into an empty string, so EOF is True and GetTextBetween finds
            ' nothing on a new instance.
            If _strHTML Is Nothing Then _strHTML = ""
            Return _strHTML
        End Get
        Set(ByVal Value As String)
            ' Replacing the page invalidates every derived copy and the cursor, since both refer
            ' to the old text; the copies are rebuilt lazily on the next read.
            _strHTML = Value

            'clear auto-variables
            _strHTMLLower = Nothing
            _strHTMLCRLFConverted = Nothing
            _strHTMLCRLFConvertedLower = Nothing

            'position back to start
            _intPos = 0
        End Set
    End Property

    Public ReadOnly Property HTMLLower() As String
        Get
            ' Built once per page. PositionAtNext with bCaseSensitive False searches this copy and
            ' uses the index it finds as a position in _strHTML.
            If _strHTMLLower Is Nothing Then _strHTMLLower = _strHTML.ToLower
            Return _strHTMLLower
        End Get
    End Property

    Public ReadOnly Property HTMLCRLFConverted() As String
        Get
            If _strHTMLCRLFConverted Is Nothing Then _strHTMLCRLFConverted = g_oStrings.ConvertCRLF(_strHTML)
            Return _strHTMLCRLFConverted
        End Get
    End Property

    Public ReadOnly Property HTMLCRLFConvertedLower() As String
        Get
            ' Built from HTMLLower, so asking for it also builds and keeps the lowercase copy.
            If _strHTMLCRLFConvertedLower Is Nothing Then _strHTMLCRLFConvertedLower = g_oStrings.ConvertCRLF(HTMLLower)
            Return _strHTMLCRLFConvertedLower
        End Get
    End Property

    ''' <summary>
    ''' Deletes text from _strHTML in place. With no strEnd, every occurrence of strStart goes at
    ''' once; otherwise each span from strStart through the next strEnd after it is cut out, end
    ''' marker included. Example: Remove("&lt;!--", "--&gt;") on "a&lt;!--x--&gt;b" keeps "a" before
    ''' index 1 and "b" from index 6 + 3 = 9, leaving "ab".
    ''' </summary>
    Private Sub Remove(ByVal strStart As String, Optional ByVal strEnd As String = "")
        Dim intPosStart As Integer, intPosEnd As Integer
        intPosStart = _strHTML.IndexOf(strStart)
        Do While intPosStart <> -1
            If strEnd = "" Then
                _strHTML = _strHTML.Replace(strStart, "")
            Else
                intPosEnd = _strHTML.IndexOf(strStart, intPosStart)
                ' The end marker is searched only after the whole start marker, so with "<!--" and
                ' "-->" the dashes of the opener cannot count as the closer.
                intPosEnd = _strHTML.IndexOf(strEnd, intPosEnd + strStart.Length)

                _strHTML = _strHTML.Substring(0, intPosStart) & _
                    "" & _strHTML.Substring(intPosEnd + strEnd.Length)
            End If

            ' Searching again from the same index is needed because the text after the cut has
            ' moved into it.
            intPosStart = _strHTML.IndexOf(strStart, intPosStart)
        Loop
    End Sub

    ''' <summary>
    ''' Searches the whole page from its start, not from the cursor. An empty strFind just rewinds
    ''' and succeeds. A miss leaves the cursor at -1, so callers check the result before reading.
    ''' </summary>
    Public Function PositionAt(ByVal strFind As String) As Boolean
        If strFind = "" Then
            _intPos = 0
            PositionAt = True
        Else
            _intPos = _strHTML.IndexOf(strFind)
            PositionAt = _intPos <> -1
        End If
    End Function

    ''' <summary>
    ''' Searches onward from the cursor, so the cursor stays put when it already sits on a match.
    ''' With bCaseSensitive False, both sides are lowercased, the page through the cached HTMLLower.
    ''' </summary>
    Public Function PositionAtNext(ByVal strFind As String, Optional ByVal bCaseSensitive As Boolean = True) As Boolean
        If strFind = "" Then
            _intPos = 0
            PositionAtNext = True
        Else
            If bCaseSensitive = True Then
                _intPos = _strHTML.IndexOf(strFind, _intPos)
            Else
                _intPos = HTMLLower.IndexOf(strFind.ToLower, _intPos)
            End If
            PositionAtNext = _intPos <> -1
        End If
    End Function

    ''' <summary>
    ''' Like PositionAtNext, always case-sensitive, but leaves the cursor just past the match.
    ''' Example: cursor 0 on "&lt;td&gt;5" with "&lt;td&gt;" gives 0 + 4 = 4, on the "5".
    ''' </summary>
    Public Function PositionAfterNext(ByVal strFind As String) As Boolean
        If strFind = "" Then
            _intPos = 0
            PositionAfterNext = True
        Else
            _intPos = _strHTML.IndexOf(strFind, _intPos)
            If _intPos <> -1 Then _intPos = _intPos + strFind.Length
            PositionAfterNext = _intPos <> -1
        End If
    End Function

    Public Sub PositionAtStart()
        _intPos = 0
    End Sub

    ''' <summary>
    ''' Works on the whole page and ignores the cursor. The second marker is searched only after the
    ''' first, and the result is Nothing when either marker is missing. Example: "a[b]c" with "["
    ''' and "]" gives start 1 + 1 = 2 and end 3, so "b". With bFromEnd, the last occurrence of
    ''' strText1 is used.
    ''' </summary>
    Public Function GetTextBetween(ByVal strText1 As String, ByVal strText2 As String, Optional ByVal bFromEnd As Boolean = False) As String
        Dim intPos1 As Integer, intPos2 As Integer

        If bFromEnd = False Then
            intPos1 = HTML.IndexOf(strText1)
        Else
            intPos1 = HTML.LastIndexOf(strText1)
        End If
        If intPos1 = -1 Then Exit Function
        intPos1 = intPos1 + strText1.Length

        intPos2 = HTML.IndexOf(strText2, intPos1)
        If intPos2 = -1 Then Exit Function

        Return HTML.Substring(intPos1, intPos2 - intPos1)
    End Function

    ''' <summary>
    ''' Reads the next piece without consuming it, by restoring the cursor afterwards.
    ''' </summary>
    Public Function PeekNext() As String
        Dim intPos As Integer = _intPos
        Dim strReturn As String = GetNextData()
        _intPos = intPos
        Return strReturn
    End Function

    ''' <summary>
    ''' Returns the next piece at the cursor and leaves the cursor on the piece after it: either a
    ''' whole tag with its angle brackets, or a text run up to the next "&lt;" that starts a tag.
    ''' Returns an empty string at the end of the page. Example: "ab&lt;b&gt;x" gives "ab", then
    ''' "&lt;b&gt;", then "x".
    ''' </summary>
    Public Function GetNextData() As String
        Dim bTag As Boolean
        Dim intTagLevels As Integer = 0
        Dim chrNext As Char, chrPrevious As Char = "?"c
        Dim strReturn As String = ""
        Dim bString As Boolean = False

        'check for html comment
        If _intPos + 4 < _strHTML.Length Then
            Do
                If _intPos + 4 <= _strHTML.Length AndAlso _strHTML.Substring(_intPos, 4) = "<!--" Then
                    ' A comment with no end runs to the end of the page.
                    _intPos = _strHTML.IndexOf("-->", _intPos)
                    If _intPos = -1 Then _intPos = _strHTML.Length Else _intPos += 3
                Else
                    Exit Do
                End If
            Loop
        End If
        If EOF Then Return strReturn

        ' Whether the piece is a tag is fixed by its first character. The loop below then collects
        ' characters without the outer brackets, which are added back at the end.
        bTag = (_strHTML(_intPos) = "<")
        Do
            chrNext = _strHTML(_intPos)

            ' Inside a quoted attribute value every character is kept as is, so a ">" or "<" there
            ' neither ends nor opens a tag until the closing quote.
            If bString = True Then
                strReturn &= chrNext
                If chrNext = """" Then bString = False
            Else
                If chrNext = "<" Then
                    ' A "<" followed by a space is kept as ordinary text; any other "<" opens a
                    ' tag level. In a text run, that opening ends the run.
                    If _strHTML(_intPos + 1) <> " " Then
                        intTagLevels = intTagLevels + 1
                    Else
                        strReturn &= chrNext
                    End If
                ElseIf chrNext = ">" And intTagLevels > 0 Then
                    intTagLevels = 0
                Else
                    strReturn &= chrNext
                    If bTag = True Then
                        If chrNext = """" Then
                            ' A quote opens string mode only inside a tag and only right after
                            ' "=", so href="a>b" is read whole.
                            If chrPrevious = "=" Then bString = True
                        End If
                    End If
                End If
            End If

            ' Whitespace is not remembered, so = "x" with spaces around the equals sign still
            ' counts as a quoted value.
            If Char.IsWhiteSpace(chrNext) = False Then chrPrevious = chrNext
            _intPos = _intPos + 1
        Loop Until (bTag = True And intTagLevels = 0) Or (bTag = False And intTagLevels <> 0) Or EOF = True
        ' A text run stops one step past the "<" that opened a tag; stepping back leaves the
        ' cursor on that "<" for the next call.
        If bTag = False And EOF = False Then _intPos = _intPos - 1

        'wrap tags in <>
        If bTag = True Then strReturn = "<" & strReturn & ">"

        Return strReturn
    End Function

    ''' <summary>
    ''' Skips tag pieces and returns the next text run, or an empty string at the end of the page,
    ''' which also ends the loop.
    ''' </summary>
    Public Function GetNextText() As String
        Dim str As String
        Do
            str = GetNextData()
        Loop Until str.StartsWith("<") = False
        Return str
    End Function

    ''' <summary>
    ''' Fetches URL into HTML. A URL ending in " POST" is sent as a form POST: the marker is cut off
    ''' and the query string becomes the body. Example: "page.asp?a=1&amp;b=2 POST" posts
    ''' "a=1&amp;b=2" to "page.asp". Anything else is a plain GET. strCookie, when not empty, goes
    ''' out as the Cookie header as given.
    ''' </summary>
    Public Sub GetPageHTML(ByVal URL As String, ByVal strCookie As String)
        Dim oReq As HttpWebRequest, oResp As HttpWebResponse
        Dim oInStream As Stream, oOutStream As StreamWriter, oSR As StreamReader
        Dim intPos As Integer
        Dim strPostData As String = "", strMethod As String

        'figure out if GET or POST (must be present in URL as "POST")
        If URL.EndsWith(" POST") = True Then
            URL = URL.Substring(0, URL.Length - 5)
            intPos = URL.IndexOf("?")
            If intPos <> -1 Then
                strPostData = URL.Substring(intPos + 1)
                URL = URL.Substring(0, intPos)
            End If
            strMethod = "POST"
        Else
            strMethod = "GET"
        End If

        'setup the form stream
        ServicePointManager.Expect100Continue = False
        If strMethod = "GET" AndAlso strPostData <> "" Then URL = URL & "?" & strPostData

        'initial request
        oReq = DirectCast(System.Net.WebRequest.Create(URL), System.Net.HttpWebRequest)
        If strCookie <> "" Then oReq.Headers.Add("Cookie", strCookie)
        If g_oSettings.UseProxy = True Then oReq.Proxy = g_oSettings.WebProxy()
        ' PageLoadTimeout is taken as seconds, while HttpWebRequest.Timeout is in milliseconds.
        oReq.Timeout = g_oSettings.PageLoadTimeout * 1000
        oReq.Method = strMethod
        Try
            'set user-agent to make us look like a normal browser
            oReq.UserAgent = "Mozilla/4.0 (compatible; MSIE 6.0; Windows NT 5.1; {E3B73135-9619-41CA-DBFD-F10504262CE5}; .NET CLR 1.1.4322; .NET CLR 2.0.50727)"

            If strMethod = "POST" Then
                oReq.ContentType = "application/x-www-form-urlencoded"
                oOutStream = New StreamWriter(oReq.GetRequestStream)
                oOutStream.Write(strPostData)
                oOutStream.Close()
            End If

            'make request
            oResp = DirectCast(oReq.GetResponse(), System.Net.HttpWebResponse)
            oInStream = oResp.GetResponseStream
            ' The body is decoded with the system's default ANSI code page, whatever charset the
            ' response declares.
            oSR = New StreamReader(oInStream, Encoding.Default)

            'put response into my data (through HTML, which clears the cached copies of the last page)
            HTML = oSR.ReadToEnd
            ' An empty body raises an error after HTML has already been set to empty.
            If _strHTML = "" Then Throw New Exception("No Data") 'and raise an error if appropriate
            ' The replacement works on the raw field after the setter has emptied the caches, so
            ' lowercase and CRLF copies built later include it. CompareMethod.Text makes the match
            ' case-insensitive, so "&NBSP;" is replaced too.
            _strHTML = Replace(_strHTML, "&nbsp;", " ", 1, -1, CompareMethod.Text)
        Finally
            ' However the fetch ends (an error, a Stop's Thread.Abort), its connection is let go.
            If Not oResp Is Nothing Then oResp.Close() Else oReq.Abort()
        End Try

        _intPos = 0
    End Sub

    Public Sub New()
        _intPos = 0
    End Sub
#End Region

#Region "Data"
    ''' <summary>
    ''' Each closing tag value is its opening value plus 200, which TagID relies on; tagText has no
    ''' closing form.
    ''' </summary>
    Public Enum ETag
        tagText = 0

        tagUnknown = 1

        tagTable = 2
        tagTableRow = 3
        tagTableHeader = 4
        tagTableCell = 5

        tagForm = 6
        tagInput = 7
        tagSelect = 8
        tagOption = 9

        tagUnknownEnd = 201

        tagTableEnd = 202
        tagTableRowEnd = 203
        tagTableHeaderEnd = 204
        tagTableCellEnd = 205

        tagFormEnd = 206
        tagInputEnd = 207
        tagSelectEnd = 208
        tagOptionEnd = 209
    End Enum
    ''' <summary>
    ''' An empty strText, as GetNextData gives at the end of the page, is text. The tag name runs
    ''' from after "&lt;" or "&lt;/" up to the first whitespace or "&gt;".
    ''' </summary>
    Public Function TagID(ByVal strText As String) As ETag
        Dim bClosing As Boolean
        Dim intPos As Integer
        Dim intStart As Integer = 1
        Dim strTag As String
        Dim eResult As ETag

        If strText.StartsWith("<") Then
            bClosing = (strText(1) = "/")
            If bClosing = True Then
                intStart = 2
            Else
                intStart = 1
            End If
            intPos = intStart
            Do While Char.IsWhiteSpace(strText(intPos)) = False And strText(intPos) <> ">"
                intPos += 1
            Loop
            ' Example: "<TD class=x>" gives "TD", and "</tr>" gives "tr".
            strTag = strText.Substring(intStart, intPos - intStart)

            Select Case strTag.ToLower
                Case "td" : eResult = ETag.tagTableCell
                Case "tr" : eResult = ETag.tagTableRow
                Case "th" : eResult = ETag.tagTableHeader
                Case "table" : eResult = ETag.tagTable
                Case "form" : eResult = ETag.tagForm
                Case "input" : eResult = ETag.tagInput
                Case "select" : eResult = ETag.tagSelect
                Case "option" : eResult = ETag.tagOption
                Case Else
                    eResult = ETag.tagUnknown
            End Select

            ' Example: "</td>" maps to tagTableCell, 5, plus 200, giving 205, tagTableCellEnd; an
            ' unrecognised closer such as "</b>" gives 201, tagUnknownEnd.
            If bClosing = True Then eResult = CType(eResult + 200, ETag)
        Else
            eResult = ETag.tagText
        End If

        Return eResult
    End Function

    ''' <summary>
    ''' Splits the transformed page into rows and columns. strDelimiter ends a cell, strLineBreak
    ''' ends a cell and its row, and text between strBounder pairs ignores delimiters. Columns are
    ''' added as cells appear, named "1", "2" and so on after any extra column, all string with
    ''' default "". Example: delimiter ",", line break "|" and text "a,b|c" give row ("a","b") and
    ''' row ("c","").
    ''' </summary>
    Public Function CreateTable(ByVal strDelimiter As String, ByVal strBounder As String, ByVal strLineBreak As String, ByVal oTextTransforms As CTextTransforms, Optional ByVal strExtraColumnName As String = "") As DataTable
        CreateTable = New DataTable
        Dim oNewColumn As DataColumn, oNewRow As DataRow
        Dim strText As String = ""
        Dim bInQuotes As Boolean = False

        'need to convert to a string first (doing piece-by-piece seems too slow)
        strText = oTextTransforms.Transform(HTML)

        'create an extra column at the start if required
        Dim intColumnNum As Integer, intStartColumnNum As Integer
        ' The extra column is left at its default of "" here, and cell columns start after it.
        If strExtraColumnName <> "" Then
            oNewColumn = New DataColumn
            oNewColumn.DataType = System.Type.GetType("System.String")
            oNewColumn.ColumnName = strExtraColumnName
            oNewColumn.DefaultValue = ""
            CreateTable.Columns.Add(oNewColumn)
            intStartColumnNum = 1
        Else
            intStartColumnNum = 0
        End If

        'start parsing HTML
        intColumnNum = intStartColumnNum
        Dim intPos As Integer = 0
        Dim strTerm As String = ""
        ' Each character is appended and the term is checked for ending in a separator, so
        ' separators of any length work. The bounder is tested first and is itself dropped from
        ' the text.
        Do Until intPos >= Len(strText)
            strTerm &= strText.Chars(intPos)

            If strBounder <> "" And strTerm.EndsWith(strBounder) Then
                'found a bounder - toggle whether we are inside a bounded string
                bInQuotes = Not bInQuotes
                strTerm = strTerm.Substring(0, strTerm.Length - strBounder.Length)
            ElseIf bInQuotes = False And strDelimiter <> "" AndAlso strTerm.EndsWith(strDelimiter) = True Then
                strTerm = strTerm.Substring(0, strTerm.Length - strDelimiter.Length)
                If intColumnNum = intStartColumnNum Then
                    oNewRow = CreateTable.NewRow
                End If
                intColumnNum += 1
                ' A row longer than any before it adds a column for its extra cell; shorter rows
                ' leave later cells at the default.
                If intColumnNum > CreateTable.Columns.Count Then
                    oNewColumn = New DataColumn
                    oNewColumn.DataType = System.Type.GetType("System.String")
                    oNewColumn.ColumnName = (intColumnNum - intStartColumnNum).ToString
                    oNewColumn.DefaultValue = ""
                    CreateTable.Columns.Add(oNewColumn)
                End If
                oNewRow(intColumnNum - 1) = g_oStrings.CRLFTrim(strTerm)
                strTerm = ""
            ElseIf strLineBreak <> "" AndAlso strTerm.EndsWith(strLineBreak) = True Then
                strTerm = strTerm.Substring(0, strTerm.Length - strLineBreak.Length)
                If intColumnNum = intStartColumnNum Then
                    oNewRow = CreateTable.NewRow
                End If
                intColumnNum += 1
                If intColumnNum > CreateTable.Columns.Count Then
                    oNewColumn = New DataColumn
                    oNewColumn.DataType = System.Type.GetType("System.String")
                    oNewColumn.ColumnName = (intColumnNum - intStartColumnNum).ToString
                    oNewColumn.DefaultValue = ""
                    CreateTable.Columns.Add(oNewColumn)
                End If
                oNewRow(intColumnNum - 1) = g_oStrings.CRLFTrim(strTerm)

                strTerm = ""

                intColumnNum = intStartColumnNum
                CreateTable.Rows.Add(oNewRow)
            End If

            intPos += 1
        Loop

        'finish off the string
        If strTerm <> "" Or intColumnNum <> intStartColumnNum Then
            If intColumnNum = intStartColumnNum Then
                oNewRow = CreateTable.NewRow
            End If
            intColumnNum += 1
            If intColumnNum > CreateTable.Columns.Count Then
                oNewColumn = New DataColumn
                oNewColumn.DataType = System.Type.GetType("System.String")
                oNewColumn.ColumnName = (intColumnNum - intStartColumnNum).ToString
                oNewColumn.DefaultValue = ""
                CreateTable.Columns.Add(oNewColumn)
            End If
            oNewRow(intColumnNum - 1) = g_oStrings.CRLFTrim(strTerm)
            CreateTable.Rows.Add(oNewRow)
        End If
    End Function

    ''' <summary>
    ''' Reads the next table from the cursor on into a new DataTable, one row per &lt;tr&gt; and one
    ''' cell per &lt;td&gt; or &lt;th&gt;. Each cell holds the markup and text between its tag and
    ''' the next table tag. Nested tables only change the depth count: their cells land in the
    ''' current row, and the read ends at the &lt;/table&gt; that brings the depth back to zero. The
    ''' cursor ends one piece past that point, so repeated calls walk through the page's tables.
    ''' </summary>
    Public Function GetNextTable(ByVal strExtraColumnName As String, ByVal bIncludeRowTag As Boolean) As DataTable
        Try
            GetNextTable = New DataTable
            Dim bBusyWithRowData As Boolean
            Dim intColumnNum As Integer, oNewColumn As DataColumn, oNewRow As DataRow
            Dim intStartColumnNum As Integer
            Dim intTableDepth As Integer = 0

            If strExtraColumnName <> "" Then
                oNewColumn = New DataColumn
                oNewColumn.DataType = System.Type.GetType("System.String")
                oNewColumn.ColumnName = strExtraColumnName
                oNewColumn.DefaultValue = ""
                GetNextTable.Columns.Add(oNewColumn)

                intStartColumnNum = 1
            Else
                intStartColumnNum = 0
            End If

            Dim strText As String
            Dim eTagID As ETag

            'find a table (none left gives an empty table, with the position at the end)
            If PositionAtNext("<table", False) = False Then
                _intPos = HTML.Length
                Exit Function
            End If
            ' The first read returns the <table> tag itself, already counted here; the second
            ' gives the first piece inside it.
            intTableDepth += 1

            'go to row
            strText = GetNextData()
            strText = GetNextData()
            eTagID = TagID(strText)
            Do While intTableDepth <> 0
                ' A new <tr> first adds the previous row if no </tr> closed it.
                If eTagID = ETag.tagTableRow Then
                    If bBusyWithRowData = True Then
                        ' Errors from adding a row are ignored, so a stray or repeated </tr>,
                        ' which would add a missing or already added row, does not stop the read.
                        Try : GetNextTable.Rows.Add(oNewRow)
                        Catch
                        End Try
                    End If
                    intColumnNum = intStartColumnNum
                    oNewRow = GetNextTable.NewRow
                    bBusyWithRowData = True

                    If bIncludeRowTag = True Then
                        ' With bIncludeRowTag, the attributes of the <tr> become the first cell,
                        ' empty for a bare "<tr>". Example: "<tr class=a>" stores "class=a".
                            intColumnNum += 1
                            Dim strValue As String = strText.Substring(3, strText.Length - 4).Trim
                            If intColumnNum > GetNextTable.Columns.Count Then
                                oNewColumn = New DataColumn
                                oNewColumn.DataType = System.Type.GetType("System.String")
                                oNewColumn.ColumnName = (intColumnNum - intStartColumnNum).ToString
                                oNewColumn.DefaultValue = ""
                                GetNextTable.Columns.Add(oNewColumn)
                            End If
                            oNewRow(intColumnNum - 1) = g_oStrings.CRLFTrim(strValue)
                    End If

                    ' Marking the tag handled lets the step at the loop's end read the next piece
                    ' instead of seeing <tr> again.
                    eTagID = ETag.tagUnknown
                ElseIf eTagID = ETag.tagTableRowEnd Then
                    Try : GetNextTable.Rows.Add(oNewRow)
                    Catch
                    End Try
                    bBusyWithRowData = False
                    eTagID = ETag.tagUnknown
                ElseIf eTagID = ETag.tagTableCell Or eTagID = ETag.tagTableHeader Then
                    intColumnNum += 1
                    Dim strValue As String = ""
                    If EOF = True Then Exit Do
                    strText = GetNextData()
                    eTagID = TagID(strText)
                    While eTagID <> ETag.tagTableCellEnd And _
                     eTagID <> ETag.tagTableHeaderEnd And _
                     eTagID <> ETag.tagTableCell And _
                     eTagID <> ETag.tagTableHeader And _
                     eTagID <> ETag.tagTable And _
                     eTagID <> ETag.tagTableEnd And _
                     eTagID <> ETag.tagTableRow And _
                     eTagID <> ETag.tagTableRowEnd
                        strValue &= strText
                        If EOF = True Then Exit Do
                        strText = GetNextData()
                        eTagID = TagID(strText)
                    End While
                    ' A cell before any <tr> starts a row of its own.
                    If oNewRow Is Nothing Then
                        oNewRow = GetNextTable.NewRow
                        bBusyWithRowData = True
                    End If
                    If intColumnNum > GetNextTable.Columns.Count Then
                        oNewColumn = New DataColumn
                        oNewColumn.DataType = System.Type.GetType("System.String")
                        oNewColumn.ColumnName = (intColumnNum - intStartColumnNum).ToString
                        oNewColumn.DefaultValue = ""
                        GetNextTable.Columns.Add(oNewColumn)
                    End If
                    oNewRow(intColumnNum - 1) = g_oStrings.CRLFTrim(strValue)
                End If
                ' Depth counts every <table> and </table> met, including one that ended a cell.
                If eTagID = ETag.tagTable Then
                    intTableDepth += 1
                ElseIf eTagID = ETag.tagTableEnd Then
                    intTableDepth -= 1
                End If

                If eTagID = ETag.tagTableCell Or eTagID = ETag.tagTableHeader Or eTagID = ETag.tagTableRow Or eTagID = ETag.tagTableRowEnd Then
                    'don't step forward if we are busy with one of those tags - they will then be parsed next loop
                Else
                    If EOF = True Then Exit Do
                    strText = GetNextData()
                    eTagID = TagID(strText)
                End If
            Loop
            ' A last row that no </tr> closed is still added.
            If bBusyWithRowData = True Then
                Try : GetNextTable.Rows.Add(oNewRow)
                Catch
                End Try
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Builds a cookie string from strCookie: the text from the start of each entry up to its first
    ''' ";" is kept, and the parts are joined with "; ".
    ''' </summary>
    Private Function TranslateCookie(ByVal strCookie As String) As String
        Dim intPos As Integer
        Dim intLastPos As Integer
        Dim strCookie2 As String = ""

        intLastPos = -1
        Do
            intLastPos = intLastPos + 1
            intPos = strCookie.IndexOf(";", intLastPos)
            If strCookie2 <> "" Then strCookie2 &= "; "
            strCookie2 &= strCookie.Substring(intLastPos, intPos - intLastPos)
            intLastPos = intPos

            ' The next entry starts just after the second comma following that semicolon; when the
            ' second search finds no comma, the loop ends.
            intLastPos = strCookie.IndexOf(",", intLastPos + 1)
            intLastPos = strCookie.IndexOf(",", intLastPos + 1)
        Loop Until intLastPos = -1
        Return strCookie2
    End Function

    ''' <summary>
    ''' True once the cursor reaches or passes the page length, and also for an empty page.
    ''' </summary>
    Public ReadOnly Property EOF() As Boolean
        Get
            Return _intPos >= HTML.Length
        End Get
    End Property

    ''' <summary>
    ''' Lets callers save and restore the cursor; the value is not checked against the page length.
    ''' </summary>
    Public Property Position() As Integer
        Get
            Return _intPos
        End Get
        Set(ByVal Value As Integer)
            _intPos = Value
        End Set
    End Property

    ''' <summary>
    ''' Copies the table's columns (Clone takes no rows) and fills the copy with each cell's text,
    ''' HTML tags stripped and trimmed; DBNull cells become "". The source table is left unchanged.
    ''' </summary>
    Public Function GetStrippedTable(ByVal tblSource As DataTable) As DataTable
        Dim intCol As Integer
        Dim rowSource As DataRow
        Dim tblNew As DataTable = tblSource.Clone
        For Each rowSource In tblSource.Rows
            Dim rowInsert As DataRow = tblNew.NewRow
            For intCol = 0 To tblNew.Columns.Count - 1
                If IsDBNull(rowSource(intCol)) = True Then
                    rowInsert(intCol) = ""
                Else
                    rowInsert(intCol) = g_oStrings.StripHTMLTags(rowSource(intCol).ToString).Trim
                End If
            Next
            tblNew.Rows.Add(rowInsert)
        Next
        Return tblNew
    End Function
#End Region

End Class
