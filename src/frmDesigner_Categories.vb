' Lets the user edit the category list of one engine. The list box holds the engine's current
' categories, and the combo box offers categories used by any engine in Engines that are not yet
' listed. Add and Remove move names between the two controls. OK writes the list back to Engine as
' one semicolon-separated string and closes the form.
Imports System.ComponentModel
Public Class frmDesigner_Categories
    Inherits System.Windows.Forms.Form

#Region "Properties"
    ''' <summary>
    ''' Must be set before the form loads, because Load reads its Categories and OK overwrites its
    ''' Category.
    ''' </summary>
    Public Engine As CEngine
#End Region

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#End Region

    Private Sub frmDesigner_Categories_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lstCategories.Items.Clear()
        For Each sCategory As String In Engine.Categories
            lstCategories.Items.Add(sCategory)
        Next
        
        cboCategory.Items.Clear()
        Dim sCat As String
        ' Each category any engine uses is offered once unless already listed.
        For Each oEngine As CEngine In Engines
            For Each sCat In oEngine.Categories
                If cboCategory.FindStringExact(sCat) = -1 And lstCategories.FindStringExact(sCat) = -1 Then
                    cboCategory.Items.Add(sCat)
                End If
            Next
        Next
    End Sub

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        ' Trimmed so that " Drama " and "Drama" count as one name, and blank input is ignored.
        ' FindStringExact ignores case, so typing "drama" is rejected when "Drama" is already
        ' listed.
        Dim sNewName As String = cboCategory.Text.Trim
        If sNewName = "" Then Exit Sub
        If lstCategories.FindStringExact(sNewName) <> -1 Then
            MsgBox(sNewName & " is already in the list", MsgBoxStyle.Exclamation, "Category exists")
            Exit Sub
        End If
        ' The name leaves the drop-down so that it is never offered while it is listed.
        Dim loc As Integer = cboCategory.FindStringExact(sNewName)
        If loc <> -1 Then cboCategory.Items.RemoveAt(loc)
        cboCategory.Text = ""
        lstCategories.Items.Add(sNewName)
        ' Selecting the new entry raises SelectedIndexChanged, which enables Remove.
        lstCategories.SelectedIndex = lstCategories.FindStringExact(sNewName)
    End Sub

    Private Sub btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click
        ' Reads the selected item, so a selection is needed; the selection handler disables Remove
        ' when there is none.
        Dim sCategoryToRemove As String = lstCategories.Items(lstCategories.SelectedIndex).ToString
        lstCategories.Items.RemoveAt(lstCategories.SelectedIndex)

        ' Check it is not shared by another engine
        For Each oEngine As CEngine In Engines
            For Each sCategory As String In oEngine.Categories
                If sCategory = sCategoryToRemove Then
                    ' A category another engine still uses goes back into the drop-down and is
                    ' also left in the text, so Add restores it in one click.
                    cboCategory.Items.Add(sCategoryToRemove)
                    cboCategory.Text = sCategoryToRemove
                    Exit Sub
                End If
            Next
        Next

        ' An unshared name is only placed in the text, not in the drop-down, so it drops out of
        ' the choices once that text changes.
        cboCategory.Text = sCategoryToRemove

    End Sub

    Private Sub lstCategories_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstCategories.SelectedIndexChanged
        btnRemove.Enabled = lstCategories.SelectedIndex <> -1
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim sCat, sCategories As String
        sCategories = ""
        ' Example: items "News" and "Sport" give "News;Sport", and an empty list gives "".
        For Each sCat In lstCategories.Items
            If sCategories <> "" Then sCategories = sCategories & ";"
            sCategories = sCategories & sCat
        Next
        ' The edits reach the engine only here, because the Closing handler does nothing; closing
        ' the form without OK leaves Engine unchanged.
        Engine.Category = sCategories
        Me.Close()
    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        ShowHelp("Categories")
    End Sub

    Private Sub frmDesigner_Categories_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

    End Sub

End Class
