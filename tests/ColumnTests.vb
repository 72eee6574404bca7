' The result list's columns: the stored ones per category, the ones the engines offer, and sorting.
Public Class ColumnTests

    Private Sub UseTorrentEngines()
        InitProgram()
        ' Fresh defaults: reading a category's columns drops for good those no engine offers.
        Microsoft.Win32.Registry.LocalMachine.CreateSubKey("SOFTWARE\\GarneZa\\Torrent Harvester").SetValue("", "0")
        ' A new CSettings is created after the registry write, so it reads the fresh defaults.
        g_oSettings = New CSettings
        Engines = New Collection
        For Each strEngine As String In New String() {"Full", "SeedsOnly"}
            Dim oEngine As New CEngine(strEngine)
            oEngine.Category = "Torrents"
            ' Each token is a field name with a one-digit type at the end: "Size2" gives Name
            ' "Size" and Type 2.
            For Each strField As String In If(strEngine = "Full", "Size2 Category0 Date3 Seeds1 Peers1", "Seeds1").Split(" "c)
                Dim oField As New CField
                oField.Name = strField.Substring(0, strField.Length - 1)
                oField.Type = CInt(strField.Substring(strField.Length - 1))
                oField.Row = oEngine.DefaultRow
                oEngine.AddField(oField)
            Next
            Engines.Add(oEngine, oEngine.Name)
        Next
        g_oSettings.CurrentCategory = "Torrents"
    End Sub

    <Fact>
    Public Sub TorrentsShowTheStoredColumnsWithTheirTypesAndEngineCounts()
        UseTorrentEngines()
        Dim strColumns As String = ""
        For Each oColumn As CColumn In g_oSettings.CategoryColumns
            strColumns &= oColumn.Key & " " & oColumn.TypeString & " " & oColumn.Width & " " & oColumn.Alignment.ToString & ";"
        Next
        ' Column keys are the field name plus its type digit. The Engine0 column appears though no
        ' engine has such a field. Columns follow the stored order, not the order in which the
        ' engines add fields.
        Assert.Equal("Size2 Filesize 73 Right;Engine0 Text 80 Left;Category0 Text 92 Left;Date3 Date 79 Left;Seeds1 Number 48 Right;Peers1 Number 48 Right;", strColumns)
        ' Each count is the number of engines offering that column: both offer Engine0 and Seeds1,
        ' and only "Full" offers Size2.
        Assert.Equal(2, g_oSettings.CategoryAllColumns.Item("Engine0").Count)
        Assert.Equal(2, g_oSettings.CategoryAllColumns.Item("Seeds1").Count)
        Assert.Equal(1, g_oSettings.CategoryAllColumns.Item("Size2").Count)
    End Sub

    <Fact>
    Public Sub SortingBySizeGoesByValueAndReverses()
        UseTorrentEngines()
        ' Column 1 is the first stored column, Size.
        Dim tComparer As Type = GetType(CColumn).Assembly.GetType("TorrentHarvester.ListViewItemComparer")
        Dim oBig As New Windows.Forms.ListViewItem(New String() {"b", "1.5 GB"}), oSmall As New Windows.Forms.ListViewItem(New String() {"s", "700 MB"})
        ' As text, "1.5 GB" sorts before "700 MB" because "1" < "7". Big comparing greater
        ' therefore shows that sizes are compared by value. The second argument True gives this
        ' order.
        Assert.True(CType(Activator.CreateInstance(tComparer, 1, True), IComparer).Compare(oBig, oSmall) > 0)
        ' False reverses the order, so the same pair compares less.
        Assert.True(CType(Activator.CreateInstance(tComparer, 1, False), IComparer).Compare(oBig, oSmall) < 0)
    End Sub

    ' The Engine column shows the engine's name, which no result field holds; its filter tests that name.
    <Fact>
    Public Sub EngineFilterTestsTheEngineName()
        InitProgram()
        Dim oFile As New CFile
        oFile.Page = New CPage
        oFile.Page.Engine = New CEngine("Stand-in Public")
        oFile("Title") = "Ubuntu Linux"
        Dim oFilter As New CFilter
        oFilter.FieldName = "Engine"
        oFilter.FieldType = CField.EFieldType.ftText
        ' The filter text differs from the engine name only in case and still matches.
        oFilter.TextValue = "Stand-in public"
        Filters = New Collection
        Filters.Add(oFilter)
        Assert.True(oFile.Matches())
        oFilter.TextValue = "other"
        ' Even with blanks allowed, a name that does not match the text fails the filter.
        oFilter.bAllowBlank = True
        Assert.False(oFile.Matches())
        ' Filters is global, so it is emptied for later tests.
        Filters = New Collection
    End Sub

    ' Under Mono clearing a list raises no SelectedIndexChanged: after another category's columns
    ' are listed, Move Down must not stay enabled for a selection that has gone.
    <Fact>
    Public Sub ColumnsDialogButtonsFollowTheSelectionAfterACategoryChange()
        UseTorrentEngines()
        Dim oForm As New frmColumns
        oForm.Show()
        ' With a column selected, Move Down is enabled.
        oForm.lvwCategoryColumns.Items(0).Selected = True
        Assert.True(oForm.btnColumnMoveDown.Enabled)
        ' Choosing a category lists its columns again, and the old selection is gone.
        oForm.cboCategory_Columns.SelectedIndex = 0
        Assert.False(oForm.btnColumnMoveDown.Enabled)
        oForm.Dispose()
    End Sub

    <Fact>
    Public Sub FiltersDialogOkKeepsTheFiltersItShows()
        UseTorrentEngines()
        Filters = New Collection
        Dim oForm As New frmFilters
        ' ShowDialog blocks, so a timer ticking inside the dialog's message loop fills in the
        ' filter and clicks OK. It stops itself first, so it acts only once.
        Dim oTimer As New Windows.Forms.Timer
        oTimer.Interval = 300
        AddHandler oTimer.Tick, Sub()
                                    oTimer.Stop()
                                    ' "_Title0" is the filter control for the Title field.
                                    Dim oControl As FilterControl = CType(oForm.Panel1.Controls("_Title0"), FilterControl)
                                    oControl.ControlsVisible = True
                                    oControl.txtTextValue.Text = "dvd"
                                    oForm.btnOk.PerformClick()
                                End Sub
        oTimer.Start()
        oForm.ShowDialog()
        Assert.Equal(1, Filters.Count)
        Assert.Equal("Title", CType(Filters(1), CFilter).FieldName)
    End Sub

End Class
