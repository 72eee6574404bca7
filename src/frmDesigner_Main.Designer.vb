<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDesigner_Main
    Inherits System.Windows.Forms.Form

    'Form 覆寫 Dispose 以清除元件清單。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents txtDelimiterCharacter As System.Windows.Forms.TextBox

    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents txtSearchText As System.Windows.Forms.TextBox
    Friend WithEvents lstSearchText As System.Windows.Forms.ListBox
    Friend WithEvents btnSearchScrape As System.Windows.Forms.Button
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents pnlMultiPages As System.Windows.Forms.Panel
    Friend WithEvents txtNextPage As System.Windows.Forms.TextBox
    Friend WithEvents lblNextPage As System.Windows.Forms.Label
    Friend WithEvents btnPageTransforms As System.Windows.Forms.Button
    Friend WithEvents chkPage_ZeroBasedPages As System.Windows.Forms.CheckBox
    Friend WithEvents radSinglePage As System.Windows.Forms.RadioButton
    Friend WithEvents radByPageNumber As System.Windows.Forms.RadioButton
    Friend WithEvents radByNextPageURL As System.Windows.Forms.RadioButton
    Friend WithEvents pnlRequireLogin As System.Windows.Forms.Panel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtDomain As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtRegisterURL As System.Windows.Forms.TextBox
    Friend WithEvents chkRequireLogin As System.Windows.Forms.CheckBox
    Friend WithEvents txtLoginURL As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtSearchPage As System.Windows.Forms.TextBox
    Friend WithEvents btnUpdateVersionDate As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtVersionDate As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnHomepage As System.Windows.Forms.Button
    Friend WithEvents txtFileDescription As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtCategories As System.Windows.Forms.TextBox
    Friend WithEvents btnTable As System.Windows.Forms.Button
    Friend WithEvents btnActions As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents lblDelimiterCharacter As System.Windows.Forms.Label
    Friend WithEvents lblSearchPage As System.Windows.Forms.Label
    Friend WithEvents lblPageType As System.Windows.Forms.Label
    Friend WithEvents pnlSearchPage As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents radByStatic As System.Windows.Forms.RadioButton
    Friend WithEvents btnBrowseFolder As System.Windows.Forms.Button
    Friend WithEvents txtHomepage As System.Windows.Forms.TextBox
    Friend WithEvents mnuFields As System.Windows.Forms.ContextMenu
    Friend WithEvents btnCategories As System.Windows.Forms.Button
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents btnHelp As System.Windows.Forms.Button

    'Windows Form 設計工具需要下列程序
    'Windows Form 設計工具須使用 Windows Form 設計工具。請勿
    '使用程式碼編輯器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmDesigner_Main))
        Me.txtDelimiterCharacter = New System.Windows.Forms.TextBox
        Me.lblDelimiterCharacter = New System.Windows.Forms.Label
        Me.btnClose = New System.Windows.Forms.Button
        Me.btnDelete = New System.Windows.Forms.Button
        Me.txtSearchText = New System.Windows.Forms.TextBox
        Me.lstSearchText = New System.Windows.Forms.ListBox
        Me.btnSearchScrape = New System.Windows.Forms.Button
        Me.txtSearchPage = New System.Windows.Forms.TextBox
        Me.lblSearchPage = New System.Windows.Forms.Label
        Me.btnAdd = New System.Windows.Forms.Button
        Me.pnlMultiPages = New System.Windows.Forms.Panel
        Me.txtNextPage = New System.Windows.Forms.TextBox
        Me.lblNextPage = New System.Windows.Forms.Label
        Me.btnPageTransforms = New System.Windows.Forms.Button
        Me.chkPage_ZeroBasedPages = New System.Windows.Forms.CheckBox
        Me.radSinglePage = New System.Windows.Forms.RadioButton
        Me.radByPageNumber = New System.Windows.Forms.RadioButton
        Me.radByNextPageURL = New System.Windows.Forms.RadioButton
        Me.lblPageType = New System.Windows.Forms.Label
        Me.pnlRequireLogin = New System.Windows.Forms.Panel
        Me.btnBrowseFolder = New System.Windows.Forms.Button
        Me.txtLoginURL = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtDomain = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtRegisterURL = New System.Windows.Forms.TextBox
        Me.chkRequireLogin = New System.Windows.Forms.CheckBox
        Me.btnUpdateVersionDate = New System.Windows.Forms.Button
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtVersionDate = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtHomepage = New System.Windows.Forms.TextBox
        Me.btnHomepage = New System.Windows.Forms.Button
        Me.txtFileDescription = New System.Windows.Forms.TextBox
        Me.mnuFields = New System.Windows.Forms.ContextMenu
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.txtCategories = New System.Windows.Forms.TextBox
        Me.btnTable = New System.Windows.Forms.Button
        Me.btnActions = New System.Windows.Forms.Button
        Me.btnSave = New System.Windows.Forms.Button
        Me.pnlSearchPage = New System.Windows.Forms.Panel
        Me.radByStatic = New System.Windows.Forms.RadioButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnCategories = New System.Windows.Forms.Button
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.btnHelp = New System.Windows.Forms.Button
        Me.pnlMultiPages.SuspendLayout()
        Me.pnlRequireLogin.SuspendLayout()
        Me.pnlSearchPage.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtDelimiterCharacter
        '
        Me.txtDelimiterCharacter.Location = New System.Drawing.Point(96, 24)
        Me.txtDelimiterCharacter.Name = "txtDelimiterCharacter"
        Me.txtDelimiterCharacter.Size = New System.Drawing.Size(32, 20)
        Me.txtDelimiterCharacter.TabIndex = 4
        Me.txtDelimiterCharacter.Text = ""
        '
        'lblDelimiterCharacter
        '
        Me.lblDelimiterCharacter.Location = New System.Drawing.Point(0, 24)
        Me.lblDelimiterCharacter.Name = "lblDelimiterCharacter"
        Me.lblDelimiterCharacter.Size = New System.Drawing.Size(112, 16)
        Me.lblDelimiterCharacter.TabIndex = 3
        Me.lblDelimiterCharacter.Text = "Delimiter Character"
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(544, 400)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(72, 24)
        Me.btnClose.TabIndex = 22
        Me.btnClose.Text = "Close"
        '
        'btnDelete
        '
        Me.btnDelete.Location = New System.Drawing.Point(568, 368)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(48, 20)
        Me.btnDelete.TabIndex = 17
        Me.btnDelete.Text = "Delete"
        '
        'txtSearchText
        '
        Me.txtSearchText.Location = New System.Drawing.Point(376, 368)
        Me.txtSearchText.Name = "txtSearchText"
        Me.txtSearchText.Size = New System.Drawing.Size(128, 20)
        Me.txtSearchText.TabIndex = 15
        Me.txtSearchText.Text = ""
        '
        'lstSearchText
        '
        Me.lstSearchText.Location = New System.Drawing.Point(376, 176)
        Me.lstSearchText.Name = "lstSearchText"
        Me.lstSearchText.Size = New System.Drawing.Size(240, 186)
        Me.lstSearchText.TabIndex = 14
        '
        'btnSearchScrape
        '
        Me.btnSearchScrape.Location = New System.Drawing.Point(336, 0)
        Me.btnSearchScrape.Name = "btnSearchScrape"
        Me.btnSearchScrape.Size = New System.Drawing.Size(20, 20)
        Me.btnSearchScrape.TabIndex = 2
        Me.btnSearchScrape.Text = "..."
        '
        'txtSearchPage
        '
        Me.txtSearchPage.Location = New System.Drawing.Point(96, 0)
        Me.txtSearchPage.Name = "txtSearchPage"
        Me.txtSearchPage.Size = New System.Drawing.Size(240, 20)
        Me.txtSearchPage.TabIndex = 1
        Me.txtSearchPage.Text = ""
        '
        'lblSearchPage
        '
        Me.lblSearchPage.Location = New System.Drawing.Point(0, 0)
        Me.lblSearchPage.Name = "lblSearchPage"
        Me.lblSearchPage.Size = New System.Drawing.Size(72, 16)
        Me.lblSearchPage.TabIndex = 0
        Me.lblSearchPage.Text = "Search Page"
        '
        'btnAdd
        '
        Me.btnAdd.Location = New System.Drawing.Point(512, 368)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(48, 20)
        Me.btnAdd.TabIndex = 16
        Me.btnAdd.Text = "Add"
        '
        'pnlMultiPages
        '
        Me.pnlMultiPages.Controls.Add(Me.txtNextPage)
        Me.pnlMultiPages.Controls.Add(Me.lblNextPage)
        Me.pnlMultiPages.Controls.Add(Me.btnPageTransforms)
        Me.pnlMultiPages.Controls.Add(Me.chkPage_ZeroBasedPages)
        Me.pnlMultiPages.Location = New System.Drawing.Point(0, 88)
        Me.pnlMultiPages.Name = "pnlMultiPages"
        Me.pnlMultiPages.Size = New System.Drawing.Size(362, 56)
        Me.pnlMultiPages.TabIndex = 10
        Me.pnlMultiPages.Visible = False
        '
        'txtNextPage
        '
        Me.txtNextPage.Location = New System.Drawing.Point(96, 0)
        Me.txtNextPage.Name = "txtNextPage"
        Me.txtNextPage.Size = New System.Drawing.Size(256, 20)
        Me.txtNextPage.TabIndex = 1
        Me.txtNextPage.Text = ""
        '
        'lblNextPage
        '
        Me.lblNextPage.Location = New System.Drawing.Point(0, 0)
        Me.lblNextPage.Name = "lblNextPage"
        Me.lblNextPage.Size = New System.Drawing.Size(72, 16)
        Me.lblNextPage.TabIndex = 0
        Me.lblNextPage.Text = "Next Page "
        '
        'btnPageTransforms
        '
        Me.btnPageTransforms.Location = New System.Drawing.Point(8, 24)
        Me.btnPageTransforms.Name = "btnPageTransforms"
        Me.btnPageTransforms.Size = New System.Drawing.Size(104, 24)
        Me.btnPageTransforms.TabIndex = 2
        Me.btnPageTransforms.Text = "Page Transforms"
        '
        'chkPage_ZeroBasedPages
        '
        Me.chkPage_ZeroBasedPages.Location = New System.Drawing.Point(128, 24)
        Me.chkPage_ZeroBasedPages.Name = "chkPage_ZeroBasedPages"
        Me.chkPage_ZeroBasedPages.Size = New System.Drawing.Size(136, 16)
        Me.chkPage_ZeroBasedPages.TabIndex = 3
        Me.chkPage_ZeroBasedPages.Text = "Zero Based Pages"
        '
        'radSinglePage
        '
        Me.radSinglePage.Appearance = System.Windows.Forms.Appearance.Button
        Me.radSinglePage.Checked = True
        Me.radSinglePage.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.radSinglePage.Location = New System.Drawing.Point(96, 56)
        Me.radSinglePage.Name = "radSinglePage"
        Me.radSinglePage.Size = New System.Drawing.Size(48, 24)
        Me.radSinglePage.TabIndex = 6
        Me.radSinglePage.TabStop = True
        Me.radSinglePage.Text = "Single"
        Me.radSinglePage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'radByPageNumber
        '
        Me.radByPageNumber.Appearance = System.Windows.Forms.Appearance.Button
        Me.radByPageNumber.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.radByPageNumber.Location = New System.Drawing.Point(144, 56)
        Me.radByPageNumber.Name = "radByPageNumber"
        Me.radByPageNumber.Size = New System.Drawing.Size(80, 24)
        Me.radByPageNumber.TabIndex = 7
        Me.radByPageNumber.Text = "Page Number"
        Me.radByPageNumber.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'radByNextPageURL
        '
        Me.radByNextPageURL.Appearance = System.Windows.Forms.Appearance.Button
        Me.radByNextPageURL.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.radByNextPageURL.Location = New System.Drawing.Point(224, 56)
        Me.radByNextPageURL.Name = "radByNextPageURL"
        Me.radByNextPageURL.Size = New System.Drawing.Size(72, 24)
        Me.radByNextPageURL.TabIndex = 8
        Me.radByNextPageURL.Text = "Page URL"
        Me.radByNextPageURL.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPageType
        '
        Me.lblPageType.Location = New System.Drawing.Point(0, 64)
        Me.lblPageType.Name = "lblPageType"
        Me.lblPageType.Size = New System.Drawing.Size(64, 16)
        Me.lblPageType.TabIndex = 5
        Me.lblPageType.Text = "Page Type"
        '
        'pnlRequireLogin
        '
        Me.pnlRequireLogin.Controls.Add(Me.btnBrowseFolder)
        Me.pnlRequireLogin.Controls.Add(Me.txtLoginURL)
        Me.pnlRequireLogin.Controls.Add(Me.Label8)
        Me.pnlRequireLogin.Controls.Add(Me.Label5)
        Me.pnlRequireLogin.Controls.Add(Me.txtDomain)
        Me.pnlRequireLogin.Controls.Add(Me.Label2)
        Me.pnlRequireLogin.Controls.Add(Me.txtRegisterURL)
        Me.pnlRequireLogin.Enabled = False
        Me.pnlRequireLogin.Location = New System.Drawing.Point(8, 176)
        Me.pnlRequireLogin.Name = "pnlRequireLogin"
        Me.pnlRequireLogin.Size = New System.Drawing.Size(362, 72)
        Me.pnlRequireLogin.TabIndex = 11
        '
        'btnBrowseFolder
        '
        Me.btnBrowseFolder.Location = New System.Drawing.Point(332, 0)
        Me.btnBrowseFolder.Name = "btnBrowseFolder"
        Me.btnBrowseFolder.Size = New System.Drawing.Size(20, 20)
        Me.btnBrowseFolder.TabIndex = 2
        Me.btnBrowseFolder.Text = "..."
        '
        'txtLoginURL
        '
        Me.txtLoginURL.Location = New System.Drawing.Point(96, 48)
        Me.txtLoginURL.Name = "txtLoginURL"
        Me.txtLoginURL.Size = New System.Drawing.Size(256, 20)
        Me.txtLoginURL.TabIndex = 6
        Me.txtLoginURL.Text = ""
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(0, 48)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(72, 16)
        Me.Label8.TabIndex = 5
        Me.Label8.Text = "Login URL"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(0, 24)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(72, 16)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "Register URL"
        '
        'txtDomain
        '
        Me.txtDomain.Location = New System.Drawing.Point(96, 0)
        Me.txtDomain.Name = "txtDomain"
        Me.txtDomain.Size = New System.Drawing.Size(232, 20)
        Me.txtDomain.TabIndex = 1
        Me.txtDomain.Text = ""
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(0, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(72, 16)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Domain"
        '
        'txtRegisterURL
        '
        Me.txtRegisterURL.Location = New System.Drawing.Point(96, 24)
        Me.txtRegisterURL.Name = "txtRegisterURL"
        Me.txtRegisterURL.Size = New System.Drawing.Size(256, 20)
        Me.txtRegisterURL.TabIndex = 4
        Me.txtRegisterURL.Text = ""
        '
        'chkRequireLogin
        '
        Me.chkRequireLogin.Checked = True
        Me.chkRequireLogin.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkRequireLogin.Location = New System.Drawing.Point(8, 152)
        Me.chkRequireLogin.Name = "chkRequireLogin"
        Me.chkRequireLogin.Size = New System.Drawing.Size(96, 16)
        Me.chkRequireLogin.TabIndex = 10
        Me.chkRequireLogin.Text = "Require Login"
        '
        'btnUpdateVersionDate
        '
        Me.btnUpdateVersionDate.Location = New System.Drawing.Point(560, 32)
        Me.btnUpdateVersionDate.Name = "btnUpdateVersionDate"
        Me.btnUpdateVersionDate.Size = New System.Drawing.Size(56, 20)
        Me.btnUpdateVersionDate.TabIndex = 7
        Me.btnUpdateVersionDate.Text = "Update"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(376, 32)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(72, 16)
        Me.Label9.TabIndex = 5
        Me.Label9.Text = "Version Date"
        '
        'txtVersionDate
        '
        Me.txtVersionDate.Location = New System.Drawing.Point(456, 32)
        Me.txtVersionDate.Name = "txtVersionDate"
        Me.txtVersionDate.ReadOnly = True
        Me.txtVersionDate.Size = New System.Drawing.Size(96, 20)
        Me.txtVersionDate.TabIndex = 6
        Me.txtVersionDate.Text = ""
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 8)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(72, 16)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Homepage"
        '
        'txtHomepage
        '
        Me.txtHomepage.Location = New System.Drawing.Point(88, 8)
        Me.txtHomepage.Name = "txtHomepage"
        Me.txtHomepage.Size = New System.Drawing.Size(464, 20)
        Me.txtHomepage.TabIndex = 1
        Me.txtHomepage.Text = ""
        '
        'btnHomepage
        '
        Me.btnHomepage.Location = New System.Drawing.Point(560, 8)
        Me.btnHomepage.Name = "btnHomepage"
        Me.btnHomepage.Size = New System.Drawing.Size(56, 20)
        Me.btnHomepage.TabIndex = 2
        Me.btnHomepage.Text = "Launch"
        '
        'txtFileDescription
        '
        Me.txtFileDescription.ContextMenu = Me.mnuFields
        Me.txtFileDescription.Location = New System.Drawing.Point(88, 56)
        Me.txtFileDescription.Multiline = True
        Me.txtFileDescription.Name = "txtFileDescription"
        Me.txtFileDescription.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtFileDescription.Size = New System.Drawing.Size(528, 88)
        Me.txtFileDescription.TabIndex = 9
        Me.txtFileDescription.Text = ""
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(8, 56)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(88, 16)
        Me.Label10.TabIndex = 8
        Me.Label10.Text = "Tooltip Text"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(8, 32)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(72, 16)
        Me.Label11.TabIndex = 3
        Me.Label11.Text = "Categories"
        '
        'txtCategories
        '
        Me.txtCategories.Location = New System.Drawing.Point(88, 32)
        Me.txtCategories.Name = "txtCategories"
        Me.txtCategories.ReadOnly = True
        Me.txtCategories.Size = New System.Drawing.Size(240, 20)
        Me.txtCategories.TabIndex = 4
        Me.txtCategories.Text = ""
        '
        'btnTable
        '
        Me.btnTable.Location = New System.Drawing.Point(224, 400)
        Me.btnTable.Name = "btnTable"
        Me.btnTable.Size = New System.Drawing.Size(72, 24)
        Me.btnTable.TabIndex = 18
        Me.btnTable.Text = "Table"
        '
        'btnActions
        '
        Me.btnActions.Location = New System.Drawing.Point(304, 400)
        Me.btnActions.Name = "btnActions"
        Me.btnActions.Size = New System.Drawing.Size(72, 24)
        Me.btnActions.TabIndex = 19
        Me.btnActions.Text = "Actions"
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(464, 400)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(72, 24)
        Me.btnSave.TabIndex = 21
        Me.btnSave.Text = "Save"
        '
        'pnlSearchPage
        '
        Me.pnlSearchPage.Controls.Add(Me.radByStatic)
        Me.pnlSearchPage.Controls.Add(Me.radByNextPageURL)
        Me.pnlSearchPage.Controls.Add(Me.radByPageNumber)
        Me.pnlSearchPage.Controls.Add(Me.radSinglePage)
        Me.pnlSearchPage.Controls.Add(Me.pnlMultiPages)
        Me.pnlSearchPage.Controls.Add(Me.txtSearchPage)
        Me.pnlSearchPage.Controls.Add(Me.btnSearchScrape)
        Me.pnlSearchPage.Controls.Add(Me.txtDelimiterCharacter)
        Me.pnlSearchPage.Controls.Add(Me.lblSearchPage)
        Me.pnlSearchPage.Controls.Add(Me.lblDelimiterCharacter)
        Me.pnlSearchPage.Controls.Add(Me.lblPageType)
        Me.pnlSearchPage.Location = New System.Drawing.Point(8, 248)
        Me.pnlSearchPage.Name = "pnlSearchPage"
        Me.pnlSearchPage.Size = New System.Drawing.Size(362, 152)
        Me.pnlSearchPage.TabIndex = 12
        '
        'radByStatic
        '
        Me.radByStatic.Appearance = System.Windows.Forms.Appearance.Button
        Me.radByStatic.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.radByStatic.Location = New System.Drawing.Point(296, 56)
        Me.radByStatic.Name = "radByStatic"
        Me.radByStatic.Size = New System.Drawing.Size(56, 24)
        Me.radByStatic.TabIndex = 9
        Me.radByStatic.Text = "Static"
        Me.radByStatic.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(376, 160)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(144, 16)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "Test Search Pages :"
        '
        'btnCategories
        '
        Me.btnCategories.Location = New System.Drawing.Point(336, 32)
        Me.btnCategories.Name = "btnCategories"
        Me.btnCategories.Size = New System.Drawing.Size(20, 20)
        Me.btnCategories.TabIndex = 7
        Me.btnCategories.Text = "..."
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "Torrent Harvester.chm"
        '
        'btnHelp
        '
        Me.btnHelp.Location = New System.Drawing.Point(384, 400)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(72, 24)
        Me.btnHelp.TabIndex = 20
        Me.btnHelp.Text = "Help"
        '
        'frmDesigner_Main
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(626, 432)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.btnTable)
        Me.Controls.Add(Me.btnActions)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.pnlSearchPage)
        Me.Controls.Add(Me.txtFileDescription)
        Me.Controls.Add(Me.txtCategories)
        Me.Controls.Add(Me.txtVersionDate)
        Me.Controls.Add(Me.txtHomepage)
        Me.Controls.Add(Me.chkRequireLogin)
        Me.Controls.Add(Me.txtSearchText)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.btnUpdateVersionDate)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.btnHomepage)
        Me.Controls.Add(Me.pnlRequireLogin)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.lstSearchText)
        Me.Controls.Add(Me.btnAdd)
        Me.Controls.Add(Me.btnCategories)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.HelpProvider1.SetHelpKeyword(Me, "EngineDesigner.html")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmDesigner_Main"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Engine Designer"
        Me.pnlMultiPages.ResumeLayout(False)
        Me.pnlRequireLogin.ResumeLayout(False)
        Me.pnlSearchPage.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
