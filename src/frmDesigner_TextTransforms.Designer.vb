Partial Public Class frmDesigner_TextTransforms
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
    Friend WithEvents txtOutput As System.Windows.Forms.TextBox
    Friend WithEvents txtInput As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnMoveDown As System.Windows.Forms.Button
    Friend WithEvents btnMoveUp As System.Windows.Forms.Button
    Friend WithEvents grpVariables As System.Windows.Forms.GroupBox
    Friend WithEvents txtVariable2 As System.Windows.Forms.TextBox
    Friend WithEvents txtVariable1 As System.Windows.Forms.TextBox
    Friend WithEvents lblVariable2 As System.Windows.Forms.Label
    Friend WithEvents lblVariable1 As System.Windows.Forms.Label
    Friend WithEvents cboTransform As System.Windows.Forms.ComboBox
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents lstTransforms As System.Windows.Forms.ListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtInputSelected As System.Windows.Forms.TextBox
    Friend WithEvents txtOutputSelected As System.Windows.Forms.TextBox
    Friend WithEvents lvwTestData As System.Windows.Forms.ListView
    Friend WithEvents colInput As System.Windows.Forms.ColumnHeader
    Friend WithEvents colOutput As System.Windows.Forms.ColumnHeader
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents btnRefresh As System.Windows.Forms.Button
    Friend WithEvents btnHelp As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmDesigner_TextTransforms))
        Me.btnMoveDown = New System.Windows.Forms.Button
        Me.btnMoveUp = New System.Windows.Forms.Button
        Me.txtOutput = New System.Windows.Forms.TextBox
        Me.txtInput = New System.Windows.Forms.TextBox
        Me.grpVariables = New System.Windows.Forms.GroupBox
        Me.txtVariable2 = New System.Windows.Forms.TextBox
        Me.txtVariable1 = New System.Windows.Forms.TextBox
        Me.lblVariable2 = New System.Windows.Forms.Label
        Me.lblVariable1 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.cboTransform = New System.Windows.Forms.ComboBox
        Me.btnDelete = New System.Windows.Forms.Button
        Me.btnAdd = New System.Windows.Forms.Button
        Me.lstTransforms = New System.Windows.Forms.ListBox
        Me.btnOK = New System.Windows.Forms.Button
        Me.txtInputSelected = New System.Windows.Forms.TextBox
        Me.txtOutputSelected = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.lvwTestData = New System.Windows.Forms.ListView
        Me.colInput = New System.Windows.Forms.ColumnHeader
        Me.colOutput = New System.Windows.Forms.ColumnHeader
        Me.btnRefresh = New System.Windows.Forms.Button
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.btnHelp = New System.Windows.Forms.Button
        Me.grpVariables.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnMoveDown
        '
        Me.btnMoveDown.Location = New System.Drawing.Point(160, 104)
        Me.btnMoveDown.Name = "btnMoveDown"
        Me.btnMoveDown.Size = New System.Drawing.Size(72, 24)
        Me.btnMoveDown.TabIndex = 4
        Me.btnMoveDown.Text = "Move Down"
        '
        'btnMoveUp
        '
        Me.btnMoveUp.Location = New System.Drawing.Point(160, 72)
        Me.btnMoveUp.Name = "btnMoveUp"
        Me.btnMoveUp.Size = New System.Drawing.Size(72, 24)
        Me.btnMoveUp.TabIndex = 3
        Me.btnMoveUp.Text = "Move Up"
        '
        'txtOutput
        '
        Me.txtOutput.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOutput.Location = New System.Drawing.Point(8, 272)
        Me.txtOutput.Multiline = True
        Me.txtOutput.Name = "txtOutput"
        Me.txtOutput.ReadOnly = True
        Me.txtOutput.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtOutput.Size = New System.Drawing.Size(264, 96)
        Me.txtOutput.TabIndex = 8
        Me.txtOutput.Text = ""
        '
        'txtInput
        '
        Me.txtInput.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInput.Location = New System.Drawing.Point(8, 168)
        Me.txtInput.Multiline = True
        Me.txtInput.Name = "txtInput"
        Me.txtInput.ReadOnly = True
        Me.txtInput.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtInput.Size = New System.Drawing.Size(264, 96)
        Me.txtInput.TabIndex = 7
        Me.txtInput.Text = ""
        '
        'grpVariables
        '
        Me.grpVariables.Controls.Add(Me.txtVariable2)
        Me.grpVariables.Controls.Add(Me.txtVariable1)
        Me.grpVariables.Controls.Add(Me.lblVariable2)
        Me.grpVariables.Controls.Add(Me.lblVariable1)
        Me.grpVariables.Controls.Add(Me.Label24)
        Me.grpVariables.Controls.Add(Me.cboTransform)
        Me.grpVariables.Enabled = False
        Me.grpVariables.Location = New System.Drawing.Point(240, 8)
        Me.grpVariables.Name = "grpVariables"
        Me.grpVariables.Size = New System.Drawing.Size(320, 96)
        Me.grpVariables.TabIndex = 5
        Me.grpVariables.TabStop = False
        '
        'txtVariable2
        '
        Me.txtVariable2.Location = New System.Drawing.Point(96, 64)
        Me.txtVariable2.Name = "txtVariable2"
        Me.txtVariable2.Size = New System.Drawing.Size(208, 20)
        Me.txtVariable2.TabIndex = 5
        Me.txtVariable2.Text = ""
        Me.txtVariable2.Visible = False
        '
        'txtVariable1
        '
        Me.txtVariable1.Location = New System.Drawing.Point(96, 40)
        Me.txtVariable1.Name = "txtVariable1"
        Me.txtVariable1.Size = New System.Drawing.Size(208, 20)
        Me.txtVariable1.TabIndex = 3
        Me.txtVariable1.Text = ""
        Me.txtVariable1.Visible = False
        '
        'lblVariable2
        '
        Me.lblVariable2.Location = New System.Drawing.Point(16, 64)
        Me.lblVariable2.Name = "lblVariable2"
        Me.lblVariable2.Size = New System.Drawing.Size(72, 16)
        Me.lblVariable2.TabIndex = 4
        Me.lblVariable2.Text = "Variable 2"
        Me.lblVariable2.Visible = False
        '
        'lblVariable1
        '
        Me.lblVariable1.Location = New System.Drawing.Point(16, 40)
        Me.lblVariable1.Name = "lblVariable1"
        Me.lblVariable1.Size = New System.Drawing.Size(72, 16)
        Me.lblVariable1.TabIndex = 2
        Me.lblVariable1.Text = "Variable 1"
        Me.lblVariable1.Visible = False
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(16, 16)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(56, 16)
        Me.Label24.TabIndex = 0
        Me.Label24.Text = "Action"
        '
        'cboTransform
        '
        Me.cboTransform.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTransform.Items.AddRange(New Object() {"Clipboard", "Launch URL", "Execute File", "Make XDCC", "Download File"})
        Me.cboTransform.Location = New System.Drawing.Point(96, 16)
        Me.cboTransform.Name = "cboTransform"
        Me.cboTransform.Size = New System.Drawing.Size(160, 21)
        Me.cboTransform.TabIndex = 1
        '
        'btnDelete
        '
        Me.btnDelete.Enabled = False
        Me.btnDelete.Location = New System.Drawing.Point(160, 40)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(72, 24)
        Me.btnDelete.TabIndex = 2
        Me.btnDelete.Text = "Delete"
        '
        'btnAdd
        '
        Me.btnAdd.Location = New System.Drawing.Point(160, 8)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(72, 24)
        Me.btnAdd.TabIndex = 1
        Me.btnAdd.Text = "Add"
        '
        'lstTransforms
        '
        Me.lstTransforms.Location = New System.Drawing.Point(8, 8)
        Me.lstTransforms.Name = "lstTransforms"
        Me.lstTransforms.Size = New System.Drawing.Size(144, 121)
        Me.lstTransforms.TabIndex = 0
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(480, 384)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(72, 24)
        Me.btnOK.TabIndex = 13
        Me.btnOK.Text = "OK"
        '
        'txtInputSelected
        '
        Me.txtInputSelected.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtInputSelected.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInputSelected.Location = New System.Drawing.Point(288, 168)
        Me.txtInputSelected.Multiline = True
        Me.txtInputSelected.Name = "txtInputSelected"
        Me.txtInputSelected.ReadOnly = True
        Me.txtInputSelected.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtInputSelected.Size = New System.Drawing.Size(264, 96)
        Me.txtInputSelected.TabIndex = 10
        Me.txtInputSelected.Text = ""
        '
        'txtOutputSelected
        '
        Me.txtOutputSelected.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOutputSelected.Location = New System.Drawing.Point(288, 272)
        Me.txtOutputSelected.Multiline = True
        Me.txtOutputSelected.Name = "txtOutputSelected"
        Me.txtOutputSelected.ReadOnly = True
        Me.txtOutputSelected.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtOutputSelected.Size = New System.Drawing.Size(264, 96)
        Me.txtOutputSelected.TabIndex = 11
        Me.txtOutputSelected.Text = ""
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 144)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(248, 16)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Result (before/after):"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(288, 144)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(256, 16)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Selected Transform Result (before/after):"
        '
        'lvwTestData
        '
        Me.lvwTestData.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colInput, Me.colOutput})
        Me.lvwTestData.FullRowSelect = True
        Me.lvwTestData.Location = New System.Drawing.Point(8, 384)
        Me.lvwTestData.Name = "lvwTestData"
        Me.lvwTestData.Size = New System.Drawing.Size(456, 104)
        Me.lvwTestData.TabIndex = 12
        Me.lvwTestData.View = System.Windows.Forms.View.Details
        '
        'colInput
        '
        Me.colInput.Text = "Input"
        Me.colInput.Width = 214
        '
        'colOutput
        '
        Me.colOutput.Text = "Output"
        Me.colOutput.Width = 216
        '
        'btnRefresh
        '
        Me.btnRefresh.Location = New System.Drawing.Point(480, 464)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(72, 24)
        Me.btnRefresh.TabIndex = 15
        Me.btnRefresh.Text = "Refresh"
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "Torrent Harvester.chm"
        '
        'btnHelp
        '
        Me.btnHelp.Location = New System.Drawing.Point(480, 416)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(72, 24)
        Me.btnHelp.TabIndex = 14
        Me.btnHelp.Text = "Help"
        '
        'frmDesigner_TextTransforms
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(562, 504)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.btnRefresh)
        Me.Controls.Add(Me.lvwTestData)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtOutputSelected)
        Me.Controls.Add(Me.txtInputSelected)
        Me.Controls.Add(Me.txtOutput)
        Me.Controls.Add(Me.txtInput)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnMoveDown)
        Me.Controls.Add(Me.btnMoveUp)
        Me.Controls.Add(Me.grpVariables)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.btnAdd)
        Me.Controls.Add(Me.lstTransforms)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.HelpProvider1.SetHelpKeyword(Me, "TextTransforms.html")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmDesigner_TextTransforms"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Text Transform"
        Me.grpVariables.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
