' Lets the user edit how a page's extraction engine splits its input into rows and which rule each
' row follows, while previewing the resulting table in a grid. Setting Page copies the engine's
' settings into the controls and lists its rows, and each control handler writes its change
' straight back to Page.Engine. Most handlers then set InputTable to Nothing and rebind, so the
' preview is rebuilt from ParseHTML on the next read. The shared bFireEvents flag is cleared
' whenever code changes controls itself, so handlers do not write those values back. ParseHTML
' must be assigned before Page, because filling the table settings can scan the HTML for tables.
Option Explicit On 
Option Strict On

Public Class frmDesigner_TableRows
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' False while code is filling controls; handlers that check it skip their writes back to the
    ''' engine and their rebuilds.
    ''' </summary>
    Private bFireEvents As Boolean
    Public ParseHTML As CParseHTML

    Private m_oPage As CPage
    ''' <summary>
    ''' Must be set after ParseHTML: PopulateTable may read TableCounts, which scans ParseHTML for
    ''' tables when the engine is in table mode.
    ''' </summary>
    Public Property Page() As CPage
        Get
            Return m_oPage
        End Get
        Set(ByVal oPage As CPage)
            m_oPage = oPage
            PopulateTable()
            PopulateRows()
        End Set
    End Property

#Region "Form Properties"

    Private Property Form_HeaderSkip() As Integer
        Get
            Return CInt(Me.updHeaderSkip.Value)
        End Get
        Set(ByVal Value As Integer)
            Me.updHeaderSkip.Value = Value
        End Set
    End Property

    Private Property Form_Delimiter() As String
        Get
            Return Me.txtDelimiter.Text
        End Get
        Set(ByVal Value As String)
            Me.txtDelimiter.Text = Value
        End Set
    End Property

    Private Property Form_Bounder() As String
        Get
            Return Me.txtBounder.Text
        End Get
        Set(ByVal Value As String)
            Me.txtBounder.Text = Value
        End Set
    End Property

    Private Property Form_LineBreak() As String
        Get
            Return Me.txtLineBreak.Text
        End Get
        Set(ByVal Value As String)
            Me.txtLineBreak.Text = Value
        End Set
    End Property

    ''' <summary>
    ''' The two radio buttons are set explicitly in both branches, so any value other than dtTable
    ''' shows as delimited.
    ''' </summary>
    Private Property Form_DataType() As CEngine.EDataType
        Get
            If radDataType_Table.Checked Then
                Return CEngine.EDataType.dtTable
            Else
                Return CEngine.EDataType.dtDelimited
            End If
        End Get
        Set(ByVal Value As CEngine.EDataType)
            If Value = CEngine.EDataType.dtTable Then
                Me.radDataType_Table.Checked = True
                Me.radDataType_Delimited.Checked = False
            Else
                Me.radDataType_Delimited.Checked = True
                Me.radDataType_Table.Checked = False
            End If
        End Set
    End Property

    ''' <summary>
    ''' Reading gives the Tag of the first selected list item, or Nothing when no item is selected.
    ''' Writing selects the item whose Tag is the same object; if no item matches, the selection is
    ''' left as it is.
    ''' </summary>
    Private Property Form_Row() As CRow
        Get
            If Me.lvwRows.SelectedItems.Count <> 0 Then
                Return CType(Me.lvwRows.SelectedItems(0).Tag, CRow)
            End If
        End Get
        Set(ByVal Value As CRow)
            Dim lvwItem As ListViewItem
            For Each lvwItem In Me.lvwRows.Items
                If CType(lvwItem.Tag, CRow) Is Value Then
                    ' Selecting an item raises lvwRows_SelectedIndexChanged, which refills the row
                    ' panel while bFireEvents is True.
                    lvwItem.Selected = True
                    Exit Property
                End If
            Next
        End Set
    End Property

    ''' <summary>
    ''' CInt raises an exception on empty or non-numeric text; txtRow_IDColumn_Validating relies on
    ''' that to refuse bad input. A negative value is shown as an empty box.
    ''' </summary>
    Private Property Form_IDColumn() As Integer
        Get
            Return CInt(Me.txtRow_IDColumn.Text)
        End Get
        Set(ByVal Value As Integer)
            If Value < 0 Then
                Me.txtRow_IDColumn.Text = ""
            Else
                Me.txtRow_IDColumn.Text = Value.ToString
            End If
        End Set
    End Property

    Private Property Form_IDText() As String
        Get
            Return Me.txtRow_IDText.Text
        End Get
        Set(ByVal Value As String)
            Me.txtRow_IDText.Text = Value
        End Set
    End Property

    ''' <summary>
    ''' Combo index 0 means final, 1 means not final, and no selection (-1) means unknown.
    ''' </summary>
    Private Property Form_IsFinalRow() As TriBoolean
        Get
            Select Case Me.cboRow_IsFinalRow.SelectedIndex
                Case -1 : Return TriBoolean.tbUnknown
                Case 0 : Return TriBoolean.tbTrue
                Case 1 : Return TriBoolean.tbFalse
            End Select
        End Get
        Set(ByVal Value As TriBoolean)
            Select Case Value
                Case TriBoolean.tbTrue : Me.cboRow_IsFinalRow.SelectedIndex = 0
                Case TriBoolean.tbFalse : Me.cboRow_IsFinalRow.SelectedIndex = 1
                Case TriBoolean.tbUnknown : Me.cboRow_IsFinalRow.SelectedIndex = -1
            End Select
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Copies the engine's table settings into the controls, then binds the preview grid only if
    ''' the engine can build something.
    ''' </summary>
    Private Sub PopulateTable()
        Me.Form_HeaderSkip = Me.Page.Engine.SkipHeader
        Me.Form_Delimiter = Me.Page.Engine.Delimiter
        Me.Form_Bounder = Me.Page.Engine.Bounder
        Me.Form_LineBreak = Me.Page.Engine.LineBreak

        'We need a table for this type of engine
        If TableCounts = 0 Then Me.Page.Engine.DataType = CEngine.EDataType.dtDelimited

        ' Events are off so that setting the radio buttons and checkbox does not write the same
        ' values back to the engine or rebuild the table.
        Me.bFireEvents = False
        Me.Form_DataType = Me.Page.Engine.DataType
        Me.chkIncludeRowTag.Checked = Me.Page.Engine.IncludeRowTag
        Me.bFireEvents = True

        Call DisplayDataTypeGroupBox()

        If Me.Page.Engine.DataType = CEngine.EDataType.dtDelimited Then
            ' In delimited mode the grid is bound only if at least one of delimiter, bounder or
            ' line break is non-empty. If all three are empty, the grid stays unbound and Load is
            ' disabled until one is filled in.
            If ((Me.Page.Engine.Delimiter <> "") Or (Me.Page.Engine.Bounder <> "") Or (Me.Page.Engine.LineBreak <> "")) Then
                Me.btnLoad.Enabled = True
                Call SetTableDataSource()
            Else
                'Dont generate the table if we have nothing
                Me.btnLoad.Enabled = False
            End If
        Else
            Call SetTableDataSource()
        End If
    End Sub

    ''' <summary>
    ''' Shows the selected row's rule in pnlRow and sets which row buttons apply to it.
    ''' </summary>
    Private Sub PopulateRow()
        Me.pnlRow.Enabled = (Me.Form_Row Is Nothing = False)
        Me.btnDeleteRow.Enabled = ((Me.Form_Row Is Nothing = False) AndAlso (Me.Form_Row.IsDefault = False))
        ' Engine rows are counted from 1, and position 1 holds the default row. Up is therefore
        ' enabled only for positions 3 and beyond; with exactly two rows, the second cannot move
        ' up because only the default row is above it.
        Me.btnMoveRowUp.Enabled = ((Me.Page.Engine.Rows.Count > 2) AndAlso (Me.Form_Row Is Me.Page.Engine.Rows(2) = False) AndAlso (Me.Form_Row Is Me.Page.Engine.Rows(1) = False))
        Me.btnMoveRowDown.Enabled = (Me.Form_Row Is Me.Page.Engine.Rows(Me.Page.Engine.Rows.Count) = False)

        If (Me.Form_Row Is Nothing) Then
            Me.txtRow_Name.Text = ""
            Me.Form_IDColumn = -1
            Me.Form_IDText = ""
            Me.Form_IsFinalRow = TriBoolean.tbUnknown
        Else
            With Me.Form_Row
                Me.txtRow_Name.Text = .Name
                Me.txtRow_IDColumn.Enabled = (.IsDefault = False)
                Me.txtRow_IDText.Enabled = (.IsDefault = False)
                Me.Form_IDColumn = .Column
                Me.Form_IDText = .Text
                Me.bFireEvents = False
                ' CInt of a Boolean gives -1 for True and 0 for False, and that number is cast to
                ' TriBoolean. Events are off so the combo handler does not treat this display
                ' change as a user edit.
                Me.Form_IsFinalRow = CType(CInt(.IsFinal), TriBoolean)
                Me.bFireEvents = True
            End With
        End If
    End Sub

    ''' <summary>
    ''' Lists the rows in engine order. Sub-items 1, 2 and 3 hold column, text and the Y/N final
    ''' flag, and the edit handlers update them by those positions.
    ''' </summary>
    Private Sub PopulateRows()
        Dim lvwItem As ListViewItem
        Dim oRow As CRow

        'Dont fire events during the population or we get errors
        Me.bFireEvents = False
        Me.lvwRows.Items.Clear()
        For Each oRow In Page.Engine.Rows
            lvwItem = New ListViewItem
            lvwItem.Text = oRow.Name
            lvwItem.Tag = oRow
            lvwItem.SubItems.Add(oRow.Column.ToString)
            lvwItem.SubItems.Add(oRow.Text)
            lvwItem.SubItems.Add(IIf(oRow.IsFinal, "Y", "N").ToString)
            Me.lvwRows.Items.Add(lvwItem)
        Next
        Me.bFireEvents = True
    End Sub

    ''' <summary>
    ''' Marking a row final only sets its own flag. Clearing the flag scans all rows, and if none is
    ''' left final the default row is made final, so at least one row stays final after a clear.
    ''' </summary>
    Private Sub cboRow_IsFinalRow_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboRow_IsFinalRow.SelectedIndexChanged
        Dim boFound As Boolean
        Dim oListItem As ListViewItem
        Dim oRow As CRow

        If Me.bFireEvents And (Me.Form_Row Is Nothing = False) Then
            oListItem = Me.lvwRows.SelectedItems(0)
            boFound = False
            If Me.cboRow_IsFinalRow.SelectedIndex = 0 Then
                Me.Form_Row.IsFinal = True
                oListItem.SubItems(3).Text = "Y"
            Else
                Me.Form_Row.IsFinal = False
                oListItem.SubItems(3).Text = "N"
                For Each oRow In Page.Engine.Rows
                    If oRow.IsFinal Then
                        boFound = True
                    End If
                Next
                'If nothing is defined as final row then set the default
                If boFound = False Then
                    Me.Page.Engine.DefaultRow.IsFinal = True
                    ' Uses list item 0 for the default row; MoveRow never moves a row above the
                    ' first position, which keeps it first.
                    Me.lvwRows.Items(0).SubItems(3).Text = "Y"
                End If
            End If
            Call RefreshTable()
        End If
    End Sub

    ''' <summary>
    ''' Creates a row rule from the grid's current cell: that cell's text becomes the row's match
    ''' text and its column the match column. Column 0 is never used and is moved to 1, because
    ''' MouseDown reads a row-type marker from column 0.
    ''' </summary>
    Private Sub AddRow()
        Dim intRow As Integer
        Dim intCol As Integer
        Dim oRow As CRow
        Dim strText As String
        Dim strName As String

        Try
            intRow = Me.grdInputTable.CurrentCell.RowNumber
            intCol = Me.grdInputTable.CurrentCell.ColumnNumber
            If intCol = 0 Then intCol = 1

            If IsDBNull(Me.InputTable.Rows(intRow).Item(intCol)) Then
                strText = ""
            Else
                strText = Me.InputTable.Rows(intRow).Item(intCol).ToString
            End If

            'Get a name for the field
            strName = InputBox("Enter Row Name", "Add Row").ToLower
            If strName <> "" Then

                'Make Sure it doesnt exist already
                Try
                    ' If the lookup by name succeeds, the name is taken; an exception from the
                    ' lookup is what leads to creating the new row in the Catch block.
                    oRow = CType(Page.Engine.Rows(strName), CRow)
                    MsgBox("Sorry that Row already exists")
                Catch
                    oRow = New CRow
                    oRow.Name = strName
                    oRow.Text = strText
                    oRow.Column = intCol
                    ' Added at the end of the collection, so the new row is last in the list and
                    ' cannot move down.
                    Page.Engine.Rows.Add(oRow, oRow.Key)
                    PopulateRows()

                    'Set the current selection to the new field
                    Me.Form_Row = oRow
                    Call RefreshTable()
                End Try
            End If
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub btnAddRow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddRow.Click
        Call AddRow()
    End Sub

    Private Sub mnuCreateRow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCreateRow.Click
        Call AddRow()
    End Sub

    ''' <summary>
    ''' Asks before removing the selected row through the engine, then rebuilds the list and selects
    ''' the default row in its place. Form_Row is read for the prompt before the list is rebuilt.
    ''' </summary>
    Private Sub DeleteRow()
        If MsgBox(Form_Row.Name & " and it's fields will be removed, are you sure?", MsgBoxStyle.YesNo, "Delete " & Form_Row.Name) = MsgBoxResult.Yes Then
            'Need to delete the tag and the engine record
            Page.Engine.RemoveRow(Form_Row)
            Call PopulateRows()

            'Set the current selection to the default field
            Form_Row = Page.Engine.DefaultRow
            Call RefreshTable()
        End If
    End Sub

    Private Sub btnDeleteRow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDeleteRow.Click
        Call DeleteRow()
    End Sub

    Private Sub mnuDeleteRow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDeleteRow.Click
        ' The rule of the right-clicked grid row, whose marker grdInputTable_MouseDown read.
        Me.lvwRows.SelectedItems.Clear()
        Me.Form_Row = CType(Me.Page.Engine.Rows(Me.InputTable.Rows(Me.grdInputTable.CurrentCell.RowNumber)(0).ToString), CRow)
        Call Me.DeleteRow()
    End Sub

    ''' <summary>
    ''' Moves the selected row intStep places (-1 up, +1 down) in the engine's 1-based row
    ''' collection, keeping it between position 2 and the last.
    ''' </summary>
    Private Sub MoveRow(ByVal intStep As Integer)
        Dim oRow As CRow = Form_Row
        Dim intIndex As Integer

        ' The DEFAULT row stays first, so it never moves and no row moves above it.
        If oRow Is Nothing OrElse oRow.IsDefault Then Exit Sub
        ' Finds the row's current position by reference.
        For intIndex = 1 To Page.Engine.Rows.Count
            If Page.Engine.Rows(intIndex) Is oRow Then Exit For
        Next
        ' For example, with 4 rows, a row at 2 cannot go up (2-1 < 2) and a row at 4 cannot go
        ' down (4+1 > 4).
        If intIndex + intStep < 2 Or intIndex + intStep > Page.Engine.Rows.Count Then Exit Sub
        Page.Engine.Rows.Remove(intIndex)
        ' After the row is removed, it is re-added after position intIndex+intStep-1 of the
        ' shorter collection. Moving up from 3 inserts it after item 1, so it lands at 2. Moving
        ' down from 3 inserts it after the item that moved from 4 to 3, so it lands at 4.
        Page.Engine.Rows.Add(oRow, oRow.Key, , intIndex + intStep - 1)
        Call PopulateRows()

        ' Rebuilding the list drops the selection, so the moved row is selected again.
        Form_Row = oRow
        Call RefreshTable()
    End Sub

    Private Sub btnMoveRowUp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMoveRowUp.Click
        Call MoveRow(-1)
    End Sub

    Private Sub btnMoveRowDown_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMoveRowDown.Click
        Call MoveRow(1)
    End Sub

    Private Sub lvwRows_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvwRows.SelectedIndexChanged
        If Me.bFireEvents Then Call Me.PopulateRow()
    End Sub

    Private Sub frmDesigner_TableRows_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Places the delimited group box exactly over the table group box; DisplayDataTypeGroupBox
        ' then shows only one of them.
        Me.grpDelimited.Location = Me.grpTable.Location
    End Sub

    Private Sub frmDesigner_TableRows_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Dim intHeight As Integer
        Dim intWidth As Integer

        Try
            ' Stretches the grid to the form's bottom, leaving 8 pixels below it and 16 pixels of
            ' total width; any exception while sizing is ignored.
            intHeight = Me.ClientSize.Height - Me.grdInputTable.Top - 8
            intWidth = Me.ClientSize.Width - 16
            Me.grdInputTable.Height = intHeight
            Me.grdInputTable.Width = intWidth
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Drops the cached table so that rebinding asks the engine to build it again with the current
    ''' rules.
    ''' </summary>
    Private Sub RefreshTable()
        Me.InputTable = Nothing
        Call Me.SetTableDataSource()
    End Sub

    ''' <summary>
    ''' Binds either the raw or the tag-stripped table, depending on chkStripped.
    ''' </summary>
    Private Sub SetTableDataSource()
        If Me.chkStripped.Checked Then
            Me.grdInputTable.DataSource = Me.StrippedInputTable
        Else
            Me.grdInputTable.DataSource = Me.InputTable
        End If

        Dim ctrlChild As Control
        ' The grid's child controls get the context menu and the MouseDown handler. Removing the
        ' handler before adding it keeps it attached only once, even though this method runs on
        ' every rebuild.
        For Each ctrlChild In grdInputTable.Controls
            ctrlChild.ContextMenu = Me.mnuInputTable
            RemoveHandler ctrlChild.MouseDown, AddressOf grdInputTable_MouseDown
            AddHandler ctrlChild.MouseDown, AddressOf grdInputTable_MouseDown
        Next
    End Sub

#Region "Context Menu"

    ''' <summary>
    ''' Makes the clicked cell current and shows only the menu items that suit it. Column 0 holds a
    ''' type marker: "SKIPPED" rows allow neither create nor delete, the "DEFAULT" row allows no
    ''' delete, and the marker column itself allows neither create nor zoom. A click outside a cell
    ''' removes the context menu.
    ''' </summary>
    Private Sub grdInputTable_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles grdInputTable.MouseDown
        Dim oHitTest As DataGrid.HitTestInfo
        Dim strType As String

        Try
            oHitTest = Me.grdInputTable.HitTest(e.X, e.Y)
            If oHitTest.Type = DataGrid.HitTestType.Cell Then
                Me.grdInputTable.CurrentCell = New DataGridCell(oHitTest.Row, oHitTest.Column)
                strType = Me.InputTable.Rows(oHitTest.Row)(0).ToString
                Me.mnuCreateRow.Visible = ((oHitTest.Column <> 0) And (strType <> "SKIPPED"))
                Me.mnuDeleteRow.Visible = ((strType <> "DEFAULT") And (strType <> "SKIPPED"))
                Me.mnuZoomText.Visible = (oHitTest.Column <> 0)
                Me.grdInputTable.ContextMenu = Me.mnuInputTable
            Else
                Me.grdInputTable.ContextMenu = Nothing
            End If

        Catch ex As System.Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Opens the transforms editor on the engine's DataFind transforms, using the loaded page HTML
    ''' as test data.
    ''' </summary>
    Private Sub btnDataFind_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDataFind.Click
        Dim frmTextTransforms As New frmDesigner_TextTransforms
        frmTextTransforms.Transforms = Page.Engine.DataFind
        frmTextTransforms.TestData = ParseHTML.HTML
        frmTextTransforms.ShowDialog()
    End Sub

    Private Sub radDataType_Table_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radDataType_Table.CheckedChanged
        If Me.bFireEvents = False Then Exit Sub
        If Me.radDataType_Table.Checked Then
            Page.Engine.DataType = CEngine.EDataType.dtTable

            ' Table mode needs at least one table. Without one, the engine and the radio buttons
            ' go back to delimited, with events off so the delimited handler does not run.
            If TableCounts = 0 Then
                MsgBox("There are no tables defined in this web page")
                Page.Engine.DataType = CEngine.EDataType.dtDelimited
                Me.bFireEvents = False
                Me.radDataType_Delimited.Checked = True
                Me.bFireEvents = True
            Else
                Call DisplayDataTypeGroupBox()
                Me.InputTable = Nothing
                Call SetTableDataSource()
            End If
        End If
    End Sub

    Private Sub radDataType_Delimited_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radDataType_Delimited.CheckedChanged
        If Me.bFireEvents = False Then Exit Sub
        ' The cached table is cleared, but the grid keeps its current data source until Load or
        ' another rebuild binds it again.
        If Me.radDataType_Delimited.Checked Then
            Page.Engine.DataType = CEngine.EDataType.dtDelimited
            Call DisplayDataTypeGroupBox()
            Me.InputTable = Nothing
        End If
    End Sub

    Private Sub DisplayDataTypeGroupBox()
        Select Case Page.Engine.DataType
            Case CEngine.EDataType.dtTable
                Me.grpTable.Visible = True
                Me.grpDelimited.Visible = False
            Case CEngine.EDataType.dtDelimited
                Me.grpDelimited.Visible = True
                Me.grpTable.Visible = False
        End Select
    End Sub

    ''' <summary>
    ''' Each separator box writes its value to the engine when it loses focus and enables Load if
    ''' any of the three is non-empty. The preview is rebuilt only when Load is pressed.
    ''' </summary>
    Private Sub txtDelimiter_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtDelimiter.Validating
        Page.Engine.Delimiter = Me.Form_Delimiter
        Me.btnLoad.Enabled = ((Me.Page.Engine.Delimiter <> "") Or (Me.Page.Engine.Bounder <> "") Or (Me.Page.Engine.LineBreak <> ""))
    End Sub

    Private Sub txtBounder_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtBounder.Validating
        Page.Engine.Bounder = Me.Form_Bounder
        Me.btnLoad.Enabled = ((Me.Page.Engine.Delimiter <> "") Or (Me.Page.Engine.Bounder <> "") Or (Me.Page.Engine.LineBreak <> ""))
    End Sub

    Private Sub txtLineBreak_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtLineBreak.Validating
        Page.Engine.LineBreak = Me.Form_LineBreak
        Me.btnLoad.Enabled = ((Me.Page.Engine.Delimiter <> "") Or (Me.Page.Engine.Bounder <> "") Or (Me.Page.Engine.LineBreak <> ""))
    End Sub

    Private Sub btnHTML_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHTML.Click
        Dim frmHTML As New frmDesigner_HTML
        frmHTML.ParseHTML = Me.ParseHTML
        frmHTML.ShowDialog()
    End Sub

    Private Sub btnLoad_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLoad.Click
        Me.InputTable = Nothing
        Call SetTableDataSource()
    End Sub

#Region " Input Table "

    ''' <summary>
    ''' Cached result of Engine.GetTable; Nothing means it must be built on the next read.
    ''' </summary>
    Private tblInput As DataTable
    Private Property InputTable() As DataTable
        Get
            If (Me.tblInput Is Nothing) Then
                Try
                    ' Any exception leaves the cache as Nothing, so the getter returns Nothing and
                    ' the grid shows nothing.
                    Me.tblInput = Me.Page.Engine.GetTable(ParseHTML)
                Catch
                    'Wont work if no HTML is loaded
                End Try
            End If
            Return Me.tblInput
        End Get
        Set(ByVal Value As DataTable)
            Me.tblInput = Value
            ' The stripped copy is derived from this table, so replacing or clearing this table
            ' also clears that copy.
            Me.tblStrippedInput = Nothing
        End Set
    End Property

    Private tblStrippedInput As DataTable
    ''' <summary>
    ''' Built once from the current InputTable: Clone copies only the columns, then each cell is
    ''' copied with HTML tags removed and trimmed, and DBNull becomes "". For example, a cell
    ''' holding "&lt;b&gt; 12 &lt;/b&gt;" is shown as "12", if StripHTMLTags removes the b tags.
    ''' </summary>
    Private ReadOnly Property StrippedInputTable() As DataTable
        Get
            If Me.tblStrippedInput Is Nothing AndAlso Me.InputTable IsNot Nothing Then
                Me.tblStrippedInput = Me.InputTable.Clone
                For Each rowOld As DataRow In Me.InputTable.Rows
                    Dim rowNew As DataRow = Me.tblStrippedInput.NewRow
                    For intPos As Integer = 0 To Me.tblStrippedInput.Columns.Count - 1
                        If IsDBNull(rowOld(intPos)) Then
                            rowNew(intPos) = ""
                        Else
                            rowNew(intPos) = g_oStrings.StripHTMLTags(rowOld(intPos).ToString).Trim()
                        End If
                    Next
                    Me.tblStrippedInput.Rows.Add(rowNew)
                Next
            End If
            Return Me.tblStrippedInput
        End Get
    End Property

#End Region

    ''' <summary>
    ''' The Previous and Next buttons step through the tables found in the HTML. The chosen table
    ''' becomes the engine's TableFind and the preview is rebuilt. The TableIndex setter disables
    ''' each button at its end of the list.
    ''' </summary>
    Private Sub btnPrevious_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrevious.Click
        Try
            Me.TableIndex = Me.TableIndex - 1
            Me.InputTable = Nothing
            Page.Engine.TableFind = Me.TableFind(Me.TableIndex)
            Call SetTableDataSource()
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub btnNext_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNext.Click
        Try
            Me.TableIndex = Me.TableIndex + 1
            Me.InputTable = Nothing
            Page.Engine.TableFind = Me.TableFind(Me.TableIndex)
            Call SetTableDataSource()
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

#Region " Tables "

    Private _intTableIndex As Integer
    ''' <summary>
    ''' Setting the index also refreshes the "n/m" label and the buttons. For example, index 0 of 3
    ''' tables shows "1/3", with Previous disabled and Next enabled.
    ''' </summary>
    Private Property TableIndex() As Integer
        Get
            Return Me._intTableIndex
        End Get
        Set(ByVal Value As Integer)
            Me._intTableIndex = Value
            Me.txtTableNumber.Text = (Me._intTableIndex + 1).ToString & "/" & Me.TableCounts.ToString
            Me.btnPrevious.Enabled = (Me._intTableIndex > 0)
            Me.btnNext.Enabled = (Me._intTableIndex < (Me.TableCounts - 1))
        End Set
    End Property

    Private _TableFinds As ArrayList
    ''' <summary>
    ''' Filled lazily on first read by scanning the HTML; it stays cached after that.
    ''' </summary>
    Private Property TableFinds() As ArrayList
        Get
            If Me._TableFinds Is Nothing Then ReadTablesFromHTML()
            Return Me._TableFinds
        End Get
        Set(ByVal Value As ArrayList)
            Me._TableFinds = Value
        End Set
    End Property

    Private ReadOnly Property TableCounts() As Integer
        Get
            ' Delimited mode reports no tables and does not scan the HTML at all.
            If Page.Engine.DataType = CEngine.EDataType.dtDelimited Then Return 0
            Return Me.TableFinds.Count
        End Get
    End Property

    Private ReadOnly Property TableFind(ByVal intIndex As Integer) As CEngine.StructTableFind
        Get
            Return CType(Me.TableFinds.Item(intIndex), CEngine.StructTableFind)
        End Get
    End Property

    ''' <summary>
    ''' Records every "&lt;table" position as a StructTableFind. Skip counts how many earlier tables
    ''' had the same text, so three identical tables get Skip 0, 1 and 2, and each find can still be
    ''' told apart.
    ''' </summary>
    Private Sub ReadTablesFromHTML()
        ParseHTML.PositionAtStart()

        ' Assigned before the scan so that the TableIndex setter, which reads TableCounts, uses
        ' this list instead of starting another scan.
        Me._TableFinds = New ArrayList
        Dim oTableFind As CEngine.StructTableFind
        Dim intSkip As Integer
        Dim strTable As String
        While (ParseHTML.PositionAtNext("<table", False) = True)
            strTable = ParseHTML.GetNextData
            intSkip = 0

            'Work out the skip value
            For Each oTableFind In Me._TableFinds
                If strTable = oTableFind.Table Then intSkip += 1
            Next

            'Add the find
            oTableFind = New CEngine.StructTableFind
            oTableFind.Table = strTable
            oTableFind.Skip = intSkip
            Me._TableFinds.Add(oTableFind)
        End While

        'Set to the currently selected find (or 1st if its not in the list)
        If Me._TableFinds.Contains(Page.Engine.TableFind) Then
            Me.TableIndex = Me._TableFinds.IndexOf(Page.Engine.TableFind)
        Else
            Page.Engine.TableFind = New CEngine.StructTableFind
            Me.TableIndex = 0
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Writes the number of header lines to skip to the engine and rebuilds the preview; this is
    ''' ignored while controls are being filled.
    ''' </summary>
    Private Sub updHeaderSkip_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles updHeaderSkip.ValueChanged
        If Me.bFireEvents = False Then Exit Sub
        Try
            Page.Engine.SkipHeader = Me.Form_HeaderSkip
            Me.InputTable = Nothing
            Call SetTableDataSource()
        Catch ex As System.Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub mnuZoomText_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuZoomText.Click
        Dim intRow As Integer
        Dim intCol As Integer
        Dim strText As String
        Dim oZoom As frmDesigner_Zoom

        Try
            intRow = Me.grdInputTable.CurrentCell.RowNumber
            intCol = Me.grdInputTable.CurrentCell.ColumnNumber

            ' Reads from the same table the grid shows, so the zoom text matches the visible cell.
            ' Stripped cells never hold DBNull, because "" was stored for them when the copy was
            ' built.
            If (Me.chkStripped.Checked = False) Then
                If IsDBNull(Me.InputTable.Rows(intRow).Item(intCol)) Then
                    strText = ""
                Else
                    strText = Me.InputTable.Rows(intRow).Item(intCol).ToString
                End If
            Else
                strText = Me.StrippedInputTable.Rows(intRow).Item(intCol).ToString
            End If

            oZoom = New frmDesigner_Zoom
            oZoom.Data = strText
            oZoom.ShowDialog()
            oZoom = Nothing
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub btnHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        ShowHelp("FindData-Rows")
    End Sub

    Private Sub frmDesigner_TableRows_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
    End Sub

    ''' <summary>
    ''' Only the binding changes; a stripped copy that is already built is reused.
    ''' </summary>
    Private Sub chkStripped_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkStripped.CheckedChanged
        If Me.bFireEvents Then Call SetTableDataSource()
    End Sub

    Private Sub chkIncludeRowTag_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkIncludeRowTag.CheckedChanged
        If Me.bFireEvents Then
            Page.Engine.IncludeRowTag = Me.chkIncludeRowTag.Checked
            Me.InputTable = Nothing
            Call SetTableDataSource()
        End If
    End Sub

    Private Sub txtRow_IDText_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtRow_IDText.Validating
        ' These boxes sit on pnlRow, which is disabled unless a row is selected; Mono still
        ' validates them when the form closes, with no row selected.
        If Me.lvwRows.SelectedItems.Count = 0 Then Exit Sub
        ' The new text goes to the row, to list sub-item 2 and to the preview, which is rebuilt.
        Dim oLVI As ListViewItem = Me.lvwRows.SelectedItems(0)
        Me.Form_Row.Text = Me.Form_IDText
        oLVI.SubItems(2).Text = Me.Form_Row.Text
        Call RefreshTable()
    End Sub

    Private Sub txtRow_IDColumn_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtRow_IDColumn.Validating
        If Me.lvwRows.SelectedItems.Count = 0 Then Exit Sub
        Dim oLVI As ListViewItem = Me.lvwRows.SelectedItems(0)
        ' Text that is not a whole number is refused, as for a field's column, and the row keeps
        ' its old column.
        Try
            ' Form_IDColumn throws on text that is not a whole number, which triggers the refusal
            ' below.
            Me.Form_Row.Column = Me.Form_IDColumn
        Catch
            ' Cancelling keeps focus in the box until a valid column is entered.
            e.Cancel = True
            MsgBox("Invalid column value")
            Exit Sub
        End Try
        oLVI.SubItems(1).Text = Me.Form_Row.Column.ToString
        Call RefreshTable()
    End Sub

    Private Sub txtRow_Index_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)

    End Sub
End Class
