' Hosts the designer window for one search engine definition held in Engine, copying its settings
' into the controls in Populate at load and writing each control back to Engine as it is validated
' or changed. The bFireEvents flag stops change handlers from writing back to Engine while
' Populate fills the controls. btnAdd fetches test pages, caches them as .csh files under
' DesignerCacheFolder and lists them in lstSearchText. Selecting a listed page loads it into both
' Engine.Pages and ParseHTML, which the table and transforms dialogs then work on. Closing offers
' save, discard or stay, and a save raises EngineChanged.
Option Explicit On 
Public Class frmDesigner_Main

  Public Engine As CEngine
  Public ParseHTML As CParseHTML

  Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
    Try
      Engine.Save()
      ' Listeners are told only after Save returns; if Save throws, the event is skipped and the
      ' error is shown instead.
      RaiseEvent EngineChanged(Engine)
    Catch ex As exception
      MsgBox(ex.ToString)
    End Try
  End Sub

  Private Sub btnHomepage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHomepage.Click
    Try
      LaunchBrowser(Engine.HomePage)
    Catch ex As exception
      MsgBox(ex.ToString)
    End Try
  End Sub

  Private Sub btnActions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnActions.Click
    Dim oForm As frmDesigner_Actions
    oForm = New frmDesigner_Actions
    oForm.Engine = Engine
    oForm.ShowDialog()
    oForm = Nothing
  End Sub

  Private Sub btnTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTable.Click
    Dim oForm As frmDesigner_Table
    oForm = New frmDesigner_Table
    oForm.ParseHTML = ParseHTML
    ' Pages(1) is the page added by the latest list selection, because
    ' lstSearchText_SelectedIndexChanged clears Engine.Pages before adding that one cached file.
    oForm.Page = Engine.Pages(1)
    oForm.ShowDialog()
    oForm = Nothing
    ' The table dialog works on the engine's page, so the field menu is rebuilt afterwards from
    ' Engine.AllFields.
    PopulateFieldContextMenu()
  End Sub

  Private Sub btnUpdateVersionDate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdateVersionDate.Click
    Engine.EngineDate = Today
    txtVersionDate.Text = Engine.EngineDate.ToShortDateString
  End Sub

  Private Sub txtFileDescription_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtFileDescription.Validating
    ' Stored trimmed; this text can hold ~~Field~~ tokens inserted from the field context menu.
    Engine.ToolTip = txtFileDescription.Text.Trim
  End Sub

  Private Sub frmDesigner_Main_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
    Dim strCookie As String
    ' Cancel keeps the form open; Yes saves; No throws away unsaved edits by reloading the engine.
    ' Both Yes and No clear Engine.Pages so the loaded test page is not kept.
    Select Case MsgBox("Do you want to save any changes made to this engine", MsgBoxStyle.YesNoCancel, "Save Changes")
      Case MsgBoxResult.Cancel
        e.Cancel = True
      Case MsgBoxResult.Yes
        Engine.Save()
        RaiseEvent EngineChanged(Engine)
        Engine.Pages = Nothing
      Case MsgBoxResult.No
        ' The session cookie held when the form opened is put back after Load, so discarding edits
        ' does not also discard the login cookie already held for this engine.
        strCookie = _oPreviousLogin.Cookie
        Engine.Load()
        If Engine.Login IsNot Nothing Then Engine.Login.Cookie = strCookie
        Engine.Pages = Nothing
    End Select
  End Sub

  ''' <summary>
  ''' Reading returns the text box as it stands; writing trims the value and drops one trailing
  ''' slash, so "site/path/ " becomes "site/path" and "a//" becomes "a/".
  ''' </summary>
  Private Property Homepage() As String
    Get
      Return txtHomepage.Text
    End Get
    Set(ByVal Value As String)
      Dim strTemp As String
      strTemp = Value.Trim
      If strTemp.EndsWith("/") Then strTemp = strTemp.Substring(0, strTemp.Length - 1)
      txtHomepage.Text = strTemp
    End Set
  End Property

  Private Sub txtHomepage_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtHomepage.Validating
    Try
      ' Assigning through the property normalises the box, and the normalised text is then read
      ' back into Engine.HomePage.
      Homepage = txtHomepage.Text
      Engine.HomePage = Homepage
    Catch ex As exception
      MsgBox(ex.ToString)
    End Try
  End Sub

  ''' <summary>
  ''' False while Populate sets controls, so CheckedChanged handlers that test it do not push values
  ''' back into Engine.
  ''' </summary>
  Private bFireEvents As Boolean

  Private Sub Populate()
    Dim strLine As String
    bFireEvents = False ' Don't fire events whilst populating
    Homepage = Engine.HomePage
    txtVersionDate.Text = Engine.EngineDate.ToShortDateString
    txtCategories.Text = Engine.Category
    txtFileDescription.Text = Engine.ToolTip
    chkPage_ZeroBasedPages.Checked = Engine.ZeroBasedPages
    ' Only the radio button matching Engine.PageType is checked; the visibility rules below match
    ' those set by the radio handlers for the same mode.
    radByPageNumber.Checked = (Engine.PageType = CEngine.EPageType.ptPageNumber)
    radByNextPageURL.Checked = (Engine.PageType = CEngine.EPageType.ptNextPageURL)
    radSinglePage.Checked = (Engine.PageType = CEngine.EPageType.ptSingle)
    radByStatic.Checked = (Engine.PageType = CEngine.EPageType.ptStatic)
    txtNextPage.Text = Engine.NextPage
    pnlMultiPages.Visible = (Engine.PageType <> CEngine.EPageType.ptSingle)
    chkPage_ZeroBasedPages.Visible = (Engine.PageType = CEngine.EPageType.ptPageNumber)
    btnPageTransforms.Visible = (Engine.PageType <> CEngine.EPageType.ptStatic)


    ' chkRequireLogin_CheckedChanged still updates pnlRequireLogin.Enabled here, because that line
    ' sits outside its bFireEvents test.
    chkRequireLogin.Checked = Engine.Login IsNot Nothing

    If Engine.Login Is Nothing Then
      txtDomain.Text = ""
      txtRegisterURL.Text = ""
      txtLoginURL.Text = ""
    Else
      txtDomain.Text = Engine.Login.Domain
      txtRegisterURL.Text = Engine.Login.RegisterURL
      txtLoginURL.Text = Engine.Login.LoginURL
    End If

    txtSearchPage.Text = Engine.SearchPage
    txtDelimiterCharacter.Text = Engine.SearchDelimiter

    lstSearchText.Items.Clear()
    ' Each key of the cached-page collection becomes one list entry; these are the search texts
    ' used to build cache file names.
    For Each strLine In Engine.GetCachedPages().Keys
      lstSearchText.Items.Add(strLine)
    Next
    btnTable.Enabled = (lstSearchText.Items.Count > 0)

    bFireEvents = True ' Resume firing events
    ' Set after events resume so that the first cached page is loaded into Engine.Pages and
    ' ParseHTML; a nonzero count converts to True.
    If lstSearchText.Items.Count Then lstSearchText.SelectedIndex = 0
  End Sub

  Private Sub chkPage_ZeroBasedPages_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPage_ZeroBasedPages.CheckedChanged
    If bFireEvents Then
      Try
        Engine.ZeroBasedPages = chkPage_ZeroBasedPages.Checked
      Catch ex As exception
        MsgBox(ex.ToString)
      End Try
    End If
  End Sub

  Private Sub btnPageTransforms_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPageTransforms.Click
    ' With no selected test page the dialog still opens, only without TestData, after this notice.
    If ParseHTML Is Nothing Then MsgBox("Please note that although you can modify the page transforms," & vbNewLine & _
                                        "you have no test pages to work with so you will be unable to" & vbNewLine & _
                                        "see the results of your transforms on real data", MsgBoxStyle.Information)
    Try
      With New frmDesigner_TextTransforms()
        If ParseHTML IsNot Nothing Then .TestData = ParseHTML.HTML
        .Transforms = Engine.PagesTransforms
        .ShowDialog()
      End With
    Catch ex As Exception
      MsgBox(ex.ToString)
    End Try
  End Sub

  Private Sub txtNextPage_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtNextPage.Validating
    Engine.NextPage = txtNextPage.Text
  End Sub

  Private Sub radByPageNumber_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radByPageNumber.CheckedChanged
    ' Each handler acts only for the button that became checked, since the button being unchecked
    ' raises CheckedChanged as well.
    If bFireEvents AndAlso radByPageNumber.Checked Then
      pnlMultiPages.Visible = True
      chkPage_ZeroBasedPages.Visible = True
      btnPageTransforms.Visible = True
      Try
        Engine.PageType = CEngine.EPageType.ptPageNumber
      Catch ex As exception
        MsgBox(ex.ToString)
      End Try
    End If
  End Sub

  Private Sub radSinglePage_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radSinglePage.CheckedChanged
    If bFireEvents AndAlso radSinglePage.Checked Then
      pnlMultiPages.Visible = False
      btnPageTransforms.Visible = True
      Try
        Engine.PageType = CEngine.EPageType.ptSingle
      Catch ex As exception
        MsgBox(ex.ToString)
      End Try
    End If
  End Sub

  Private Sub radByNextPageURL_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radByNextPageURL.CheckedChanged
    If bFireEvents AndAlso radByNextPageURL.Checked Then
      pnlMultiPages.Visible = True
      chkPage_ZeroBasedPages.Visible = False
      ' Zero-based numbering only applies to page-number mode, so it is forced off when switching
      ' to next-page URLs.
      Engine.ZeroBasedPages = False
      btnPageTransforms.Visible = True
      Try
        Engine.PageType = CEngine.EPageType.ptNextPageURL
      Catch ex As exception
        MsgBox(ex.ToString)
      End Try
    End If
  End Sub

  Private Sub radByStatic_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radByStatic.CheckedChanged
    If bFireEvents AndAlso radByStatic.Checked Then
      pnlMultiPages.Visible = True
      chkPage_ZeroBasedPages.Visible = False
      Engine.ZeroBasedPages = False
      ' Static mode is the only one that hides the page transforms button.
      btnPageTransforms.Visible = False
      Try
        Engine.PageType = CEngine.EPageType.ptStatic
      Catch ex As exception
        MsgBox(ex.ToString)
      End Try
    End If
  End Sub

  ''' <summary>
  ''' Holds the login present when the form opened, or a fresh CLogin if there was none. Unchecking
  ''' and rechecking chkRequireLogin reattaches this same object, so fields typed earlier come back,
  ''' and the Closing handler reads its cookie.
  ''' </summary>
  Private _oPreviousLogin As CLogin

  Private Sub frmDesigner_Main_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
    ' Must run before Populate, whose setting of chkRequireLogin relies on this field when events
    ' resume.
    _oPreviousLogin = Engine.Login
    If _oPreviousLogin Is Nothing Then
      ' Engine currently has no login - create a default login
      '   only use this when discarding the new login and restoring
      '   old ones
      _oPreviousLogin = New CLogin
    End If

    Populate()
    PopulateFieldContextMenu()
  End Sub

  Private Sub PopulateFieldContextMenu()
    Dim oMenuItem As MenuItem
    Dim oField As CField
    Dim intIndex As Integer

    intIndex = 0
    ' Items are cleared and rebuilt so the menu matches Engine.AllFields in order; every item
    ' shares the FieldMenuClicked handler, which reads the field name from the item text.
    mnuFields.MenuItems.Clear()
    For Each oField In Engine.AllFields
      oMenuItem = New MenuItem(oField.Name)
      mnuFields.MenuItems.Add(intIndex, oMenuItem)
      AddHandler oMenuItem.Click, AddressOf FieldMenuClicked
      intIndex = intIndex + 1
    Next
  End Sub

  Private Sub FieldMenuClicked(ByVal sender As Object, ByVal e As System.EventArgs)
    Dim oMenuItem As MenuItem
    Dim intIndex As Integer

    Try
      oMenuItem = sender
      intIndex = txtFileDescription.SelectionStart

      ' The ~~Name~~ token goes in at the caret, and the caret is left after the token.
      ' With "Size " and the caret at 5, choosing Seeds gives "Size ~~Seeds~~". Any error is
      ' ignored.
      txtFileDescription.Text = txtFileDescription.Text.Insert(intIndex, "~~" & oMenuItem.Text & "~~")
      txtFileDescription.SelectionStart = intIndex + oMenuItem.Text.Length + 4
    Catch

    End Try

  End Sub

  Private Sub txtRegisterURL_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtRegisterURL.Validating
    ' Mono also validates the boxes of the disabled login panel when the form closes.
    If Engine.Login Is Nothing Then Exit Sub
    ' RelativeURL rewrites the typed address, and the stored result is written back so the box
    ' shows what the engine keeps.
    Engine.Login.RegisterURL = Engine.RelativeURL(txtRegisterURL.Text)
    txtRegisterURL.Text = Engine.Login.RegisterURL
  End Sub

  Private Sub txtLoginURL_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtLoginURL.Validating
    If Engine.Login Is Nothing Then Exit Sub
    Engine.Login.LoginURL = Engine.RelativeURL(txtLoginURL.Text)
    txtLoginURL.Text = Engine.Login.LoginURL
  End Sub

  Private Sub chkRequireLogin_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkRequireLogin.CheckedChanged

    ' Runs even while events are suppressed so the login panel always matches the checkbox.
    pnlRequireLogin.Enabled = chkRequireLogin.Checked

    If bFireEvents Then
      ' We are requiring a login
      Try
        If chkRequireLogin.Checked Then
          Engine.Login = _oPreviousLogin
        Else
          Engine.Login = Nothing
        End If
      Catch
        ' Swallow any errors
      End Try
    End If
  End Sub

  Private Sub txtDomain_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtDomain.Validating
    If Engine.Login Is Nothing Then Exit Sub
    ' Stored as typed, with no trimming or rewriting.
    Engine.Login.Domain = txtDomain.Text

  End Sub

  ''' <summary>
  ''' Empty HTML saves nothing. The file name is DesignerCacheFolder plus FixFilename of engine
  ''' name, a space, the search text and ".csh"; the list handler and btnDelete_Click rebuild the
  ''' same name, so the three must stay in step. An engine "Foo" and text "linux" give "Foo
  ''' linux.csh" before FixFilename.
  ''' </summary>
  Private Sub SaveHTML(ByVal strSearchText As String, ByVal oParseHTML As TorrentHarvester.CParseHTML)
    If oParseHTML.HTML = "" Then
    Else
      Try
        Dim strFilename As String
        strFilename = DesignerCacheFolder & g_oStrings.FixFilename(Engine.Name & " " & strSearchText & ".csh")
        oParseHTML.SaveToFile(strFilename, True)

        ' FindStringExact returns -1 when absent, so a repeated search text refreshes its file
        ' without adding a duplicate entry.
        If lstSearchText.FindStringExact(strSearchText) = -1 Then lstSearchText.Items.Add(strSearchText)
        ' Cleared first, so that reselecting the entry already selected still reloads its page.
        lstSearchText.SelectedIndex = -1
        lstSearchText.SelectedIndex = lstSearchText.FindStringExact(strSearchText)
      Catch ex As Exception
        ' If the file could not be created tell the user!
        MsgBox("Error saving HTML:" & vbNewLine & ex.Message)
        Return
      End Try
    End If
  End Sub

  Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
    Dim strError As String
    Dim strURL As String
    Dim strText As String
    Dim oParseHTML As CParseHTML

    ' Trimmed, so a text of only spaces is treated as empty and nothing is fetched.
    strText = txtSearchText.Text.Trim
    
    If Not Engine.IsAvailable Then
      ' Only getting here if the engine is login protected
      g_oCookies.Rescan()
      ' If the rescan finds a cookie, no page is fetched yet; the user has to click Add again.
      If Not Engine.IsAvailable Then MsgBox("You cannot add a new search page as this engine requires a login" & vbNewLine & _
                                            "and no login cookie was found for the specified domain", MsgBoxStyle.Critical, "Login Error")
    Else
      If strText <> "" Then
        Try
          ' The search text is turned into the engine's result-page address, which is then fetched
          ' with the login cookie when the engine has a login.
          strURL = Engine.PageURL(strText, 1, "")

          oParseHTML = New CParseHTML()
          If Engine.Login Is Nothing Then
            oParseHTML.GetPageHTML(strURL, "")
          Else
            oParseHTML.GetPageHTML(strURL, Engine.Login.Cookie)
          End If

          If oParseHTML.HTML = "" Then
            strError = "Error retireving (blank) " & strURL
            ' Jumping to Finished skips the btnTable update and only reports the error.
            GoTo Finished
          Else
            SaveHTML(strText, oParseHTML)
          End If
        Catch ex As Exception
          strError = "Error retireving " & strURL & vbNewLine & ex.Message
          GoTo Finished
        End Try
      End If
      btnTable.Enabled = (lstSearchText.Items.Count > 0)
Finished:
      ' strError is Nothing when no error occurred, and Visual Basic compares Nothing as equal to
      ' an empty string, so no box appears then.
      If strError <> "" Then MsgBox(strError)
    End If
  End Sub


  Private Sub txtSearchPage_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtSearchPage.Validating
    Try
      Engine.SearchPage = txtSearchPage.Text
    Catch ex As exception
      MsgBox(ex.ToString)
    End Try
  End Sub

  Private Sub txtDelimiterCharacter_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtDelimiterCharacter.Validating
    Try
      Engine.SearchDelimiter = txtDelimiterCharacter.Text
    Catch ex As exception
      MsgBox(ex.ToString)
    End Try
  End Sub

  ''' <summary>
  ''' Declared WithEvents so ScrapeFound from the open scrape dialog reaches
  ''' _frmSearchScrape_ScrapeFound.
  ''' </summary>
  Private WithEvents _frmSearchScrape As frmDesigner_Scrape

  Private Sub btnSearchScrape_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearchScrape.Click
    If Not Engine.IsAvailable Then
      ' Only getting here if the engine is login protected
      g_oCookies.Rescan()
      ' As in btnAdd_Click, a successful rescan only makes the next click open the scrape dialog.
      If Not Engine.IsAvailable Then MsgBox("You cannot perform a scrape as this engine requires a login" & vbNewLine & _
                                            "and no login cookie was found for the specified domain", MsgBoxStyle.Critical, "Login Error")
    Else
      Try
        _frmSearchScrape = New frmDesigner_Scrape
        With _frmSearchScrape
          .Engine = Engine
          .URL = ""
          .LookFor("textbox", "~~ST~~")
          .ShowDialog()
        End With
      Catch ex As Exception
        MsgBox(ex.ToString)
      End Try
    End If
  End Sub

  ''' <summary>
  ''' Builds the search page as URL, "?", data, plus " POST" for POST forms: "find.php", "q=~~ST~~"
  ''' and "POST" give "find.php?q=~~ST~~ POST". Setting Text from code raises no Validating, so
  ''' Engine.SearchPage is assigned here directly.
  ''' </summary>
  Private Sub _frmSearchScrape_ScrapeFound(ByVal strURL As String, ByVal strData As String, ByVal strType As String) Handles _frmSearchScrape.ScrapeFound
    txtSearchPage.Text = strURL & "?" & strData & IIf(strType = "POST", " POST", "").ToString
    Engine.SearchPage = txtSearchPage.Text
  End Sub

  Private Sub lstSearchText_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstSearchText.SelectedIndexChanged
    Dim strSearchText As String
    Dim strFilename As String

    ' With no selection, Delete is disabled and ParseHTML is cleared, which makes the transforms
    ' dialog warn about missing test data.
    btnDelete.Enabled = Not lstSearchText.SelectedIndex = -1
    If lstSearchText.SelectedIndex = -1 Then
      ParseHTML = Nothing
    Else
      strSearchText = lstSearchText.Items(lstSearchText.SelectedIndex).ToString

      Try
        strFilename = DesignerCacheFolder & g_oStrings.FixFilename(Engine.Name & " " & strSearchText & ".csh")
        ' Pages are cleared before adding, so the engine holds only the selected cached page, the
        ' one btnTable_Click reads as Pages(1).
        Engine.Pages = Nothing
        Engine.AddPage(strFilename)
        ParseHTML = New CParseHTML()
        ParseHTML.LoadFromFile(strFilename, True)
        btnTable.Enabled = True
      Catch ex As Exception
        MsgBox(ex.ToString)
        ' A failed load leaves ParseHTML empty rather than holding the previous page.
        ParseHTML = Nothing
      End Try
    End If
  End Sub

  Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
    Close()
  End Sub


  Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelete.Click
    Dim strSearchText As String
    Dim strFilename As String

    If lstSearchText.SelectedIndex <> -1 Then
      strSearchText = lstSearchText.SelectedItem.ToString
      strFilename = DesignerCacheFolder & g_oStrings.FixFilename(Engine.Name & " " & strSearchText & ".csh")
      ' The cached file goes first; File.Delete raises no error when the file is already missing.
      System.IO.File.Delete(strFilename)
      ' Removing the selected entry changes the selection and fires SelectedIndexChanged; the
      ' first remaining entry is then selected and loaded.
      lstSearchText.Items.RemoveAt(lstSearchText.SelectedIndex)
      btnTable.Enabled = (lstSearchText.Items.Count > 0)
      If lstSearchText.Items.Count Then lstSearchText.SelectedIndex = 0
    End If
  End Sub

  ''' <summary>
  ''' Raised after each successful save, from both the Save button and the Yes answer on closing.
  ''' </summary>
  Public Event EngineChanged(ByVal oEngine As CEngine)

  Private Sub SetLoginEnabledState()
    ' Whether the engine is available or not, Add and the search text box end up disabled; only
    ' pnlSearchPage depends on availability.
    If Engine.IsAvailable Then
      pnlSearchPage.Enabled = False
      btnAdd.Enabled = False
      txtSearchText.Enabled = False
    Else
      pnlSearchPage.Enabled = True
      btnAdd.Enabled = False
      txtSearchText.Enabled = False
    End If
  End Sub


  Private Sub btnBrowseFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowseFolder.Click
    With New frmCookies()
      .ShowAll = True
      .ShowDialog()
    End With
  End Sub

  Private Sub btnCategories_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCategories.Click
    With New frmDesigner_Categories
      .Engine = Engine
      .ShowDialog()
    End With
    ' The categories dialog edits Engine directly, so the box is refreshed from it afterwards.
    txtCategories.Text = Engine.Category
  End Sub

  Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
    ShowHelp("EngineDesigner")
  End Sub
End Class
