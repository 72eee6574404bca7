Partial Class frmTorrentHarvester
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmTorrentHarvester))
        Me.mnuSearch = New System.Windows.Forms.ContextMenu
        Me.mnuSearch_Line1 = New System.Windows.Forms.MenuItem
        Me.mnuSearch_BrowseHomePage = New System.Windows.Forms.MenuItem
        Me.mnuSearch_BrowseSearchPage = New System.Windows.Forms.MenuItem
        Me.ttpSearch = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtSearch = New System.Windows.Forms.TextBox
        Me.lvwSearch = New System.Windows.Forms.ListView
        Me.btnSearch = New System.Windows.Forms.Button
        Me.imlButtons = New System.Windows.Forms.ImageList(Me.components)
        Me.sbrStatus = New System.Windows.Forms.StatusBar
        Me.pnlStatusPanel1 = New System.Windows.Forms.StatusBarPanel
        Me.pnlStatusPanel2 = New System.Windows.Forms.StatusBarPanel
        Me.cboCategory = New System.Windows.Forms.ComboBox
        Me.lvwEngines = New System.Windows.Forms.ListView
        Me.mnuEngines = New System.Windows.Forms.ContextMenu
        Me.mnuEngines_BrowseHomePage = New System.Windows.Forms.MenuItem
        Me.mnuEngines_BrowseSearchPage = New System.Windows.Forms.MenuItem
        Me.mnuEngines_BrowseRegistrationPage = New System.Windows.Forms.MenuItem
        Me.mnuEngines_BrowseLoginPage = New System.Windows.Forms.MenuItem
        Me.mnuEngines_Line1 = New System.Windows.Forms.MenuItem
        Me.mnuEngines_EditEngine = New System.Windows.Forms.MenuItem
        Me.mnuEngines_AddEngine = New System.Windows.Forms.MenuItem
        Me.mnuEngines_RemoveEngine = New System.Windows.Forms.MenuItem
        Me.mnuEngines_PageErrorDetails = New System.Windows.Forms.MenuItem
        Me.mnuEngines_RescanCookieFolder = New System.Windows.Forms.MenuItem
        Me.mnuEngines_Line2 = New System.Windows.Forms.MenuItem
        Me.mnuEngines_Expand = New System.Windows.Forms.MenuItem
        Me.mnuEngines_Collapse = New System.Windows.Forms.MenuItem
        Me.mnuEngines_ExpandAll = New System.Windows.Forms.MenuItem
        Me.mnuEngines_CollapseAll = New System.Windows.Forms.MenuItem
        Me.imlEngineIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.mnuMain = New System.Windows.Forms.MainMenu
        Me.mnuMain_File = New System.Windows.Forms.MenuItem
        Me.mnuMain_File_Export = New System.Windows.Forms.MenuItem
        Me.mnuMain_File_Line1 = New System.Windows.Forms.MenuItem
        Me.mnuMain_File_Exit = New System.Windows.Forms.MenuItem
        Me.mnuMain_Edit = New System.Windows.Forms.MenuItem
        Me.mnuMain_Edit_Filter = New System.Windows.Forms.MenuItem
        Me.mnuEdit_Font = New System.Windows.Forms.MenuItem
        Me.mnuMain_Edit_Columns = New System.Windows.Forms.MenuItem
        Me.mnuMain_Edit_Settings = New System.Windows.Forms.MenuItem
        Me.mnuMain_Edit_CookieFolder = New System.Windows.Forms.MenuItem
        Me.mnuMain_Edit_ClearSearchResults = New System.Windows.Forms.MenuItem
        Me.mnuMain_View = New System.Windows.Forms.MenuItem
        Me.mnuMain_View_Search = New System.Windows.Forms.MenuItem
        Me.mnuMain_View_Engines = New System.Windows.Forms.MenuItem
        Me.mnuMain_Help = New System.Windows.Forms.MenuItem
        Me.mnuMain_Help_Contents = New System.Windows.Forms.MenuItem
        Me.mnuMain_Help_Index = New System.Windows.Forms.MenuItem
        Me.mnuMain_Help_Search = New System.Windows.Forms.MenuItem
        Me.mnuMain_Help_Line1 = New System.Windows.Forms.MenuItem
        Me.mnuMain_Help_Update = New System.Windows.Forms.MenuItem
        Me.mnuMain_Help_BrowseTHWebsite = New System.Windows.Forms.MenuItem
        Me.mnuMain_Help_Contact = New System.Windows.Forms.MenuItem
        Me.mnuMain_Help_Line2 = New System.Windows.Forms.MenuItem
        Me.mnuMain_Help_About = New System.Windows.Forms.MenuItem
        Me.btnFilter = New System.Windows.Forms.Button
        Me.btnHelp = New System.Windows.Forms.Button
        Me.dlgFont = New System.Windows.Forms.FontDialog
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.mnuMain_Help_Donate = New System.Windows.Forms.MenuItem
        CType(Me.pnlStatusPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pnlStatusPanel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'mnuSearch
        '
        Me.mnuSearch.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuSearch_Line1, Me.mnuSearch_BrowseHomePage, Me.mnuSearch_BrowseSearchPage})
        '
        'mnuSearch_Line1
        '
        Me.mnuSearch_Line1.Index = 0
        Me.mnuSearch_Line1.Text = "-"
        '
        'mnuSearch_BrowseHomePage
        '
        Me.mnuSearch_BrowseHomePage.Index = 1
        Me.mnuSearch_BrowseHomePage.Text = "Browse Home Page"
        '
        'mnuSearch_BrowseSearchPage
        '
        Me.mnuSearch_BrowseSearchPage.Index = 2
        Me.mnuSearch_BrowseSearchPage.Text = "Browse Search Page"
        '
        'txtSearch
        '
        Me.txtSearch.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSearch.Location = New System.Drawing.Point(8, 8)
        Me.txtSearch.Name = "txtSearch"
        Me.txtSearch.Size = New System.Drawing.Size(144, 20)
        Me.txtSearch.TabIndex = 0
        Me.txtSearch.Text = ""
        '
        'lvwSearch
        '
        Me.lvwSearch.BackColor = System.Drawing.SystemColors.Window
        Me.lvwSearch.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lvwSearch.FullRowSelect = True
        Me.lvwSearch.GridLines = True
        Me.lvwSearch.Location = New System.Drawing.Point(8, 40)
        Me.lvwSearch.MultiSelect = False
        Me.lvwSearch.Name = "lvwSearch"
        Me.lvwSearch.Size = New System.Drawing.Size(552, 336)
        Me.lvwSearch.TabIndex = 5
        Me.lvwSearch.View = System.Windows.Forms.View.Details
        '
        'btnSearch
        '
        Me.btnSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(223, Byte), Integer), CType(CType(237, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.btnSearch.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSearch.ImageIndex = 0
        Me.btnSearch.ImageList = Me.imlButtons
        Me.btnSearch.Location = New System.Drawing.Point(496, 8)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(65, 20)
        Me.btnSearch.TabIndex = 4
        '
        'imlButtons
        '
        Me.imlButtons.ColorDepth = System.Windows.Forms.ColorDepth.Depth24Bit
        Me.imlButtons.ImageSize = New System.Drawing.Size(65, 20)
        Me.imlButtons.ImageStream = CType(resources.GetObject("imlButtons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlButtons.TransparentColor = System.Drawing.Color.Transparent
        '
        'sbrStatus
        '
        Me.sbrStatus.Location = New System.Drawing.Point(0, 529)
        Me.sbrStatus.Name = "sbrStatus"
        Me.sbrStatus.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.pnlStatusPanel1, Me.pnlStatusPanel2})
        Me.sbrStatus.ShowPanels = True
        Me.sbrStatus.Size = New System.Drawing.Size(792, 16)
        Me.sbrStatus.TabIndex = 7
        '
        'pnlStatusPanel1
        '
        Me.pnlStatusPanel1.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        Me.pnlStatusPanel1.Width = 766
        '
        'pnlStatusPanel2
        '
        Me.pnlStatusPanel2.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents
        Me.pnlStatusPanel2.Width = 10
        '
        'cboCategory
        '
        Me.cboCategory.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCategory.Location = New System.Drawing.Point(168, 8)
        Me.cboCategory.Name = "cboCategory"
        Me.cboCategory.Size = New System.Drawing.Size(128, 21)
        Me.cboCategory.Sorted = True
        Me.cboCategory.TabIndex = 1
        '
        'lvwEngines
        '
        Me.lvwEngines.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lvwEngines.CheckBoxes = True
        Me.lvwEngines.ContextMenu = Me.mnuEngines
        Me.lvwEngines.FullRowSelect = True
        Me.lvwEngines.GridLines = True
        Me.lvwEngines.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lvwEngines.Location = New System.Drawing.Point(8, 40)
        Me.lvwEngines.MultiSelect = False
        Me.lvwEngines.Name = "lvwEngines"
        Me.lvwEngines.Size = New System.Drawing.Size(552, 336)
        Me.lvwEngines.SmallImageList = Me.imlEngineIcons
        Me.lvwEngines.TabIndex = 6
        Me.lvwEngines.View = System.Windows.Forms.View.Details
        Me.lvwEngines.Visible = False
        '
        'mnuEngines
        '
        Me.mnuEngines.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuEngines_BrowseHomePage, Me.mnuEngines_BrowseSearchPage, Me.mnuEngines_BrowseRegistrationPage, Me.mnuEngines_BrowseLoginPage, Me.mnuEngines_Line1, Me.mnuEngines_EditEngine, Me.mnuEngines_AddEngine, Me.mnuEngines_RemoveEngine, Me.mnuEngines_PageErrorDetails, Me.mnuEngines_RescanCookieFolder, Me.mnuEngines_Line2, Me.mnuEngines_Expand, Me.mnuEngines_Collapse, Me.mnuEngines_ExpandAll, Me.mnuEngines_CollapseAll})
        '
        'mnuEngines_BrowseHomePage
        '
        Me.mnuEngines_BrowseHomePage.Index = 0
        Me.mnuEngines_BrowseHomePage.Text = "Browse Home Page"
        '
        'mnuEngines_BrowseSearchPage
        '
        Me.mnuEngines_BrowseSearchPage.Index = 1
        Me.mnuEngines_BrowseSearchPage.Text = "Browse Search Page"
        '
        'mnuEngines_BrowseRegistrationPage
        '
        Me.mnuEngines_BrowseRegistrationPage.Index = 2
        Me.mnuEngines_BrowseRegistrationPage.Text = "Browse Registration Page"
        '
        'mnuEngines_BrowseLoginPage
        '
        Me.mnuEngines_BrowseLoginPage.Index = 3
        Me.mnuEngines_BrowseLoginPage.Text = "Browse Login Page"
        '
        'mnuEngines_Line1
        '
        Me.mnuEngines_Line1.Index = 4
        Me.mnuEngines_Line1.Text = "-"
        '
        'mnuEngines_EditEngine
        '
        Me.mnuEngines_EditEngine.Index = 5
        Me.mnuEngines_EditEngine.Text = "Edit Engine"
        '
        'mnuEngines_AddEngine
        '
        Me.mnuEngines_AddEngine.Index = 6
        Me.mnuEngines_AddEngine.Text = "Add New Engine"
        '
        'mnuEngines_RemoveEngine
        '
        Me.mnuEngines_RemoveEngine.Index = 7
        Me.mnuEngines_RemoveEngine.Text = "Remove Engine"
        '
        'mnuEngines_PageErrorDetails
        '
        Me.mnuEngines_PageErrorDetails.Index = 8
        Me.mnuEngines_PageErrorDetails.Text = "Page Error Details"
        '
        'mnuEngines_RescanCookieFolder
        '
        Me.mnuEngines_RescanCookieFolder.Index = 9
        Me.mnuEngines_RescanCookieFolder.Text = "Rescan Cookie Folder"
        '
        'mnuEngines_Line2
        '
        Me.mnuEngines_Line2.Index = 10
        Me.mnuEngines_Line2.Text = "-"
        '
        'mnuEngines_Expand
        '
        Me.mnuEngines_Expand.Index = 11
        Me.mnuEngines_Expand.Text = "Expand"
        '
        'mnuEngines_Collapse
        '
        Me.mnuEngines_Collapse.Index = 12
        Me.mnuEngines_Collapse.Text = "Collapse"
        '
        'mnuEngines_ExpandAll
        '
        Me.mnuEngines_ExpandAll.Index = 13
        Me.mnuEngines_ExpandAll.Text = "Expand All"
        '
        'mnuEngines_CollapseAll
        '
        Me.mnuEngines_CollapseAll.Index = 14
        Me.mnuEngines_CollapseAll.Text = "Collapse All"
        '
        'imlEngineIcons
        '
        Me.imlEngineIcons.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.imlEngineIcons.ImageSize = New System.Drawing.Size(16, 16)
        Me.imlEngineIcons.ImageStream = CType(resources.GetObject("imlEngineIcons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlEngineIcons.TransparentColor = System.Drawing.Color.Lime
        '
        'mnuMain
        '
        Me.mnuMain.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuMain_File, Me.mnuMain_Edit, Me.mnuMain_View, Me.mnuMain_Help})
        '
        'mnuMain_File
        '
        Me.mnuMain_File.Index = 0
        Me.mnuMain_File.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuMain_File_Export, Me.mnuMain_File_Line1, Me.mnuMain_File_Exit})
        Me.mnuMain_File.Text = "File"
        '
        'mnuMain_File_Export
        '
        Me.mnuMain_File_Export.Index = 0
        Me.mnuMain_File_Export.Text = "Export..."
        Me.mnuMain_File_Export.Visible = False
        '
        'mnuMain_File_Line1
        '
        Me.mnuMain_File_Line1.Index = 1
        Me.mnuMain_File_Line1.Text = "-"
        Me.mnuMain_File_Line1.Visible = False
        '
        'mnuMain_File_Exit
        '
        Me.mnuMain_File_Exit.Index = 2
        Me.mnuMain_File_Exit.Text = "Exit"
        '
        'mnuMain_Edit
        '
        Me.mnuMain_Edit.Index = 1
        Me.mnuMain_Edit.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuMain_Edit_Filter, Me.mnuEdit_Font, Me.mnuMain_Edit_Columns, Me.mnuMain_Edit_Settings, Me.mnuMain_Edit_CookieFolder, Me.mnuMain_Edit_ClearSearchResults})
        Me.mnuMain_Edit.Text = "Edit"
        '
        'mnuMain_Edit_Filter
        '
        Me.mnuMain_Edit_Filter.Index = 0
        Me.mnuMain_Edit_Filter.Text = "Filter"
        '
        'mnuEdit_Font
        '
        Me.mnuEdit_Font.Index = 1
        Me.mnuEdit_Font.Text = "Font"
        '
        'mnuMain_Edit_Columns
        '
        Me.mnuMain_Edit_Columns.Index = 2
        Me.mnuMain_Edit_Columns.Text = "Columns"
        '
        'mnuMain_Edit_Settings
        '
        Me.mnuMain_Edit_Settings.Index = 3
        Me.mnuMain_Edit_Settings.Text = "Settings"
        '
        'mnuMain_Edit_CookieFolder
        '
        Me.mnuMain_Edit_CookieFolder.Index = 4
        Me.mnuMain_Edit_CookieFolder.Text = "Cookie Folder"
        '
        'mnuMain_Edit_ClearSearchResults
        '
        Me.mnuMain_Edit_ClearSearchResults.Index = 5
        Me.mnuMain_Edit_ClearSearchResults.Text = "Clear Search Results"
        '
        'mnuMain_View
        '
        Me.mnuMain_View.Index = 2
        Me.mnuMain_View.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuMain_View_Search, Me.mnuMain_View_Engines})
        Me.mnuMain_View.Text = "View"
        '
        'mnuMain_View_Search
        '
        Me.mnuMain_View_Search.Checked = True
        Me.mnuMain_View_Search.Index = 0
        Me.mnuMain_View_Search.RadioCheck = True
        Me.mnuMain_View_Search.Text = "Search"
        '
        'mnuMain_View_Engines
        '
        Me.mnuMain_View_Engines.Index = 1
        Me.mnuMain_View_Engines.RadioCheck = True
        Me.mnuMain_View_Engines.Text = "Engines"
        '
        'mnuMain_Help
        '
        Me.mnuMain_Help.Index = 3
        Me.mnuMain_Help.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuMain_Help_Contents, Me.mnuMain_Help_Index, Me.mnuMain_Help_Search, Me.mnuMain_Help_Line1, Me.mnuMain_Help_Update, Me.mnuMain_Help_BrowseTHWebsite, Me.mnuMain_Help_Contact, Me.mnuMain_Help_Line2, Me.mnuMain_Help_About, Me.mnuMain_Help_Donate})
        Me.mnuMain_Help.Text = "Help"
        '
        'mnuMain_Help_Contents
        '
        Me.mnuMain_Help_Contents.Index = 0
        Me.mnuMain_Help_Contents.Text = "Contents"
        '
        'mnuMain_Help_Index
        '
        Me.mnuMain_Help_Index.Index = 1
        Me.mnuMain_Help_Index.Text = "Index"
        '
        'mnuMain_Help_Search
        '
        Me.mnuMain_Help_Search.Index = 2
        Me.mnuMain_Help_Search.Text = "Search"
        '
        'mnuMain_Help_Line1
        '
        Me.mnuMain_Help_Line1.Index = 3
        Me.mnuMain_Help_Line1.Text = "-"
        '
        'mnuMain_Help_Update
        '
        Me.mnuMain_Help_Update.Index = 4
        Me.mnuMain_Help_Update.Text = "Check for Updates"
        '
        'mnuMain_Help_BrowseTHWebsite
        '
        Me.mnuMain_Help_BrowseTHWebsite.Index = 5
        Me.mnuMain_Help_BrowseTHWebsite.Text = "Browse Torrent Harvester Website"
        '
        'mnuMain_Help_Contact
        '
        Me.mnuMain_Help_Contact.Index = 6
        Me.mnuMain_Help_Contact.Text = "Contact Developer"
        '
        'mnuMain_Help_Line2
        '
        Me.mnuMain_Help_Line2.Index = 7
        Me.mnuMain_Help_Line2.Text = "-"
        '
        'mnuMain_Help_About
        '
        Me.mnuMain_Help_About.Index = 8
        Me.mnuMain_Help_About.Text = "About Torrent Harvester"
        '
        'btnFilter
        '
        Me.btnFilter.BackColor = System.Drawing.Color.FromArgb(CType(CType(223, Byte), Integer), CType(CType(237, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.btnFilter.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnFilter.ImageIndex = 2
        Me.btnFilter.ImageList = Me.imlButtons
        Me.btnFilter.Location = New System.Drawing.Point(424, 8)
        Me.btnFilter.Name = "btnFilter"
        Me.btnFilter.Size = New System.Drawing.Size(65, 20)
        Me.btnFilter.TabIndex = 3
        '
        'btnHelp
        '
        Me.btnHelp.BackColor = System.Drawing.Color.FromArgb(CType(CType(223, Byte), Integer), CType(CType(237, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.btnHelp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnHelp.ImageIndex = 3
        Me.btnHelp.ImageList = Me.imlButtons
        Me.btnHelp.Location = New System.Drawing.Point(352, 8)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(65, 20)
        Me.btnHelp.TabIndex = 2
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "Torrent Harvester.chm"
        '
        'mnuMain_Help_Donate
        '
        Me.mnuMain_Help_Donate.Index = 9
        Me.mnuMain_Help_Donate.Text = "Donate"
        '
        'frmTorrentHarvester
        '
        Me.AcceptButton = Me.btnSearch
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(223, Byte), Integer), CType(CType(237, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(792, 545)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.btnFilter)
        Me.Controls.Add(Me.btnSearch)
        Me.Controls.Add(Me.lvwSearch)
        Me.Controls.Add(Me.cboCategory)
        Me.Controls.Add(Me.sbrStatus)
        Me.Controls.Add(Me.txtSearch)
        Me.Controls.Add(Me.lvwEngines)
        Me.HelpProvider1.SetHelpKeyword(Me, "MainScreen.html")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Menu = Me.mnuMain
        Me.Name = "frmTorrentHarvester"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Torrent Harvester"
        CType(Me.pnlStatusPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pnlStatusPanel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ttpSearch As System.Windows.Forms.ToolTip
    Friend WithEvents txtSearch As System.Windows.Forms.TextBox
    Friend WithEvents lvwSearch As System.Windows.Forms.ListView
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents sbrStatus As System.Windows.Forms.StatusBar
    Friend WithEvents cboCategory As System.Windows.Forms.ComboBox
    Friend WithEvents lvwEngines As System.Windows.Forms.ListView
    Friend WithEvents mnuEngines As System.Windows.Forms.ContextMenu
    Friend WithEvents btnFilter As System.Windows.Forms.Button
    Friend WithEvents mnuEngines_RemoveEngine As System.Windows.Forms.MenuItem
    Friend WithEvents imlEngineIcons As System.Windows.Forms.ImageList
    Friend WithEvents mnuEngines_AddEngine As System.Windows.Forms.MenuItem
    Friend WithEvents imlButtons As System.Windows.Forms.ImageList
    Friend WithEvents pnlStatusPanel1 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents pnlStatusPanel2 As System.Windows.Forms.StatusBarPanel
    Friend WithEvents mnuEngines_EditEngine As System.Windows.Forms.MenuItem
    Friend WithEvents mnuEngines_Expand As System.Windows.Forms.MenuItem
    Friend WithEvents mnuEngines_Collapse As System.Windows.Forms.MenuItem
    Friend WithEvents mnuEngines_ExpandAll As System.Windows.Forms.MenuItem
    Friend WithEvents mnuEngines_CollapseAll As System.Windows.Forms.MenuItem
    Friend WithEvents mnuEngines_RescanCookieFolder As System.Windows.Forms.MenuItem
    Friend WithEvents mnuEngines_Line1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuEngines_Line2 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMain As System.Windows.Forms.MainMenu
    Friend WithEvents mnuMain_Edit_Settings As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMain_Edit_Columns As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMain_Help As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMain_Help_Line1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMain_Help_Line2 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMain_Help_About As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMain_Help_Contact As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMain_Help_BrowseTHWebsite As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMain_Help_Update As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMain_File_Exit As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMain_File_Export As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMain_File_Line1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMain_View As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMain_View_Search As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMain_View_Engines As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMain_Edit_Filter As System.Windows.Forms.MenuItem
    Friend WithEvents mnuEdit_Font As System.Windows.Forms.MenuItem
    Friend WithEvents dlgFont As System.Windows.Forms.FontDialog
    Friend WithEvents mnuSearch As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuSearch_Line1 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSearch_BrowseHomePage As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSearch_BrowseSearchPage As System.Windows.Forms.MenuItem
    Friend WithEvents mnuEngines_BrowseHomePage As System.Windows.Forms.MenuItem
    Friend WithEvents mnuEngines_BrowseSearchPage As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMain_Edit As System.Windows.Forms.MenuItem
    Friend WithEvents mnuEngines_BrowseRegistrationPage As System.Windows.Forms.MenuItem
    Friend WithEvents mnuEngines_BrowseLoginPage As System.Windows.Forms.MenuItem
    Friend WithEvents mnuEngines_PageErrorDetails As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMain_File As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMain_Edit_CookieFolder As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMain_Edit_ClearSearchResults As System.Windows.Forms.MenuItem
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents mnuMain_Help_Contents As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMain_Help_Search As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMain_Help_Index As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMain_Help_Donate As System.Windows.Forms.MenuItem
End Class
