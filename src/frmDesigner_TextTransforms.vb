' Lets the user build an ordered chain of text transforms and previews the chain's effect on
' sample text as it is edited. The lstTransforms rows mirror the 1-based Transforms collection, so
' list row i maps to collection item i + 1, and add, delete and move each update both. Selecting a
' row makes that transform current, loads its kind and up to two variables into the editing
' controls, and reruns Transform. Transform applies the whole chain to TestData and shows the text
' before and after the selected step. When an engine is supplied, its field values fill a sample
' list whose rows can be picked as the test data.
Partial Public Class frmDesigner_TextTransforms

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Transform behind the selected list row, or Nothing when no row is selected; the combo and
    ''' variable boxes write straight into it.
    ''' </summary>
    Private _oCurrentTransform As CTextTransform
    ''' <summary>
    ''' Text the preview runs on; the caller can set it before showing the form, and picking a
    ''' sample row replaces it.
    ''' </summary>
    Public TestData As String
    ''' <summary>
    ''' Its order matches lstTransforms row for row, but indexes are 1-based, so list row 0 is
    ''' collection item 1.
    ''' </summary>
    Public Transforms As New CTextTransforms
    ''' <summary>
    ''' InputTable, InputField and InputEngine are passed to GetFieldValues to fill the sample list;
    ''' with no engine the list is hidden on load.
    ''' </summary>
    Public InputTable As DataTable
    Public InputField As CField
    Public InputEngine As CEngine

    Private Sub PopulateFieldAction()

        ' The variable group stays disabled until a transform is selected.
        grpVariables.Enabled = _oCurrentTransform IsNot Nothing

        PopulateFieldActionTypes()

        If _oCurrentTransform Is Nothing Then

            cboTransform.SelectedIndex = -1

        Else

            ' Only as many boxes as the transform has variables are filled, at most two; extra
            ' values are not shown here.
            If _oCurrentTransform.NumVariables > 0 Then
                txtVariable1.Text = _oCurrentTransform(0)
            End If
            If _oCurrentTransform.NumVariables > 1 Then
                txtVariable2.Text = _oCurrentTransform(1)
            End If

            ' Selecting the combo entry fires cboTransform_SelectedIndexChanged, but because the
            ' text equals Description that handler leaves the variable values just loaded
            ' untouched. FindStringExact returns -1 when no entry matches, which clears the combo.
            cboTransform.SelectedIndex = cboTransform.FindStringExact(_oCurrentTransform.Description)

        End If

    End Sub

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click

        ' Each new step starts as striphtml, is appended at the end of the collection, and gets a
        ' matching list row.
        _oCurrentTransform = New CTextTransform

        _oCurrentTransform.Name = "striphtml"

        Transforms.TransformsCollection.Add(_oCurrentTransform)

        ' Items.Add returns the new row's index; selecting it fires
        ' lstTransforms_SelectedIndexChanged, which fetches item index + 1 (the new transform) and
        ' reruns the preview.
        lstTransforms.SelectedIndex = lstTransforms.Items.Add(_oCurrentTransform.Description)

    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click

        ' The collection is 1-based, so the selected row's transform is item SelectedIndex + 1; it
        ' is removed before the row so both still refer to the same index.
        Transforms.TransformsCollection.Remove(lstTransforms.SelectedIndex + 1)
        lstTransforms.Items.RemoveAt(lstTransforms.SelectedIndex)

    End Sub

    Private Sub lstTransforms_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstTransforms.SelectedIndexChanged

        btnDelete.Enabled = lstTransforms.SelectedIndex <> -1

        If lstTransforms.SelectedIndex = -1 Then

            _oCurrentTransform = Nothing

        Else

            ' Row index to collection item: row 2 reads item 3.
            _oCurrentTransform = CType(Transforms.TransformsCollection(lstTransforms.SelectedIndex + 1), CTextTransform)

        End If

        PopulateFieldAction()

        EnableButtons()

        Transform()

    End Sub

    ''' <summary>
    ''' Shows a label and text box pair for each variable the current transform has, up to two; with
    ''' no transform all four controls are hidden. For example, one variable shows only the first
    ''' pair.
    ''' </summary>
    Private Sub InitialiseFieldItemDisplay()

        Dim intVariables As Integer

        If _oCurrentTransform Is Nothing Then

            intVariables = 0

        Else

            intVariables = _oCurrentTransform.NumVariables

        End If

        If intVariables >= 1 Then
            lblVariable1.Text = _oCurrentTransform.VariableName(0)
        End If
        If intVariables >= 2 Then
            lblVariable2.Text = _oCurrentTransform.VariableName(1)
        End If
        lblVariable1.Visible = intVariables >= 1
        txtVariable1.Visible = intVariables >= 1
        lblVariable2.Visible = intVariables >= 2
        txtVariable2.Visible = intVariables >= 2

    End Sub

    Private Sub cboTransform_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboTransform.SelectedIndexChanged

        ' AndAlso means the current transform is only read when an entry is selected, so clearing
        ' the combo with no transform selected is safe. Choosing a different kind empties the
        ' boxes so values typed for the old kind are not kept, and re-selecting the same text
        ' keeps them.
        If cboTransform.SelectedIndex <> -1 AndAlso _oCurrentTransform.Description <> cboTransform.Text Then

            txtVariable1.Text = ""
            txtVariable2.Text = ""

            _oCurrentTransform.Description = cboTransform.Text

            ' Keeps the list row's text in step with the transform's new Description.
            lstTransforms.Items(lstTransforms.SelectedIndex) = _oCurrentTransform.Description

        End If

        InitialiseFieldItemDisplay()

    End Sub

    Private Sub txtVariable1_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtVariable1.Validating

        ' This runs when focus leaves the box. It stores the value in the selected transform and
        ' refreshes the preview. Mono also validates it, hidden or not, when the form closes.
        If _oCurrentTransform Is Nothing OrElse _oCurrentTransform.NumVariables < 1 Then Exit Sub
        _oCurrentTransform(0) = txtVariable1.Text
        Transform()

    End Sub

    Private Sub txtVariable2_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtVariable2.Validating

        ' A transform with fewer than two variables never receives a value from this box, even
        ' when the box is validated while hidden.
        If _oCurrentTransform Is Nothing OrElse _oCurrentTransform.NumVariables < 2 Then Exit Sub
        _oCurrentTransform(1) = txtVariable2.Text
        Transform()

    End Sub

    ''' <summary>
    ''' Fills the kinds list from element 0 of each TransformName_ value; PopulateFieldAction finds
    ''' the current transform's entry by matching its Description exactly against these texts.
    ''' </summary>
    Private Sub PopulateFieldActionTypes()

        With cboTransform

            .Items.Clear()
            .Items.Add(TransformName_StripHTML(0))
            .Items.Add(TransformName_Replace(0))
            .Items.Add(TransformName_TextBetween(0))
            .Items.Add(TransformName_TextTo(0))
            .Items.Add(TransformName_TextToReverse(0))
            .Items.Add(TransformName_TextIfBlank(0))
            .Items.Add(TransformName_Insert(0))
            .Items.Add(TransformName_PositionAt(0))
            .Items.Add(TransformName_PositionAtReverse(0))

            .Items.Add(TransformName_PositionAfter(0))
            .Items.Add(TransformName_PositionAfterReverse(0))
            .Items.Add(TransformName_PositionIncrement(0))
            .Items.Add(TransformName_PositionDecrement(0))

            .Items.Add(TransformName_CutTo(0))
            .Items.Add(TransformName_CutToReverse(0))
            .Items.Add(TransformName_Cut(0))
            .Items.Add(TransformName_CutReverse(0))
            .Items.Add(TransformName_CopyTo(0))
            .Items.Add(TransformName_CopyToReverse(0))
            .Items.Add(TransformName_Copy(0))
            .Items.Add(TransformName_CopyReverse(0))
            .Items.Add(TransformName_Paste(0))
            .Items.Add(TransformName_Trim(0))

            .Items.Add(TransformName_RemoveBoundingQuotes(0))
            .Items.Add(TransformName_RemoveControlCharacters(0))
            .Items.Add(TransformName_Restore(0))

            .Items.Add(TransformName_FormatDate(0))
            .Items.Add(TransformName_AddValue(0))
            .Items.Add(TransformName_DateDifference(0))
            .Items.Add(TransformName_InsertTodaysDate(0))

            .Items.Add(TransformName_ConvertFilesizeToMB(0))

            .Items.Add(TransformName_ErrorHandler(0))

        End With

    End Sub

    ''' <summary>
    ''' Asks the engine for a table with input and output columns and shows one row per record;
    ''' DBNull shows as empty. Any exception is swallowed, leaving the rows added before it.
    ''' </summary>
    Private Sub PopulateInputOutput()

        Dim oRow As DataRow
        Dim oTable As DataTable
        Dim oException As Exception
        Dim oItem As New ListViewItem

        Try

            lvwTestData.Items.Clear()

            If InputEngine IsNot Nothing Then

                oTable = InputEngine.GetFieldValues(InputTable, InputField)

                'Add each result to the listview
                For Each oRow In oTable.Rows

                    oItem = New ListViewItem

                    With oItem

                        If IsDBNull(oRow.Item("input")) Then

                            .Text = ""

                        Else

                            .Text = oRow.Item("input").ToString

                        End If

                        If IsDBNull(oRow.Item("output")) Then

                            .SubItems.Add("")

                        Else

                            .SubItems.Add(oRow.Item("output").ToString)

                        End If

                    End With

                    lvwTestData.Items.Add(oItem)

                Next

            End If

        Catch oException

        End Try

    End Sub

    Private Sub frmTextTransforms_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim oTransform As CTextTransform

        If InputEngine Is Nothing Then
            lvwTestData.Visible = False
            ' Shrinks the form by the hidden list's height less 10; for example, 500 high with a
            ' 200-high list becomes 310.
            Me.Height = Me.Height - lvwTestData.Height + 10
        End If

        PopulateInputOutput()

        txtInput.Text = TestData

        _oCurrentTransform = Nothing
        ' Rows are added in collection order, which sets up the row i to item i + 1 mapping the
        ' other handlers rely on. Nothing is selected yet, so the variable controls start hidden
        ' and the preview fills no selected-step panes.
        lstTransforms.Items.Clear()

        For Each oTransform In Transforms.TransformsCollection
            lstTransforms.Items.Add(oTransform.Description)
        Next

        EnableButtons()
        InitialiseFieldItemDisplay()
        PopulateFieldActionTypes()

        Transform()

    End Sub

    ''' <summary>
    ''' Up needs a row above the selection and Down a row below; with 3 rows and row 2 selected, 2
    ''' &lt; 2 is false and Down is disabled.
    ''' </summary>
    Private Sub EnableButtons()

        ' Enable Delete Button
        btnDelete.Enabled = lstTransforms.SelectedIndex <> -1

        ' Enable Up Button
        btnMoveUp.Enabled = lstTransforms.SelectedIndex > 0

        ' Enable Down Button
        btnMoveDown.Enabled = lstTransforms.SelectedIndex < (lstTransforms.Items.Count - 1) And lstTransforms.SelectedIndex <> -1

    End Sub

    Private Sub btnMoveUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMoveUp.Click

        Dim intIndex As Integer
        Dim intCollectionIndex As Integer
        Dim oTransformAbove As CTextTransform
        Dim oTransform As CTextTransform

        intIndex = lstTransforms.SelectedIndex
        intCollectionIndex = intIndex + 1 ' Collections start at 1

        ' Get transforms
        oTransform = CType(Transforms.TransformsCollection.Item(intCollectionIndex), CTextTransform)
        oTransformAbove = CType(Transforms.TransformsCollection.Item(intCollectionIndex - 1), CTextTransform)

        ' Switch their text in the list
        lstTransforms.Items(intIndex) = oTransformAbove.Description
        lstTransforms.Items(intIndex - 1) = oTransform.Description

        ' Swap them in the collection
        Transforms.TransformsCollection.Remove(intCollectionIndex)
        ' Removing item k and adding it before k - 1 swaps it with its upper neighbour: with A, B,
        ' C and B selected (item 2), removing gives A, C and adding before 1 gives B, A, C.
        Transforms.TransformsCollection.Add(oTransform, before:=intCollectionIndex - 1)

        ' Moving the selection fires lstTransforms_SelectedIndexChanged, which reloads the moved
        ' transform and reruns the preview.
        lstTransforms.SelectedIndex = intIndex - 1

        EnableButtons()

    End Sub

    Private Sub btnMoveDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMoveDown.Click

        Dim intIndex As Integer
        Dim intCollectionIndex As Integer
        Dim oTransformBelow As CTextTransform
        Dim oTransform As CTextTransform

        intIndex = lstTransforms.SelectedIndex
        intCollectionIndex = intIndex + 1 ' Collections start at 1

        ' Get transforms
        oTransform = CType(Transforms.TransformsCollection.Item(intCollectionIndex), CTextTransform)
        oTransformBelow = CType(Transforms.TransformsCollection.Item(intCollectionIndex + 1), CTextTransform)

        ' Switch their text in the list
        lstTransforms.Items(intIndex) = oTransformBelow.Description
        lstTransforms.Items(intIndex + 1) = oTransform.Description

        ' Swap them in the collection
        Transforms.TransformsCollection.Remove(intCollectionIndex)
        ' Removing item k and adding it after item k, the old lower neighbour now in that slot,
        ' swaps the two: with A, B, C and B selected, the result is A, C, B.
        Transforms.TransformsCollection.Add(oTransform, after:=intCollectionIndex)

        lstTransforms.SelectedIndex = intIndex + 1

        EnableButtons()

    End Sub

    ''' <summary>
    ''' Runs every transform in collection order on a copy of TestData, passing each the running
    ''' text, cursor position and clipboard. The selected step's input and output are shown in the
    ''' two side panes and the chain's final text in txtOutput.
    ''' </summary>
    Private Sub Transform()

        Dim intTransform As Integer
        Dim oTransform As CTextTransform
        Dim strClipboard As String
        Dim strOriginal As String
        Dim strData As String
        Dim intPos As Integer
        Dim bError As Boolean
        Dim intSelectedTransform As Integer

        ' With no row selected this is 0, which no loop index matches, so the side panes stay
        ' empty.
        intSelectedTransform = lstTransforms.SelectedIndex + 1 'Collection indexes start at 1
        intPos = 0

        strData = TestData
        bError = False
        strClipboard = ""

        'To handle restoring a string to the original "Test Data"
        strOriginal = strData

        txtInputSelected.Text = ""
        txtOutputSelected.Text = ""
        txtOutput.Text = ""

        Try

            ' Nothing test data is treated as empty text so the steps, and Restore, can run on it.
            If strData Is Nothing Then
                strData = ""
                strOriginal = ""
            End If

            'process each transform in turn
            For intTransform = 1 To Transforms.TransformsCollection.Count

                oTransform = CType(Transforms.TransformsCollection.Item(intTransform), CTextTransform)

                If intTransform = intSelectedTransform Then
                    SetTransformData(txtInputSelected, strData, intPos, bError)
                End If

                ' An error skips every following step until an error handler is reached. The
                ' handler clears the flag so the steps after it run, which makes them a fallback
                ' chain.
                If bError Then

                    ' Once an error is specified, all consequtive transforms do not run
                    bError = oTransform.ActionType <> CTextTransform.ETransformType.ttErrorHandler

                Else

                    ' If an error handler is reached without an error, immediately exit
                    If oTransform.ActionType = CTextTransform.ETransformType.ttErrorHandler Then

                        ' Steps after an error handler only run when an earlier step failed;
                        ' without an error the chain ends here, so for Replace, ErrorHandler,
                        ' TextIfBlank a successful Replace gives the final text.
                        Exit For

                    ElseIf oTransform.ActionType = CTextTransform.ETransformType.ttRestore Then

                        ' If restore, reset variables, don't perform transform
                        strData = strOriginal
                        ' The clipboard is not reset here, so a Copy before a Restore can still be
                        ' pasted after it.
                        intPos = 0

                    Else

                        ' Perform the transform
                        bError = Not oTransform.Perform(strData, intPos, strClipboard)

                    End If

                End If

                If intTransform = intSelectedTransform Then
                    SetTransformData(txtOutputSelected, strData, intPos, bError)
                End If

            Next

            ' output results
            If bError Then
                txtOutput.Text = ""
            Else
                ' A chain that ends in an unhandled error shows no output; otherwise the result is
                ' trimmed.
                txtOutput.Text = strData.Trim
            End If

        Catch oException As Exception

            MsgBox(oException.Message)

        End Try


    End Sub

    ''' <summary>
    ''' Red text marks a step that ended in error. A position other than -1 is shown by inserting a
    ''' marker character there and placing the caret on it. A position past the end of the text
    ''' makes Insert throw, and the caller's handler shows that in a message box.
    ''' </summary>
    Private Sub SetTransformData(ByVal txt As TextBox, ByVal strData As String, ByVal intPos As Integer, ByVal bError As Boolean)

        ' Set colour
        If bError Then
            txt.ForeColor = Color.Red
        Else
            txt.ForeColor = Color.Black
        End If

        ' Set background
        txt.BackColor = Me.BackColor

        ' Set cursor
        If intPos <> -1 Then
            txt.Text = strData.Insert(intPos, "░")
            txt.SelectionStart = intPos
        Else
            txt.Text = strData
            txt.SelectionStart = 0
        End If

        txt.ScrollToCaret()

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub

    Private Sub lvwTestData_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvwTestData.SelectedIndexChanged

        Dim intIndex As Integer

        ' Uses the first selected row, falls back to row 0 when none is selected, and uses empty
        ' text when the list has no rows.
        If lvwTestData.Items.Count = 0 Then

            intIndex = -1

        ElseIf lvwTestData.SelectedIndices.Count = 0 Then

            intIndex = 0

        Else

            intIndex = lvwTestData.SelectedIndices(0)

        End If

        If intIndex = -1 Then

            TestData = ""

        Else

            TestData = lvwTestData.Items(intIndex).Text

        End If

        txtInput.Text = TestData

        Transform()

    End Sub

    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click

        Dim intIndex As Integer

        ' The chosen row is worked out as in lvwTestData_SelectedIndexChanged and remembered
        ' before the list is cleared and refilled.
        If lvwTestData.Items.Count = 0 Then

            intIndex = -1

        ElseIf lvwTestData.SelectedIndices.Count = 0 Then

            intIndex = 0

        Else

            intIndex = lvwTestData.SelectedIndices(0)

        End If

        PopulateInputOutput()

        ' Selecting the row again reloads its test data and the preview.
        If intIndex <> -1 Then lvwTestData.Items(intIndex).Selected = True

    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        ShowHelp("TextTransforms")
    End Sub

    ''' <summary>
    ''' Transforms is edited in place as the user works, so closing has nothing left to save.
    ''' </summary>
    Private Sub frmDesigner_TextTransforms_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

    End Sub

End Class
