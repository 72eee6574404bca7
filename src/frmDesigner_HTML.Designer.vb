Partial Class frmDesigner_HTML
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents btnView As System.Windows.Forms.Button
    Friend WithEvents chkFindFromEnd As System.Windows.Forms.CheckBox
    Friend WithEvents btnFind As System.Windows.Forms.Button
    Friend WithEvents txtFindHTML As System.Windows.Forms.TextBox
    Friend WithEvents txtHTML As System.Windows.Forms.TextBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
            Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmDesigner_HTML))
        Me.btnView = New System.Windows.Forms.Button()
        Me.chkFindFromEnd = New System.Windows.Forms.CheckBox()
        Me.btnFind = New System.Windows.Forms.Button()
        Me.txtFindHTML = New System.Windows.Forms.TextBox()
        Me.txtHTML = New System.Windows.Forms.TextBox()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.btnHelp = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'btnView
        '
        Me.btnView.Location = New System.Drawing.Point(496, 8)
        Me.btnView.Name = "btnView"
        Me.btnView.Size = New System.Drawing.Size(72, 24)
        Me.btnView.TabIndex = 3
        Me.btnView.Text = "View"
        '
        'chkFindFromEnd
        '
        Me.chkFindFromEnd.Location = New System.Drawing.Point(264, 8)
        Me.chkFindFromEnd.Name = "chkFindFromEnd"
        Me.chkFindFromEnd.Size = New System.Drawing.Size(80, 16)
        Me.chkFindFromEnd.TabIndex = 2
        Me.chkFindFromEnd.Text = "Backwards"
        '
        'btnFind
        '
        Me.btnFind.Location = New System.Drawing.Point(176, 8)
        Me.btnFind.Name = "btnFind"
        Me.btnFind.Size = New System.Drawing.Size(72, 24)
        Me.btnFind.TabIndex = 1
        Me.btnFind.Text = "Find"
        '
        'txtFindHTML
        '
        Me.txtFindHTML.Location = New System.Drawing.Point(8, 8)
        Me.txtFindHTML.Name = "txtFindHTML"
        Me.txtFindHTML.Size = New System.Drawing.Size(152, 20)
        Me.txtFindHTML.TabIndex = 0
        Me.txtFindHTML.Text = ""
        '
        'txtHTML
        '
        Me.txtHTML.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHTML.Location = New System.Drawing.Point(8, 40)
        Me.txtHTML.MaxLength = 100000
        Me.txtHTML.Multiline = True
        Me.txtHTML.Name = "txtHTML"
        Me.txtHTML.ReadOnly = True
        Me.txtHTML.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtHTML.Size = New System.Drawing.Size(560, 296)
        Me.txtHTML.TabIndex = 4
        Me.txtHTML.Text = ""
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "Torrent Harvester.chm"
        '
        'btnHelp
        '
        Me.btnHelp.Location = New System.Drawing.Point(416, 8)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(72, 24)
        Me.btnHelp.TabIndex = 5
        Me.btnHelp.Text = "Help"
        '
        'frmDesigner_HTML
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(576, 350)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.btnView)
        Me.Controls.Add(Me.chkFindFromEnd)
        Me.Controls.Add(Me.btnFind)
        Me.Controls.Add(Me.txtFindHTML)
        Me.Controls.Add(Me.txtHTML)
        Me.HelpProvider1.SetHelpKeyword(Me, "HTML.html")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmDesigner_HTML"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "HTML"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents btnHelp As System.Windows.Forms.Button
End Class
