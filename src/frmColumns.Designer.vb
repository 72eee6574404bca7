Partial Class frmColumns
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
    Friend WithEvents cboCategory_Columns As System.Windows.Forms.ComboBox
    Friend WithEvents lvwCategoryColumns As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvwAvailableColumns As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnColumnMoveDown As System.Windows.Forms.Button
    Friend WithEvents btnColumnMoveUp As System.Windows.Forms.Button
    Friend WithEvents btnColumnRemove As System.Windows.Forms.Button
    Friend WithEvents btnColumnAdd As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmColumns))
        Me.cboCategory_Columns = New System.Windows.Forms.ComboBox
        Me.lvwCategoryColumns = New System.Windows.Forms.ListView
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader
        Me.lvwAvailableColumns = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.btnColumnMoveDown = New System.Windows.Forms.Button
        Me.btnColumnMoveUp = New System.Windows.Forms.Button
        Me.btnColumnRemove = New System.Windows.Forms.Button
        Me.btnColumnAdd = New System.Windows.Forms.Button
        Me.btnClose = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.btnHelp = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'cboCategory_Columns
        '
        Me.cboCategory_Columns.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCategory_Columns.Location = New System.Drawing.Point(80, 8)
        Me.cboCategory_Columns.Name = "cboCategory_Columns"
        Me.cboCategory_Columns.Size = New System.Drawing.Size(112, 21)
        Me.cboCategory_Columns.Sorted = True
        Me.cboCategory_Columns.TabIndex = 1
        '
        'lvwCategoryColumns
        '
        Me.lvwCategoryColumns.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader4, Me.ColumnHeader5})
        Me.lvwCategoryColumns.FullRowSelect = True
        Me.lvwCategoryColumns.Location = New System.Drawing.Point(344, 64)
        Me.lvwCategoryColumns.Name = "lvwCategoryColumns"
        Me.lvwCategoryColumns.Size = New System.Drawing.Size(184, 240)
        Me.lvwCategoryColumns.TabIndex = 9
        Me.lvwCategoryColumns.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Column"
        Me.ColumnHeader4.Width = 103
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Type"
        Me.ColumnHeader5.Width = 58
        '
        'lvwAvailableColumns
        '
        Me.lvwAvailableColumns.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3})
        Me.lvwAvailableColumns.FullRowSelect = True
        Me.lvwAvailableColumns.Location = New System.Drawing.Point(8, 64)
        Me.lvwAvailableColumns.Name = "lvwAvailableColumns"
        Me.lvwAvailableColumns.Size = New System.Drawing.Size(248, 240)
        Me.lvwAvailableColumns.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lvwAvailableColumns.TabIndex = 3
        Me.lvwAvailableColumns.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Column"
        Me.ColumnHeader1.Width = 100
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Type"
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Count"
        Me.ColumnHeader3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btnColumnMoveDown
        '
        Me.btnColumnMoveDown.Location = New System.Drawing.Point(272, 232)
        Me.btnColumnMoveDown.Name = "btnColumnMoveDown"
        Me.btnColumnMoveDown.Size = New System.Drawing.Size(56, 40)
        Me.btnColumnMoveDown.TabIndex = 7
        Me.btnColumnMoveDown.Text = "Move Down"
        '
        'btnColumnMoveUp
        '
        Me.btnColumnMoveUp.Location = New System.Drawing.Point(272, 184)
        Me.btnColumnMoveUp.Name = "btnColumnMoveUp"
        Me.btnColumnMoveUp.Size = New System.Drawing.Size(56, 40)
        Me.btnColumnMoveUp.TabIndex = 6
        Me.btnColumnMoveUp.Text = "Move Up"
        '
        'btnColumnRemove
        '
        Me.btnColumnRemove.Location = New System.Drawing.Point(272, 136)
        Me.btnColumnRemove.Name = "btnColumnRemove"
        Me.btnColumnRemove.Size = New System.Drawing.Size(56, 40)
        Me.btnColumnRemove.TabIndex = 5
        Me.btnColumnRemove.Text = "Remove <<"
        '
        'btnColumnAdd
        '
        Me.btnColumnAdd.Location = New System.Drawing.Point(272, 80)
        Me.btnColumnAdd.Name = "btnColumnAdd"
        Me.btnColumnAdd.Size = New System.Drawing.Size(56, 40)
        Me.btnColumnAdd.TabIndex = 4
        Me.btnColumnAdd.Text = "Add    >>"
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(456, 320)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(72, 24)
        Me.btnClose.TabIndex = 11
        Me.btnClose.Text = "OK"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 40)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(192, 16)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Available Columns for this Category :"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(344, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(152, 16)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Columns used this Category :"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 8)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(64, 16)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Category :"
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "Torrent Harvester.chm"
        '
        'btnHelp
        '
        Me.btnHelp.Location = New System.Drawing.Point(376, 320)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(72, 24)
        Me.btnHelp.TabIndex = 10
        Me.btnHelp.Text = "Help"
        '
        'frmColumns
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(223, Byte), Integer), CType(CType(237, Byte), Integer), CType(CType(254, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(538, 352)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.cboCategory_Columns)
        Me.Controls.Add(Me.lvwCategoryColumns)
        Me.Controls.Add(Me.lvwAvailableColumns)
        Me.Controls.Add(Me.btnColumnMoveDown)
        Me.Controls.Add(Me.btnColumnMoveUp)
        Me.Controls.Add(Me.btnColumnRemove)
        Me.Controls.Add(Me.btnColumnAdd)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.HelpProvider1.SetHelpKeyword(Me, "Columns.html")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmColumns"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Columns"
        Me.ResumeLayout(False)

    End Sub

End Class
