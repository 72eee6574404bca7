''' <summary>
''' Lets the user edit the global Filters collection through one FilterControl per column, stacked
''' in Panel1: a fixed Title text column first, then each of the configured category columns. Load
''' builds the controls, then fills in the ones that match existing filters. OK validates every
''' control and, if none report an error, rebuilds Filters from the visible controls and raises
''' FiltersChanged. Controls are kept in m_DynamicControls under the key "_" plus the column key,
''' which is how load matches a saved filter to its control. Closing removes all of them.
''' </summary>
Public Class frmFilters

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private m_DynamicControls As New Collection
    Private Const intBoxWidth = 400
    Private Const intBoxHeight = 21
    Private Const intXOffset = 20
    Private Const intYOffset = 10

    Public Event FiltersChanged()

    Private Sub Control_Changed(ByVal sender As Object)
        Me.Text = CType(sender, FilterControl).Name
    End Sub

    Private Sub CreateFilterControl(ByVal oColumn As CColumn)
        Dim intCount As Integer = m_DynamicControls.Count

        Dim oFC As New FilterControl
        With oFC
            .ColumnName = oColumn.Name
            .DataType = oColumn.Type
            ' Controls stack 21 pixels apart from y = 10, so the third control (intCount = 2) sits
            ' at y = 52, x = 20.
            .Location = New Point(intXOffset, intBoxHeight * intCount + intYOffset)
            ' The same "_" & key form is used in load to look up the control for a saved filter,
            ' so the two must stay in step.
            .Name = "_" & oColumn.Key
            .Size = New Size(intBoxWidth, intBoxHeight)
            .TabIndex = intCount + 1
        End With
        ' A Collection rejects a duplicate key by throwing, so two columns with the same key would
        ' stop the load here.
        m_DynamicControls.Add(oFC, oFC.Name)
        ' Every Changed event puts the sender's control name in the form caption; the handler is
        ' detached again in RemoveFilterControls.
        AddHandler oFC.Changed, AddressOf Control_Changed
        Panel1.Controls.Add(oFC)

    End Sub

    Private Sub RemoveFilterControls()
        ' Delete all dynamic controls
        Dim intIndex As Integer
        Dim oFC As FilterControl

        ' The Collection is 1-based, so Count is the index of the last item; removing from the end
        ' leaves the lower indexes in place.
        While m_DynamicControls.Count > 0
            intIndex = m_DynamicControls.Count
            oFC = m_DynamicControls.Item(intIndex)
            RemoveHandler oFC.Changed, AddressOf Control_Changed
            Me.Panel1.Controls.Remove(oFC)
            m_DynamicControls.Remove(intIndex)
        End While

    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        ' User chose OK, accept the changes
        Dim oFilter As CFilter
        Dim strError As String = ""
        Dim strLoopError As String
        Dim oFC As FilterControl

        ' Validate
        For Each oFC In m_DynamicControls
            ' An empty string means valid; messages from all controls are joined by line breaks so
            ' every error is shown at once.
            strLoopError = oFC.ValidateString()
            If strLoopError <> "" Then
                If strError <> "" Then strError += vbCrLf
                strError += strLoopError
            End If
        Next

        ' Show errors, if any
        If strError <> "" Then
            MsgBox(strError, MsgBoxStyle.OkOnly, "Validation Error")
        Else
            ' Add filters
            Filters = New Microsoft.VisualBasic.Collection
            ' Filters has been replaced wholesale, so only controls still marked visible survive
            ' as filters.
            For Each oFC In m_DynamicControls
                If oFC.ControlsVisible Then
                    oFilter = New CFilter
                    oFilter.FieldName = oFC.ColumnName
                    oFilter.FieldType = oFC.DataType
                    oFilter.bAllowBlank = oFC.AllowBlank
                    ' A field type not listed here still yields a filter with just its name, type
                    ' and blank flag.
                    Select Case oFilter.FieldType
                        Case CField.EFieldType.ftText
                            oFilter.TextValue = oFC.TextValue
                            oFilter.Operator = oFC.Operator
                        Case CField.EFieldType.ftNumber
                            oFilter.NumberValue = oFC.NumberValue
                            oFilter.Operator = oFC.Operator
                        Case CField.EFieldType.ftDate
                            oFilter.DateValue = oFC.DateValue
                            oFilter.Operator = oFC.Operator
                        Case CField.EFieldType.ftFilesize
                            oFilter.FilesizeValue = oFC.FilesizeValue
                            oFilter.Operator = oFC.Operator
                    End Select

                    Filters.Add(oFilter)
                End If
            Next

            ' The checkbox setting is saved only when validation passes.
            g_oSettings.MatchAllTitleWords = chkPostParseResults.Checked

            ' Let main form know that the filters have changed
            RaiseEvent FiltersChanged()

            ' Close form
            Me.Close()
        End If

    End Sub

    Private Sub frmFilters_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim oCol As CColumn
        Dim oFilter As CFilter
        Dim oFC As FilterControl

        chkPostParseResults.Checked = g_oSettings.MatchAllTitleWords

        ' Always "title"
        oCol = New CColumn("Title")
        oCol.Type = CField.EFieldType.ftText
        CreateFilterControl(oCol)

        ' Create dynamic controls
        For Each oCol In g_oSettings.CategoryColumns
            CreateFilterControl(oCol)
        Next

        ' Open existing filters
        For Each oFilter In Filters
            ' Looking up a missing key throws, so a saved filter whose column is no longer
            ' configured is skipped; it is also dropped from Filters if the user then presses OK.
            Try
                oFC = m_DynamicControls("_" & oFilter.ColumnKey)
                oFC.AllowBlank = oFilter.bAllowBlank
                Select Case oFilter.FieldType
                    Case CField.EFieldType.ftText
                        oFC.TextValue = oFilter.TextValue
                    Case CField.EFieldType.ftNumber
                        oFC.NumberValue = oFilter.NumberValue
                        oFC.Operator = oFilter.Operator
                    Case CField.EFieldType.ftFilesize
                        oFC.FilesizeValue = oFilter.FilesizeValue
                        oFC.Operator = oFilter.Operator
                    Case CField.EFieldType.ftDate
                        oFC.DateValue = oFilter.DateValue
                        oFC.Operator = oFilter.Operator
                End Select

                ' Marking the control visible is what makes OK turn it back into a filter.
                oFC.ControlsVisible = True

            Catch
                ' Can't find control, skip to next column
            End Try

        Next

    End Sub

    Private Sub frmFilters_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' Remove all dynamic controls
        RemoveFilterControls()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' User cancells, close form
        Me.Close()
    End Sub

    Private Sub btnHelp_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnHelp.Click
        ShowHelp("Filters")
    End Sub
End Class
