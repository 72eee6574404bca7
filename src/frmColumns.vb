' Lets the user choose and order the columns shown for a category, using two list views that
' mirror the settings: the category's chosen columns, and the columns still available from the
' full set. Every add, remove or move edits the ListView and g_oSettings.CategoryColumns together,
' so the two stay in the same order. Edits set bColumnsChanged, and the settings are saved when
' the category is switched or the form closes. Changing the category in the combo reloads both
' lists for the newly selected category.
#Region " Imports "
Imports System.ComponentModel
#End Region

Public Class frmColumns

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()


    End Sub

    ''' <summary>
    ''' Turned off while the category combo is being filled, so that setting its SelectedIndex does
    ''' not save or reload the columns.
    ''' </summary>
    Private bFireEvents As Boolean = True
    ''' <summary>
    ''' Marks unsaved edits to the current category's columns, and is cleared once they are saved on
    ''' a category switch.
    ''' </summary>
    Private bColumnsChanged As Boolean = False
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub frmColumns_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PopulateCategories()
        PopulateColumnLists()
        Column_EnableButtons()
    End Sub

    Private Sub frmColumns_Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles MyBase.Closing
        If bColumnsChanged Then g_oSettings.SaveCategoryColumns()
    End Sub


    ''' <summary>
    ''' A column is listed as available only when looking up its key in CategoryColumns throws,
    ''' meaning it is not yet chosen for this category.
    ''' </summary>
    Private Sub PopulateColumnLists()
        Dim oCol As CColumn, oColCategory As CColumn
        lvwCategoryColumns.Items.Clear()
        For Each oCol In g_oSettings.CategoryColumns
            AddCategoryColumn(oCol)
        Next
        lvwAvailableColumns.Items.Clear()
        For Each oCol In g_oSettings.CategoryAllColumns
            Try
                oColCategory = g_oSettings.CategoryColumns(oCol.Key)
            Catch
                AddAvailableColumn(oCol)
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Any selection allows Add or Remove. Move Up and Move Down need exactly one selected row that
    ''' is not already at that end of the list.
    ''' </summary>
    Private Sub Column_EnableButtons()
        btnColumnAdd.Enabled = (lvwAvailableColumns.SelectedItems.Count <> 0)
        btnColumnRemove.Enabled = (lvwCategoryColumns.SelectedItems.Count <> 0)
        btnColumnMoveUp.Enabled = (lvwCategoryColumns.SelectedItems.Count = 1) AndAlso (lvwCategoryColumns.SelectedIndices(0) > 0)
        btnColumnMoveDown.Enabled = (lvwCategoryColumns.SelectedItems.Count = 1) AndAlso (lvwCategoryColumns.SelectedIndices(0) < lvwCategoryColumns.Items.Count - 1)
    End Sub

    Private Sub AddCategoryColumn(ByVal oColumn As CColumn)
        Dim oItem As ListViewItem
        oItem = New ListViewItem
        oItem.Text = oColumn.Name
        oItem.SubItems.Add(oColumn.TypeString)
        oItem.Tag = oColumn
        lvwCategoryColumns.Items.Add(oItem)
    End Sub

    Private Sub AddAvailableColumn(ByVal oColumn As CColumn)
        Dim oItem As ListViewItem
        oItem = New ListViewItem
        oItem.Text = oColumn.Name
        oItem.SubItems.Add(oColumn.TypeString)
        oItem.SubItems.Add(oColumn.Count.ToString)
        oItem.Tag = oColumn
        lvwAvailableColumns.Items.Add(oItem)
    End Sub

    ''' <summary>
    ''' Moves each selected available column into the category, adding it to the settings under its
    ''' key and appending it to the end of the chosen list.
    ''' </summary>
    Private Sub btnColumnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnColumnAdd.Click
        Dim oItem As ListViewItem, oColumn As CColumn
        For Each oItem In lvwAvailableColumns.SelectedItems
            oColumn = CType(oItem.Tag, CColumn)
            lvwAvailableColumns.Items.Remove(oItem)
            g_oSettings.CategoryColumns.Add(oColumn, oColumn.Key)
            AddCategoryColumn(oColumn)
        Next
        Column_EnableButtons()
        bColumnsChanged = True
    End Sub

    ''' <summary>
    ''' Moves each selected chosen column back to the available list, dropping it from the settings
    ''' by key.
    ''' </summary>
    Private Sub btnColumnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnColumnRemove.Click
        Dim oItem As ListViewItem, oColumn As CColumn
        For Each oItem In lvwCategoryColumns.SelectedItems
            oColumn = CType(oItem.Tag, CColumn)
            lvwCategoryColumns.Items.Remove(oItem)
            g_oSettings.CategoryColumns.Remove(oColumn.Key)
            AddAvailableColumn(oColumn)
        Next
        Column_EnableButtons()
        bColumnsChanged = True
    End Sub

    ''' <summary>
    ''' Moves the selected row up by moving the row above it down one place. For example, with
    ''' [A,B,C] and C selected (index 2), B is taken out and reinserted at index 2, giving [A,C,B].
    ''' </summary>
    Private Sub btnColumnMoveUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnColumnMoveUp.Click
        Dim nIndex As Integer = lvwCategoryColumns.SelectedIndices(0)
        Dim oItemDOWN As ListViewItem = lvwCategoryColumns.Items.Item(nIndex - 1)
        Dim oColDown As CColumn = CType(oItemDOWN.Tag, CColumn)
        lvwCategoryColumns.Items.Remove(oItemDOWN)
        lvwCategoryColumns.Items.Insert(nIndex, oItemDOWN)
        ' Gives focus back to the list, and re-evaluates the buttons because the selected row's
        ' index changed.
        lvwCategoryColumns.Select()
        Column_EnableButtons()

        ' The settings collection is one-based. With the example above, B is removed (leaving A,C)
        ' and re-added after position 2, giving A,C,B to match the ListView.
        nIndex += 1
        g_oSettings.CategoryColumns.Remove(oColDown.Key)
        g_oSettings.CategoryColumns.Add(oColDown, oColDown.Key, , nIndex - 1)
        bColumnsChanged = True
    End Sub

    ''' <summary>
    ''' Moves the selected row down by moving the row below it into its index. For example, with
    ''' [A,B,C] and A selected (index 0), B is reinserted at 0, giving [B,A,C].
    ''' </summary>
    Private Sub btnColumnMoveDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnColumnMoveDown.Click
        Dim nIndex As Integer = lvwCategoryColumns.SelectedIndices(0)
        Dim oItemDOWN As ListViewItem = lvwCategoryColumns.Items.Item(nIndex + 1)
        Dim oColDown As CColumn = CType(oItemDOWN.Tag, CColumn)
        lvwCategoryColumns.Items.Remove(oItemDOWN)
        lvwCategoryColumns.Items.Insert(nIndex, oItemDOWN)
        lvwCategoryColumns.Select()
        Column_EnableButtons()

        ' With one-based positions, B is removed (leaving A,C) and re-added before position 1,
        ' giving B,A,C.
        nIndex += 1
        g_oSettings.CategoryColumns.Remove(oColDown.Key)
        g_oSettings.CategoryColumns.Add(oColDown, oColDown.Key, nIndex)
        bColumnsChanged = True
    End Sub


    Private Sub lvwAvailableColumns_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvwAvailableColumns.SelectedIndexChanged
        Column_EnableButtons()
    End Sub

    Private Sub lvwCategoryColumns_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvwCategoryColumns.SelectedIndexChanged
        Column_EnableButtons()
    End Sub

    ''' <summary>
    ''' Saves any pending edits under the old category before CurrentCategory changes, because the
    ''' save applies to whichever category is current.
    ''' </summary>
    Private Sub cboCategory_Columns_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboCategory_Columns.SelectedIndexChanged
        If bFireEvents = True Then
            If bColumnsChanged Then
                g_oSettings.SaveCategoryColumns()
                bColumnsChanged = False
            End If


            g_oSettings.CurrentCategory = cboCategory_Columns.Text
            PopulateColumnLists()
            Column_EnableButtons()

        End If
    End Sub

    ''' <summary>
    ''' The combo starts with an empty entry at index 0, followed by each distinct category from all
    ''' engines. An exact-text lookup skips categories already listed.
    ''' </summary>
    Private Sub PopulateCategories()
        bFireEvents = False
        cboCategory_Columns.Items.Clear()
        cboCategory_Columns.Items.Add("")
        Dim oEngine As CEngine
        Dim sCategory As String, i As Integer
        Dim asCategories() As String
        For Each oEngine In Engines
            asCategories = oEngine.Categories
            For i = LBound(asCategories) To UBound(asCategories)
                sCategory = asCategories(i)
                If cboCategory_Columns.FindStringExact(sCategory) = -1 Then
                    cboCategory_Columns.Items.Add(sCategory)
                End If
            Next
        Next
        cboCategory_Columns.SelectedIndex = cboCategory_Columns.FindStringExact(g_oSettings.CurrentCategory)
        ' Falls back to the empty entry when the current category is not in the list.
        If cboCategory_Columns.SelectedIndex = -1 Then cboCategory_Columns.SelectedIndex = 0

        bFireEvents = True
    End Sub

    ''' <summary>
    ''' For a column other than "Engine", shows the current category's engines that have a
    ''' non-hidden field mapped to this column's key. Exit For stops at the first match, so each
    ''' engine is listed only once.
    ''' </summary>
    Private Sub lvwAvailableColumns_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvwAvailableColumns.DoubleClick
        Dim oItem As ListViewItem = lvwAvailableColumns.SelectedItems.Item(0)
        Dim oColumn As CColumn = CType(oItem.Tag, CColumn)
        If oColumn.Name = "Engine" Then
        Else
            Dim oEngine As CEngine
            Dim oField As CField
            Dim sEngines As String
            For Each oEngine In g_oSettings.CategoryEngines
                For Each oField In oEngine.AllFields
                    If (Not oField.Hidden) And (oColumn.Key = oField.ColumnKey) Then
                        sEngines = sEngines & oEngine.Name & vbCrLf
                        Exit For
                    End If
                Next
            Next
            MsgBox(sEngines, MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, "Engines containing field: " & oColumn.Name)
        End If

    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        ShowHelp("Columns")
    End Sub
End Class
