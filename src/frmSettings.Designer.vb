<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSettings
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents btnOK As System.Windows.Forms.Button

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmSettings))
        Me.btnOK = New System.Windows.Forms.Button
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.chkAskBeforeExecute = New System.Windows.Forms.CheckBox
        Me.txtMaxResultsPerEngine = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtMaxPagesPerEngine = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.chkShowTooltips = New System.Windows.Forms.CheckBox
        Me.chkShowSplashScreen = New System.Windows.Forms.CheckBox
        Me.txtPageLoadTimeout = New System.Windows.Forms.TextBox
        Me.lblPageLoadTimeout = New System.Windows.Forms.Label
        Me.txtMaximumSearches = New System.Windows.Forms.TextBox
        Me.lblMaximumSearches = New System.Windows.Forms.Label
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.chkProxyAuthentication = New System.Windows.Forms.CheckBox
        Me.chkProxySupport = New System.Windows.Forms.CheckBox
        Me.lblProxyPassword = New System.Windows.Forms.Label
        Me.lblProxyUsername = New System.Windows.Forms.Label
        Me.lblProxyPort = New System.Windows.Forms.Label
        Me.lblProxyHost = New System.Windows.Forms.Label
        Me.txtProxyPassword = New System.Windows.Forms.TextBox
        Me.txtProxyUsername = New System.Windows.Forms.TextBox
        Me.txtProxyPort = New System.Windows.Forms.TextBox
        Me.txtProxyHost = New System.Windows.Forms.TextBox
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.btnHelp = New System.Windows.Forms.Button
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Location = New System.Drawing.Point(304, 272)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(72, 24)
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "OK"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(8, 8)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(368, 256)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage1.Controls.Add(Me.chkAskBeforeExecute)
        Me.TabPage1.Controls.Add(Me.txtMaxResultsPerEngine)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.txtMaxPagesPerEngine)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Controls.Add(Me.chkShowTooltips)
        Me.TabPage1.Controls.Add(Me.chkShowSplashScreen)
        Me.TabPage1.Controls.Add(Me.txtPageLoadTimeout)
        Me.TabPage1.Controls.Add(Me.lblPageLoadTimeout)
        Me.TabPage1.Controls.Add(Me.txtMaximumSearches)
        Me.TabPage1.Controls.Add(Me.lblMaximumSearches)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(360, 230)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Settings"
        '
        'chkAskBeforeExecute
        '
        Me.chkAskBeforeExecute.Location = New System.Drawing.Point(16, 64)
        Me.chkAskBeforeExecute.Name = "chkAskBeforeExecute"
        Me.chkAskBeforeExecute.Size = New System.Drawing.Size(224, 16)
        Me.chkAskBeforeExecute.TabIndex = 2
        Me.chkAskBeforeExecute.Text = "Ask before executing downloaded file"
        '
        'txtMaxResultsPerEngine
        '
        Me.txtMaxResultsPerEngine.Location = New System.Drawing.Point(232, 168)
        Me.txtMaxResultsPerEngine.Name = "txtMaxResultsPerEngine"
        Me.txtMaxResultsPerEngine.Size = New System.Drawing.Size(32, 20)
        Me.txtMaxResultsPerEngine.TabIndex = 10
        Me.txtMaxResultsPerEngine.Text = ""
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(16, 168)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(160, 16)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Maximum results per engine  :"
        '
        'txtMaxPagesPerEngine
        '
        Me.txtMaxPagesPerEngine.Location = New System.Drawing.Point(232, 144)
        Me.txtMaxPagesPerEngine.Name = "txtMaxPagesPerEngine"
        Me.txtMaxPagesPerEngine.Size = New System.Drawing.Size(32, 20)
        Me.txtMaxPagesPerEngine.TabIndex = 8
        Me.txtMaxPagesPerEngine.Text = ""
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(16, 144)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(152, 16)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Maximum pages per engine :"
        '
        'chkShowTooltips
        '
        Me.chkShowTooltips.Location = New System.Drawing.Point(16, 40)
        Me.chkShowTooltips.Name = "chkShowTooltips"
        Me.chkShowTooltips.Size = New System.Drawing.Size(256, 16)
        Me.chkShowTooltips.TabIndex = 1
        Me.chkShowTooltips.Text = "Show popup tooltips for individual file entries"
        '
        'chkShowSplashScreen
        '
        Me.chkShowSplashScreen.Location = New System.Drawing.Point(16, 16)
        Me.chkShowSplashScreen.Name = "chkShowSplashScreen"
        Me.chkShowSplashScreen.Size = New System.Drawing.Size(144, 17)
        Me.chkShowSplashScreen.TabIndex = 0
        Me.chkShowSplashScreen.Text = "Show Splash Screen"
        '
        'txtPageLoadTimeout
        '
        Me.txtPageLoadTimeout.Location = New System.Drawing.Point(232, 120)
        Me.txtPageLoadTimeout.Name = "txtPageLoadTimeout"
        Me.txtPageLoadTimeout.Size = New System.Drawing.Size(32, 20)
        Me.txtPageLoadTimeout.TabIndex = 6
        Me.txtPageLoadTimeout.Text = ""
        '
        'lblPageLoadTimeout
        '
        Me.lblPageLoadTimeout.Location = New System.Drawing.Point(16, 120)
        Me.lblPageLoadTimeout.Name = "lblPageLoadTimeout"
        Me.lblPageLoadTimeout.Size = New System.Drawing.Size(152, 16)
        Me.lblPageLoadTimeout.TabIndex = 5
        Me.lblPageLoadTimeout.Text = "Page Load Timeout (secs)  :"
        '
        'txtMaximumSearches
        '
        Me.txtMaximumSearches.Location = New System.Drawing.Point(232, 96)
        Me.txtMaximumSearches.Name = "txtMaximumSearches"
        Me.txtMaximumSearches.Size = New System.Drawing.Size(32, 20)
        Me.txtMaximumSearches.TabIndex = 4
        Me.txtMaximumSearches.Text = ""
        '
        'lblMaximumSearches
        '
        Me.lblMaximumSearches.Location = New System.Drawing.Point(16, 96)
        Me.lblMaximumSearches.Name = "lblMaximumSearches"
        Me.lblMaximumSearches.Size = New System.Drawing.Size(168, 16)
        Me.lblMaximumSearches.TabIndex = 3
        Me.lblMaximumSearches.Text = "Maximum concurrent searches :"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.chkProxyAuthentication)
        Me.TabPage2.Controls.Add(Me.chkProxySupport)
        Me.TabPage2.Controls.Add(Me.lblProxyPassword)
        Me.TabPage2.Controls.Add(Me.lblProxyUsername)
        Me.TabPage2.Controls.Add(Me.lblProxyPort)
        Me.TabPage2.Controls.Add(Me.lblProxyHost)
        Me.TabPage2.Controls.Add(Me.txtProxyPassword)
        Me.TabPage2.Controls.Add(Me.txtProxyUsername)
        Me.TabPage2.Controls.Add(Me.txtProxyPort)
        Me.TabPage2.Controls.Add(Me.txtProxyHost)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(360, 230)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Proxy"
        '
        'chkProxyAuthentication
        '
        Me.chkProxyAuthentication.Enabled = False
        Me.chkProxyAuthentication.Location = New System.Drawing.Point(16, 104)
        Me.chkProxyAuthentication.Name = "chkProxyAuthentication"
        Me.chkProxyAuthentication.Size = New System.Drawing.Size(176, 16)
        Me.chkProxyAuthentication.TabIndex = 5
        Me.chkProxyAuthentication.Text = "Require Authentication"
        '
        'chkProxySupport
        '
        Me.chkProxySupport.Location = New System.Drawing.Point(16, 16)
        Me.chkProxySupport.Name = "chkProxySupport"
        Me.chkProxySupport.Size = New System.Drawing.Size(112, 16)
        Me.chkProxySupport.TabIndex = 0
        Me.chkProxySupport.Text = "Use HTTP Proxy"
        '
        'lblProxyPassword
        '
        Me.lblProxyPassword.Enabled = False
        Me.lblProxyPassword.Location = New System.Drawing.Point(16, 152)
        Me.lblProxyPassword.Name = "lblProxyPassword"
        Me.lblProxyPassword.Size = New System.Drawing.Size(64, 16)
        Me.lblProxyPassword.TabIndex = 8
        Me.lblProxyPassword.Text = "Password :"
        '
        'lblProxyUsername
        '
        Me.lblProxyUsername.Enabled = False
        Me.lblProxyUsername.Location = New System.Drawing.Point(16, 128)
        Me.lblProxyUsername.Name = "lblProxyUsername"
        Me.lblProxyUsername.Size = New System.Drawing.Size(64, 16)
        Me.lblProxyUsername.TabIndex = 6
        Me.lblProxyUsername.Text = "Username :"
        '
        'lblProxyPort
        '
        Me.lblProxyPort.Enabled = False
        Me.lblProxyPort.Location = New System.Drawing.Point(16, 64)
        Me.lblProxyPort.Name = "lblProxyPort"
        Me.lblProxyPort.Size = New System.Drawing.Size(64, 16)
        Me.lblProxyPort.TabIndex = 3
        Me.lblProxyPort.Text = "Port :"
        '
        'lblProxyHost
        '
        Me.lblProxyHost.Enabled = False
        Me.lblProxyHost.Location = New System.Drawing.Point(16, 40)
        Me.lblProxyHost.Name = "lblProxyHost"
        Me.lblProxyHost.Size = New System.Drawing.Size(64, 16)
        Me.lblProxyHost.TabIndex = 1
        Me.lblProxyHost.Text = "Host :"
        '
        'txtProxyPassword
        '
        Me.txtProxyPassword.Enabled = False
        Me.txtProxyPassword.Location = New System.Drawing.Point(88, 152)
        Me.txtProxyPassword.Name = "txtProxyPassword"
        Me.txtProxyPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtProxyPassword.Size = New System.Drawing.Size(184, 20)
        Me.txtProxyPassword.TabIndex = 9
        Me.txtProxyPassword.Text = ""
        '
        'txtProxyUsername
        '
        Me.txtProxyUsername.Enabled = False
        Me.txtProxyUsername.Location = New System.Drawing.Point(88, 128)
        Me.txtProxyUsername.Name = "txtProxyUsername"
        Me.txtProxyUsername.Size = New System.Drawing.Size(184, 20)
        Me.txtProxyUsername.TabIndex = 7
        Me.txtProxyUsername.Text = ""
        '
        'txtProxyPort
        '
        Me.txtProxyPort.Enabled = False
        Me.txtProxyPort.Location = New System.Drawing.Point(88, 64)
        Me.txtProxyPort.Name = "txtProxyPort"
        Me.txtProxyPort.Size = New System.Drawing.Size(72, 20)
        Me.txtProxyPort.TabIndex = 4
        Me.txtProxyPort.Text = ""
        '
        'txtProxyHost
        '
        Me.txtProxyHost.Enabled = False
        Me.txtProxyHost.Location = New System.Drawing.Point(88, 40)
        Me.txtProxyHost.Name = "txtProxyHost"
        Me.txtProxyHost.Size = New System.Drawing.Size(184, 20)
        Me.txtProxyHost.TabIndex = 2
        Me.txtProxyHost.Text = ""
        '
        'LinkLabel1
        '
        Me.LinkLabel1.ActiveLinkColor = System.Drawing.Color.Black
        Me.LinkLabel1.LinkColor = System.Drawing.Color.Black
        Me.LinkLabel1.Location = New System.Drawing.Point(8, 272)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(160, 16)
        Me.LinkLabel1.TabIndex = 1
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "Torrent Harvester Homepage"
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "Torrent Harvester.chm"
        '
        'btnHelp
        '
        Me.btnHelp.Location = New System.Drawing.Point(224, 272)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(72, 24)
        Me.btnHelp.TabIndex = 2
        Me.btnHelp.Text = "Help"
        '
        'frmSettings
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(386, 304)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.HelpProvider1.SetHelpKeyword(Me, "Settings.html")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmSettings"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Settings"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents txtMaximumSearches As System.Windows.Forms.TextBox
    Friend WithEvents chkProxyAuthentication As System.Windows.Forms.CheckBox
    Friend WithEvents chkProxySupport As System.Windows.Forms.CheckBox
    Friend WithEvents lblProxyPassword As System.Windows.Forms.Label
    Friend WithEvents lblProxyUsername As System.Windows.Forms.Label
    Friend WithEvents lblProxyPort As System.Windows.Forms.Label
    Friend WithEvents lblProxyHost As System.Windows.Forms.Label
    Friend WithEvents txtProxyPassword As System.Windows.Forms.TextBox
    Friend WithEvents txtProxyUsername As System.Windows.Forms.TextBox
    Friend WithEvents txtProxyPort As System.Windows.Forms.TextBox
    Friend WithEvents txtProxyHost As System.Windows.Forms.TextBox
    Friend WithEvents lblMaximumSearches As System.Windows.Forms.Label
    Friend WithEvents txtPageLoadTimeout As System.Windows.Forms.TextBox
    Friend WithEvents lblPageLoadTimeout As System.Windows.Forms.Label
    Friend WithEvents chkShowSplashScreen As System.Windows.Forms.CheckBox
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents chkShowTooltips As System.Windows.Forms.CheckBox
    Friend WithEvents txtMaxPagesPerEngine As System.Windows.Forms.TextBox
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents txtMaxResultsPerEngine As System.Windows.Forms.TextBox
    Friend WithEvents chkAskBeforeExecute As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label

End Class
