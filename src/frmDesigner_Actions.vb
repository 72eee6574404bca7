Partial Public Class frmDesigner_Actions

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call

    End Sub

    Public Engine As CEngine
    Private _oCommand As CCommand

    ' * * * *
    ' * Function: PopulateMenus
    ' * Purpose : Empty and refill the listbox using the Engine instance
    ' * * * *
    Private Sub PopulateMenus()
        Dim oMenu As CMenu
        Dim oCommand As CCommand

        lstMenu.Items.Clear()
        ' Engine must be assigned before the form loads. Rows are laid out as each menu followed
        ' by its commands, and all index arithmetic in this form depends on that layout.
        For Each oMenu In Engine.Menus
            lstMenu.Items.Add(oMenu)
            For Each oCommand In oMenu.Commands
                lstMenu.Items.Add(oCommand)
            Next
        Next

        PopulateCommandTypes()
    End Sub


    ' * * * *
    ' * Function: EnableButtons
    ' * Purpose : Enable the buttons that are allowed based on the current selection
    ' * * * *
    Private Sub EnableButtons()
        Dim i As Integer = lstMenu.SelectedIndex
        If i = -1 Then
            ' Nothing selected
            mnuAddMenuItem.Enabled = True
            mnuAddCommand.Enabled = False
            mnuRemove.Enabled = False
            mnuMoveUp.Enabled = False
            mnuMoveDown.Enabled = False
        ElseIf TypeOf lstMenu.Items.Item(i) Is CMenu Then
            ' Menu selected
            mnuAddMenuItem.Enabled = True
            mnuRemove.Enabled = True
            mnuAddCommand.Enabled = True
            mnuMoveUp.Enabled = i <> 0
            i += 1
            Do While i < lstMenu.Items.Count AndAlso TypeOf lstMenu.Items.Item(i) Is CMenu = False
                i += 1
            Loop
            ' Move Down is allowed only if the scan past this menu's commands stops at another
            ' menu and not at the end of the list.
            mnuMoveDown.Enabled = i <> lstMenu.Items.Count
        Else
            ' Command selected
            mnuAddMenuItem.Enabled = True
            mnuRemove.Enabled = True
            mnuAddCommand.Enabled = True
            ' A command always has its menu somewhere above it, so row i-1 exists. Moves never
            ' cross into another menu.
            mnuMoveUp.Enabled = TypeOf lstMenu.Items(i - 1) Is CCommand
            mnuMoveDown.Enabled = i + 1 < lstMenu.Items.Count AndAlso TypeOf lstMenu.Items.Item(i + 1) Is CCommand
        End If
    End Sub


    ' * * * *
    ' * Function: lstMenu_SelectedIndexChanged
    ' * Purpose : Handle a selection change
    ' * * * *
    Private Sub lstMenu_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstMenu.SelectedIndexChanged
        Dim oMenu As CMenu
        Dim oCommand As CCommand
        Dim Index As Integer = lstMenu.SelectedIndex

        EnableButtons()

        If Index = -1 Then
            ' Nothing clicked
            NothingClicked()
        Else
            If TypeOf lstMenu.Items.Item(Index) Is CMenu Then
                ' Menu clicked
                oMenu = CType(lstMenu.Items.Item(Index), CMenu)
                MenuClicked(oMenu)
            Else
                ' Command clicked
                oCommand = CType(lstMenu.Items.Item(Index), CCommand)

                ' Find the owning menu
                Do While TypeOf lstMenu.Items(Index) Is CCommand
                    ' This walk back only stops on a menu row, so it relies on row 0 always being
                    ' a menu.
                    Index -= 1
                Loop
                oMenu = CType(lstMenu.Items(Index), CMenu)

                CommandClicked(oMenu, oCommand)
            End If
        End If
    End Sub


    ' * * * *
    ' * Function: NothingClicked
    ' * Purpose : Handle the clicking of blank list
    ' * * * *
    Private Sub NothingClicked()
        grpCommand.Enabled = False
        cboCommand.SelectedIndex = -1

        InitialiseSubItemDisplay(Nothing)
    End Sub


    ' * * * *
    ' * Function: MenuClicked
    ' * Purpose : Handle menu clicking
    ' * * * *
    Private Sub MenuClicked(ByVal oMenu As CMenu)
        grpCommand.Enabled = False
        cboCommand.SelectedIndex = -1

        InitialiseSubItemDisplay(Nothing)
    End Sub


    ' * * * *
    ' * Function: CommandClicked
    ' * Purpose : Handle command clicking
    ' * * * *
    Private Sub CommandClicked(ByVal oMenu As CMenu, ByVal oCommand As CCommand)
        grpCommand.Enabled = True

        If oCommand.NumVariables >= 1 Then txtCommandVariable1.Text = oCommand.Variable(0)
        If oCommand.NumVariables >= 2 Then txtCommandVariable2.Text = oCommand.Variable(1)
        ' The text boxes are filled before the combo changes, and its change handler leaves them
        ' alone when the name matches. Stored command names must match the strings added in
        ' PopulateCommandTypes, or no type is selected.
        cboCommand.SelectedIndex = cboCommand.FindStringExact(oCommand.Name)

        InitialiseSubItemDisplay(oCommand)
    End Sub


    ' * * * *
    ' * Function: mnuAddMenuItem_Click
    ' * Purpose : Prompt the user for a menu name and add it to the end
    ' *           of the menu list
    ' * * * *
    Private Sub mnuAddMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAddMenuItem.Click
        Dim MenuName As String
        Dim oMenu As CMenu

        MenuName = InputBox("Enter Menu Name", "Add Menu")
        If MenuName <> "" Then
            Try
                ' A lookup that throws is taken to mean the name is not in use, and only then is
                ' the menu added. It is appended at the end of both the engine's collection and
                ' the list, which keeps the two in the same order.
                oMenu = Engine.Menus.Item(MenuName)
                MsgBox("Sorry that Menu already exists")
            Catch
                oMenu = New CMenu
                oMenu.Name = MenuName
                Engine.Menus.Add(oMenu, oMenu.Key)
                lstMenu.Items.Add(oMenu)
                lstMenu.SelectedIndex = lstMenu.Items.Count - 1
            End Try
        End If
    End Sub


    ' * * * *
    ' * Function: mnuAddCommand_Click
    ' * Purpose : Add a command to the end of the selected menu
    ' * * * *
    Private Sub mnuAddCommand_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAddCommand.Click
        Dim oCommand As CCommand
        Dim Index As Integer = lstMenu.SelectedIndex
        Dim i As Integer = Index
        Dim oMenu As CMenu

        If TypeOf lstMenu.Items.Item(Index) IsNot CMenu Then
            ' Find the owning menu
            Do While TypeOf lstMenu.Items(i) IsNot CMenu
                i -= 1
            Loop
        End If

        oMenu = CType(lstMenu.Items(i), CMenu)

        Try
            oCommand = New CCommand
            ' Every new command starts as this type, with no variables set.
            oCommand.Name = CommandName_LaunchURL
            oMenu.Commands.Add(oCommand)

            ' The list is flat: each menu row is followed directly by its commands. The new
            ' command is last in its menu, so its row is the menu row plus the new count. With a
            ' menu at 3 that had 2 commands, it goes in at 6.
            lstMenu.Items.Insert(i + oMenu.Commands.Count, oCommand)
            lstMenu.SelectedIndex = i + oMenu.Commands.Count
        Catch
        End Try
    End Sub


    ' * * * *
    ' * Function: mnuRemove_Click
    ' * Purpose : Remove the selected Menu/Command from the list
    ' * * * *
    Private Sub mnuRemove_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuRemove.Click
        Dim oMenu As CMenu
        Dim oCommand As CCommand
        Dim Index As Integer = lstMenu.SelectedIndex
        Dim i As Integer

        If TypeOf lstMenu.Items.Item(Index) Is CMenu Then
            ' We are removing a menu
            oMenu = CType(lstMenu.Items.Item(Index), CMenu)

            ' Remove all commands under the menu
            Do While Index + 1 < lstMenu.Items.Count AndAlso _
                    TypeOf lstMenu.Items.Item(Index + 1) Is CCommand
                ' Index keeps pointing at the menu while the rows after it close up, so repeated
                ' RemoveAt(Index+1) clears only this menu's commands.
                lstMenu.Items.RemoveAt(Index + 1)
            Loop

            ' Remove menu from list
            lstMenu.Items.RemoveAt(Index)

            ' Remove menu from engine's menu
            Engine.Menus.Remove(oMenu.Key)
        Else
            ' We are removing a command
            oCommand = CType(lstMenu.Items.Item(Index), CCommand)

            ' Find the menu that contains the command
            i = Index
            Do While TypeOf lstMenu.Items.Item(i) Is CMenu = False
                i -= 1
            Loop
            oMenu = CType(lstMenu.Items.Item(i), CMenu)

            ' Remove the command from the list and the menu
            lstMenu.Items.RemoveAt(Index)
            ' The command's position in the menu is 1-based. With the menu at row 3 and the
            ' command at row 5, this removes position 2.
            oMenu.Commands.Remove(Index - i)
        End If
    End Sub


    ' * * * *
    ' * Function: MoveMenuUp
    ' * Purpose : Move a menu up
    ' * * * *
    Private Sub MoveMenuUp(ByVal intIndex As Integer)
        Dim i As Integer
        Dim o As CMenu
        Dim m As Integer = intIndex
        Dim oMenu As CMenu
        Dim oCommand As CCommand

        ' Find the menu directly above the one being moved up
        Do
            m -= 1
        Loop Until TypeOf lstMenu.Items.Item(m) Is CMenu

        oMenu = CType(lstMenu.Items(intIndex), CMenu)

        ' Move the whole menu up in the list along with the commands
        ' under it
        lstMenu.Items.Remove(oMenu)
        ' The moved menu takes the row of the menu above it, and its commands follow at m+1, m+2
        ' and so on.
        lstMenu.Items.Insert(m, oMenu)
        i = 0
        For Each oCommand In oMenu.Commands
            i += 1
            lstMenu.Items.Remove(oCommand)
            lstMenu.Items.Insert(m + i, oCommand)
        Next

        ' Move up the menu in the engine's list
        intIndex = 0
        For Each o In Engine.Menus
            If o Is oMenu Then
                Engine.Menus.Remove(oMenu.Key)
                ' Engine.Menus uses 1-based positions and the third argument is Before, so with
                ' menus A,B,C, moving C (intIndex 2) removes it and adds it before position 2,
                ' giving A,C,B, and moving B adds it before position 1. Exit For right after the
                ' Remove stops the For Each from stepping through the changed collection.
                Engine.Menus.Add(oMenu, oMenu.Key, intIndex)
                Exit For
            End If
            intIndex += 1
        Next

        lstMenu.SelectedIndex = m
    End Sub


    ' * * * *
    ' * Function: MoveMenuDown
    ' * Purpose : Move a menu down
    ' * * * *
    Private Sub MoveMenuDown(ByVal intIndex As Integer)
        Dim m As Integer = intIndex
        Dim o As CMenu
        Dim oBelowMenu As CMenu
        Dim oMenu As CMenu
        Dim oCommand As CCommand

        ' Find the menu directly below the one being moved down
        Do
            m += 1
        Loop Until TypeOf lstMenu.Items.Item(m) Is CMenu

        oBelowMenu = CType(lstMenu.Items(m), CMenu)
        oMenu = CType(lstMenu.Items(intIndex), CMenu)

        ' Move the whole menu down in the list along with the commands
        ' under it
        m = intIndex + oMenu.Commands.Count + 1 + oBelowMenu.Commands.Count
        lstMenu.Items.Remove(oMenu)
        lstMenu.Items.Insert(m, oMenu)

        For Each oCommand In oMenu.Commands
            lstMenu.Items.Remove(oCommand)
            lstMenu.Items.Insert(m, oCommand)
        Next

        ' Move down the menu in the engine's list
        intIndex = 0
        For Each o In Engine.Menus
            If o Is oMenu Then
                Engine.Menus.Remove(oMenu.Key)
                ' Once the menu is removed, the menu that was below it sits at 1-based position
                ' intIndex+1, so adding after it moves this menu one place down. With A,B,C,
                ' moving A (intIndex 0) gives B,A,C.
                Engine.Menus.Add(oMenu, oMenu.Key, Nothing, intIndex + 1)
                Exit For
            End If
            intIndex += 1
        Next

        ' The menu ends up Commands.Count rows above m. In the example above that is 4-2 = 2.
        lstMenu.SelectedIndex = m - oMenu.Commands.Count
    End Sub


    ' * * * *
    ' * Function: MoveCommandUp
    ' * Purpose : Move a command within its parent menu up
    ' * * * *
    Private Sub MoveCommandUp(ByVal intIndex As Integer)
        Dim i As Integer
        Dim oCommand As CCommand = CType(lstMenu.Items.Item(intIndex), CCommand)
        Dim oMenu As CMenu

        ' Find parent menu
        i = intIndex
        Do While TypeOf lstMenu.Items.Item(i) Is CMenu = False
            i -= 1
        Loop
        oMenu = CType(lstMenu.Items.Item(i), CMenu)

        ' Move command up in the form's list
        lstMenu.Items.Remove(oCommand)
        lstMenu.Items.Insert(intIndex - 1, oCommand)

        ' Move command up in the menu's list
        oMenu.Commands.Remove(intIndex - i)
        ' The position in the menu is intIndex-i (1-based), and the command is re-added before the
        ' one above it. Move Up is only enabled when the row above is a command, so this Before
        ' value is at least 1.
        oMenu.Commands.Add(oCommand, , intIndex - i - 1)

        ' Fix the selection
        lstMenu.SelectedIndex = intIndex - 1
    End Sub


    ' * * * *
    ' * Function: MoveCommandDown
    ' * Purpose : Move a command within its parent menu down
    ' * * * *
    Private Sub MoveCommandDown(ByVal intIndex As Integer)
        Dim i As Integer
        Dim oCommand As CCommand = CType(lstMenu.Items.Item(intIndex), CCommand)
        Dim oMenu As CMenu

        ' Find parent menu
        i = intIndex
        Do While TypeOf lstMenu.Items.Item(i) Is CMenu = False
            i -= 1
        Loop
        oMenu = CType(lstMenu.Items.Item(i), CMenu)

        ' Move command down in the form's list
        lstMenu.Items.Remove(oCommand)
        lstMenu.Items.Insert(intIndex + 1, oCommand)

        ' Move command down in the menu's list
        oMenu.Commands.Remove(intIndex - i)
        ' After the Remove, the command that was below now holds position intIndex-i, so adding
        ' after it moves this command one place down.
        oMenu.Commands.Add(oCommand, , , intIndex - i)

        ' Fix the selection
        lstMenu.SelectedIndex = intIndex + 1
    End Sub


    ' * * * *
    ' * Function: mnuMoveUp_Click
    ' * Purpose : Move menu or command up
    ' * * * *
    Private Sub mnuMoveUp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuMoveUp.Click
        Dim intIndex As Integer = lstMenu.SelectedIndex

        If TypeOf lstMenu.Items(intIndex) Is CMenu Then
            MoveMenuUp(intIndex)
        Else
            MoveCommandUp(intIndex)
        End If
    End Sub


    ' * * * *
    ' * Function: mnuMoveDown_Click
    ' * Purpose : Move menu or command down
    ' * * * *
    Private Sub mnuMoveDown_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuMoveDown.Click
        Dim intIndex As Integer = lstMenu.SelectedIndex

        If TypeOf lstMenu.Items(intIndex) Is CMenu Then
            MoveMenuDown(intIndex)
        Else
            MoveCommandDown(intIndex)
        End If
    End Sub


    ' * * * *
    ' * Function: lstMenu_MouseDown
    ' * Purpose : Handle right mouse button down
    ' * * * *
    Private Sub lstMenu_MouseDown(ByVal sender As Object, _
            ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstMenu.MouseDown
        ' Get the item under the mouse
        lstMenu.Focus()
        If e.Button = MouseButtons.Right Then
            ' IndexFromPoint returns -1 over blank space. That clears the selection, so the
            ' context menu is enabled for the right-clicked row, or for no row at all.
            lstMenu.SelectedIndex = lstMenu.IndexFromPoint(e.X, e.Y)
        End If
    End Sub


    ' * * * *
    ' * Function: Form1_Load
    ' * Purpose : Enable the menu items allowed for the current selection
    ' * * * *
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        EnableButtons()
    End Sub


    ' * * * *
    ' * Function: InitialiseSubItemDisplay
    ' * Purpose : Initialise the controls behind the selected sub item
    ' *           based on the selected item data
    ' * * * *
    Private Sub InitialiseSubItemDisplay(ByVal oCommand As CCommand)
        Dim numVariables As Integer

        If oCommand Is Nothing Then
            numVariables = 0
        Else
            numVariables = oCommand.NumVariables
        End If

        ' The labels are renamed only for the slots the command uses. Unused slots are hidden, not
        ' cleared.
        If numVariables >= 1 Then lblCommandVariable1.Text = oCommand.VariableName(0)
        If numVariables >= 2 Then lblCommandVariable2.Text = oCommand.VariableName(1)

        lblCommandVariable1.Visible = numVariables >= 1
        txtCommandVariable1.Visible = numVariables >= 1

        lblCommandVariable2.Visible = numVariables >= 2
        txtCommandVariable2.Visible = numVariables >= 2
    End Sub


    ' * * * *
    ' * Function: cboCommand_SelectedIndexChanged
    ' * Purpose : Handle new command selection
    ' * * * *
    Private Sub cboCommand_SelectedIndexChanged(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles cboCommand.SelectedIndexChanged
        Dim oCommand As CCommand

        Try
            If cboCommand.SelectedIndex <> -1 Then
                oCommand = CType(lstMenu.Items.Item(lstMenu.SelectedIndex), CCommand)

                ' CommandClicked selects the combo item matching the command's own name, so this
                ' check keeps its variables from being cleared just because the command was
                ' selected. A real change of type wipes both variables.
                If oCommand.Name <> cboCommand.Text Then
                    oCommand.ClearVariables()
                    txtCommandVariable1.Text = ""
                    txtCommandVariable2.Text = ""
                    oCommand.Name = cboCommand.Text
                    ' Putting the same object back into the row makes the list redraw the row's
                    ' text after the rename.
                    lstMenu.Items.Item(lstMenu.SelectedIndex) = oCommand
                End If
            End If

            ' When no command type is selected, oCommand is still Nothing here, so both variable
            ' fields are hidden.
            InitialiseSubItemDisplay(oCommand)
        Catch oException As Exception
            MsgBox(oException.ToString)
        End Try
    End Sub


    ' * * * *
    ' * Function: txtCommandVariable1_Validating
    ' * Purpose : Handle leaving text box
    ' * * * *
    Private Sub txtCommandVariable1_Validating(ByVal sender As Object, _
            ByVal e As System.ComponentModel.CancelEventArgs) Handles _
            txtCommandVariable1.Validating
        Dim oCommand As CCommand

        ' Mono also validates the boxes when the form closes, with no command or variable there.
        If Not TypeOf lstMenu.SelectedItem Is CCommand OrElse CType(lstMenu.SelectedItem, CCommand).NumVariables < 1 Then Exit Sub
        Try
            oCommand = CType(lstMenu.Items.Item(lstMenu.SelectedIndex), CCommand)
            ' The selected row is a command; any other failure is shown in a message box.
            oCommand.Variable(0) = txtCommandVariable1.Text
        Catch oException As Exception
            MsgBox(oException.ToString)
        End Try
    End Sub

    ' * * * *
    ' * Function: txtCommandVariable2_Validating
    ' * Purpose : Handle leaving text box
    ' * * * *
    Private Sub txtCommandVariable2_Validating(ByVal sender As Object, _
            ByVal e As System.ComponentModel.CancelEventArgs) Handles _
            txtCommandVariable2.Validating
        Dim oCommand As CCommand

        If Not TypeOf lstMenu.SelectedItem Is CCommand OrElse CType(lstMenu.SelectedItem, CCommand).NumVariables < 2 Then Exit Sub
        Try
            oCommand = CType(lstMenu.Items.Item(lstMenu.SelectedIndex), CCommand)
            oCommand.Variable(1) = txtCommandVariable2.Text
        Catch oException As Exception
            MsgBox(oException.ToString)
        End Try
    End Sub


    ' * * * *
    ' * Function: PopulateCommandTypes
    ' * Purpose : Put commands into the cboCommand combo box
    ' * * * *
    Private Sub PopulateCommandTypes()
        cboCommand.Items.Clear()
        ' These replace the items set in the designer. CommandClicked and the combo handler
        ' compare command names against these strings.
        cboCommand.Items.Add(modGlobal.CommandName_Clipboard)
        cboCommand.Items.Add(modGlobal.CommandName_LaunchURL)
        cboCommand.Items.Add(modGlobal.CommandName_ExecuteFile)
        cboCommand.Items.Add(modGlobal.CommandName_CreateFile)
        cboCommand.Items.Add(modGlobal.CommandName_DownloadFile)
    End Sub


    ' * * * *
    ' * Function: frmMenus_Load
    ' * Purpose : Handle Form Load event
    ' * * * *
    Private Sub frmMenus_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PopulateMenus()
    End Sub


    ' * * * *
    ' * Function: btnClose_Click
    ' * Purpose : Close the form
    ' * * * *
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub


    ' * * * *
    ' * Function: btnHelp_Click
    ' * Purpose : Handle the Help button.
    ' * * * *
    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        modGlobal.ShowHelp("MenuActions")
    End Sub


    Private Sub frmDesigner_Actions_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

    End Sub
End Class
