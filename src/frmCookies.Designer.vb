Partial Class frmCookies
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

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

    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader7 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboCookieFolder As System.Windows.Forms.ComboBox
    Friend WithEvents lvwCookies As System.Windows.Forms.ListView
    Friend WithEvents chkShowAllCookies As System.Windows.Forms.CheckBox
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnBrowseFolder As System.Windows.Forms.Button
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmCookies))
        Me.lvwCookies = New System.Windows.Forms.ListView
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader7 = New System.Windows.Forms.ColumnHeader
        Me.btnClose = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Label1 = New System.Windows.Forms.Label
        Me.chkShowAllCookies = New System.Windows.Forms.CheckBox
        Me.cboCookieFolder = New System.Windows.Forms.ComboBox
        Me.btnBrowseFolder = New System.Windows.Forms.Button
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.btnHelp = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lvwCookies
        '
        Me.lvwCookies.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader3, Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader5, Me.ColumnHeader7})
        Me.lvwCookies.FullRowSelect = True
        Me.lvwCookies.GridLines = True
        Me.lvwCookies.Location = New System.Drawing.Point(16, 72)
        Me.lvwCookies.Name = "lvwCookies"
        Me.lvwCookies.Size = New System.Drawing.Size(576, 152)
        Me.lvwCookies.TabIndex = 3
        Me.lvwCookies.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Domain"
        Me.ColumnHeader3.Width = 90
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Name"
        Me.ColumnHeader1.Width = 112
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Value"
        Me.ColumnHeader2.Width = 117
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Expire"
        Me.ColumnHeader5.Width = 88
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "Filename"
        Me.ColumnHeader7.Width = 143
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(520, 232)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(72, 24)
        Me.btnClose.TabIndex = 6
        Me.btnClose.Text = "Close"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(16, 48)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(160, 16)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Cookies in Selected Folder :"
        '
        'chkShowAllCookies
        '
        Me.chkShowAllCookies.Location = New System.Drawing.Point(16, 240)
        Me.chkShowAllCookies.Name = "chkShowAllCookies"
        Me.chkShowAllCookies.Size = New System.Drawing.Size(120, 16)
        Me.chkShowAllCookies.TabIndex = 4
        Me.chkShowAllCookies.Text = "Show all cookies"
        '
        'cboCookieFolder
        '
        Me.cboCookieFolder.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCookieFolder.Location = New System.Drawing.Point(16, 16)
        Me.cboCookieFolder.Name = "cboCookieFolder"
        Me.cboCookieFolder.Size = New System.Drawing.Size(544, 21)
        Me.cboCookieFolder.TabIndex = 0
        '
        'btnBrowseFolder
        '
        Me.btnBrowseFolder.Location = New System.Drawing.Point(568, 16)
        Me.btnBrowseFolder.Name = "btnBrowseFolder"
        Me.btnBrowseFolder.Size = New System.Drawing.Size(20, 20)
        Me.btnBrowseFolder.TabIndex = 1
        Me.btnBrowseFolder.Text = "..."
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "Torrent Harvester.chm"
        '
        'btnHelp
        '
        Me.btnHelp.Location = New System.Drawing.Point(440, 232)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(72, 24)
        Me.btnHelp.TabIndex = 5
        Me.btnHelp.Text = "Help"
        '
        'frmCookies
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(608, 264)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.btnBrowseFolder)
        Me.Controls.Add(Me.cboCookieFolder)
        Me.Controls.Add(Me.chkShowAllCookies)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.lvwCookies)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.HelpProvider1.SetHelpKeyword(Me, "Cookies.html")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmCookies"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Cookies"
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
