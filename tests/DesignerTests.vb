Imports System.ComponentModel
Imports System.Reflection
Imports System.Windows.Forms

' The engine designer's dialogs, shown as the designer shows them; a message box they raise is
' closed here once it is up.
Public Class DesignerTests

    ''' <summary>
    ''' Every 300 ms, the topmost open form is closed unless it is oForm itself. The caller must
    ''' stop the timer.
    ''' </summary>
    Private Sub CloseMessageBoxesOver(ByVal oForm As Form, ByVal oTimer As Timer)
        oTimer.Interval = 300
        AddHandler oTimer.Tick, Sub()
                                    Dim oTop As Form = Application.OpenForms(Application.OpenForms.Count - 1)
                                    If oTop IsNot oForm Then oTop.Close()
                                End Sub
        oTimer.Start()
    End Sub

    <Fact>
    Public Sub MovingTheSecondMenuUpPutsItFirst()
        InitProgram()
        Dim oEngine As New CEngine("Menus")
        For Each strName As String In New String() {"A", "B", "C"}
            Dim oMenu As New CMenu
            oMenu.Name = strName
            oEngine.Menus.Add(oMenu, oMenu.Key)
        Next
        Dim oForm As New frmDesigner_Actions
        oForm.Engine = oEngine
        oForm.Show()
        ' Index 1 is "B"; moving it up gives BAC. Index 2 is then "C", and moving it up gives BCA.
        oForm.lstMenu.SelectedIndex = 1
        oForm.mnuMoveUp.PerformClick()
        Assert.Equal("BAC", oEngine.Menus(1).Name & oEngine.Menus(2).Name & oEngine.Menus(3).Name)
        oForm.lstMenu.SelectedIndex = 2
        oForm.mnuMoveUp.PerformClick()
        Assert.Equal("BCA", oEngine.Menus(1).Name & oEngine.Menus(2).Name & oEngine.Menus(3).Name)
        oForm.Dispose()
    End Sub

    ' A page with a form, then a fetch that fails: OK then finds no form to send.
    <Fact>
    Public Sub ScrapeSendsNothingAfterAFailedFetch()
        InitProgram()
        Dim intPort As Integer = FreePort()
        Dim oSite As Net.HttpListener = StandInSite.modSite.Start(intPort)
        Dim oEngine As New CEngine("Scrape")
        oEngine.HomePage = "http://127.0.0.1:" & intPort
        Dim oForm As New frmDesigner_Scrape
        oForm.Engine = oEngine
        oForm.URL = "/"
        Dim strFound As String = Nothing
        ' strFound is set only if ScrapeFound is raised.
        AddHandler oForm.ScrapeFound, Sub(strURL As String, strData As String, strType As String) strFound = strURL
        Dim oTimer As New Timer
        Try
            oForm.Show()
            oForm.btnFetch.PerformClick()
            ' The first fetch finds the page's form.
            Assert.NotEqual(0, oForm.lvwForm.Items.Count)
            ' A free port with no listener makes this fetch fail.
            oForm.txtURL.Text = "http://127.0.0.1:" & FreePort() & "/"
            ' The closing timer starts before the failing fetch raises its message box.
            CloseMessageBoxesOver(oForm, oTimer)
            oForm.btnFetch.PerformClick()
            oForm.btnOK.PerformClick()
        Finally
            oTimer.Stop()
            ' Runs even if an assert fails, so the listener does not outlive the test.
            oSite.Close()
        End Try
        ' Nothing means ScrapeFound was never raised after the failed fetch.
        Assert.Null(strFound)
    End Sub

    ' An ID column that is not a whole number is refused, and the row rule keeps its column.
    <Fact>
    Public Sub RowIDColumnThatIsNotANumberIsRefused()
        InitProgram()
        Dim oEngine As New CEngine("Rows")
        Dim oRow As New CRow
        oRow.Name = "detail" : oRow.Column = 1 : oRow.Text = "S"
        oEngine.Rows.Add(oRow, oRow.Key)
        Dim oForm As New frmDesigner_TableRows
        oForm.ParseHTML = New CParseHTML
        oForm.ParseHTML.HTML = "<table><tr><td>T</td></tr><tr><td>S</td></tr></table>"
        oForm.Page = oEngine.AddPage("rows.csh")
        oForm.Show()
        ' Item 1 is the second row, "detail".
        oForm.lvwRows.Items(1).Selected = True
        oForm.txtRow_IDColumn.Text = "abc"
        Dim oArgs As New CancelEventArgs
        Dim oTimer As New Timer
        CloseMessageBoxesOver(oForm, oTimer)
        Try
            ' The Validating handler is not public, so it is called by reflection, with the text
            ' box as sender.
            GetType(frmDesigner_TableRows).GetMethod("txtRow_IDColumn_Validating", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(oForm, New Object() {oForm.txtRow_IDColumn, oArgs})
        Finally
            oTimer.Stop()
            oForm.Dispose()
        End Try
        ' Cancel keeps the bad entry from being accepted, and the row keeps column 1.
        Assert.True(oArgs.Cancel)
        Assert.Equal(1, oRow.Column)
    End Sub

End Class
