''' <summary>
''' Lets the user map columns of a parsed table to fields of an engine row, and shows the parsed
''' input next to the transformed output. Assigning Page fills the row and field combo boxes and the
''' grids. Choosing a row lists its fields, and choosing a field loads its column, inherit, hidden
''' and type settings into the editors, whose edits write straight back to the field. The grids show
''' a chain of lazily built tables: full, input for the row, stripped input and output. Each setter
''' clears the tables derived from it. The bFireEvents flag stops handlers from reacting while the
''' code itself fills controls.
''' </summary>
Public Class frmDesigner_Table

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#Region " Properties "

    Private m_oPage As CPage

    Public Property Page() As CPage
        Get
            Return m_oPage
        End Get
        Set(ByVal Value As CPage)
            m_oPage = Value

            ' The order matters: PopulateTable runs before any row is selected, and the row
            ' selection made at the end fires cboRow_SelectedIndexChanged, which clears the cached
            ' input and output tables and binds them again for that row.
            Me.PopulateTable()
            Me.PopulateRows()
            Me.PopulateFields()

            'Set the form values to the first row
            If Me.Form_Row Is Nothing Then
                ' DefaultRow is matched by its ToString text, so a default row not listed in
                ' cboRow leaves the selection at -1.
                Me.Form_Row = m_oPage.Engine.DefaultRow
            End If
        End Set
    End Property

#End Region

#Region " Populate "

    Public ParseHTML As CParseHTML

    ''' <summary>
    ''' A delimited engine with Delimiter, Bounder and LineBreak all empty leaves the grids unbound;
    ''' every other data type binds at once.
    ''' </summary>
    Private Sub PopulateTable()
        Select Case Me.Page.Engine.DataType
            Case CEngine.EDataType.dtDelimited
                'If we don't have limiter information dont show the table
                If (Page.Engine.Delimiter <> "" _
                    Or Page.Engine.Bounder <> "" _
                    Or Page.Engine.LineBreak <> "") = False Then Exit Sub

                Me.SetTableDataSource()
            Case Else
                Me.SetTableDataSource()
        End Select
    End Sub

    Private Sub PopulateRows()
        ' The current selection is kept before the list is cleared, because clearing resets
        ' SelectedIndex to -1.
        Dim objSelectedRow As CRow = Form_Row
        Dim objRow As CRow
        Dim oEnum As IEnumerator

        bFireEvents = False

        Me.cboRow.Items.Clear()
        oEnum = Page.Engine.Rows.GetEnumerator
        While oEnum.MoveNext
            objRow = oEnum.Current
            Me.cboRow.Items.Add(objRow)
        End While

        bFireEvents = True

        ' Restoring happens after events are turned back on, so the change handler reloads fields
        ' and tables for the restored row; a row whose text is no longer listed ends with no
        ' selection.
        Me.Form_Row = objSelectedRow
    End Sub

    'This routine deals with the cboRow combubox
    Private Property Form_Row() As CRow
        Get
            Return CType(Me.cboRow.SelectedItem, CRow)
        End Get
        Set(ByVal Value As CRow)
            If Value Is Nothing Then
                Me.cboRow.SelectedIndex = -1
            Else
                ' Rows are found by display text, so two rows with the same ToString always
                ' resolve to the first one.
                Me.cboRow.SelectedIndex = Me.cboRow.FindStringExact(Value.ToString)
            End If
        End Set
    End Property

    'This routine deals with the cboFields combobox
    Private Property Form_Field() As CField
        Get
            Return CType(Me.cboField.SelectedItem, CField)
        End Get
        Set(ByVal Value As CField)
            If Value Is Nothing Then
                Me.cboField.SelectedIndex = -1
            Else
                Me.cboField.SelectedIndex = Me.cboField.FindStringExact(Value.ToString)
            End If
        End Set
    End Property

    'Deals with txtFieldColumn
    Private Property Form_FieldColumn() As Integer
        Get
            ' CInt throws on empty or non-numeric text; txtField_Column_Validating catches that,
            ' cancels the focus change and reports it.
            Return CInt(txtField_Column.Text)
        End Get
        Set(ByVal Value As Integer)
            ' Any negative value, such as the -1 used by PopulateField for no field, blanks the
            ' box.
            If Value < 0 Then
                txtField_Column.Text = ""
            Else
                txtField_Column.Text = Value.ToString
            End If
        End Set
    End Property

    'Deals with cboFieldInheritIfBlank
    Private Property Form_FieldInheritIfBlank() As TriBoolean
        Get
            ' Index 0 maps to tbTrue and 1 to tbFalse, so the combo items must stay in that order;
            ' any other index falls through and returns the default TriBoolean value.
            Select Case cboField_InheritIfBlank.SelectedIndex
                Case -1
                    Return TriBoolean.tbUnknown
                Case 0
                    Return TriBoolean.tbTrue
                Case 1
                    Return TriBoolean.tbFalse
            End Select
        End Get
        Set(ByVal Value As TriBoolean)
            Select Case Value
                Case TriBoolean.tbTrue
                    cboField_InheritIfBlank.SelectedIndex = 0
                Case TriBoolean.tbFalse
                    cboField_InheritIfBlank.SelectedIndex = 1
                Case TriBoolean.tbUnknown
                    cboField_InheritIfBlank.SelectedIndex = -1
            End Select
        End Set
    End Property

    Private Property Form_FieldHidden() As TriBoolean
        Get
            ' The mapping is the same as for the inherit combo: 0 is tbTrue, 1 is tbFalse, -1 is
            ' tbUnknown.
            Select Case cboField_Hidden.SelectedIndex
                Case -1
                    Return TriBoolean.tbUnknown
                Case 0
                    Return TriBoolean.tbTrue
                Case 1
                    Return TriBoolean.tbFalse
            End Select
        End Get
        Set(ByVal Value As TriBoolean)
            Select Case Value
                Case TriBoolean.tbTrue
                    cboField_Hidden.SelectedIndex = 0
                Case TriBoolean.tbFalse
                    cboField_Hidden.SelectedIndex = 1
                Case TriBoolean.tbUnknown
                    cboField_Hidden.SelectedIndex = -1
            End Select
        End Set
    End Property

    Private Property Form_FieldType() As CField.EFieldType
        Get
            ' Combo positions 0 to 3 stand for text, number, filesize and date; no selection or
            ' any other index gives ftUnknown, and the setter turns ftUnknown back into -1.
            Select Case cboField_Type.SelectedIndex
                Case 0
                    Return CField.EFieldType.ftText
                Case 1
                    Return CField.EFieldType.ftNumber
                Case 2
                    Return CField.EFieldType.ftFilesize
                Case 3
                    Return CField.EFieldType.ftDate
                Case Else
                    Return CField.EFieldType.ftUnknown
            End Select
        End Get
        Set(ByVal Value As CField.EFieldType)
            Select Case Value
                Case CField.EFieldType.ftText
                    cboField_Type.SelectedIndex = 0
                Case CField.EFieldType.ftNumber
                    cboField_Type.SelectedIndex = 1
                Case CField.EFieldType.ftFilesize
                    cboField_Type.SelectedIndex = 2
                Case CField.EFieldType.ftDate
                    cboField_Type.SelectedIndex = 3
                Case Else
                    cboField_Type.SelectedIndex = -1
            End Select
        End Set
    End Property

    Private Sub PopulateField()
        Dim objField As CField

        ' Events are off because setting these combos would otherwise fire their change handlers
        ' and write the displayed values back into the field.
        bFireEvents = False

        If Form_Field Is Nothing Then
            ' With no field selected, the editor panel and the delete button are disabled and
            ' every editor is blanked.
            Me.pnlField.Enabled = False
            Me.btnDeleteField.Enabled = False

            Form_FieldColumn = -1
            Form_FieldInheritIfBlank = TriBoolean.tbUnknown
            Form_FieldHidden = TriBoolean.tbUnknown
            Form_FieldType = CField.EFieldType.ftUnknown
        Else
            objField = Form_Field

            Me.pnlField.Enabled = True
            Me.btnDeleteField.Enabled = True

            Form_FieldColumn = objField.Column
            Form_FieldInheritIfBlank = CType(objField.InheritIfBlank, TriBoolean)
            Form_FieldHidden = CType(objField.Hidden, TriBoolean)
            Form_FieldType = objField.Type

            ' Releasing this reference does not change the field, which stays owned by the row.
            objField = Nothing
        End If

        bFireEvents = True
    End Sub

    Private Sub PopulateFields()
        Dim objRow As CRow
        Dim objField As CField
        Dim oEnum As IEnumerator

        bFireEvents = False

        ' With no selected row the field list is left as it was and is not cleared.
        objRow = Me.cboRow.SelectedItem
        If objRow Is Nothing = False Then
            Me.cboField.Items.Clear()
            oEnum = objRow.Fields.GetEnumerator
            While oEnum.MoveNext
                objField = oEnum.Current
                Me.cboField.Items.Add(objField)
            End While
        End If

        bFireEvents = True
    End Sub

#End Region

#Region " Tables "

    'These are the various tables that can be shown.
    Private tblOutput As DataTable
    ''' <summary>
    ''' These caches form a chain, full then input then stripped input and output, and each one
    ''' stays Nothing until its getter first builds it.
    ''' </summary>
    Private tblFull As DataTable
    Private tblInput As DataTable
    Private tblStrippedInput As DataTable

    'This is the output table
    Private Property OutputTable() As DataTable
        Get
            ' Built on demand from the current row and the input table; any exception is
            ' swallowed, leaving the cache Nothing so the output grid shows nothing.
            If tblOutput Is Nothing Then
                If Form_Row Is Nothing = False Then
                    Try
                        tblOutput = Page.TransformTableByRow(Form_Row, InputTable)
                    Catch
                    End Try
                End If
            End If

            Return tblOutput
        End Get
        Set(ByVal Value As DataTable)
            tblOutput = Value
        End Set
    End Property

    'This is the full table
    Private Property FullTable() As DataTable
        Get
            If tblFull Is Nothing Then
                Try
                    ' ParseHTML is handed to the engine here, so it must be assigned before Page.
                    ' Failures leave the cache empty, and the next read retries.
                    tblFull = Page.Engine.GetTable(ParseHTML)
                Catch
                End Try
            End If

            Return tblFull
        End Get
        Set(ByVal Value As DataTable)
            tblFull = Value

            'Reset the others
            tblInput = Nothing
            tblStrippedInput = Nothing
            tblOutput = Nothing
        End Set
    End Property

    'This is the table for the current row  
    Private Property InputTable() As DataTable
        Get
            If tblInput Is Nothing Then
                Try
                    ' Cuts the full table down to the selected row. With no row selected the
                    ' result depends on GetTableByRow, and an exception leaves the cache Nothing.
                    tblInput = Page.GetTableByRow(FullTable, Form_Row)
                Catch
                End Try
            End If

            Return tblInput
        End Get
        Set(ByVal Value As DataTable)
            tblInput = Value

            'Reset the other ones
            tblStrippedInput = Nothing
            tblOutput = Nothing
        End Set
    End Property

    'Get the inputable stripped table
    Private ReadOnly Property StrippedInputTable() As DataTable
        Get
            If tblStrippedInput Is Nothing Then
                Try
                    ' The stripped table is derived from the input table and is cleared whenever
                    ' the input or full table is reset.
                    tblStrippedInput = ParseHTML.GetStrippedTable(InputTable)
                Catch
                End Try
            End If

            Return tblStrippedInput
        End Get
    End Property

#End Region

#Region " Row "

    ''' <summary>
    ''' The button is enabled only while a field is selected, because PopulateField disables it
    ''' otherwise.
    ''' </summary>
    Private Sub btnDeleteField_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteField.Click
        If MsgBox(Form_Field.Name & " will be removed, are you sure?", MsgBoxStyle.YesNo, "Delete " & Form_Field.Name) = MsgBoxResult.Yes Then
            Page.Engine.RemoveField(Form_Field)
            ' The combo item is removed by position before PopulateField runs, so the selection is
            ' empty and the editors blank out.
            cboField.Items.RemoveAt(cboField.SelectedIndex)
            Me.PopulateField()
            ' Clearing the output cache forces the transformed view to be rebuilt without the
            ' removed field.
            OutputTable = Nothing
            Me.SetTableDataSource()
        End If
    End Sub

#End Region

#Region " Field "

    Private Sub cboField_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboField.SelectedIndexChanged
        ' Ignored while the code fills the combo itself; a user selection loads that field's
        ' settings.
        If bFireEvents = True Then Me.PopulateField()
    End Sub

    Private Sub btnFieldTransforms_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFieldTransforms.Click
        Dim oFrm As New frmDesigner_TextTransforms

        ' The dialog gets the field's transform collection and the current input table as sample
        ' data.
        oFrm.Transforms = Form_Field.Transforms
        oFrm.InputEngine = Page.Engine
        oFrm.InputField = Form_Field
        oFrm.InputTable = Me.InputTable

        oFrm.ShowDialog()
        oFrm.Dispose()
        oFrm = Nothing

        ' After the dialog closes the transforms may have changed, so the output table is rebuilt.
        OutputTable = Nothing
        SetTableDataSource()
    End Sub

#End Region

#Region " Events "

    'Used to determine if we should fire events or not
    Private bFireEvents As Boolean

    Private Sub cboRow_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboRow.SelectedIndexChanged
        If bFireEvents = True Then
            Me.PopulateFields()
            ' A new row changes which part of the full table is shown, so both the input and
            ' output caches are dropped; the full table is kept.
            Me.InputTable = Nothing
            Me.OutputTable = Nothing
            Me.SetTableDataSource()

            ' Clearing the field selection and calling PopulateField blanks the editors, since the
            ' previous field belongs to the old row.
            Me.Form_Field = Nothing
            Me.PopulateField()
        End If
    End Sub

    'We will change the column here
    Private Sub txtField_Column_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtField_Column.Validating
        ' Validating lets a bad value cancel the focus change, so the user stays in the box until
        ' the column parses and the field accepts it.
        If bFireEvents = True AndAlso Form_Field Is Nothing = False Then
            Try
                Form_Field.Column = Form_FieldColumn
                OutputTable = Nothing
                SetTableDataSource()
            Catch ex As Exception
                e.Cancel = True
                MsgBox("Invalid column value")
            End Try
        End If
    End Sub

    Private Sub cboField_InheritIfBlank_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboField_InheritIfBlank.SelectedIndexChanged
        If bFireEvents = True AndAlso Form_Field Is Nothing = False Then
            ' CBool converts the TriBoolean's numeric value, and the output is rebuilt because
            ' inheritance changes the transformed values.
            Form_Field.InheritIfBlank = CBool(Form_FieldInheritIfBlank)
            OutputTable = Nothing
            SetTableDataSource()
        End If
    End Sub

    Private Sub cboField_Hidden_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboField_Hidden.SelectedIndexChanged
        If bFireEvents = True AndAlso Form_Field Is Nothing = False Then
            ' Only the field object changes; the grids are not rebound here.
            Form_Field.Hidden = CBool(Form_FieldHidden)
        End If
    End Sub

    Private Sub cboField_Type_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboField_Type.SelectedIndexChanged
        If bFireEvents = True AndAlso Form_Field Is Nothing = False Then
            Form_Field.Type = Form_FieldType
        End If
    End Sub

#End Region

#Region " Data Grid "

    Private Sub SetTableDataSource()

        'Bind to the datagrid
        If chkStripped.Checked = True Then
            grdInputTable.DataSource = StrippedInputTable
        Else
            grdInputTable.DataSource = InputTable
        End If
        grdOutputTable.DataSource = OutputTable

        'Set context menu's
        Dim oCtrl As Control
        ' The grid's child controls get the same menu and MouseDown handler, once each.
        For Each oCtrl In Me.grdInputTable.Controls
            oCtrl.ContextMenu = mnuInputTable
            RemoveHandler oCtrl.MouseDown, AddressOf grdInputTable_MouseDown
            AddHandler oCtrl.MouseDown, AddressOf grdInputTable_MouseDown
        Next

    End Sub

    ''' <summary>
    ''' Right-clicking a cell makes it current first, so the menu commands act on the clicked cell;
    ''' outside a cell the menu is removed.
    ''' </summary>
    Private Sub grdInputTable_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles grdInputTable.MouseDown
        Try
            'Set the current cell to the right click one
            Dim HTI As System.Windows.Forms.DataGrid.HitTestInfo = grdInputTable.HitTest(e.X, e.Y)
            If HTI.Type = DataGrid.HitTestType.Cell Then
                grdInputTable.CurrentCell = New DataGridCell(HTI.Row, HTI.Column)
                grdInputTable.ContextMenu = Me.mnuInputTable
            Else
                grdInputTable.ContextMenu = Nothing
            End If
            HTI = Nothing
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub grdOutputTable_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdOutputTable.DoubleClick
        Try
            Dim oFrm As frmDesigner_Zoom
            Dim lRow, lColumn As Integer

            ' The output grid's cell indexes are used directly as row and column indexes into
            ' OutputTable.
            lRow = grdOutputTable.CurrentCell.RowNumber()
            lColumn = grdOutputTable.CurrentCell.ColumnNumber()

            oFrm = New frmDesigner_Zoom
            oFrm.Data = OutputTable.Rows(lRow).Item(lColumn).ToString()
            oFrm.ShowDialog()
            oFrm.Dispose()
            oFrm = Nothing
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub mnuZoomText_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuZoomText.Click
        Try
            Dim oFrm As frmDesigner_Zoom
            Dim lRow, lColumn As Integer
            Dim sData As String

            lRow = grdInputTable.CurrentCell.RowNumber()
            lColumn = grdInputTable.CurrentCell.ColumnNumber()

            ' Reads from whichever table the input grid is showing, so the zoomed text matches
            ' what the user sees; a null raw cell shows as an empty string.
            If chkStripped.Checked = False Then
                If IsDBNull(InputTable.Rows(lRow).Item(lColumn)) = False Then
                    sData = InputTable.Rows(lRow).Item(lColumn).ToString()
                Else
                    sData = ""
                End If
            Else
                sData = StrippedInputTable.Rows(lRow).Item(lColumn).ToString()
            End If

            oFrm = New frmDesigner_Zoom
            oFrm.Data = sData
            oFrm.ShowDialog()
            oFrm.Dispose()
            oFrm = Nothing
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub CreateField()
        Try
            Dim lColumn, lRow As Integer
            Dim objField As CField
            Dim sName As String
            Dim sValue As String

            lRow = grdInputTable.CurrentCell.RowNumber()
            ' A field's Column is the grid column index plus one, so a field created from the
            ' first grid column (index 0) gets Column 1.
            lColumn = grdInputTable.CurrentCell.ColumnNumber() + 1
            sValue = InputTable.Rows(lRow)(0).ToString

            sName = GetFieldName()

            If sName <> "" Then

                ' Names must be unique within a row; a duplicate is refused before anything is
                ' added.
                If Page.Engine.FieldExistsInRow(Form_Row, sName) = True Then
                    MsgBox("Sorry that Field already exists in this row")
                    Exit Sub
                End If

                objField = New CField
                objField.Name = sName
                objField.Column = lColumn
                objField.Type = CField.EFieldType.ftText
                objField.Row = Form_Row

                Page.Engine.AddField(objField)
                ' The field list is refilled and the new field selected; that selection fires the
                ' combo handler, which loads the field into the editors.
                PopulateFields()

                Form_Field = objField

                OutputTable = Nothing
                SetTableDataSource()
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub btnAddField_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddField.Click
        CreateField()
    End Sub
    Private Sub mnuCreateField_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCreateField.Click
        CreateField()
    End Sub

    Private Sub grdOutputTable_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdOutputTable.CurrentCellChanged
        'Selects the right field
        Dim sName As String
        Dim lColumn As Integer
        lColumn = grdOutputTable.CurrentCell.ColumnNumber
        ' Output columns are assumed to carry field names; FindStringExact gives -1 when no field
        ' matches, which clears the field selection.
        sName = OutputTable.Columns.Item(lColumn).ColumnName
        Me.cboField.SelectedIndex = Me.cboField.FindStringExact(sName)
    End Sub

    Private Sub chkStripped_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkStripped.CheckedChanged
        ' Only the binding changes; both input tables stay cached, so toggling back and forth does
        ' not rebuild them.
        If bFireEvents = True Then
            SetTableDataSource()
        End If
    End Sub

    Private Sub ResetInputTooltip(ByVal x As Integer, ByVal y As Integer)
        Try
            Dim HTI As System.Windows.Forms.DataGrid.HitTestInfo = grdInputTable.HitTest(x, y)

            With HTI
                If .Type = DataGrid.HitTestType.Cell Then
                    ' The tooltip shows the full raw value of the hovered cell; an index error,
                    ' such as the stripped grid not matching the input table, falls to the catch
                    ' and clears it.
                    ttpCell.SetToolTip(grdInputTable, InputTable.Rows(.Row).Item(.Column).ToString)
                Else
                    ttpCell.SetToolTip(grdInputTable, "")
                End If
            End With
        Catch
            ttpCell.SetToolTip(grdInputTable, "")
        End Try
    End Sub

    Private Sub ResetOutputTooltip(ByVal x As Integer, ByVal y As Integer)
        Try
            Dim HTI As System.Windows.Forms.DataGrid.HitTestInfo = grdOutputTable.HitTest(x, y)

            With HTI
                If .Type = DataGrid.HitTestType.Cell Then
                    ' Any failure, including an unbuilt output table, clears the tooltip instead
                    ' of showing an error.
                    ttpCell.SetToolTip(grdOutputTable, OutputTable.Rows(.Row).Item(.Column).ToString)
                Else
                    ttpCell.SetToolTip(grdOutputTable, "")
                End If
            End With
        Catch
            ttpCell.SetToolTip(grdOutputTable, "")
        End Try
    End Sub

    Private Sub grdInputTable_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles grdInputTable.MouseMove
        ResetInputTooltip(e.X, e.Y)
    End Sub

    Private Sub grdOutputTable_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles grdOutputTable.MouseMove
        ResetOutputTooltip(e.X, e.Y)
    End Sub

    Private Sub frmDesigner_Table_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Try
            ' The two grids split the client height, less 24 pixels of margin, and stack with a
            ' 16-pixel gap; for example, a height of 424 gives 200-pixel grids with the output
            ' grid at top 216.
            Dim lHeight As Integer = (Me.ClientSize.Height - 24) \ 2
            ' Both grids fill the width right of the input grid's left edge, less an 8-pixel
            ' margin, so a width of 800 with the grid at left 8 gives 784.
            Dim lWidth As Integer = Me.ClientSize.Width - grdInputTable.Left - 8

            grdInputTable.Height = lHeight
            grdOutputTable.Height = lHeight
            grdOutputTable.Top = lHeight + 16

            grdInputTable.Width = lWidth
            grdOutputTable.Width = lWidth
        Catch
        End Try

    End Sub

    Private Sub btnFindData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFindData.Click
        Dim oFrm As New frmDesigner_TableRows

        ' The row-finding dialog works on the same page and parser, so the engine's rows can
        ' change while it is open.
        oFrm.ParseHTML = ParseHTML
        oFrm.Page = Page
        oFrm.ShowDialog()
        oFrm.Dispose()

        ' Clearing the full table clears every derived cache, so all grids are rebuilt from the
        ' engine after the dialog.
        FullTable = Nothing

        PopulateRows()
        SetTableDataSource()

        ' If the earlier row no longer matches by text, the default row is selected instead.
        If Form_Row Is Nothing Then
            Me.Form_Row = m_oPage.Engine.DefaultRow
        End If

        oFrm = Nothing
    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        ' Opens the help topic with the key "Table".
        ShowHelp("Table")
    End Sub

    Private Sub frmDesigner_Table_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

    End Sub

#End Region

End Class
