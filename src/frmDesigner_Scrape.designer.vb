Partial Public Class frmDesigner_Scrape
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmDesigner_Scrape))
        Me.txtURL = New System.Windows.Forms.TextBox
        Me.btnFetch = New System.Windows.Forms.Button
        Me.btnNext = New System.Windows.Forms.Button
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader
        Me.lvwForm = New System.Windows.Forms.ListView
        Me.colIdentifiedAs = New System.Windows.Forms.ColumnHeader
        Me.colOther = New System.Windows.Forms.ColumnHeader
        Me.btnPrevious = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.txtFormNumber = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblType = New System.Windows.Forms.Label
        Me.lblPage = New System.Windows.Forms.Label
        Me.txtElement = New System.Windows.Forms.TextBox
        Me.btnView = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.btnHelp = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'txtURL
        '
        Me.txtURL.Location = New System.Drawing.Point(48, 8)
        Me.txtURL.Name = "txtURL"
        Me.txtURL.Size = New System.Drawing.Size(448, 20)
        Me.txtURL.TabIndex = 1
        Me.txtURL.Text = ""
        '
        'btnFetch
        '
        Me.btnFetch.Location = New System.Drawing.Point(504, 8)
        Me.btnFetch.Name = "btnFetch"
        Me.btnFetch.Size = New System.Drawing.Size(72, 24)
        Me.btnFetch.TabIndex = 2
        Me.btnFetch.Text = "Fetch"
        '
        'btnNext
        '
        Me.btnNext.Enabled = False
        Me.btnNext.Location = New System.Drawing.Point(112, 40)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(48, 24)
        Me.btnNext.TabIndex = 6
        Me.btnNext.Text = ">>"
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Type"
        Me.ColumnHeader3.Width = 69
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Name"
        Me.ColumnHeader4.Width = 107
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Value"
        Me.ColumnHeader5.Width = 91
        '
        'lvwForm
        '
        Me.lvwForm.CheckBoxes = True
        Me.lvwForm.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5, Me.colIdentifiedAs, Me.colOther})
        Me.lvwForm.FullRowSelect = True
        Me.lvwForm.Location = New System.Drawing.Point(8, 72)
        Me.lvwForm.MultiSelect = False
        Me.lvwForm.Name = "lvwForm"
        Me.lvwForm.Size = New System.Drawing.Size(648, 256)
        Me.lvwForm.TabIndex = 11
        Me.lvwForm.View = System.Windows.Forms.View.Details
        '
        'colIdentifiedAs
        '
        Me.colIdentifiedAs.Text = "Identified"
        Me.colIdentifiedAs.Width = 111
        '
        'colOther
        '
        Me.colOther.Text = "Extra"
        Me.colOther.Width = 246
        '
        'btnPrevious
        '
        Me.btnPrevious.Enabled = False
        Me.btnPrevious.Location = New System.Drawing.Point(8, 40)
        Me.btnPrevious.Name = "btnPrevious"
        Me.btnPrevious.Size = New System.Drawing.Size(48, 24)
        Me.btnPrevious.TabIndex = 4
        Me.btnPrevious.Text = "<<"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(504, 336)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(72, 24)
        Me.btnOK.TabIndex = 14
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(584, 336)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(72, 24)
        Me.btnCancel.TabIndex = 15
        Me.btnCancel.Text = "Cancel"
        '
        'txtFormNumber
        '
        Me.txtFormNumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFormNumber.Location = New System.Drawing.Point(56, 40)
        Me.txtFormNumber.Name = "txtFormNumber"
        Me.txtFormNumber.ReadOnly = True
        Me.txtFormNumber.Size = New System.Drawing.Size(56, 23)
        Me.txtFormNumber.TabIndex = 5
        Me.txtFormNumber.Text = "0/0"
        Me.txtFormNumber.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(168, 48)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(32, 16)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Type:"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(272, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(40, 16)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Page :"
        '
        'lblType
        '
        Me.lblType.Location = New System.Drawing.Point(208, 48)
        Me.lblType.Name = "lblType"
        Me.lblType.Size = New System.Drawing.Size(48, 16)
        Me.lblType.TabIndex = 8
        '
        'lblPage
        '
        Me.lblPage.Location = New System.Drawing.Point(320, 48)
        Me.lblPage.Name = "lblPage"
        Me.lblPage.Size = New System.Drawing.Size(344, 16)
        Me.lblPage.TabIndex = 10
        '
        'txtElement
        '
        Me.txtElement.Location = New System.Drawing.Point(8, 336)
        Me.txtElement.Name = "txtElement"
        Me.txtElement.ReadOnly = True
        Me.txtElement.Size = New System.Drawing.Size(392, 20)
        Me.txtElement.TabIndex = 12
        Me.txtElement.Text = ""
        '
        'btnView
        '
        Me.btnView.Location = New System.Drawing.Point(584, 8)
        Me.btnView.Name = "btnView"
        Me.btnView.Size = New System.Drawing.Size(72, 24)
        Me.btnView.TabIndex = 3
        Me.btnView.Text = "View"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 8)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(40, 16)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "URL :"
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "Torrent Harvester.chm"
        '
        'btnHelp
        '
        Me.btnHelp.Location = New System.Drawing.Point(424, 336)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(72, 24)
        Me.btnHelp.TabIndex = 13
        Me.btnHelp.Text = "Help"
        '
        'frmDesigner_Scrape
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(666, 368)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.btnView)
        Me.Controls.Add(Me.txtElement)
        Me.Controls.Add(Me.txtFormNumber)
        Me.Controls.Add(Me.txtURL)
        Me.Controls.Add(Me.lblPage)
        Me.Controls.Add(Me.lblType)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.btnPrevious)
        Me.Controls.Add(Me.lvwForm)
        Me.Controls.Add(Me.btnFetch)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.HelpProvider1.SetHelpKeyword(Me, "Scrape.html")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmDesigner_Scrape"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Page Scrape"
        Me.ResumeLayout(False)

    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents btnPrevious As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtURL As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnFetch As System.Windows.Forms.Button
    Friend WithEvents txtElement As System.Windows.Forms.TextBox
    Friend WithEvents lvwForm As System.Windows.Forms.ListView
    Friend WithEvents colIdentifiedAs As System.Windows.Forms.ColumnHeader
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents txtFormNumber As System.Windows.Forms.TextBox
    Friend WithEvents lblType As System.Windows.Forms.Label
    Friend WithEvents btnView As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents colOther As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents lblPage As System.Windows.Forms.Label

#End Region

End Class
