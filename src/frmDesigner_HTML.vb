' Shows parsed HTML in a text box with a case-insensitive find and a browser preview. Find
' lower-cases the term, searches ParseHTML's lower-cased copy, and applies the match position
' directly to txtHTML, which Load fills from the unlowered copy. The text box's selection start
' serves as the search cursor, and the search wraps at either end.
Imports System.ComponentModel
Public Class frmDesigner_HTML
    Inherits System.Windows.Forms.Form

#Region "Properties"
    ''' <summary>
    ''' Must be set before the form is shown, because both HTMLCRLFConverted and
    ''' HTMLCRLFConvertedLower are read.
    ''' </summary>
    Public ParseHTML As CParseHTML
#End Region

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#End Region

#Region "Find"
    Private Sub btnFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFind.Click
        Try
            Dim pos As Integer
            Dim sFind As String = txtFindHTML.Text.ToLower

            If chkFindFromEnd.Checked Then
                ' Find from the END working backwards
                pos = ParseHTML.HTMLCRLFConvertedLower.LastIndexOf(sFind, CType(IIf(txtHTML.SelectionStart = 0, ParseHTML.HTMLCRLFConvertedLower.Length, txtHTML.SelectionStart - 1), Integer))
                ' If there is no earlier match, the search wraps and scans the whole text from the
                ' end.
                If pos = -1 Then pos = ParseHTML.HTMLCRLFConvertedLower.LastIndexOf(sFind, ParseHTML.HTMLCRLFConvertedLower.Length)
            Else
                ' Find from START going forwards
                pos = ParseHTML.HTMLCRLFConvertedLower.IndexOf(sFind, CType(IIf(txtHTML.SelectionStart = ParseHTML.HTMLCRLFConvertedLower.Length, 0, txtHTML.SelectionStart + 1), Integer))
                ' Example: with "td" found at 40 and none after it, the next forward find retries
                ' from 0 and lands on the first "td".
                If pos = -1 Then pos = ParseHTML.HTMLCRLFConvertedLower.IndexOf(sFind, 0)
            End If
            If pos = -1 Then
                ' No match
                txtHTML.Select(txtHTML.SelectionStart, 0)
            Else
                ' Match
                txtHTML.Select(pos, txtFindHTML.Text.Length)
                txtHTML.ScrollToCaret()
            End If
            ' Focus goes back to the text box so the selection shows.
            txtHTML.Focus()

        Catch Excep As Exception
            ' Any failure, such as a start index the string methods reject, is shown in full
            ' instead of stopping the form.
            MsgBox(Excep.ToString)

        End Try
    End Sub

    Private Sub btnView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnView.Click
        Try
            ' Writes the text box content, including any edits. The path is plain concatenation,
            ' so TempFolder must end with a separator, and each view overwrites the same file.
            Dim sw As New System.IO.StreamWriter(TempFolder & "temp.htm")
            sw.Write(txtHTML.Text)
            sw.Close()
            LaunchBrowser(IO.Path.GetFullPath(TempFolder & "temp.htm"))
        Catch Excep As Exception
            MsgBox(Excep.ToString)
        End Try
    End Sub

    Private Sub txtFindHTML_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFindHTML.TextChanged
        ' A changed search term restarts from the top rather than from the last match: from the
        ' end, a forward find wraps to the start and a backward find starts at the end.
        txtHTML.SelectionStart = ParseHTML.HTMLCRLFConvertedLower.Length
    End Sub
#End Region

    Private Sub frmDesigner_HTML_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtHTML.Text = ParseHTML.HTMLCRLFConverted
    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        ShowHelp("HTML")
    End Sub

    Private Sub frmDesigner_HTML_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

    End Sub
End Class
