Public Class frmCookies

    Public oCookies As CCookies
    Public ShowAll As Boolean

    Public bFireEvents As Boolean

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub PopulateCookies()

        Dim oCookie As CCookie
        Dim oEngine As CEngine
        Dim bUse As Boolean

        lvwCookies.Items.Clear()

        For Each oCookie In oCookies.Cookies
            If Me.chkShowAllCookies.Checked = True Then
                bUse = True
            Else
                bUse = False
                ' A cookie is shown only when its domain exactly equals the login domain of some
                ' engine; engines without a login are skipped.
                For Each oEngine In Engines
                    If oEngine.Login Is Nothing Then

                    ElseIf oCookie.Domain = oEngine.Login.Domain Then
                        bUse = True
                        Exit For
                    End If
                Next
            End If
            If bUse = True Then
                PopulateCookie(oCookie)
            End If
        Next

        ' Sorts on the item text, which is the Domain column.
        lvwCookies.Sorting = SortOrder.Ascending
        lvwCookies.Sort()

    End Sub

    Private Sub PopulateCookie(ByVal oCookie As TorrentHarvester.CCookie)
        Dim oItem As ListViewItem

        oItem = New ListViewItem

        'ColumnHeader3     Domain
        'ColumnHeader1     Name
        'ColumnHeader2     Value
        'ColumnHeader5     Expire
        'ColumnHeader7     Filename

        oItem.Text = oCookie.Domain
        oItem.SubItems.Add(oCookie.Name)
        oItem.SubItems.Add(oCookie.Value)
        oItem.SubItems.Add(oCookie.Expire.ToString)
        oItem.SubItems.Add(oCookie.Filename)

        lvwCookies.Items.Add(oItem)

    End Sub

    Private Sub btnBrowseFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowseFolder.Click

        FolderBrowserDialog1.SelectedPath = g_oSettings.UserCookieFolder
        If FolderBrowserDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            g_oSettings.UserCookieFolder = FolderBrowserDialog1.SelectedPath
            g_oSettings.SelectedCookieFolder = FolderBrowserDialog1.SelectedPath
            Me.cboCookieFolder.Items(0) = g_oSettings.UserCookieFolder
            cboCookieFolder_SelectedIndexChanged(sender, e)
        End If

    End Sub

    Private Sub frmCookies_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim i As Integer
        Dim sRoot As String

        ' Suppresses CheckedChanged while ShowAll is restored, because oCookies is still Nothing
        ' here and PopulateCookies would fail on it.
        bFireEvents = False
        If ShowAll Then
            Me.chkShowAllCookies.Checked = True
        End If
        bFireEvents = True

        oCookies = New CCookies
        oCookies.GetFolders()

        cboCookieFolder.Items.Clear()

        ' Item 0 is always the user folder; the Browse button and its handler rely on that
        ' position.
        cboCookieFolder.Items.Add(g_oSettings.UserCookieFolder)
        For Each sRoot In oCookies.Folders
            cboCookieFolder.Items.Add(sRoot)
        Next

        i = cboCookieFolder.FindStringExact(g_oSettings.SelectedCookieFolder)
        ' Falls back to the user folder when the saved selection is no longer among the listed
        ' folders.
        If i = -1 Then
            i = 0
        End If
        ' Setting the index raises SelectedIndexChanged, which rescans and fills the list for the
        ' first time.
        cboCookieFolder.SelectedIndex = i

    End Sub

    Private Sub cboCookieFolder_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboCookieFolder.SelectedIndexChanged

        ' With no selection the saved folder is left unchanged.
        If Not cboCookieFolder.SelectedIndex = -1 Then
            g_oSettings.SelectedCookieFolder = cboCookieFolder.SelectedItem.ToString
        End If
        ' Browsing is offered only for the user folder entry at index 0.
        Me.btnBrowseFolder.Enabled = (cboCookieFolder.SelectedIndex = 0)
        oCookies.Rescan()
        PopulateCookies()

    End Sub

    Private Sub cboCookieFolder_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cboCookieFolder.MouseMove

        Dim sTip As String

        If cboCookieFolder.SelectedItem Is Nothing Then
            sTip = ""
        Else
            sTip = cboCookieFolder.SelectedItem.ToString
        End If
        ToolTip1.SetToolTip(cboCookieFolder, sTip)

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click

        Me.Close()

    End Sub

    Private Sub chkShowAllCookies_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkShowAllCookies.CheckedChanged

        If bFireEvents Then
            PopulateCookies()
        End If

    End Sub

    Private Sub btnHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click

        ShowHelp("Cookies")

    End Sub

    Private Sub frmCookies_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

    End Sub

End Class
