Partial Class frmDesigner_Table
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

    Friend WithEvents mnuCreateField As System.Windows.Forms.MenuItem
    Friend WithEvents mnuZoomText As System.Windows.Forms.MenuItem
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents mnuInputTable As System.Windows.Forms.ContextMenu
    Friend WithEvents chkStripped As System.Windows.Forms.CheckBox
    Friend WithEvents grdInputTable As System.Windows.Forms.DataGrid
    Friend WithEvents grdOutputTable As System.Windows.Forms.DataGrid
    Friend WithEvents grpField As System.Windows.Forms.GroupBox
    Friend WithEvents btnDeleteField As System.Windows.Forms.Button
    Friend WithEvents btnAddField As System.Windows.Forms.Button
    Friend WithEvents cboField As System.Windows.Forms.ComboBox
    Friend WithEvents pnlField As System.Windows.Forms.Panel
    Friend WithEvents txtField_Transforms As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboField_InheritIfBlank As System.Windows.Forms.ComboBox
    Friend WithEvents btnFieldTransforms As System.Windows.Forms.Button
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtField_Column As System.Windows.Forms.TextBox
    Friend WithEvents ttpCell As System.Windows.Forms.ToolTip
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cboField_Type As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cboField_Hidden As System.Windows.Forms.ComboBox
    Friend WithEvents cboRow As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnFindData As System.Windows.Forms.Button
    Private components As System.ComponentModel.IContainer
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmDesigner_Table))
        Me.grdInputTable = New System.Windows.Forms.DataGrid
        Me.mnuInputTable = New System.Windows.Forms.ContextMenu
        Me.mnuCreateField = New System.Windows.Forms.MenuItem
        Me.mnuZoomText = New System.Windows.Forms.MenuItem
        Me.grdOutputTable = New System.Windows.Forms.DataGrid
        Me.grpField = New System.Windows.Forms.GroupBox
        Me.pnlField = New System.Windows.Forms.Panel
        Me.Label7 = New System.Windows.Forms.Label
        Me.cboField_Hidden = New System.Windows.Forms.ComboBox
        Me.cboField_Type = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtField_Transforms = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.cboField_InheritIfBlank = New System.Windows.Forms.ComboBox
        Me.btnFieldTransforms = New System.Windows.Forms.Button
        Me.Label13 = New System.Windows.Forms.Label
        Me.txtField_Column = New System.Windows.Forms.TextBox
        Me.btnDeleteField = New System.Windows.Forms.Button
        Me.btnAddField = New System.Windows.Forms.Button
        Me.cboField = New System.Windows.Forms.ComboBox
        Me.chkStripped = New System.Windows.Forms.CheckBox
        Me.ttpCell = New System.Windows.Forms.ToolTip(Me.components)
        Me.cboRow = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.btnFindData = New System.Windows.Forms.Button
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.btnHelp = New System.Windows.Forms.Button
        CType(Me.grdInputTable, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdOutputTable, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpField.SuspendLayout()
        Me.pnlField.SuspendLayout()
        Me.SuspendLayout()
        '
        'grdInputTable
        '
        Me.grdInputTable.AllowNavigation = False
        Me.grdInputTable.AllowSorting = False
        Me.grdInputTable.DataMember = ""
        Me.grdInputTable.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.grdInputTable.Location = New System.Drawing.Point(240, 8)
        Me.grdInputTable.Name = "grdInputTable"
        Me.grdInputTable.ReadOnly = True
        Me.grdInputTable.Size = New System.Drawing.Size(504, 176)
        Me.grdInputTable.TabIndex = 6
        '
        'mnuInputTable
        '
        Me.mnuInputTable.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuCreateField, Me.mnuZoomText})
        '
        'mnuCreateField
        '
        Me.mnuCreateField.Index = 0
        Me.mnuCreateField.Text = "Create Field"
        '
        'mnuZoomText
        '
        Me.mnuZoomText.Index = 1
        Me.mnuZoomText.Text = "Zoom Text"
        '
        'grdOutputTable
        '
        Me.grdOutputTable.AllowNavigation = False
        Me.grdOutputTable.AllowSorting = False
        Me.grdOutputTable.DataMember = ""
        Me.grdOutputTable.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.grdOutputTable.Location = New System.Drawing.Point(240, 192)
        Me.grdOutputTable.Name = "grdOutputTable"
        Me.grdOutputTable.ReadOnly = True
        Me.grdOutputTable.Size = New System.Drawing.Size(504, 160)
        Me.grdOutputTable.TabIndex = 7
        '
        'grpField
        '
        Me.grpField.Controls.Add(Me.pnlField)
        Me.grpField.Controls.Add(Me.btnDeleteField)
        Me.grpField.Controls.Add(Me.btnAddField)
        Me.grpField.Controls.Add(Me.cboField)
        Me.grpField.Location = New System.Drawing.Point(8, 104)
        Me.grpField.Name = "grpField"
        Me.grpField.Size = New System.Drawing.Size(224, 152)
        Me.grpField.TabIndex = 5
        Me.grpField.TabStop = False
        Me.grpField.Text = "Fields"
        '
        'pnlField
        '
        Me.pnlField.Controls.Add(Me.Label7)
        Me.pnlField.Controls.Add(Me.cboField_Hidden)
        Me.pnlField.Controls.Add(Me.cboField_Type)
        Me.pnlField.Controls.Add(Me.Label5)
        Me.pnlField.Controls.Add(Me.txtField_Transforms)
        Me.pnlField.Controls.Add(Me.Label2)
        Me.pnlField.Controls.Add(Me.Label1)
        Me.pnlField.Controls.Add(Me.cboField_InheritIfBlank)
        Me.pnlField.Controls.Add(Me.btnFieldTransforms)
        Me.pnlField.Controls.Add(Me.Label13)
        Me.pnlField.Controls.Add(Me.txtField_Column)
        Me.pnlField.Enabled = False
        Me.pnlField.Location = New System.Drawing.Point(8, 48)
        Me.pnlField.Name = "pnlField"
        Me.pnlField.Size = New System.Drawing.Size(208, 104)
        Me.pnlField.TabIndex = 3
        '
        'Label7
        '
        Me.Label7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label7.Location = New System.Drawing.Point(0, 81)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(96, 20)
        Me.Label7.TabIndex = 14
        Me.Label7.Text = "Hidden"
        '
        'cboField_Hidden
        '
        Me.cboField_Hidden.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboField_Hidden.Items.AddRange(New Object() {"Yes", "No"})
        Me.cboField_Hidden.Location = New System.Drawing.Point(96, 81)
        Me.cboField_Hidden.Name = "cboField_Hidden"
        Me.cboField_Hidden.Size = New System.Drawing.Size(112, 21)
        Me.cboField_Hidden.TabIndex = 15
        '
        'cboField_Type
        '
        Me.cboField_Type.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboField_Type.Items.AddRange(New Object() {"Text", "Number", "Filesize", "Date"})
        Me.cboField_Type.Location = New System.Drawing.Point(96, 61)
        Me.cboField_Type.Name = "cboField_Type"
        Me.cboField_Type.Size = New System.Drawing.Size(112, 21)
        Me.cboField_Type.TabIndex = 13
        '
        'Label5
        '
        Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label5.Location = New System.Drawing.Point(0, 61)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(96, 20)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "Type"
        '
        'txtField_Transforms
        '
        Me.txtField_Transforms.Enabled = False
        Me.txtField_Transforms.Location = New System.Drawing.Point(96, 41)
        Me.txtField_Transforms.Name = "txtField_Transforms"
        Me.txtField_Transforms.Size = New System.Drawing.Size(88, 20)
        Me.txtField_Transforms.TabIndex = 10
        Me.txtField_Transforms.Text = ""
        '
        'Label2
        '
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label2.Location = New System.Drawing.Point(0, 41)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(96, 20)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "Transforms"
        '
        'Label1
        '
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Location = New System.Drawing.Point(0, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(96, 21)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Inherit If Blank"
        '
        'cboField_InheritIfBlank
        '
        Me.cboField_InheritIfBlank.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboField_InheritIfBlank.Items.AddRange(New Object() {"Yes", "No"})
        Me.cboField_InheritIfBlank.Location = New System.Drawing.Point(96, 20)
        Me.cboField_InheritIfBlank.Name = "cboField_InheritIfBlank"
        Me.cboField_InheritIfBlank.Size = New System.Drawing.Size(112, 21)
        Me.cboField_InheritIfBlank.TabIndex = 8
        '
        'btnFieldTransforms
        '
        Me.btnFieldTransforms.Location = New System.Drawing.Point(186, 41)
        Me.btnFieldTransforms.Name = "btnFieldTransforms"
        Me.btnFieldTransforms.Size = New System.Drawing.Size(20, 20)
        Me.btnFieldTransforms.TabIndex = 11
        Me.btnFieldTransforms.Text = "..."
        '
        'Label13
        '
        Me.Label13.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label13.Location = New System.Drawing.Point(0, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(96, 20)
        Me.Label13.TabIndex = 3
        Me.Label13.Text = "Column"
        '
        'txtField_Column
        '
        Me.txtField_Column.Location = New System.Drawing.Point(96, 0)
        Me.txtField_Column.Name = "txtField_Column"
        Me.txtField_Column.Size = New System.Drawing.Size(112, 20)
        Me.txtField_Column.TabIndex = 4
        Me.txtField_Column.Text = ""
        '
        'btnDeleteField
        '
        Me.btnDeleteField.Enabled = False
        Me.btnDeleteField.Location = New System.Drawing.Point(192, 16)
        Me.btnDeleteField.Name = "btnDeleteField"
        Me.btnDeleteField.Size = New System.Drawing.Size(21, 21)
        Me.btnDeleteField.TabIndex = 2
        Me.btnDeleteField.Text = "x"
        '
        'btnAddField
        '
        Me.btnAddField.Location = New System.Drawing.Point(168, 16)
        Me.btnAddField.Name = "btnAddField"
        Me.btnAddField.Size = New System.Drawing.Size(21, 21)
        Me.btnAddField.TabIndex = 1
        Me.btnAddField.Text = "+"
        '
        'cboField
        '
        Me.cboField.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboField.Location = New System.Drawing.Point(8, 16)
        Me.cboField.Name = "cboField"
        Me.cboField.Size = New System.Drawing.Size(152, 21)
        Me.cboField.TabIndex = 0
        '
        'chkStripped
        '
        Me.chkStripped.Checked = True
        Me.chkStripped.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkStripped.Location = New System.Drawing.Point(16, 8)
        Me.chkStripped.Name = "chkStripped"
        Me.chkStripped.Size = New System.Drawing.Size(72, 16)
        Me.chkStripped.TabIndex = 0
        Me.chkStripped.Text = "Stripped"
        '
        'cboRow
        '
        Me.cboRow.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRow.Location = New System.Drawing.Point(64, 72)
        Me.cboRow.Name = "cboRow"
        Me.cboRow.Size = New System.Drawing.Size(160, 21)
        Me.cboRow.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(16, 72)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(40, 16)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Row"
        '
        'btnFindData
        '
        Me.btnFindData.Location = New System.Drawing.Point(16, 32)
        Me.btnFindData.Name = "btnFindData"
        Me.btnFindData.Size = New System.Drawing.Size(112, 24)
        Me.btnFindData.TabIndex = 2
        Me.btnFindData.Text = "Find Data / Rows"
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "Torrent Harvester.chm"
        '
        'btnHelp
        '
        Me.btnHelp.Location = New System.Drawing.Point(160, 8)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(72, 24)
        Me.btnHelp.TabIndex = 1
        Me.btnHelp.Text = "Help"
        '
        'frmDesigner_Table
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(752, 358)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.btnFindData)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cboRow)
        Me.Controls.Add(Me.chkStripped)
        Me.Controls.Add(Me.grpField)
        Me.Controls.Add(Me.grdOutputTable)
        Me.Controls.Add(Me.grdInputTable)
        Me.HelpProvider1.SetHelpKeyword(Me, "Table.html")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmDesigner_Table"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Engine Designer - Table"
        CType(Me.grdInputTable, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdOutputTable, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpField.ResumeLayout(False)
        Me.pnlField.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
