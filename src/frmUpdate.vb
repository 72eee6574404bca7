' Fetches an update description from the URL in txtWebsite. It then either shows release notes for
' a newer program version or lists the offered engines for selection and installs the checked
' ones. btnCheck_Click loads the update into _oUpdate and builds the list rows, each tagged with
' its CUpdateEngine. btnUpdate_Click reads that shared state, so a check must come before an
' update. btnCreateUpdate_Click works the other way, writing an update description for the
' currently loaded engines to a file.
Imports System.Windows.Forms
Imports System.Web
Imports System.IO
Public Class frmUpdate

    Private _oUpdate As CUpdate

    ''' <summary>
    ''' Raised only after checked engines have been installed, never after a program update.
    ''' </summary>
    Public Event EnginesUpdated()
    Private Sub btnCheck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCheck.Click
        Dim oLVI As ListViewItem
        Dim oEngine As CEngine
        Dim oUEngine As CUpdateEngine

        ' A fresh CUpdate on each check keeps results from an earlier URL from mixing with the new
        ' one.
        _oUpdate = New CUpdate

        If _oUpdate.Load(txtWebsite.Text) Then

            ' Any version except empty or ProgramVersion counts as a newer program release, so only
            ' its release notes are shown and the engine list is skipped.
            If _oUpdate.Version <> "" And _oUpdate.Version <> ProgramVersion Then
                btnUpdate.Enabled = True
                txtVersionInfo.Visible = True
                lvwUpdate.Visible = False
                txtVersionInfo.Text = _oUpdate.WhatsNew
            Else
                ' Reached when no newer program version is offered; with no engines either, the
                ' Update button is disabled and the message says which of the two cases applied.
                If _oUpdate.UpdateEngines.Count = 0 Then
                    btnUpdate.Enabled = False
                    txtVersionInfo.Visible = True
                    lvwUpdate.Visible = False
                    If _oUpdate.Version = "" Then
                        txtVersionInfo.Text = "There are no updated engines currently available"
                    Else
                        txtVersionInfo.Text = "You have the latest version of Torrent Harvester and there are also no updated engines currently available"
                    End If
                Else
                    btnUpdate.Enabled = True
                    lvwUpdate.Visible = True
                    txtVersionInfo.Visible = False

                    lvwUpdate.Items.Clear()
                    For Each oUEngine In _oUpdate.UpdateEngines
                        oLVI = New ListViewItem
                        oLVI.Text = oUEngine.Name
                        oEngine = oUEngine.Engine
                        ' A Nothing Engine means no local engine matches, so the row shows "none"
                        ' as the installed date and is marked New; otherwise the installed date
                        ' sits beside the offered date.
                        If oEngine Is Nothing Then
                            oLVI.SubItems.Add("none")
                        Else
                            oLVI.SubItems.Add(oEngine.EngineDate.ToShortDateString)
                        End If
                        oLVI.SubItems.Add(oUEngine.EngineDate.ToShortDateString)
                        If oEngine Is Nothing Then
                            oLVI.SubItems.Add("New")
                        Else
                            oLVI.SubItems.Add("Update")
                        End If
                        ' The Tag carries the CUpdateEngine that btnUpdate_Click later installs,
                        ' and every row starts checked.
                        oLVI.Tag = oUEngine
                        oLVI.Checked = True

                        lvwUpdate.Items.Add(oLVI)
                    Next
                End If
            End If
        Else
            btnUpdate.Enabled = False
            txtVersionInfo.Visible = True
            lvwUpdate.Visible = False
            txtVersionInfo.Text = "This URL does not contain a valid Torrent Harvester Update"
        End If
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub


    Private Sub btnUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdate.Click
        Dim oLVI As ListViewItem
        Dim oUEngine As CUpdateEngine


        ' As in btnCheck_Click, an empty program version or ProgramVersion installs the checked
        ' engine rows.
        If _oUpdate.Version <> "" And _oUpdate.Version <> ProgramVersion Then
            ' Installs the program update; unlike the engine branch, this neither raises
            ' EnginesUpdated nor closes the form.
            _oUpdate.Update()
        Else
            ' With nothing checked there is nothing to install, so the user is told and the form
            ' stays open.
            If lvwUpdate.CheckedItems.Count = 0 Then
                MsgBox("Cannot update, you have selected no engines to update", _
                        MsgBoxStyle.ApplicationModal, _
                        "Selection Error")
                Exit Sub
            End If
            For Each oLVI In lvwUpdate.CheckedItems
                ' Relies on the Tag set in btnCheck_Click, so only rows built there can be
                ' installed.
                oUEngine = oLVI.Tag
                oUEngine.Update()

            Next

            RaiseEvent EnginesUpdated()
            Me.Close()
        End If
    End Sub

    Private Sub btnCreateUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCreateUpdate.Click

        Dim oXML As New CXMLNode
        Dim oEngine As CEngine
        Dim oXMLUpdate As CXMLNode

        ' Builds one updates root holding a program element and one engine element per entry in
        ' Engines, all stamped with the current ProgramVersion.
        oXMLUpdate = oXML.Create("updates")

        With oXMLUpdate.Create("program")

            .AddAttribute("version", ProgramVersion, False)
            .AddAttribute("filename", "Torrent Harvester 0.7b.exe", False)
            .AddAttribute("url", "update65/Torrent Harvester 0.7b.upd", False)

        End With

        For Each oEngine In Engines
            With oXMLUpdate.Create("engine")
                .AddAttribute("version", ProgramVersion, False)
                .AddAttribute("name", oEngine.Name, False)
                ' Dates are written as eight digits, year then month then day, while the file name
                ' and url are both derived from the engine name.
                .AddAttribute("date", Format(oEngine.EngineDate, "yyyyMMdd"), False)
                .AddAttribute("filename", "Engine - " & oEngine.Name & ".xml", False)
                .AddAttribute("url", "update65/Engine - " & oEngine.Name & ".xml", False)

            End With
        Next

        oXMLUpdate.Save(TempFolder & UpdatesFilename)


    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        ShowHelp("Updates")
    End Sub

    Private Sub frmUpdate_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

    End Sub
End Class
