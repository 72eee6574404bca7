' Runs the main search window, fanning one query out to the engines ticked in the current category
' and showing the results as they stream in. CMultiSearch raises status events for engines, pages
' and files on a callback thread. Those handlers record pages and files in the shared Files and
' Pages collections, filter each file through AddFile, and refresh the counters in the engines
' list. The handlers lock lvwEngines, as do the UI-thread methods that rebuild that list. Changing
' the category, columns or filters replays the stored files through AddFile, so no new download is
' needed to re-filter.
Imports System.ComponentModel

Public Class frmTorrentHarvester
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

#Region " Multi-Searching "

    ''' <summary>
    ''' WithEvents wiring means each new CMultiSearch assigned in btnSearch_Click gets these
    ''' handlers, and assigning Nothing on close detaches them.
    ''' </summary>
    Private WithEvents _oMultiSearch As CMultiSearch
    ''' <summary>
    ''' Setting Searching to False re-enables the controls and writes the final "Finished..."
    ''' summary to the status bar.
    ''' </summary>
    Private Sub _oMultiSearch_Finished() Handles _oMultiSearch.Finished
        '''''''''''''''''''''''''''''''''''''''''
        ' Called from an AsyncCallBack thread
        '''''''''''''''''''''''''''''''''''''''''

        Searching = False
    End Sub
    Private Sub _oMultiSearch_EngineStatusChanged(ByVal oEngine As CEngine) Handles _oMultiSearch.EngineStatusChanged
        '''''''''''''''''''''''''''''''''''''''''
        ' Called from an AsyncCallBack thread
        '''''''''''''''''''''''''''''''''''''''''

        SyncLock Me.lvwEngines
            ' EngineItem returns Nothing when the engine has no row, for example when it is
            ' outside the current category, so the row update is skipped.
            Dim item As ListViewItem = Me.EngineItem(oEngine)
            If Not item Is Nothing Then
                With item
                    .SubItems(1).Text = oEngine.StatusString
                    .ImageIndex = oEngine.ImageIndex
                End With
            End If
        End SyncLock
    End Sub
    ''' <summary>
    ''' Found counts every file received, including those later filtered out, because Files.Add runs
    ''' before AddFile filters. For example, 12 files of which 3 fail the filter gives "Found: 12
    ''' Filtered Out: 3 Pages: 2" once two pages have been seen.
    ''' </summary>
    Private ReadOnly Property SearchResultsString() As String
        Get
            Return "Found: " & Files.Count.ToString & _
                    " Filtered Out: " & Me.DiscardedCount.ToString & _
                    " Pages: " & Pages.Count.ToString
        End Get
    End Property
    Private Sub _oMultiSearch_FileStatusChanged(ByVal oFile As CFile) Handles _oMultiSearch.FileStatusChanged
        '''''''''''''''''''''''''''''''''''''''''
        ' Called from an AsyncCallBack thread
        '''''''''''''''''''''''''''''''''''''''''

        SyncLock Me.lvwEngines
            ' The file is stored before filtering so that RepopulateFiles can re-evaluate it later
            ' against changed filters or columns.
            Files.Add(oFile)

            ' AddFile either shows the file or bumps the three discard counters, and the page and
            ' engine cells updated below then reflect that result.
            Me.AddFile(oFile)
            Me.Status("Searching...  " & Me.SearchResultsString)

            Dim itmEngine As ListViewItem = EngineItem(oFile.Page.Engine)
            If Not itmEngine Is Nothing Then
                ' Page rows exist only while the engine is expanded, so the page's Results and
                ' Filtered cells are touched only then.
                If oFile.Page.Engine.Expanded Then
                    With Me.PageItem(oFile.Page)
                        .SubItems(3).Text = oFile.Page.Files.Count.ToString
                        .SubItems(4).Text = oFile.Page.DiscardedCount.ToString
                    End With
                End If
                ' Sub-items 3 and 4 are the Results and Filtered columns built by
                ' PopulateStatusColumns.
                With itmEngine
                    .SubItems(3).Text = oFile.Page.Engine.Files.Count.ToString
                    .SubItems(4).Text = oFile.Page.Engine.DiscardedCount.ToString
                End With
            End If
        End SyncLock

    End Sub
    Private Sub _oMultiSearch_PageStatusChanged(ByVal oPage As CPage) Handles _oMultiSearch.PageStatusChanged
        '''''''''''''''''''''''''''''''''''''''''
        ' Called from an AsyncCallBack thread
        '''''''''''''''''''''''''''''''''''''''''

        SyncLock Me.lvwEngines
            ' A page is recorded and given a row only when it first reports downloading. Every
            ' later status change just rewrites its Status cell.
            If oPage.Status = CPage.EPageStatus.psDownloading Then
                ' Pages is a VB Collection keyed by the page key, so each page must reach the
                ' downloading state once per search.
                Pages.Add(oPage, oPage.Key)
                Dim itmEngine As ListViewItem = Me.EngineItem(oPage.Engine)
                If Not itmEngine Is Nothing Then
                    If oPage.Engine.Expanded Then
                        Dim itmPage As New ListViewItem
                        With itmPage
                            .Text = oPage.URL
                            .SubItems.Add(oPage.StatusString)
                            .SubItems.Add("")
                            .SubItems.Add("")
                            .SubItems.Add("")
                            .Tag = oPage
                            .ForeColor = Color.Cyan
                        End With
                        ' Page rows sit directly below their engine row. With the engine at row 4,
                        ' a page whose Index is 1 is inserted at row 5, matching the position
                        ' AddPages uses.
                        Me.lvwEngines.Items.Insert(itmEngine.Index + oPage.Index, itmPage)
                    End If
                    ' Sub-item 2 is the Pages column, refreshed even when the engine is collapsed.
                    itmEngine.SubItems(2).Text = oPage.Engine.Pages.Count.ToString
                End If
                Me.Status("Searching...  " & Me.SearchResultsString)
            Else
                If oPage.Engine.Expanded Then
                    ' Any page that got past the downloading branch of an expanded engine has a
                    ' row here, found by reference through PageItem.
                    Me.PageItem(oPage).SubItems(1).Text = oPage.StatusString
                End If
            End If
        End SyncLock
    End Sub
#End Region

    ''' <summary>
    ''' Form-wide count of filtered-out files for the current search. It is reset by ClearSearch and
    ''' RepopulateFiles and read by SearchResultsString.
    ''' </summary>
    Private DiscardedCount As Integer
    Private Sub Status(ByVal strStatus As String)
        ' Panel 0 carries the search progress text, and panel 1 is filled once on load.
        Me.sbrStatus.Panels(0).Text = strStatus
    End Sub
    ''' <summary>
    ''' Adds a result row when the file passes the filters, otherwise counts it as discarded at
    ''' page, engine and form level. It is used both for live results and for replaying Files in
    ''' RepopulateFiles.
    ''' </summary>
    Private Sub AddFile(ByVal oFile As CFile)
        ' A -1 count is turned into 0 before any counting, so the first discard yields 1 and the
        ' engines list shows 0 rather than -1 for a page with no discards.
        If oFile.Page.DiscardedCount = -1 Then oFile.Page.DiscardedCount = 0
        If oFile.Page.Engine.DiscardedCount = -1 Then oFile.Page.Engine.DiscardedCount = 0

        If oFile.Matches() Then
            Dim itm As New ListViewItem
            With itm
                ' Column 0 is always the title. The remaining cells follow CategoryColumns in the
                ' same order PopulateSearchColumns creates the list columns, so the two must stay
                ' in step.
                .Text = oFile("Title")
                For Each col As CColumn In g_oSettings.CategoryColumns
                    ' The "Engine" column is filled from the engine's name rather than from a
                    ' field of the file.
                    If col.Name = "Engine" Then
                        .SubItems.Add(oFile.Page.Engine.Name)
                    Else
                        .SubItems.Add(oFile(col.Name))
                    End If
                Next
                ' The file is kept in Tag so selection, tooltips and context-menu actions can
                ' reach it from the row.
                .Tag = oFile
            End With
            Me.lvwSearch.Items.Add(itm)
        Else
            oFile.Page.DiscardedCount += 1
            oFile.Page.Engine.DiscardedCount += 1
            DiscardedCount += 1
        End If
    End Sub

#Region " ContextMenu Item Manipulation "

    ''' <summary>
    ''' Inserts the engine's own menu entries at positions 0, 1, 2 and so on, ahead of the fixed
    ''' items at the bottom of mnuSearch. lvwSearch_SelectedIndexChanged strips them again by
    ''' keeping only the last three items.
    ''' </summary>
    Private Sub CreateMenu(ByVal oEngine As CEngine)
        Dim i As Integer = 0
        For Each oMenu As CMenu In oEngine.Menus
            Dim newMenu As New MenuItem(oMenu.Name)
            mnuSearch.MenuItems.Add(i, newMenu)
            ' All inserted items share MenuClicked, which works out the chosen action from the
            ' item's position.
            AddHandler newMenu.Click, AddressOf MenuClicked
            i = i + 1
        Next
    End Sub
    Private Sub mnuSearch_BrowseHomePage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSearch_BrowseHomePage.Click
        ' _oSelectedFile is set whenever the context menu is attached, because the menu is only
        ' assigned while a row is selected.
        modGlobal.LaunchBrowser(_oSelectedFile.Page.Engine.HomePage)
    End Sub
    Private Sub mnuSearch_BrowseSearchPage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSearch_BrowseSearchPage.Click
        modGlobal.LaunchBrowser(_oSelectedFile.Page.URL)
    End Sub
    Private Sub MenuClicked(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim itm As MenuItem = CType(sender, MenuItem)
            ' Menu positions start at 0 while Menus is indexed from 1, so the item at position 0
            ' runs Menus(1). This holds only because CreateMenu inserts the engine entries in
            ' order at the top.
            Dim oMenu As CMenu = Me._oSelectedFile.Page.Engine.Menus(itm.Index + 1)
            oMenu.Perform(Me._oSelectedFile)
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' The file behind the first selected search row, or Nothing when nothing is selected. The
    ''' context-menu handlers act on it.
    ''' </summary>
    Private _oSelectedFile As CFile
    Private Sub lvwSearch_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvwSearch.SelectedIndexChanged
        Try
            ' mnuSearch keeps three fixed items at its end, and anything above them came from an
            ' earlier CreateMenu call.
            While mnuSearch.MenuItems.Count > 3
                mnuSearch.MenuItems.RemoveAt(0)
            End While
            If Me.lvwSearch.SelectedIndices.Count = 0 Then
                Me._oSelectedFile = Nothing
                ' With no selection the context menu is detached, so its handlers never run
                ' without a file.
                Me.lvwSearch.ContextMenu = Nothing
            Else
                Me._oSelectedFile = CType(Me.lvwSearch.SelectedItems(0).Tag, CFile)
                Me.CreateMenu(Me._oSelectedFile.Page.Engine)
                Me.lvwSearch.ContextMenu = mnuSearch
            End If
        Catch
        End Try
    End Sub

    Private Sub lvwEngines_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvwEngines.SelectedIndexChanged
        EnableEngineMenuOptions()
    End Sub
    ''' <summary>
    ''' Shows or hides the engine-list menu items for the first selected row, which is either an
    ''' engine row or a page row. Nothing changes when no row is selected.
    ''' </summary>
    Private Sub EnableEngineMenuOptions()
        If Me.lvwEngines.SelectedIndices.Count <> 0 Then
            Dim itm As ListViewItem = Me.lvwEngines.SelectedItems(0)
            Dim oEngine As CEngine
            If TypeOf itm.Tag Is CEngine Then
                oEngine = CType(itm.Tag, CEngine)
                Me.mnuEngines_PageErrorDetails.Visible = False
                Me.mnuEngines_BrowseSearchPage.Visible = False
            ElseIf TypeOf itm.Tag Is CPage Then
                Dim oPage As CPage = CType(itm.Tag, CPage)
                oEngine = oPage.Engine
                ' Error details are offered only for a page whose ErrorMessage is non-empty.
                Me.mnuEngines_PageErrorDetails.Visible = (oPage.ErrorMessage <> "")
                Me.mnuEngines_BrowseSearchPage.Visible = True
            End If
            ' Login and registration links only make sense for engines that define a Login.
            Me.mnuEngines_BrowseLoginPage.Visible = (Not oEngine.Login Is Nothing)
            Me.mnuEngines_BrowseRegistrationPage.Visible = (Not oEngine.Login Is Nothing)
            ' Expand and Collapse are mutually exclusive, which the mnuEngines_Expand_Click
            ' comment relies on.
            Me.mnuEngines_Expand.Enabled = Not oEngine.Expanded
            Me.mnuEngines_Collapse.Enabled = oEngine.Expanded
        End If
    End Sub

#End Region

#Region " Sorting of Search Results "

    Private Sub lvwSearch_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lvwSearch.ColumnClick
        Try
            ' Static locals keep the sort state between clicks. Clicking the same column flips the
            ' order, and clicking another column starts over with True.
            Static bSortOrder As Boolean
            ' Starting at Integer.MaxValue ensures the first click never matches a real column
            ' index.
            Static iSortColumn As Integer = Integer.MaxValue
            If e.Column = iSortColumn Then
                bSortOrder = Not (bSortOrder)
            Else
                bSortOrder = True
                iSortColumn = e.Column
            End If
            ' Assigning ListViewItemSorter makes the ListView sort immediately with the new
            ' comparer.
            Me.lvwSearch.ListViewItemSorter = New ListViewItemComparer(e.Column, bSortOrder)
        Catch
        End Try
    End Sub

#End Region

    Private Sub frmTorrentHarvester_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Try
            ' The static flag limits the focus call to the first activation, so switching back to
            ' the window does not move the caret.
            Static s_bActivated As Boolean
            If Not s_bActivated Then
                s_bActivated = True
                Me.txtSearch.Focus()
            End If
        Catch
        End Try
    End Sub
    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        Try
            ' The button toggles: while searching it halts the search, otherwise it starts one.
            ' Searching is read from the button's image index.
            If Me.Searching Then
                Me._oMultiSearch.Halt()
                Me.Searching = False
            Else
                ' A query needs at least two non-blank characters. For example, " a " trims to
                ' length 1 and is ignored.
                If Me.txtSearch.Text.Trim.Length > 1 Then
                    ' A fresh CMultiSearch per search, created before ClearSearch, so the event
                    ' handlers now follow the new instance.
                    Me._oMultiSearch = New CMultiSearch(Me)

                    ClearSearch()
                    Me.Searching = True

                    Dim oEngineList As New Collection
                    Dim oEngine As CEngine
                    For Each oEngine In modGlobal.g_oSettings.CategoryEngines
                        ' Only engines ticked in the engines list (IsCurrent) within the current
                        ' category are searched. The collection is keyed by engine name.
                        If oEngine.IsCurrent Then oEngineList.Add(oEngine, oEngine.Name)
                    Next
                    ' The query is sent trimmed and lower-cased.
                    Me._oMultiSearch.Start(oEngineList, Me.txtSearch.Text.Trim.ToLower)
                End If
            End If
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Resets all per-search state: counters, the Files and Pages collections, every engine's state
    ''' via Init, the result rows, the engine rows, the selection and the status text.
    ''' </summary>
    Private Sub ClearSearch()
        Me.DiscardedCount = 0
        Files = New Collection
        Pages = New Collection
        Dim oEngine As CEngine
        ' Every engine is reset, not just those in the current category, so switching category
        ' later shows no stale counts.
        For Each oEngine In modGlobal.Engines
            oEngine.Init()
        Next
        lvwSearch.Items.Clear()
        Me.PopulateEngines()
        Me._oSelectedFile = Nothing
        Me.lvwSearch.ContextMenu = Nothing
        Me.Status("")
    End Sub
    ''' <summary>
    ''' The search button's image index doubles as the running flag, with 1 meaning a search is in
    ''' progress. The setter locks out settings, engine edits, category and query changes while a
    ''' search runs.
    ''' </summary>
    Private Property Searching() As Boolean
        Get
            Return (Me.btnSearch.ImageIndex = 1)
        End Get
        Set(ByVal Value As Boolean)
            Me.cboCategory.Enabled = Not Value
            Me.mnuMain_Edit_ClearSearchResults.Enabled = Not Value
            Me.mnuMain_Edit_CookieFolder.Enabled = Not Value
            Me.mnuMain_Help_Update.Enabled = Not Value
            Me.mnuEngines_AddEngine.Enabled = Not Value
            Me.mnuEngines_RemoveEngine.Enabled = Not Value
            Me.mnuEngines_EditEngine.Enabled = Not Value
            Me.mnuMain_Edit_Settings.Enabled = Not Value
            Me.mnuMain_Edit_Columns.Enabled = Not Value
            Me.txtSearch.Enabled = Not Value
            If Value Then
                Me.Status("Searching...")
                Me.btnSearch.ImageIndex = 1
            Else
                ' Called with False both when the user halts and when CMultiSearch reports
                ' Finished, so the summary always reflects the counts at that moment.
                Me.Status("Finished...  " & Me.SearchResultsString)
                Me.btnSearch.ImageIndex = 0
                Me.txtSearch.Focus()
            End If
        End Set
    End Property

#Region " Column Resize "

    ''' <summary>
    ''' Sets the list's single tooltip to the text of the file under the mouse, or clears it when no
    ''' row is there, tooltips are off, or anything fails.
    ''' </summary>
    Private Sub ResetTooltip(ByVal x As Integer, ByVal y As Integer)
        Try
            If g_oSettings.ShowTooltips Then
                Dim itm As ListViewItem = Me.lvwSearch.GetItemAt(x, y)
                If itm Is Nothing Then
                    ttpSearch.SetToolTip(lvwSearch, "")
                Else
                    ' Every search row's Tag holds a CFile, as set in AddFile.
                    ttpSearch.SetToolTip(Me.lvwSearch, CType(itm.Tag, CFile).ToolTip)
                End If
            Else
                ttpSearch.SetToolTip(Me.lvwSearch, "")
            End If
        Catch
            ttpSearch.SetToolTip(Me.lvwSearch, "")
        End Try
    End Sub
    Private Sub lvwSearch_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lvwSearch.MouseMove
        Try
            ResetTooltip(e.X, e.Y)
        Catch
        End Try
    End Sub
    Private Sub lvwSearch_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lvwSearch.MouseWheel
        Try
            ResetTooltip(e.X, e.Y)
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Copies each user-resized column width back into its CColumn so the widths are saved on
    ''' close. The title column then gets the leftover width. For example, a list 800 wide with
    ''' columns of 150 and 100 gives a title width of 800 - 250 - 25 = 525.
    ''' </summary>
    Private Sub ResizeSearchColumns()
        Try
            Dim iWidth As Integer

            '---------------------------------------------------------
            ' Calculate size of all but the first column
            '---------------------------------------------------------
            Dim iCol As Integer = 1
            iWidth = 0
            Dim col As CColumn
            For Each col In g_oSettings.CategoryColumns
                ' List column iCol corresponds to the iCol-th category column, because column 0 is
                ' the title.
                col.Width = Me.lvwSearch.Columns(iCol).Width
                iWidth += col.Width
                iCol += 1
            Next

            iWidth = Me.lvwSearch.Width - iWidth - 25
            ' The width is only assigned when it differs, which avoids needless repaint and resize
            ' work.
            If Me.lvwSearch.Columns(0).Width <> iWidth Then Me.lvwSearch.Columns(0).Width = iWidth
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Gives column 0 of the engines list whatever width columns 1 to 4 and a 25-pixel margin leave
    ''' over.
    ''' </summary>
    Private Sub ResizeStatusColumns()
        Try
            Dim iWidth As Integer = Me.lvwEngines.Width - (Me.lvwEngines.Columns(1).Width + _
                                                           Me.lvwEngines.Columns(2).Width + _
                                                           Me.lvwEngines.Columns(3).Width + _
                                                           Me.lvwEngines.Columns(4).Width) - 25
            If Me.lvwEngines.Columns(0).Width <> iWidth Then Me.lvwEngines.Columns(0).Width = iWidth
        Catch
        End Try
    End Sub
    Private Sub lvwSearch_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvwSearch.Resize
        ResizeSearchColumns()
    End Sub
    Private Sub lvwEngines_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvwEngines.Resize
        ResizeStatusColumns()
    End Sub
    ''' <summary>
    ''' Last size seen in the Normal window state. It is saved on close so a maximised or minimised
    ''' size is never written.
    ''' </summary>
    Private FormSize As New Size
    Private Sub frmTorrentHarvester_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Try
            If Me.WindowState = FormWindowState.Normal Then Me.FormSize = Me.Size
            ' The search list's left offset is used as the uniform margin around and between
            ' controls.
            Dim iGap As Integer = Me.lvwSearch.Left
            Dim iWidth As Integer = Me.ClientSize.Width - (iGap * 2)
            ' Height leaves room for the search box row, three gaps and the status bar.
            Dim iHeight As Integer = Me.ClientSize.Height - Me.txtSearch.Height - _
                                        (iGap * 3) - Me.sbrStatus.Height

            ' The search box takes whatever the row leaves after the four buttons and the combo
            ' box, each with a gap.
            Me.txtSearch.Width = iWidth - Me.btnSearch.Width - iGap - Me.cboCategory.Width - iGap - Me.btnFilter.Width - iGap - Me.btnHelp.Width - iGap
            Me.lvwSearch.Size = New System.Drawing.Size(iWidth, iHeight)
            ' Both lists share one position and size, and the View menu decides which one is
            ' visible.
            Me.lvwEngines.Size = Me.lvwSearch.Size

            ' The controls are laid out left to right: search box, category, help, filter, then
            ' search button.
            Me.cboCategory.Left = Me.txtSearch.Left + Me.txtSearch.Width + iGap
            Me.btnHelp.Left = Me.cboCategory.Left + Me.cboCategory.Width + iGap
            Me.btnFilter.Left = Me.btnHelp.Left + Me.btnHelp.Width + iGap
            Me.btnSearch.Left = Me.btnFilter.Left + Me.btnFilter.Width + iGap
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Stops any running search, then saves window geometry and the current search-column widths
    ''' into the settings.
    ''' </summary>
    Private Sub frmTorrentHarvester_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Try
            If Not Me._oMultiSearch Is Nothing Then
                Me._oMultiSearch.Halt()
                Me._oMultiSearch = Nothing
            End If
            g_oSettings.WindowWidth = Me.FormSize.Width
            g_oSettings.WindowHeight = Me.FormSize.Height
            g_oSettings.WindowState = Me.WindowState

            ' Widths are copied here as in ResizeSearchColumns so a resize that never passed
            ' through that method is still saved.
            Dim iCol As Integer = 1
            Dim col As CColumn
            For Each col In g_oSettings.CategoryColumns
                col.Width = Me.lvwSearch.Columns(iCol).Width
                iCol += 1
            Next
            g_oSettings.SaveCategoryColumns()
        Catch
        End Try
    End Sub

#End Region

#Region " Engines List "

    Private Sub frmTorrentHarvester_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Panel 1 holds fixed version text, while panel 0 is used for search status.
        Me.sbrStatus.Panels(1).Text = "Version 0.7b (c) 2006 GarneZa"
        ' Set here, after the form's autoscaling, so the window opens at the saved size.
        Me.Size = New Size(g_oSettings.WindowWidth, g_oSettings.WindowHeight)
        Me.WindowState = g_oSettings.WindowState
        ' The ListFont setter applies g_oSettings.ListFont to both lists.
        Me.ListFont = g_oSettings.ListFont
        ' Categories come first because they set CurrentCategory, which decides CategoryColumns
        ' and CategoryEngines used by the next calls.
        Me.PopulateCategories()
        Me.PopulateSearchColumns()
        Me.PopulateStatusColumns()
        Me.PopulateEngines()

        If g_bFirstRun = True Then ShowHelp("WelcomeToTorrentHarvester")
    End Sub
    ''' <summary>
    ''' Rebuilds the search-list columns as Title followed by each category column, sizing Title to
    ''' fill the rest of the list width less a 25-pixel margin.
    ''' </summary>
    Private Sub PopulateSearchColumns()
        SyncLock Me.lvwEngines
            '---------------------------------------------------------
            ' Calculate size of all but the first column
            '---------------------------------------------------------
            Dim iWidth As Integer = 0
            Dim col As CColumn
            For Each col In g_oSettings.CategoryColumns
                iWidth += col.Width
            Next

            With Me.lvwSearch.Columns
                .Clear()
                .Add("Title", Me.lvwSearch.Width - iWidth - 25, HorizontalAlignment.Left)
                For Each col In g_oSettings.CategoryColumns
                    .Add(col.Name, col.Width, col.Alignment)
                Next
            End With
        End SyncLock

    End Sub
    ''' <summary>
    ''' The fixed columns are Name, Status, Pages, Results and Filtered. Name gets the list width
    ''' minus 225, the sum 75 + 42 + 47 + 61, and minus a further 25.
    ''' </summary>
    Private Sub PopulateStatusColumns()
        Me.bFireEvents = False
        With Me.lvwEngines.Columns
            .Clear()
            .Add("", Me.lvwEngines.Width - 225 - 25, HorizontalAlignment.Left)
            .Add("Status", 75, HorizontalAlignment.Center)
            .Add("Pages", 42, HorizontalAlignment.Right)
            .Add("Results", 47, HorizontalAlignment.Right)
            .Add("Filtered", 61, HorizontalAlignment.Right)
        End With
        Me.bFireEvents = True
    End Sub
    ''' <summary>
    ''' When False, the category and item-check handlers ignore events raised while lists are being
    ''' filled from code.
    ''' </summary>
    Dim bFireEvents As Boolean = True
    ''' <summary>
    ''' Fills the category box with a leading empty entry plus every distinct category of all
    ''' engines, then reselects the saved category.
    ''' </summary>
    Private Sub PopulateCategories()
        Me.bFireEvents = False
        Me.cboCategory.Items.Clear()
        cboCategory.Items.Add("")
        For Each oEngine As CEngine In Engines
            Dim astrCategory() As String = oEngine.Categories
            Dim i As Integer
            For i = 0 To astrCategory.Length - 1
                Dim strCategory As String = astrCategory(i)
                ' FindStringExact returns -1 for an unseen category, so each category is added
                ' once however many engines share it.
                If Me.cboCategory.FindStringExact(strCategory) = -1 Then
                    Me.cboCategory.Items.Add(strCategory)
                End If
            Next
        Next
        Dim iIndex As Integer = Me.cboCategory.FindStringExact(g_oSettings.CurrentCategory)
        ' An unknown saved category falls back to index 0, the empty entry.
        If iIndex = -1 Then iIndex = 0
        ' This selection fires SelectedIndexChanged, which bFireEvents suppresses so columns and
        ' files are not rebuilt mid-load.
        Me.cboCategory.SelectedIndex = iIndex
        Me.bFireEvents = True
    End Sub
    Private Sub cboCategory_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboCategory.SelectedIndexChanged
        If bFireEvents Then
            ' The setting is saved first because PopulateSearchColumns and AddFile both read the
            ' category's columns.
            g_oSettings.CurrentCategory = Me.cboCategory.Text
            PopulateSearchColumns()
            Me.RepopulateFiles()
        End If
    End Sub
    Private Sub lvwSearch_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvwSearch.MouseEnter
        ' Re-fitting on enter and leave picks up column widths the user dragged, which Resize
        ' alone does not report.
        Me.ResizeSearchColumns()

    End Sub
    Private Sub lvwSearch_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvwSearch.MouseLeave
        Me.ResizeSearchColumns()

    End Sub
    Private Sub lvwEngines_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvwEngines.MouseEnter
        Me.ResizeStatusColumns()
    End Sub
    Private Sub lvwEngines_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvwEngines.MouseLeave
        Me.ResizeStatusColumns()
    End Sub
    ''' <summary>
    ''' Rebuilds the engines list for the current category: one row per engine with status, pages,
    ''' results and filtered counts, followed by page rows for expanded engines. bFireEvents is off
    ''' so setting Checked does not run the ItemCheck logic.
    ''' </summary>
    Private Sub PopulateEngines()
        Me.bFireEvents = False
        SyncLock Me.lvwEngines
            Me.lvwEngines.BeginUpdate()
            Me.lvwEngines.Items.Clear()
            For Each oEngine As CEngine In g_oSettings.CategoryEngines
                Dim itm As New ListViewItem
                With itm
                    .Text = oEngine.Name
                    .SubItems.Add(oEngine.StatusString)
                    ' Pages and Files are Nothing until a search touches the engine, and the cells
                    ' are then left blank rather than showing zero.
                    If oEngine.Pages Is Nothing Then
                        .SubItems.Add("")
                        .SubItems.Add("")
                        .SubItems.Add("")
                    Else
                        .SubItems.Add(oEngine.Pages.Count.ToString)
                        If oEngine.Files Is Nothing Then
                            .SubItems.Add("")
                            .SubItems.Add("")
                        Else
                            .SubItems.Add(oEngine.Files.Count.ToString)
                            .SubItems.Add(oEngine.DiscardedCount.ToString)
                        End If
                    End If
                    .ImageIndex = oEngine.ImageIndex
                    .UseItemStyleForSubItems = True
                    .Tag = oEngine
                    ' The tick mirrors IsCurrent, which decides whether btnSearch_Click includes
                    ' the engine.
                    .Checked = oEngine.IsCurrent
                    ' Engines that are not available are greyed out, and RecolourEngines keeps
                    ' this up to date after a cookie rescan.
                    If Not oEngine.IsAvailable Then .ForeColor = Color.DimGray
                End With
                Me.lvwEngines.Items.Add(itm)
                ' The engine row is added before its pages so its Index is final when AddPages
                ' computes insert positions.
                AddPages(itm, oEngine)
            Next
            Me.lvwEngines.EndUpdate()
        End SyncLock
        Me.bFireEvents = True
    End Sub
    ''' <summary>
    ''' Inserts one cyan row per page directly beneath the engine row, only for an expanded engine
    ''' that has pages. Page rows leave the Pages cell blank.
    ''' </summary>
    Private Sub AddPages(ByVal itemEngine As ListViewItem, ByVal oEngine As CEngine)
        If oEngine.Expanded AndAlso Not oEngine.Pages Is Nothing Then
            For Each oPage As CPage In oEngine.Pages
                Dim itm As New ListViewItem
                With itm
                    .Text = oPage.URL
                    .SubItems.Add(oPage.StatusString)
                    .SubItems.Add("")
                    If oPage.Files Is Nothing Then
                        .SubItems.Add("")
                        .SubItems.Add("")
                    Else
                        .SubItems.Add(oPage.Files.Count.ToString)
                        .SubItems.Add(oPage.DiscardedCount.ToString)
                    End If
                    .ForeColor = Color.Cyan
                    .Tag = oPage
                End With
                Me.lvwEngines.Items.Insert(itemEngine.Index + oPage.Index, itm)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Removes as many rows under the engine row as the engine has pages. This relies on the page
    ''' rows sitting contiguously below it, and on Expanded already being False, as
    ''' mnuEngines_Collapse_Click ensures.
    ''' </summary>
    Private Sub RemovePages(ByVal itemEngine As ListViewItem, ByVal oEngine As CEngine)
        If Not oEngine.Expanded AndAlso Not oEngine.Pages Is Nothing Then
            For Each oPage As CPage In oEngine.Pages
                ' The index stays at engine+1 because each removal shifts the next page row up
                ' into that slot.
                Me.lvwEngines.Items.RemoveAt(itemEngine.Index + 1)
            Next
        End If
    End Sub
    Private Sub lvwEngines_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles lvwEngines.ItemCheck
        Dim chk As System.Windows.Forms.CheckState = e.NewValue
        Dim itm As ListViewItem = Me.lvwEngines.Items(e.Index)
        If Me.bFireEvents Then
            If TypeOf itm.Tag Is CEngine Then
                Dim oEngine As CEngine = CType(itm.Tag, CEngine)
                chk = e.NewValue
                ' Ticking an unavailable engine first rescans cookies, since a fresh login may
                ' have made it available. The tick is refused only if it is still unavailable.
                If (e.CurrentValue = CheckState.Unchecked AndAlso Not oEngine.IsAvailable) Then
                    g_oCookies.Rescan()
                    RecolourEngines()
                    If Not oEngine.IsAvailable Then
                        MsgBox("This engine requires the user to login to the web page via a browser" & vbCrLf & _
                               "so that Torrent Harvester can use the cookie to retrieve it's search." & vbCrLf & _
                               "No cookie was found for this engine in the folder specified in settings", _
                                MsgBoxStyle.ApplicationModal, "Engine Error")
                        chk = CheckState.Unchecked
                    End If
                End If
                ' IsCurrent changes only when the resulting state differs from the current one, so
                ' a refused tick leaves the engine unselected.
                If Not chk = e.CurrentValue Then oEngine.IsCurrent = (chk = CheckState.Checked)
                e.NewValue = chk
            ElseIf TypeOf itm.Tag Is CPage Then
                e.NewValue = e.CurrentValue '-- Disable checking for pages '
            End If
        Else
            '-- Swallow the events fired by populating the list '
        End If
    End Sub
    ''' <summary>
    ''' Mono applies the clicked state without the NewValue that ItemCheck set, so an engine whose
    ''' check was refused is unticked here.
    ''' </summary>
    Private Sub lvwEngines_ItemChecked(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs) Handles lvwEngines.ItemChecked
        If Me.bFireEvents AndAlso TypeOf e.Item.Tag Is CEngine AndAlso e.Item.Checked AndAlso Not CType(e.Item.Tag, CEngine).IsCurrent Then e.Item.Checked = False
    End Sub
    ''' <summary>
    ''' Resets each engine row's colour from IsAvailable, using the list's own fore colour for
    ''' available engines. Page rows keep their cyan.
    ''' </summary>
    Private Sub RecolourEngines()
        For Each itm As ListViewItem In Me.lvwEngines.Items
            If TypeOf itm.Tag Is CEngine Then
                Dim oEngine As CEngine = CType(itm.Tag, CEngine)
                If oEngine.IsAvailable Then
                    itm.ForeColor = Me.lvwEngines.ForeColor
                Else
                    itm.ForeColor = Color.DimGray
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Opens the designer for the engine of the selected row, or of the parent engine when a page
    ''' row is selected. The category list, columns and engine rows are rebuilt afterwards because
    ''' the edit may have changed them.
    ''' </summary>
    Private Sub mnuEngines_EditEngine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEngines_EditEngine.Click
        Dim itm As ListViewItem = Nothing
        If Me.lvwEngines.SelectedItems.Count > 0 Then itm = Me.lvwEngines.SelectedItems(0)
        Dim oEngine As CEngine
        If Not itm Is Nothing Then
            If TypeOf itm.Tag Is CEngine Then
                oEngine = CType(itm.Tag, CEngine)
            ElseIf TypeOf itm.Tag Is CPage Then
                oEngine = CType(itm.Tag, CPage).Engine
            End If
            If Not oEngine Is Nothing Then
                With New frmDesigner_Main
                    .Engine = oEngine
                    .ShowDialog()
                End With
                ' Columns are reset before PopulateCategories so the category's column set
                ' reflects the edited engine.
                g_oSettings.ResetColumns()
                PopulateCategories()
                PopulateEngines()
            End If
        End If
    End Sub
    Private Sub mnuEngines_AddEngine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEngines_AddEngine.Click
        Dim engine As CEngine
        ' An empty name, including a cancelled input box, does nothing.
        Dim strName As String = InputBox("Enter a name for the new Engine", "New Engine", "", -1, -1)
        If Not strName = "" Then
            Try
                ' A lookup that finds the name shows the duplicate message. A missing name makes
                ' the Collection lookup throw, and the Catch branch then creates the engine.
                engine = Engines(strName)
                MsgBox("An Engine with that name already exists, please choose another name", MsgBoxStyle.Exclamation, "Engine Name Error")
            Catch
                engine = New CEngine(strName)
                ' The engine is saved to disk under the engines folder as "Engine - <name>.xml",
                ' with the name made filename-safe, and tagged with the current category before it
                ' is registered.
                engine.SaveNew(modGlobal.EnginesFolder & "Engine - " & modGlobal.g_oStrings.FixFilename(strName) & ".xml", g_oSettings.CurrentCategory)
                ' Keyed by name, which is what the duplicate lookup above relies on.
                Engines.Add(engine, engine.Name)
                With New frmDesigner_Main
                    .Engine = engine
                    .ShowDialog()
                End With
                g_oSettings.ResetColumns()
                PopulateCategories()
                PopulateEngines()
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Deletes the engine of the selected row, or of the page row's parent, after a Yes
    ''' confirmation, then rebuilds categories and engine rows.
    ''' </summary>
    Private Sub mnuEngines_RemoveEngine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEngines_RemoveEngine.Click
        Dim itm As ListViewItem = Nothing
        If Me.lvwEngines.SelectedItems.Count > 0 Then itm = Me.lvwEngines.SelectedItems(0)
        Dim oEngine As CEngine
        If Not itm Is Nothing Then
            If TypeOf itm.Tag Is CEngine Then
                oEngine = CType(itm.Tag, CEngine)
            ElseIf TypeOf itm.Tag Is CPage Then
                oEngine = CType(itm.Tag, CPage).Engine
            End If
            If Not oEngine Is Nothing Then
                If MsgBox("Are you sure?", MsgBoxStyle.YesNo, "Delete Engine: " & oEngine.Name) = MsgBoxResult.Yes Then
                    oEngine.Delete()
                    PopulateCategories()
                    PopulateEngines()
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Rebuilding the rows re-reads each engine's availability after the cookie rescan.
    ''' </summary>
    Private Sub mnuEngines_RescanCookieFolder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuEngines_RescanCookieFolder.Click
        g_oCookies.Rescan()
        Me.PopulateEngines()
    End Sub
    Private Sub mnuMain_Edit_Settings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMain_Edit_Settings.Click
        With New frmSettings()
            .ShowDialog()
        End With
    End Sub
    ''' <summary>
    ''' The two View items act as a radio pair, switching which of the two overlapping lists is
    ''' shown.
    ''' </summary>
    Private Sub mnuMain_View_Search_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMain_View_Search.Click
        If Not Me.mnuMain_View_Search.Checked Then
            Me.mnuMain_View_Search.Checked = True
            Me.mnuMain_View_Engines.Checked = False
            Me.lvwSearch.Visible = True
            Me.lvwEngines.Visible = False
        End If
    End Sub
    Private Sub mnuMain_View_Engines_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMain_View_Engines.Click
        If Not Me.mnuMain_View_Engines.Checked Then
            Me.mnuMain_View_Search.Checked = False
            Me.mnuMain_View_Engines.Checked = True
            Me.lvwEngines.Visible = True
            Me.lvwSearch.Visible = False
        End If
    End Sub
    Private Sub mnuMain_File_Exit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMain_File_Exit.Click
        Me.Close()
    End Sub
    Private Sub mnuMain_File_Export_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMain_File_Export.Click

    End Sub
    ''' <summary>
    ''' After the column dialog, the column set may differ, so the columns are rebuilt and the
    ''' stored files re-added so each row's cells line up with the new columns.
    ''' </summary>
    Private Sub mnuMain_Edit_Columns_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMain_Edit_Columns.Click
        With New frmColumns()
            .ShowDialog()
        End With
        PopulateCategories()
        PopulateSearchColumns()
        RepopulateFiles()
    End Sub
    ''' <summary>
    ''' WithEvents is needed so EnginesUpdated raised by the dialog reaches the handler below.
    ''' </summary>
    Dim WithEvents _frmUpdate As frmUpdate
    Private Sub mnuMain_Help_Update_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMain_Help_Update.Click
        Me._frmUpdate = New frmUpdate()
        Me._frmUpdate.ShowDialog()
    End Sub
    ''' <summary>
    ''' After an engine update, the splash dialog is shown, engine and column definitions are
    ''' re-read, cookies are rescanned, and categories, columns and engine rows are rebuilt.
    ''' </summary>
    Private Sub _frmUpdate_EnginesUpdated() Handles _frmUpdate.EnginesUpdated
        With New frmSplash()
            .ShowDialog()
        End With
        g_oSettings.ReadCurrentEngines() '-- Update the col schema for each engine '
        g_oCookies.Rescan()
        PopulateCategories()
        PopulateSearchColumns()
        PopulateEngines()
    End Sub
    ''' <summary>
    ''' Re-filters every stored file without downloading again. Discard counts on all engines and
    ''' pages and on the form are zeroed, then each file goes back through AddFile. If, say, a new
    ''' filter rejects 5 of 20 files, the list ends with 15 rows and "Filtered Out: 5".
    ''' </summary>
    Private Sub RepopulateFiles()
        Dim curCursor As Cursor = Me.Cursor
        Me.Cursor = Cursors.WaitCursor
        Me.lvwSearch.BeginUpdate()

        Dim oEngine As CEngine
        For Each oEngine In Engines
            ' Counters are set to 0 rather than -1 so engines and pages without files still show 0
            ' after a re-filter.
            oEngine.DiscardedCount = 0
        Next
        Dim oPage As CPage
        For Each oPage In Pages
            oPage.DiscardedCount = 0
        Next
        Me.DiscardedCount = 0
        Me.lvwSearch.Items.Clear()
        Dim oFile As CFile
        For Each oFile In Files
            AddFile(oFile)
        Next
        Me.lvwSearch.EndUpdate()
        ' The engine rows are rebuilt so their Results and Filtered cells show the recomputed
        ' counts.
        Me.PopulateEngines()
        Me.Status("Finished...  " & Me.SearchResultsString)

        Me.Cursor = curCursor
    End Sub

    ''' <summary>
    ''' Shows the stored error text of a selected page row. The menu item is only visible when that
    ''' text is non-empty.
    ''' </summary>
    Private Sub mnuEngines_PageErrorDetails_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEngines_PageErrorDetails.Click
        Dim itm As ListViewItem = Nothing
        If Me.lvwEngines.SelectedItems.Count > 0 Then itm = Me.lvwEngines.SelectedItems(0)
        If Not itm Is Nothing AndAlso TypeOf itm.Tag Is CPage Then
            Dim oPage As CPage = CType(itm.Tag, CPage)
            MsgBox(oPage.ErrorMessage, MsgBoxStyle.Information, "Error Details")
        End If
    End Sub
#End Region

#Region " Filtering "

    ''' <summary>
    ''' Holds the filter dialog only while it is open, so its FiltersChanged event can re-filter
    ''' results live. It is cleared afterwards, which unhooks the handler.
    ''' </summary>
    Dim WithEvents _frmFilters As frmFilters
    Private Sub FilterDialog()
        Me._frmFilters = New frmFilters
        With Me._frmFilters
            .ShowDialog()
        End With
        Me._frmFilters = Nothing
    End Sub
    Private Sub mnuMain_Edit_Filter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMain_Edit_Filter.Click
        FilterDialog()
    End Sub
    Private Sub _frmFilters_FiltersChanged() Handles _frmFilters.FiltersChanged
        Me.RepopulateFiles()
    End Sub
#End Region

#Region " Expand/Collapse Engines "

    ''' <summary>
    ''' Marks every engine expanded, then rebuilds the rows so each engine's pages appear, and
    ''' refreshes Expand and Collapse.
    ''' </summary>
    Private Sub mnuEngines_ExpandAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEngines_ExpandAll.Click
        SyncLock Me.lvwEngines
            For Each oEngine As CEngine In Engines
                oEngine.Expanded = True
            Next
            Me.PopulateEngines()
            EnableEngineMenuOptions()
        End SyncLock
    End Sub
    ''' <summary>
    ''' Marks every engine collapsed and rebuilds the list without page rows.
    ''' </summary>
    Private Sub mnuEngines_CollapseAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEngines_CollapseAll.Click
        SyncLock Me.lvwEngines
            For Each oEngine As CEngine In Engines
                oEngine.Expanded = False
            Next
            Me.PopulateEngines()
            EnableEngineMenuOptions()
        End SyncLock
    End Sub
    ''' <summary>
    ''' Expand is enabled only while the engine is collapsed, and a collapsed engine has no page
    ''' rows, so a selected row here is always an engine row.
    ''' </summary>
    Private Sub mnuEngines_Expand_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEngines_Expand.Click
        If Me.lvwEngines.SelectedItems.Count = 0 Then Exit Sub
        SyncLock Me.lvwEngines
            Dim item As ListViewItem = Me.lvwEngines.SelectedItems(0)
            Dim oEngine As CEngine = CType(item.Tag, CEngine)
            oEngine.Expanded = True
            Me.AddPages(item, oEngine)
            EnableEngineMenuOptions()
        End SyncLock
    End Sub
    ''' <summary>
    ''' Works from an engine row or any of its page rows. Expanded is cleared before RemovePages,
    ''' which removes rows only for a collapsed engine.
    ''' </summary>
    Private Sub mnuEngines_Collapse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEngines_Collapse.Click
        If Me.lvwEngines.SelectedItems.Count = 0 Then Exit Sub
        SyncLock Me.lvwEngines
            Dim item As ListViewItem = Me.lvwEngines.SelectedItems(0)
            Dim oEngine As CEngine
            If TypeOf item.Tag Is CEngine Then
                oEngine = CType(item.Tag, CEngine)
            ElseIf TypeOf item.Tag Is CPage Then
                Dim oPage As CPage = CType(item.Tag, CPage)
                oEngine = oPage.Engine
            End If
            oEngine.Expanded = False
            ' Walks upward from a page row to its engine row, since RemovePages counts from the
            ' engine row's index.
            Do Until TypeOf item.Tag Is CEngine
                item = Me.lvwEngines.Items(item.Index - 1)
            Loop
            Me.RemovePages(item, oEngine)
            EnableEngineMenuOptions()
        End SyncLock
    End Sub
    ''' <summary>
    ''' Linear search for the row whose Tag is this exact engine object. It returns Nothing when no
    ''' row matches.
    ''' </summary>
    Private ReadOnly Property EngineItem(ByVal oEngine As CEngine) As ListViewItem
        Get
            For Each item As ListViewItem In Me.lvwEngines.Items
                If item.Tag Is oEngine Then Return item
            Next
        End Get
    End Property
    ''' <summary>
    ''' Same search as EngineItem for a page row. A page has a row only while its engine is
    ''' expanded.
    ''' </summary>
    Private ReadOnly Property PageItem(ByVal oPage As CPage) As ListViewItem
        Get
            For Each item As ListViewItem In Me.lvwEngines.Items
                If item.Tag Is oPage Then Return item
            Next
        End Get
    End Property
#End Region

#Region " Help & Infoz "

    Private Sub mnuMain_Help_About_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMain_Help_About.Click
        ' bAbout switches the splash form into its About mode.
        With New frmSplash
            .bAbout = True
            .ShowDialog()
        End With
    End Sub
    Private Sub mnuMain_Help_BrowseTHWebsite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMain_Help_BrowseTHWebsite.Click
        modGlobal.LaunchBrowser("http://app-website.example")
    End Sub
    Private Sub mnuMain_Help_Contact_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMain_Help_Contact.Click
        modGlobal.LaunchBrowser("mailto:developer@mail.example")
    End Sub
#End Region

#Region " Toolbar Buttons "

    Private Sub btnFilter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFilter.Click
        FilterDialog()
    End Sub
    ''' <summary>
    ''' The font dialog starts from the current list font, and a confirmed choice is stored in
    ''' settings before being applied.
    ''' </summary>
    Private Sub mnuEdit_Font_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEdit_Font.Click
        Me.dlgFont.Font = Me.lvwSearch.Font
        If Me.dlgFont.ShowDialog() = Windows.Forms.DialogResult.OK Then
            g_oSettings.ListFont = Me.dlgFont.Font
            Me.ListFont = g_oSettings.ListFont
        End If
    End Sub
    ''' <summary>
    ''' The setter applies g_oSettings.ListFont to both lists rather than the passed value, so the
    ''' setting must be updated first, as mnuEdit_Font_Click and the Load handler do.
    ''' </summary>
    Private Property ListFont() As Font
        Get
            Return Me.lvwSearch.Font
        End Get
        Set(ByVal Value As Font)
            Me.lvwSearch.Font = g_oSettings.ListFont
            Me.lvwEngines.Font = g_oSettings.ListFont
        End Set
    End Property

#End Region

    Private Sub mnuEngines_BrowseHomePage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEngines_BrowseHomePage.Click
        Dim itm As ListViewItem = Nothing
        If Me.lvwEngines.SelectedItems.Count > 0 Then itm = Me.lvwEngines.SelectedItems(0)
        If Not itm Is Nothing Then
            If TypeOf itm.Tag Is CEngine Then
                Dim oEngine As CEngine = CType(itm.Tag, CEngine)
                ' FullURL builds the address from the engine's stored home page value before the
                ' browser is launched.
                LaunchBrowser(oEngine.FullURL(oEngine.HomePage))
            ElseIf TypeOf itm.Tag Is CPage Then
                Dim oPage As CPage = CType(itm.Tag, CPage)
                LaunchBrowser(oPage.Engine.FullURL(oPage.Engine.HomePage))
            End If
        End If
    End Sub
    Private Sub mnuEngines_BrowseSearchPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEngines_BrowseSearchPage.Click
        Dim itm As ListViewItem = Nothing
        If Me.lvwEngines.SelectedItems.Count > 0 Then itm = Me.lvwEngines.SelectedItems(0)
        If Not itm Is Nothing Then
            ' The menu item is only visible for page rows, as set in EnableEngineMenuOptions, so
            ' Tag holds a CPage here.
            Dim oPage As CPage = CType(itm.Tag, CPage)
            LaunchBrowser(oPage.Engine.FullURL(oPage.URL))
        End If
    End Sub
    ''' <summary>
    ''' Resolves the engine from an engine row or a page row. The item is shown only when the engine
    ''' has a Login, so RegisterURL is available.
    ''' </summary>
    Private Sub mnuEngines_BrowseRegistrationPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEngines_BrowseRegistrationPage.Click
        Dim itm As ListViewItem = Nothing
        If Me.lvwEngines.SelectedItems.Count > 0 Then itm = Me.lvwEngines.SelectedItems(0)
        Dim oEngine As CEngine
        If Not itm Is Nothing Then
            If TypeOf itm.Tag Is CEngine Then
                oEngine = CType(itm.Tag, CEngine)
            ElseIf TypeOf itm.Tag Is CPage Then
                Dim oPage As CPage = CType(itm.Tag, CPage)
                oEngine = oPage.Engine
            End If
            LaunchBrowser(oEngine.FullURL(oEngine.Login.RegisterURL))
        End If
    End Sub
    ''' <summary>
    ''' Same engine resolution as the registration link, opening the login URL from the engine's
    ''' Login.
    ''' </summary>
    Private Sub mnuEngines_BrowseLoginPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEngines_BrowseLoginPage.Click
        Dim itm As ListViewItem = Nothing
        If Me.lvwEngines.SelectedItems.Count > 0 Then itm = Me.lvwEngines.SelectedItems(0)
        Dim oEngine As CEngine
        If Not itm Is Nothing Then
            If TypeOf itm.Tag Is CEngine Then
                oEngine = CType(itm.Tag, CEngine)
            ElseIf TypeOf itm.Tag Is CPage Then
                Dim oPage As CPage = CType(itm.Tag, CPage)
                oEngine = oPage.Engine
            End If
            LaunchBrowser(oEngine.FullURL(oEngine.Login.LoginURL))
        End If
    End Sub

    ''' <summary>
    ''' After the cookie folder changes, availability is rescanned and only the row colours are
    ''' refreshed, leaving ticks and counts as they are.
    ''' </summary>
    Private Sub mnuMain_Edit_CookieFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMain_Edit_CookieFolder.Click
        With New frmCookies
            .ShowDialog()
        End With
        g_oCookies.Rescan()
        Me.RecolourEngines()
    End Sub

    ''' <summary>
    ''' Clears results outside a search. The menu item is disabled while Searching is True.
    ''' </summary>
    Private Sub mnuMain_Edit_ClearSearchResults_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMain_Edit_ClearSearchResults.Click
        Me.ClearSearch()
    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        ' The help topic follows whichever list the View menu currently shows.
        If Me.mnuMain_View_Search.Checked Then
            ShowHelp("SearchList")
        Else
            ShowHelp("EnginesList")
        End If
    End Sub

    Private Sub mnuMain_Help_Contents_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMain_Help_Contents.Click
        ' Contents, Index and Search all open the same HelpFile, differing only in the navigator
        ' page.
        System.Windows.Forms.Help.ShowHelp(Me, HelpFile, HelpNavigator.TableOfContents)
    End Sub

    Private Sub mnuMain_Help_Index_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMain_Help_Index.Click
        System.Windows.Forms.Help.ShowHelp(Me, HelpFile, HelpNavigator.Index)
    End Sub

    Private Sub mnuMain_Help_Search_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMain_Help_Search.Click
        System.Windows.Forms.Help.ShowHelp(Me, HelpFile, HelpNavigator.Find)
    End Sub

    Private Sub mnuMain_Help_Donate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMain_Help_Donate.Click
        ShowHelp("Donations")
    End Sub

End Class
