' Holds one page of results from a search engine and turns the table extracted from it into CFile
' objects and a display table. TransformTable reads a table whose first column names the engine's
' row definition for each line, and it merges lines into files. TransformTableByRow applies one
' given row definition to every line. GetTableByRow picks out of a raw table the lines that belong
' to one row definition. AddFile records each file both in this page and in the engine's overall
' list.
Imports System.Web.HttpUtility
Imports System.Text.RegularExpressions

Public Class CPage
    Public ErrorMessage As String
    Public DiscardedCount As Integer
    Public Engine As CEngine
    Public URL As String
    Public Files As Collection
    Public Index As Integer
    Public Status As EPageStatus
    Public Enum EPageStatus
        psNone
        psDownloading
        psError
        psOk
        psNoResults
        psExamining
        psStopped
    End Enum


    ''' <summary>
    ''' Indexes are 1-based within the page. The file is stored under its Key, so a duplicate key
    ''' makes Collection.Add throw before the engine's list is touched; that list has no keys.
    ''' </summary>
    Public Sub AddFile(ByVal oFile As CFile)
        If Files Is Nothing Then Files = New Collection
        oFile.Page = Me
        oFile.Index = Files.Count + 1
        Files.Add(oFile, oFile.Key)
        If Engine.Files Is Nothing Then Engine.Files = New Collection
        Engine.Files.Add(oFile)
    End Sub

    Public ReadOnly Property StatusString() As String
        Get
            Select Case Status
                Case EPageStatus.psNone
                    Return "None"
                Case EPageStatus.psError
                    Return "Error"
                Case EPageStatus.psOk
                    Return "OK"
                Case EPageStatus.psDownloading
                    Return "Downloading"
                Case EPageStatus.psNoResults
                    Return "No Results"
                Case EPageStatus.psExamining
                    Return "Examining"
                Case EPageStatus.psStopped
                    Return "Stopped"
            End Select
        End Get
    End Property

    Public ReadOnly Property Key() As String
        Get
            ' For example, an engine named A with Index 3 gives A_3.
            Return Engine.Name & "_" & Index.ToString
        End Get
    End Property

    Public Function TransformTable(ByVal tbl As DataTable) As DataTable
        Dim col As DataColumn
        Dim nIndex As Integer
        Dim oField As CField
        Dim oFile As New CFile
        Dim oPreviousFile As CFile = Nothing
        Dim oRow As CRow
        Dim row As DataRow
        Dim tb As DataTable

        ' Files is replaced, so files from an earlier call leave this page but stay in
        ' Engine.Files.
        Files = New Collection
        ' Starting at SkipHeader skips that many leading rows; with 2, rows 0 and 1 are ignored.
        nIndex = Engine.SkipHeader
        Do While (nIndex < tbl.Rows.Count)
            row = tbl.Rows(nIndex)
            oRow = Engine.Rows(row.Item(0))
            For Each oField In oRow.Fields
                Try
                    ' Fields from several input rows build up in the same file until a row whose
                    ' definition is final closes it. A transform that fails stores an empty
                    ' string.
                    oFile(oField.Name) = oField.Transform(row, 1)
                Catch
                    oFile(oField.Name) = ""
                End Try
            Next oField

            If oRow.IsFinal Then
                ' Check inheritance
                If Not oPreviousFile Is Nothing Then
                    For Each oField In Engine.AllFields
                        ' Blank fields marked InheritIfBlank take the value from the previous
                        ' completed file; the first file has nothing to inherit.
                        If (oField.InheritIfBlank = True) AndAlso (oFile(oField.Name) = "") Then oFile(oField.Name) = oPreviousFile(oField.Name)
                    Next
                End If

                AddFile(oFile)
                oPreviousFile = oFile
                oFile = New CFile
            End If

            ' Get next
            nIndex += 1
        Loop

        ' Build table
        ' Create columns
        tb = New DataTable
        ' There is one string column per engine field and one row per completed file, so rows read
        ' after the last final row do not appear in the result.
        For Each oField In Engine.AllFields
            col = New DataColumn
            col.DataType = System.Type.GetType("System.String")
            col.ColumnName = oField.Name
            col.Caption = oField.Name
            tb.Columns.Add(col)
        Next oField

        ' Load rows from files
        For Each oFile In Files
            row = tb.NewRow
            For Each oField In Engine.AllFields
                row.Item(oField.Name) = oFile(oField.Name)
            Next oField
            tb.Rows.Add(row)
        Next oFile

        ' Finished
        Return tb
    End Function


    ' Same again, but this time does it by row (for advanced transforms on pages to know the row it's extracting for)
    Public Function TransformTableByRow(ByVal oRow As CRow, ByVal tbl As DataTable) As DataTable
        Dim col As DataColumn
        Dim nIndex As Integer
        Dim oField As CField
        Dim oFile As New CFile
        Dim oPreviousFile As CFile = Nothing
        Dim row As DataRow
        Dim tb As DataTable

        ' No header rows are skipped and no final-row test is made, so every input row becomes one
        ' file, and only the given row's fields are used for values, inheritance and columns.
        Files = New Collection
        nIndex = 0
        Do While (nIndex < tbl.Rows.Count)
            row = tbl.Rows(nIndex)
            For Each oField In oRow.Fields
                Try
                    oFile(oField.Name) = oField.Transform(row, 0)
                Catch
                    oFile(oField.Name) = ""
                End Try
            Next oField

            If Not oPreviousFile Is Nothing Then
                For Each oField In oRow.Fields
                    If (oField.InheritIfBlank = True) AndAlso (oFile(oField.Name) = "") Then oFile(oField.Name) = oPreviousFile(oField.Name)
                Next
            End If

            AddFile(oFile)
            oPreviousFile = oFile
            oFile = New CFile

            ' Get next
            nIndex += 1
        Loop

        ' Build table
        ' Create columns
        tb = New DataTable
        For Each oField In oRow.Fields
            col = New DataColumn
            col.DataType = System.Type.GetType("System.String")
            col.ColumnName = oField.Name
            col.Caption = oField.Name
            col.DefaultValue = ""
            tb.Columns.Add(col)
        Next oField

        ' Load rows from files
        For Each oFile In Files
            row = tb.NewRow
            For Each oField In oRow.Fields
                row.Item(oField.Name) = oFile(oField.Name)
            Next oField
            tb.Rows.Add(row)
        Next oFile

        ' Finished
        Return tb
    End Function


    Public Function GetTableByRow(ByVal tblInput As DataTable, ByVal oRow As CRow) As DataTable
        Dim col As DataColumn
        Dim colNew As DataColumn
        Dim tbNew As DataTable
        Dim nCount As Integer
        Dim rowInput As DataRow
        Dim rowNew As DataRow

        ' Build the table of all columns
        tbNew = New DataTable
        For Each col In tblInput.Columns
            ' Every column except one captioned --Row-- is copied as a string column with an empty
            ' default.
            If col.Caption <> "--Row--" Then
                colNew = New DataColumn
                colNew.DataType = System.Type.GetType("System.String")
                colNew.ColumnName = col.ColumnName
                colNew.Caption = col.Caption
                colNew.DefaultValue = ""
                tbNew.Columns.Add(colNew)
            End If
        Next col

        ' Match rows corresponding to row
        nCount = 0
        For Each rowInput In tblInput.Rows
            ' Rows marked SKIPPED in column 0 are left out before the lookup. The rest are kept
            ' only when the lookup returns this very CRow object.
            If rowInput.Item(0).ToString <> "SKIPPED" Then
                If Engine.Rows.Item(rowInput.Item(0)) Is oRow Then
                    ' It matches the row chosen, add the columns
                    rowNew = tbNew.NewRow
                    For Each col In tblInput.Columns
                        If col.Caption <> "--Row--" Then
                            ' Values are copied by column name, so they still land in the right
                            ' place even though the --Row-- column is absent from the output.
                            rowNew.Item(col.ColumnName) = rowInput.Item(col.ColumnName)
                        End If
                    Next col
                    tbNew.Rows.Add(rowNew)
                End If
            End If
        Next rowInput

        ' Finished
        Return tbNew
    End Function


End Class
