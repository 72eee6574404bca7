Option Explicit On 
Option Strict On

Partial Class frmDesigner_TableRows
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmDesigner_TableRows))
        Me.radDataType_Delimited = New System.Windows.Forms.RadioButton
        Me.radDataType_Table = New System.Windows.Forms.RadioButton
        Me.grpDelimited = New System.Windows.Forms.GroupBox
        Me.txtLineBreak = New System.Windows.Forms.TextBox
        Me.btnLoad = New System.Windows.Forms.Button
        Me.btnHTML = New System.Windows.Forms.Button
        Me.lblLineBreak = New System.Windows.Forms.Label
        Me.txtDelimiter = New System.Windows.Forms.TextBox
        Me.txtBounder = New System.Windows.Forms.TextBox
        Me.lblDelimiter = New System.Windows.Forms.Label
        Me.lblBounder = New System.Windows.Forms.Label
        Me.btnDataFind = New System.Windows.Forms.Button
        Me.Label6 = New System.Windows.Forms.Label
        Me.grpTable = New System.Windows.Forms.GroupBox
        Me.txtTableNumber = New System.Windows.Forms.TextBox
        Me.btnPrevious = New System.Windows.Forms.Button
        Me.btnNext = New System.Windows.Forms.Button
        Me.chkIncludeRowTag = New System.Windows.Forms.CheckBox
        Me.chkStripped = New System.Windows.Forms.CheckBox
        Me.grpRow = New System.Windows.Forms.GroupBox
        Me.lvwRows = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader
        Me.pnlRow = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtRow_Name = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.cboRow_IsFinalRow = New System.Windows.Forms.ComboBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtRow_IDColumn = New System.Windows.Forms.TextBox
        Me.txtRow_IDText = New System.Windows.Forms.TextBox
        Me.btnMoveRowUp = New System.Windows.Forms.Button
        Me.btnMoveRowDown = New System.Windows.Forms.Button
        Me.btnAddRow = New System.Windows.Forms.Button
        Me.btnDeleteRow = New System.Windows.Forms.Button
        Me.updHeaderSkip = New System.Windows.Forms.NumericUpDown
        Me.grdInputTable = New System.Windows.Forms.DataGrid
        Me.Label11 = New System.Windows.Forms.Label
        Me.mnuInputTable = New System.Windows.Forms.ContextMenu
        Me.mnuCreateRow = New System.Windows.Forms.MenuItem
        Me.mnuDeleteRow = New System.Windows.Forms.MenuItem
        Me.mnuZoomText = New System.Windows.Forms.MenuItem
        Me.ttpCell = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnClose = New System.Windows.Forms.Button
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.btnHelp = New System.Windows.Forms.Button
        Me.grpDelimited.SuspendLayout()
        Me.grpTable.SuspendLayout()
        Me.grpRow.SuspendLayout()
        Me.pnlRow.SuspendLayout()
        CType(Me.updHeaderSkip, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdInputTable, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'radDataType_Delimited
        '
        Me.radDataType_Delimited.Appearance = System.Windows.Forms.Appearance.Button
        Me.radDataType_Delimited.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.radDataType_Delimited.Location = New System.Drawing.Point(136, 8)
        Me.radDataType_Delimited.Name = "radDataType_Delimited"
        Me.radDataType_Delimited.Size = New System.Drawing.Size(64, 24)
        Me.radDataType_Delimited.TabIndex = 2
        Me.radDataType_Delimited.Text = "Delimited"
        Me.radDataType_Delimited.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'radDataType_Table
        '
        Me.radDataType_Table.Appearance = System.Windows.Forms.Appearance.Button
        Me.radDataType_Table.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.radDataType_Table.Location = New System.Drawing.Point(72, 8)
        Me.radDataType_Table.Name = "radDataType_Table"
        Me.radDataType_Table.Size = New System.Drawing.Size(64, 24)
        Me.radDataType_Table.TabIndex = 1
        Me.radDataType_Table.Text = "Table"
        Me.radDataType_Table.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grpDelimited
        '
        Me.grpDelimited.Controls.Add(Me.txtLineBreak)
        Me.grpDelimited.Controls.Add(Me.btnLoad)
        Me.grpDelimited.Controls.Add(Me.btnHTML)
        Me.grpDelimited.Controls.Add(Me.lblLineBreak)
        Me.grpDelimited.Controls.Add(Me.txtDelimiter)
        Me.grpDelimited.Controls.Add(Me.txtBounder)
        Me.grpDelimited.Controls.Add(Me.lblDelimiter)
        Me.grpDelimited.Controls.Add(Me.lblBounder)
        Me.grpDelimited.Controls.Add(Me.btnDataFind)
        Me.grpDelimited.Location = New System.Drawing.Point(8, 328)
        Me.grpDelimited.Name = "grpDelimited"
        Me.grpDelimited.Size = New System.Drawing.Size(616, 72)
        Me.grpDelimited.TabIndex = 9
        Me.grpDelimited.TabStop = False
        Me.grpDelimited.Text = "Delimited"
        Me.grpDelimited.Visible = False
        '
        'txtLineBreak
        '
        Me.txtLineBreak.Location = New System.Drawing.Point(480, 16)
        Me.txtLineBreak.Name = "txtLineBreak"
        Me.txtLineBreak.Size = New System.Drawing.Size(128, 20)
        Me.txtLineBreak.TabIndex = 5
        Me.txtLineBreak.Text = ""
        '
        'btnLoad
        '
        Me.btnLoad.Location = New System.Drawing.Point(168, 40)
        Me.btnLoad.Name = "btnLoad"
        Me.btnLoad.Size = New System.Drawing.Size(48, 24)
        Me.btnLoad.TabIndex = 8
        Me.btnLoad.Text = "Load"
        '
        'btnHTML
        '
        Me.btnHTML.Location = New System.Drawing.Point(88, 40)
        Me.btnHTML.Name = "btnHTML"
        Me.btnHTML.Size = New System.Drawing.Size(72, 24)
        Me.btnHTML.TabIndex = 7
        Me.btnHTML.Text = "View HTML"
        '
        'lblLineBreak
        '
        Me.lblLineBreak.Location = New System.Drawing.Point(408, 16)
        Me.lblLineBreak.Name = "lblLineBreak"
        Me.lblLineBreak.Size = New System.Drawing.Size(72, 16)
        Me.lblLineBreak.TabIndex = 4
        Me.lblLineBreak.Text = "Line Break(s)"
        '
        'txtDelimiter
        '
        Me.txtDelimiter.Location = New System.Drawing.Point(64, 16)
        Me.txtDelimiter.Name = "txtDelimiter"
        Me.txtDelimiter.Size = New System.Drawing.Size(128, 20)
        Me.txtDelimiter.TabIndex = 1
        Me.txtDelimiter.Text = ""
        '
        'txtBounder
        '
        Me.txtBounder.Location = New System.Drawing.Point(264, 16)
        Me.txtBounder.Name = "txtBounder"
        Me.txtBounder.Size = New System.Drawing.Size(128, 20)
        Me.txtBounder.TabIndex = 3
        Me.txtBounder.Text = ""
        '
        'lblDelimiter
        '
        Me.lblDelimiter.Location = New System.Drawing.Point(8, 16)
        Me.lblDelimiter.Name = "lblDelimiter"
        Me.lblDelimiter.Size = New System.Drawing.Size(72, 16)
        Me.lblDelimiter.TabIndex = 0
        Me.lblDelimiter.Text = "Delimiter(s)"
        '
        'lblBounder
        '
        Me.lblBounder.Location = New System.Drawing.Point(208, 16)
        Me.lblBounder.Name = "lblBounder"
        Me.lblBounder.Size = New System.Drawing.Size(72, 16)
        Me.lblBounder.TabIndex = 2
        Me.lblBounder.Text = "Bounder(s)"
        '
        'btnDataFind
        '
        Me.btnDataFind.Location = New System.Drawing.Point(8, 40)
        Me.btnDataFind.Name = "btnDataFind"
        Me.btnDataFind.Size = New System.Drawing.Size(72, 24)
        Me.btnDataFind.TabIndex = 6
        Me.btnDataFind.Text = "Prune Page"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(8, 8)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(56, 16)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Data Type"
        '
        'grpTable
        '
        Me.grpTable.Controls.Add(Me.txtTableNumber)
        Me.grpTable.Controls.Add(Me.btnPrevious)
        Me.grpTable.Controls.Add(Me.btnNext)
        Me.grpTable.Controls.Add(Me.chkIncludeRowTag)
        Me.grpTable.Location = New System.Drawing.Point(8, 32)
        Me.grpTable.Name = "grpTable"
        Me.grpTable.Size = New System.Drawing.Size(616, 72)
        Me.grpTable.TabIndex = 8
        Me.grpTable.TabStop = False
        Me.grpTable.Text = "Table"
        '
        'txtTableNumber
        '
        Me.txtTableNumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTableNumber.Location = New System.Drawing.Point(64, 24)
        Me.txtTableNumber.Name = "txtTableNumber"
        Me.txtTableNumber.ReadOnly = True
        Me.txtTableNumber.Size = New System.Drawing.Size(88, 29)
        Me.txtTableNumber.TabIndex = 1
        Me.txtTableNumber.Text = "0/0"
        Me.txtTableNumber.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnPrevious
        '
        Me.btnPrevious.Location = New System.Drawing.Point(32, 24)
        Me.btnPrevious.Name = "btnPrevious"
        Me.btnPrevious.Size = New System.Drawing.Size(32, 29)
        Me.btnPrevious.TabIndex = 0
        Me.btnPrevious.Text = "<<"
        '
        'btnNext
        '
        Me.btnNext.Location = New System.Drawing.Point(152, 24)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(32, 29)
        Me.btnNext.TabIndex = 2
        Me.btnNext.Text = ">>"
        '
        'chkIncludeRowTag
        '
        Me.chkIncludeRowTag.Location = New System.Drawing.Point(224, 32)
        Me.chkIncludeRowTag.Name = "chkIncludeRowTag"
        Me.chkIncludeRowTag.Size = New System.Drawing.Size(112, 16)
        Me.chkIncludeRowTag.TabIndex = 3
        Me.chkIncludeRowTag.Text = "Include Row Tag"
        '
        'chkStripped
        '
        Me.chkStripped.Checked = True
        Me.chkStripped.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkStripped.Location = New System.Drawing.Point(344, 8)
        Me.chkStripped.Name = "chkStripped"
        Me.chkStripped.Size = New System.Drawing.Size(128, 16)
        Me.chkStripped.TabIndex = 5
        Me.chkStripped.Text = "View Stripped Table"
        '
        'grpRow
        '
        Me.grpRow.Controls.Add(Me.lvwRows)
        Me.grpRow.Controls.Add(Me.pnlRow)
        Me.grpRow.Controls.Add(Me.btnMoveRowUp)
        Me.grpRow.Controls.Add(Me.btnMoveRowDown)
        Me.grpRow.Controls.Add(Me.btnAddRow)
        Me.grpRow.Controls.Add(Me.btnDeleteRow)
        Me.grpRow.Location = New System.Drawing.Point(8, 104)
        Me.grpRow.Name = "grpRow"
        Me.grpRow.Size = New System.Drawing.Size(616, 120)
        Me.grpRow.TabIndex = 10
        Me.grpRow.TabStop = False
        Me.grpRow.Text = "Rows"
        '
        'lvwRows
        '
        Me.lvwRows.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4})
        Me.lvwRows.FullRowSelect = True
        Me.lvwRows.GridLines = True
        Me.lvwRows.Location = New System.Drawing.Point(8, 16)
        Me.lvwRows.Name = "lvwRows"
        Me.lvwRows.Size = New System.Drawing.Size(352, 96)
        Me.lvwRows.TabIndex = 0
        Me.lvwRows.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Name"
        Me.ColumnHeader1.Width = 100
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Col"
        Me.ColumnHeader2.Width = 40
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "ID Text"
        Me.ColumnHeader3.Width = 150
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Final?"
        Me.ColumnHeader4.Width = 40
        '
        'pnlRow
        '
        Me.pnlRow.Controls.Add(Me.Label1)
        Me.pnlRow.Controls.Add(Me.txtRow_Name)
        Me.pnlRow.Controls.Add(Me.Label4)
        Me.pnlRow.Controls.Add(Me.cboRow_IsFinalRow)
        Me.pnlRow.Controls.Add(Me.Label17)
        Me.pnlRow.Controls.Add(Me.Label9)
        Me.pnlRow.Controls.Add(Me.txtRow_IDColumn)
        Me.pnlRow.Controls.Add(Me.txtRow_IDText)
        Me.pnlRow.Enabled = False
        Me.pnlRow.Location = New System.Drawing.Point(400, 16)
        Me.pnlRow.Name = "pnlRow"
        Me.pnlRow.Size = New System.Drawing.Size(208, 88)
        Me.pnlRow.TabIndex = 5
        '
        'Label1
        '
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 20)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Name"
        '
        'txtRow_Name
        '
        Me.txtRow_Name.Location = New System.Drawing.Point(80, 0)
        Me.txtRow_Name.Name = "txtRow_Name"
        Me.txtRow_Name.ReadOnly = True
        Me.txtRow_Name.Size = New System.Drawing.Size(128, 20)
        Me.txtRow_Name.TabIndex = 1
        Me.txtRow_Name.Text = ""
        '
        'Label4
        '
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label4.Location = New System.Drawing.Point(0, 60)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(80, 21)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Is Final Row"
        '
        'cboRow_IsFinalRow
        '
        Me.cboRow_IsFinalRow.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRow_IsFinalRow.Items.AddRange(New Object() {"Yes", "No"})
        Me.cboRow_IsFinalRow.Location = New System.Drawing.Point(80, 60)
        Me.cboRow_IsFinalRow.Name = "cboRow_IsFinalRow"
        Me.cboRow_IsFinalRow.Size = New System.Drawing.Size(128, 21)
        Me.cboRow_IsFinalRow.TabIndex = 7
        '
        'Label17
        '
        Me.Label17.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label17.Location = New System.Drawing.Point(0, 20)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(80, 20)
        Me.Label17.TabIndex = 2
        Me.Label17.Text = "Column"
        '
        'Label9
        '
        Me.Label9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label9.Location = New System.Drawing.Point(0, 40)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(80, 20)
        Me.Label9.TabIndex = 4
        Me.Label9.Text = "Identification"
        '
        'txtRow_IDColumn
        '
        Me.txtRow_IDColumn.Location = New System.Drawing.Point(80, 20)
        Me.txtRow_IDColumn.Name = "txtRow_IDColumn"
        Me.txtRow_IDColumn.Size = New System.Drawing.Size(128, 20)
        Me.txtRow_IDColumn.TabIndex = 3
        Me.txtRow_IDColumn.Text = ""
        '
        'txtRow_IDText
        '
        Me.txtRow_IDText.Location = New System.Drawing.Point(80, 40)
        Me.txtRow_IDText.Name = "txtRow_IDText"
        Me.txtRow_IDText.Size = New System.Drawing.Size(128, 20)
        Me.txtRow_IDText.TabIndex = 5
        Me.txtRow_IDText.Text = ""
        '
        'btnMoveRowUp
        '
        Me.btnMoveRowUp.Font = New System.Drawing.Font("Wingdings", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.btnMoveRowUp.Location = New System.Drawing.Point(368, 16)
        Me.btnMoveRowUp.Name = "btnMoveRowUp"
        Me.btnMoveRowUp.Size = New System.Drawing.Size(24, 24)
        Me.btnMoveRowUp.TabIndex = 1
        Me.btnMoveRowUp.Text = "é"
        '
        'btnMoveRowDown
        '
        Me.btnMoveRowDown.Font = New System.Drawing.Font("Wingdings", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.btnMoveRowDown.Location = New System.Drawing.Point(368, 88)
        Me.btnMoveRowDown.Name = "btnMoveRowDown"
        Me.btnMoveRowDown.Size = New System.Drawing.Size(24, 24)
        Me.btnMoveRowDown.TabIndex = 4
        Me.btnMoveRowDown.Text = "ê"
        '
        'btnAddRow
        '
        Me.btnAddRow.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddRow.Location = New System.Drawing.Point(368, 40)
        Me.btnAddRow.Name = "btnAddRow"
        Me.btnAddRow.Size = New System.Drawing.Size(24, 24)
        Me.btnAddRow.TabIndex = 2
        Me.btnAddRow.Text = "+"
        Me.btnAddRow.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'btnDeleteRow
        '
        Me.btnDeleteRow.Enabled = False
        Me.btnDeleteRow.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDeleteRow.Location = New System.Drawing.Point(368, 64)
        Me.btnDeleteRow.Name = "btnDeleteRow"
        Me.btnDeleteRow.Size = New System.Drawing.Size(24, 24)
        Me.btnDeleteRow.TabIndex = 3
        Me.btnDeleteRow.Text = "x"
        '
        'updHeaderSkip
        '
        Me.updHeaderSkip.Location = New System.Drawing.Point(288, 8)
        Me.updHeaderSkip.Name = "updHeaderSkip"
        Me.updHeaderSkip.Size = New System.Drawing.Size(40, 20)
        Me.updHeaderSkip.TabIndex = 4
        '
        'grdInputTable
        '
        Me.grdInputTable.AllowNavigation = False
        Me.grdInputTable.AllowSorting = False
        Me.grdInputTable.DataMember = ""
        Me.grdInputTable.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.grdInputTable.Location = New System.Drawing.Point(8, 224)
        Me.grdInputTable.Name = "grdInputTable"
        Me.grdInputTable.ReadOnly = True
        Me.grdInputTable.Size = New System.Drawing.Size(616, 208)
        Me.grdInputTable.TabIndex = 11
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(216, 8)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(72, 16)
        Me.Label11.TabIndex = 3
        Me.Label11.Text = "Header Skip"
        '
        'mnuInputTable
        '
        Me.mnuInputTable.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuCreateRow, Me.mnuDeleteRow, Me.mnuZoomText})
        '
        'mnuCreateRow
        '
        Me.mnuCreateRow.Index = 0
        Me.mnuCreateRow.Text = "Create Row"
        '
        'mnuDeleteRow
        '
        Me.mnuDeleteRow.Index = 1
        Me.mnuDeleteRow.Text = "Delete Row"
        '
        'mnuZoomText
        '
        Me.mnuZoomText.Index = 2
        Me.mnuZoomText.Text = "Zoom Text"
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(552, 8)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(72, 24)
        Me.btnClose.TabIndex = 7
        Me.btnClose.Text = "Close"
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "Torrent Harvester.chm"
        '
        'btnHelp
        '
        Me.btnHelp.Location = New System.Drawing.Point(472, 8)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(72, 24)
        Me.btnHelp.TabIndex = 6
        Me.btnHelp.Text = "Help"
        '
        'frmDesigner_TableRows
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(632, 438)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.radDataType_Delimited)
        Me.Controls.Add(Me.radDataType_Table)
        Me.Controls.Add(Me.grpDelimited)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.grpTable)
        Me.Controls.Add(Me.chkStripped)
        Me.Controls.Add(Me.grpRow)
        Me.Controls.Add(Me.updHeaderSkip)
        Me.Controls.Add(Me.grdInputTable)
        Me.Controls.Add(Me.Label11)
        Me.HelpProvider1.SetHelpKeyword(Me, "FindData-Rows.html")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmDesigner_TableRows"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Engine Designer - Find Data / Rows"
        Me.grpDelimited.ResumeLayout(False)
        Me.grpTable.ResumeLayout(False)
        Me.grpRow.ResumeLayout(False)
        Me.pnlRow.ResumeLayout(False)
        CType(Me.updHeaderSkip, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdInputTable, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvwRows As System.Windows.Forms.ListView
    Friend WithEvents txtRow_Name As System.Windows.Forms.TextBox
    Friend WithEvents btnPrevious As System.Windows.Forms.Button
    Friend WithEvents chkIncludeRowTag As System.Windows.Forms.CheckBox
    Friend WithEvents ttpCell As System.Windows.Forms.ToolTip
    Friend WithEvents mnuDeleteRow As System.Windows.Forms.MenuItem
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents mnuCreateRow As System.Windows.Forms.MenuItem
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnMoveRowDown As System.Windows.Forms.Button
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents mnuZoomText As System.Windows.Forms.MenuItem
    Friend WithEvents btnMoveRowUp As System.Windows.Forms.Button
    Friend WithEvents lblBounder As System.Windows.Forms.Label
    Friend WithEvents updHeaderSkip As System.Windows.Forms.NumericUpDown
    Friend WithEvents mnuInputTable As System.Windows.Forms.ContextMenu
    Friend WithEvents txtLineBreak As System.Windows.Forms.TextBox
    Friend WithEvents grpRow As System.Windows.Forms.GroupBox
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents chkStripped As System.Windows.Forms.CheckBox
    Friend WithEvents pnlRow As System.Windows.Forms.Panel
    Friend WithEvents grdInputTable As System.Windows.Forms.DataGrid
    Friend WithEvents radDataType_Delimited As System.Windows.Forms.RadioButton
    Friend WithEvents btnAddRow As System.Windows.Forms.Button
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cboRow_IsFinalRow As System.Windows.Forms.ComboBox
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents radDataType_Table As System.Windows.Forms.RadioButton
    Friend WithEvents grpDelimited As System.Windows.Forms.GroupBox
    Friend WithEvents btnLoad As System.Windows.Forms.Button
    Friend WithEvents btnDeleteRow As System.Windows.Forms.Button
    Friend WithEvents lblDelimiter As System.Windows.Forms.Label
    Friend WithEvents txtRow_IDText As System.Windows.Forms.TextBox
    Friend WithEvents txtBounder As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents btnDataFind As System.Windows.Forms.Button
    Friend WithEvents txtRow_IDColumn As System.Windows.Forms.TextBox
    Friend WithEvents btnHTML As System.Windows.Forms.Button
    Friend WithEvents lblLineBreak As System.Windows.Forms.Label
    Friend WithEvents grpTable As System.Windows.Forms.GroupBox
    Friend WithEvents txtTableNumber As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtDelimiter As System.Windows.Forms.TextBox

End Class
