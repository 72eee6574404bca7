''' <summary>
''' Lets the user fetch a web page, step through the HTML forms found on it, and turn one form into
''' a request that is reported through ScrapeFound. The caller sets Engine and URL, and may register
''' expected element types with LookFor before the page is fetched. btnFetch_Click then downloads
''' and parses the page, tags matching elements via IdentifyElements, and fills the list for the
''' form at _intFormIndex. btnOK_Click checks that every registered value is present on the current
''' form, records which submit button is checked, and builds the URL, data and method from FoundURL,
''' FoundData and FoundType. Forms and their elements live in one-based VB Collections, so indexes
''' are shifted when read.
''' </summary>
Public Class frmDesigner_Scrape
    Inherits System.Windows.Forms.Form

    Private _oParseHTML As CParseHTML
    ''' <summary>
    ''' Zero-based position of the form being shown. EnableButtons keeps it between 0 and the form
    ''' count minus 1 by disabling the button that would pass either end.
    ''' </summary>
    Private _intFormIndex As Integer

    Public Engine As CEngine
    Public URL As String
    Private _oForms As CForms
    ''' <summary>
    ''' Maps an element type text to the value that element should be identified as. LookFor fills
    ''' it by key, so a repeated type replaces the earlier value.
    ''' </summary>
    Private LookForCollection As New Hashtable

    ''' <summary>
    ''' Raised from btnOK_Click with the target URL without its query, the name=value data joined by
    ''' &amp;, and the upper-cased method.
    ''' </summary>
    Public Event ScrapeFound(ByVal strURL As String, ByVal strData As String, ByVal strType As String)

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private ReadOnly Property CurrentFormElements() As Collection
        Get
            If _oForms Is Nothing Then Return Nothing
            If _oForms.FormElementsCollection Is Nothing Then Return Nothing
            If _oForms.FormElementsCollection.Count = 0 Then Return Nothing

            ' FormElementsCollection is one-based, so the zero-based index is shifted by one.
            Return CType(_oForms.FormElementsCollection.Item(_intFormIndex + 1), Collection)
        End Get
    End Property

    Public Sub LookFor(ByVal strType As String, ByVal strValue As String)
        ' LookFor next form element of this type, with this value
        ' Called by CEngine object to use args supplied by user during Page Watching setup

        LookForCollection(strType) = strValue
    End Sub

    Private Sub IdentifyElements()
        Dim oFormElements As Collection
        Dim oFormElement As CFormElement
        Dim strName As String
        ' Within each form, each registered type marks at most one element: the first of that type
        ' that is usable and not yet identified.
        For Each oFormElements In _oForms.FormElementsCollection
            For Each strName In LookForCollection.Keys
                For Each oFormElement In oFormElements
                    If oFormElement.TypeText = strName AndAlso oFormElement.IdentifiedAs = "" AndAlso oFormElement.Use Then
                        ' identify ones with this name, the first one that is not yet identified and is do-able
                        oFormElement.IdentifiedAs = LookForCollection(strName).ToString
                        ' Leaves only the element loop, so the next registered type is still tried
                        ' on the same form.
                        Exit For
                    End If
                Next
            Next
        Next
    End Sub

    Private Sub btnFetch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFetch.Click
        ' Get whole webpage using web spoofer
        Dim strURL As String

        strURL = Engine.FullURL(txtURL.Text)

        ' State is cleared before fetching, so a failed or empty fetch leaves no list or
        ' navigation from the previous page.
        _oForms = Nothing
        lvwForm.Items.Clear()
        lblType.Text = ""
        lblPage.Text = ""
        txtFormNumber.Text = "0/0"
        btnPrevious.Enabled = False
        btnNext.Enabled = False
        _intFormIndex = 0

        _oParseHTML = New CParseHTML
        Try
            ' When a login is set, its cookie is sent so pages behind the login can be read.
            If Engine.Login Is Nothing Then
                _oParseHTML.GetPageHTML(strURL, "")
            Else
                _oParseHTML.GetPageHTML(strURL, Engine.Login.Cookie)
            End If

            _oForms = New CForms(_oParseHTML)

            If CurrentFormElements Is Nothing Then
                MsgBox("No form elements found on web page: " & strURL)
            Else
                IdentifyElements()
                PopulateForm()
                EnableButtons()
            End If
        Catch ex As Exception
            ' Any exception from fetching, parsing or filling the list ends up here with the same
            ' message.
            MsgBox("Error retrieving web page: " & strURL)
        End Try
    End Sub

    Private Sub EnableButtons()
        btnPrevious.Enabled = _intFormIndex > 0
        ' With three forms, Next is enabled only at indexes 0 and 1.
        btnNext.Enabled = _intFormIndex < _oForms.FormElementsCollection.Count - 1
    End Sub

    Private Sub PopulateForm()
        Dim oFormElement As CFormElement
        Dim lviForm As ListViewItem

        lvwForm.Items.Clear()
        txtFormNumber.Text = (_intFormIndex + 1).ToString & "/" & _oForms.FormElementsCollection.Count.ToString
        If Not CurrentFormElements Is Nothing Then
            For Each oFormElement In CurrentFormElements
                ' The form tag itself fills the type and action labels instead of a list row, so
                ' the list holds only the form's fields.
                If oFormElement.TagType = CParseHTML.ETag.tagForm Then
                    lblType.Text = oFormElement.TypeText.ToUpper
                    lblPage.Text = oFormElement.Value
                Else
                    lviForm = New ListViewItem
                    lviForm.Text = oFormElement.TypeText
                    lviForm.SubItems.Add(oFormElement.Name)
                    lviForm.SubItems.Add(oFormElement.Value)
                    lviForm.SubItems.Add(oFormElement.IdentifiedAs)
                    lviForm.SubItems.Add(oFormElement.Other)
                    lvwForm.Items.Add(lviForm)
                End If
            Next
        End If
    End Sub

    Private Sub btnPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrevious.Click
        _intFormIndex -= 1
        EnableButtons()
        PopulateForm()
    End Sub

    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        _intFormIndex += 1
        EnableButtons()
        PopulateForm()
    End Sub

    Private Sub lvwForm_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvwForm.SelectedIndexChanged
        Dim intIndex As Integer
        Dim oFormElement As CFormElement

        If lvwForm.SelectedIndices.Count > 0 Then
            intIndex = lvwForm.SelectedIndices(0)
            ' List row n maps to collection item n+2: one for the one-based collection and one for
            ' the form tag, which has no row. This assumes the form tag is the first item.
            oFormElement = CType(CurrentFormElements.Item(intIndex + 2), CFormElement)
            txtElement.Text = oFormElement.Text
        Else
            txtElement.Text = ""
        End If
    End Sub

    Private Sub frmScrape_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Prefills the address with URL, which the caller sets before showing the form.
        txtURL.Text = URL
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private ReadOnly Property FoundData() As String
        Get
            Dim strFinal As String = ""
            Dim bGood As Boolean
            Dim oFormElement As CFormElement

            For Each oFormElement In CurrentFormElements
                ' Elements of unknown type or not marked for use are left out of the data.
                bGood = (oFormElement.TypeEnum <> CFormElement.EFormElementType.fetUnknown) And oFormElement.Use

                If bGood Then
                    If oFormElement.TypeEnum = CFormElement.EFormElementType.fetSubmitButton Then
                        ' A submit button is sent only if it was the one checked in btnOK_Click.
                        bGood = oFormElement.SelectedSubmit
                    End If
                End If

                If bGood Then

                    If strFinal <> "" Then
                        strFinal &= "&"
                    End If
                    ' An identified element sends its LookFor value in place of the value read
                    ' from the page.
                    If oFormElement.IdentifiedAs <> "" Then
                        strFinal &= oFormElement.Name & "=" & oFormElement.IdentifiedAs
                    Else
                        strFinal &= oFormElement.Name & "=" & oFormElement.Value
                    End If
                End If
            Next
            Return strFinal
        End Get
    End Property

    Private ReadOnly Property FoundURL() As String
        Get
            Dim strFinal As String = "", oFormElement As CFormElement

            ' If the form has no form tag, an empty string is passed to FullURL.
            For Each oFormElement In CurrentFormElements
                If oFormElement.TagType = CParseHTML.ETag.tagForm Then
                    strFinal = oFormElement.Value
                    Exit For
                End If
            Next

            ' the URL is relative here - it needs to be converted using the server and web directory from the engine
            ' ie if the URL is '/search/search.phtml?keywords=' then fullURL(strFinal) will turn this into
            ' http://www.thepiratebay.org/search/search.phtml?keywords=

            strFinal = Engine.FullURL(strFinal)

            Return strFinal
        End Get
    End Property

    Private ReadOnly Property FoundType() As String
        Get
            ' The method defaults to GET if the form has no form tag; otherwise the form tag's
            ' type text is returned upper-cased, so post becomes POST.
            Dim strFinal As String = "GET", oFormElement As CFormElement

            For Each oFormElement In CurrentFormElements
                If oFormElement.TagType = CParseHTML.ETag.tagForm Then
                    strFinal = oFormElement.TypeText
                    Exit For
                End If

            Next

            Return strFinal.ToUpper

        End Get
    End Property

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim oFormElement As CFormElement
        Dim bFound As Boolean = False

        ' With no form loaded, the dialog closes without raising ScrapeFound.
        If CurrentFormElements Is Nothing Then
            Me.Close()
        Else
            ' Every registered value must appear as the IdentifiedAs of some element on the
            ' current form; otherwise the user has to pick another form.
            For Each strName As String In LookForCollection.Keys
                Dim strValue As String = LookForCollection.Item(strName).ToString
                bFound = False
                For Each oFormElement In CurrentFormElements
                    If oFormElement.IdentifiedAs = strValue Then
                        bFound = True
                        Exit For
                    End If
                Next
                If Not bFound Then
                    MsgBox("This Form does not contain the necessary elements")
                    Exit Sub
                End If
            Next

            Dim intCount As Integer
            Dim intItem As Integer
            Dim intCountChecked As Integer = 0
            intCount = 0
            For Each lviItem As ListViewItem In lvwForm.Items
                ' Uses the same row-to-item offset as lvwForm_SelectedIndexChanged; intItem starts
                ' at its default of 0.
                oFormElement = CType(CurrentFormElements.Item(intItem + 2), CFormElement)
                ' Don't attempt to read form element from POST form if tagtype is Form 

                If lviItem.Text = "submit" Then
                    oFormElement.SelectedSubmit = lviItem.Checked
                    intCount += 1
                    If lviItem.Checked Then
                        intCountChecked += 1
                    End If
                End If
                intItem += 1
            Next

            ' With a single submit button no choice is forced, but its checkbox still decides
            ' whether FoundData includes it.
            If intCount > 1 Then
                If intCountChecked = 0 Then
                    MsgBox("There is more than one submit button, please check the relevant button")
                    Exit Sub
                ElseIf intCountChecked > 1 Then
                    MsgBox("Please check only one submit button")
                    Exit Sub
                End If
            End If

            Dim strURL As String
            Dim strData As String
            Dim strType As String
            Dim i As Integer

            ' FoundData must run after the loop above, since it reads the SelectedSubmit values
            ' set there.
            strURL = FoundURL
            strData = FoundData
            strType = FoundType

            i = strURL.IndexOf("?")

            ' A query string in the action moves to the front of the data. For example, action
            ' s.php?a=1 with data q=x gives URL s.php and data a=1&q=x.
            If i <> -1 Then
                strData = strURL.Substring(i + 1) & "&" & strData
                strURL = strURL.Substring(0, i)
            End If
            RaiseEvent ScrapeFound(strURL, strData, strType)
            Me.Close()
        End If
    End Sub

    Private Sub btnView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnView.Click
        ' Opens the typed address, made absolute by FullURL, in a browser.
        LaunchBrowser(Engine.FullURL(txtURL.Text))
    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        ShowHelp("Scrape")
    End Sub

    Private Sub frmDesigner_Scrape_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

    End Sub
End Class
