Partial Public Class frmDesigner_Actions
    Inherits System.Windows.Forms.Form
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents txtCommandVariable2 As System.Windows.Forms.TextBox
    Friend WithEvents txtCommandVariable1 As System.Windows.Forms.TextBox
    Friend WithEvents lblCommandVariable2 As System.Windows.Forms.Label
    Friend WithEvents lblCommandVariable1 As System.Windows.Forms.Label
    Friend WithEvents cboCommand As System.Windows.Forms.ComboBox
    Friend WithEvents grpCommand As System.Windows.Forms.GroupBox
    Friend WithEvents mnuAddMenuItem As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAddCommand As System.Windows.Forms.MenuItem
    Friend WithEvents mnuRemove As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMoveUp As System.Windows.Forms.MenuItem
    Friend WithEvents mnuMoveDown As System.Windows.Forms.MenuItem
    Friend WithEvents lstMenu As System.Windows.Forms.ListBox
    Friend WithEvents mnuMenu As System.Windows.Forms.ContextMenu
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents btnHelp As System.Windows.Forms.Button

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
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmDesigner_Actions))
        Me.grpCommand = New System.Windows.Forms.GroupBox
        Me.txtCommandVariable2 = New System.Windows.Forms.TextBox
        Me.txtCommandVariable1 = New System.Windows.Forms.TextBox
        Me.lblCommandVariable2 = New System.Windows.Forms.Label
        Me.lblCommandVariable1 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.cboCommand = New System.Windows.Forms.ComboBox
        Me.btnClose = New System.Windows.Forms.Button
        Me.lstMenu = New System.Windows.Forms.ListBox
        Me.mnuMenu = New System.Windows.Forms.ContextMenu
        Me.mnuAddMenuItem = New System.Windows.Forms.MenuItem
        Me.mnuAddCommand = New System.Windows.Forms.MenuItem
        Me.mnuRemove = New System.Windows.Forms.MenuItem
        Me.MenuItem7 = New System.Windows.Forms.MenuItem
        Me.mnuMoveUp = New System.Windows.Forms.MenuItem
        Me.mnuMoveDown = New System.Windows.Forms.MenuItem
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.btnHelp = New System.Windows.Forms.Button
        Me.grpCommand.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpCommand
        '
        Me.grpCommand.Controls.Add(Me.txtCommandVariable2)
        Me.grpCommand.Controls.Add(Me.txtCommandVariable1)
        Me.grpCommand.Controls.Add(Me.lblCommandVariable2)
        Me.grpCommand.Controls.Add(Me.lblCommandVariable1)
        Me.grpCommand.Controls.Add(Me.Label14)
        Me.grpCommand.Controls.Add(Me.cboCommand)
        Me.grpCommand.Enabled = False
        Me.grpCommand.Location = New System.Drawing.Point(8, 224)
        Me.grpCommand.Name = "grpCommand"
        Me.grpCommand.Size = New System.Drawing.Size(344, 120)
        Me.grpCommand.TabIndex = 1
        Me.grpCommand.TabStop = False
        '
        'txtCommandVariable2
        '
        Me.txtCommandVariable2.Location = New System.Drawing.Point(120, 80)
        Me.txtCommandVariable2.Name = "txtCommandVariable2"
        Me.txtCommandVariable2.Size = New System.Drawing.Size(208, 20)
        Me.txtCommandVariable2.TabIndex = 5
        Me.txtCommandVariable2.Text = ""
        Me.txtCommandVariable2.Visible = False
        '
        'txtCommandVariable1
        '
        Me.txtCommandVariable1.Location = New System.Drawing.Point(120, 56)
        Me.txtCommandVariable1.Name = "txtCommandVariable1"
        Me.txtCommandVariable1.Size = New System.Drawing.Size(208, 20)
        Me.txtCommandVariable1.TabIndex = 3
        Me.txtCommandVariable1.Text = ""
        Me.txtCommandVariable1.Visible = False
        '
        'lblCommandVariable2
        '
        Me.lblCommandVariable2.Location = New System.Drawing.Point(16, 80)
        Me.lblCommandVariable2.Name = "lblCommandVariable2"
        Me.lblCommandVariable2.Size = New System.Drawing.Size(96, 16)
        Me.lblCommandVariable2.TabIndex = 4
        Me.lblCommandVariable2.Text = "Variable 2"
        Me.lblCommandVariable2.Visible = False
        '
        'lblCommandVariable1
        '
        Me.lblCommandVariable1.Location = New System.Drawing.Point(16, 56)
        Me.lblCommandVariable1.Name = "lblCommandVariable1"
        Me.lblCommandVariable1.Size = New System.Drawing.Size(96, 16)
        Me.lblCommandVariable1.TabIndex = 2
        Me.lblCommandVariable1.Text = "Variable 1"
        Me.lblCommandVariable1.Visible = False
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(16, 24)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(56, 16)
        Me.Label14.TabIndex = 0
        Me.Label14.Text = "Command"
        '
        'cboCommand
        '
        Me.cboCommand.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCommand.Items.AddRange(New Object() {"Clipboard", "Launch URL", "Execute File", "Make XDCC", "Download File"})
        Me.cboCommand.Location = New System.Drawing.Point(120, 24)
        Me.cboCommand.Name = "cboCommand"
        Me.cboCommand.Size = New System.Drawing.Size(208, 21)
        Me.cboCommand.TabIndex = 1
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(280, 352)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(72, 24)
        Me.btnClose.TabIndex = 3
        Me.btnClose.Text = "Close"
        '
        'lstMenu
        '
        Me.lstMenu.ContextMenu = Me.mnuMenu
        Me.lstMenu.Location = New System.Drawing.Point(8, 8)
        Me.lstMenu.Name = "lstMenu"
        Me.lstMenu.Size = New System.Drawing.Size(344, 212)
        Me.lstMenu.TabIndex = 0
        '
        'mnuMenu
        '
        Me.mnuMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuAddMenuItem, Me.mnuAddCommand, Me.mnuRemove, Me.MenuItem7, Me.mnuMoveUp, Me.mnuMoveDown})
        '
        'mnuAddMenuItem
        '
        Me.mnuAddMenuItem.Index = 0
        Me.mnuAddMenuItem.Text = "Add Menu Item"
        '
        'mnuAddCommand
        '
        Me.mnuAddCommand.Index = 1
        Me.mnuAddCommand.Text = "Add Command"
        '
        'mnuRemove
        '
        Me.mnuRemove.Index = 2
        Me.mnuRemove.Text = "Remove"
        '
        'MenuItem7
        '
        Me.MenuItem7.Index = 3
        Me.MenuItem7.Text = "-"
        '
        'mnuMoveUp
        '
        Me.mnuMoveUp.Index = 4
        Me.mnuMoveUp.Text = "Move Up"
        '
        'mnuMoveDown
        '
        Me.mnuMoveDown.Index = 5
        Me.mnuMoveDown.Text = "Move Down"
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "Torrent Harvester.chm"
        '
        'btnHelp
        '
        Me.btnHelp.Location = New System.Drawing.Point(200, 352)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(72, 24)
        Me.btnHelp.TabIndex = 2
        Me.btnHelp.Text = "Help"
        '
        'frmDesigner_Actions
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(362, 384)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.lstMenu)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.grpCommand)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.HelpProvider1.SetHelpKeyword(Me, "MenuActions.html")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmDesigner_Actions"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Engine Designer - Menu Actions"
        Me.grpCommand.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
