''' <summary>
''' Lets the user view and edit the shared g_oSettings object in a dialog. On load, PopulateSettings
''' copies each setting into its control with bFireEvents off, so the three general checkbox
''' handlers don't write values back while the form is being filled. After that, checkbox changes go
''' to g_oSettings at once, and text fields are written when their Validating event runs, normally
''' as focus leaves them. Numeric fields that fail to parse or are out of range show a message and
''' cancel validation, which keeps focus in the field; the proxy port falls back to 0 instead.
''' Unchecking proxy support or authentication blanks and disables the dependent fields and clears
''' their stored values.
''' </summary>
Public Class frmSettings
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Set to False by PopulateSettings while it loads controls; only the tooltip, splash screen
    ''' and ask-before-execute handlers check it, so the proxy handlers still run during loading.
    ''' </summary>
    Dim bFireEvents As Boolean = True

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

#End Region

    Private Sub frmSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PopulateSettings()
    End Sub

    Private Sub PopulateSettings()
        bFireEvents = False
        txtMaximumSearches.Text = g_oSettings.MaxConcurrentSearches.ToString
        txtPageLoadTimeout.Text = g_oSettings.PageLoadTimeout.ToString
        txtMaxPagesPerEngine.Text = g_oSettings.MaxPagesPerEngine.ToString
        txtMaxResultsPerEngine.Text = g_oSettings.MaxResultsPerEngine.ToString

        ' Setting Checked raises the proxy CheckedChanged handlers only when the value differs
        ' from the control's current state, and those handlers ignore bFireEvents.
        chkProxySupport.Checked = g_oSettings.UseProxy
        chkProxyAuthentication.Checked = g_oSettings.ProxyAuthentication
        txtProxyHost.Text = g_oSettings.ProxyHost
        txtProxyPort.Text = g_oSettings.ProxyPort.ToString
        txtProxyUsername.Text = g_oSettings.ProxyUsername
        txtProxyPassword.Text = g_oSettings.ProxyPassword

        chkAskBeforeExecute.Checked = g_oSettings.AskBeforeExecute
        chkShowTooltips.Checked = g_oSettings.ShowTooltips
        chkShowSplashScreen.Checked = g_oSettings.ShowSplashScreen
        bFireEvents = True
    End Sub

    Private Sub chkShowTooltips_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkShowTooltips.CheckedChanged
        If bFireEvents Then
            g_oSettings.ShowTooltips = chkShowTooltips.Checked
        End If
    End Sub

    Private Sub chkShowSplashScreen_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkShowSplashScreen.CheckedChanged
        If bFireEvents Then
            g_oSettings.ShowSplashScreen = chkShowSplashScreen.Checked
        End If
    End Sub

    Private Sub chkAskBeforeExecute_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAskBeforeExecute.CheckedChanged
        If bFireEvents Then
            g_oSettings.AskBeforeExecute = chkAskBeforeExecute.Checked
        End If
    End Sub

    Private Sub chkProxySupport_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkProxySupport.CheckedChanged
        ' Unchecking authentication here raises chkProxyAuthentication_CheckedChanged, so the
        ' stored username and password are cleared along with host and port.
        If Not chkProxySupport.Checked Then
            txtProxyHost.Text = ""
            txtProxyPort.Text = ""
            g_oSettings.ProxyHost = ""
            g_oSettings.ProxyPort = 0
            chkProxyAuthentication.Checked = False
        End If

        ' Enabled follows the checkbox both ways, so checking it again re-enables the fields but
        ' leaves them empty.
        lblProxyHost.Enabled = chkProxySupport.Checked
        txtProxyHost.Enabled = chkProxySupport.Checked
        lblProxyPort.Enabled = chkProxySupport.Checked
        txtProxyPort.Enabled = chkProxySupport.Checked
        chkProxyAuthentication.Enabled = chkProxySupport.Checked

    End Sub

    Private Sub chkProxyAuthentication_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkProxyAuthentication.CheckedChanged
        If Not chkProxyAuthentication.Checked Then
            txtProxyUsername.Text = ""
            txtProxyPassword.Text = ""
            g_oSettings.ProxyUsername = ""
            g_oSettings.ProxyPassword = ""
        End If
        lblProxyUsername.Enabled = chkProxyAuthentication.Checked
        txtProxyUsername.Enabled = chkProxyAuthentication.Checked
        lblProxyPassword.Enabled = chkProxyAuthentication.Checked
        txtProxyPassword.Enabled = chkProxyAuthentication.Checked

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Values are written to g_oSettings by the individual handlers as the user edits, so no
        ' save step happens here.
        Me.Close()
    End Sub
    Private Sub txtMaximumSearches_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtMaximumSearches.Validating
        Try
            Dim iValue As Integer

            ' CInt throws on empty or non-numeric text and rounds fractions to the nearest even
            ' integer, so "2.5" becomes 2 and "0.4" becomes 0, which the next check rejects.
            iValue = CInt(txtMaximumSearches.Text)

            ' Throwing sends out-of-range values to the same Catch as parse failures, so both get
            ' one message; zero and negatives are rejected.
            If iValue <= 0 Then Throw New Exception("Data Entry Error")

            g_oSettings.MaxConcurrentSearches = iValue
        Catch ex As Exception
            MsgBox("Invalid number of maximum concurrent searches", MsgBoxStyle.OkOnly, "Data Entry Error")
            ' Cancelling keeps focus in the box until a valid value is entered, and g_oSettings
            ' keeps its previous value.
            e.Cancel = True
        End Try
    End Sub

    Private Sub txtPageLoadTimeout_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtPageLoadTimeout.Validating
        Try
            Dim iValue As Integer

            iValue = CInt(txtPageLoadTimeout.Text)

            ' The timeout must be at least 1, like the concurrent search count.
            If iValue <= 0 Then Throw New Exception("Data Entry Error")

            g_oSettings.PageLoadTimeout = iValue

        Catch ex As Exception
            MsgBox("Invalid timeout value", MsgBoxStyle.OkOnly, "Data Entry Error")
            e.Cancel = True
        End Try
    End Sub

    Private Sub txtMaxPagesPerEngine_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtMaxPagesPerEngine.Validating
        Try
            Dim iValue As Integer

            iValue = CInt(txtMaxPagesPerEngine.Text)

            ' Zero is accepted here, unlike the search count and timeout; only negatives fail.
            If iValue < 0 Then Throw New Exception("Data Entry Error")

            g_oSettings.MaxPagesPerEngine = iValue

        Catch ex As Exception
            MsgBox("Invalid maximum pages per engine", MsgBoxStyle.OkOnly, "Data Entry Error")
            e.Cancel = True
        End Try
    End Sub

    Private Sub txtMaxResultsPerEngine_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtMaxResultsPerEngine.Validating
        Try
            Dim iValue As Integer

            iValue = CInt(txtMaxResultsPerEngine.Text)

            ' Same rule as pages per engine: "0" is stored as 0, while "-1" shows the message.
            If iValue < 0 Then Throw New Exception("Data Entry Error")
            g_oSettings.MaxResultsPerEngine = iValue

        Catch ex As Exception
            MsgBox("Invalid maximum results per engine", MsgBoxStyle.OkOnly, "Data Entry Error")
            e.Cancel = True
        End Try
    End Sub

    Private Sub txtProxyHost_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtProxyHost.Validating
        ' Host, username and password are stored exactly as typed, with no checks and no cancel.
        g_oSettings.ProxyHost = txtProxyHost.Text
    End Sub

    Private Sub txtProxyPort_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtProxyPort.Validating
        Try
            ' Unlike the other numeric fields, a bad port never cancels validation: empty or
            ' non-numeric text stores 0 while the box still shows what was typed.
            g_oSettings.ProxyPort = CInt(txtProxyPort.Text)
        Catch ex As Exception
            'Not Critical - Probably not numeric
            g_oSettings.ProxyPort = 0
        End Try
    End Sub

    Private Sub txtProxyUsername_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtProxyUsername.Validating
        g_oSettings.ProxyUsername = txtProxyUsername.Text
    End Sub

    Private Sub txtProxyPassword_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtProxyPassword.Validating
        g_oSettings.ProxyPassword = txtProxyPassword.Text

    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        LaunchBrowser("http://homepage.example")
    End Sub

    Private Sub btnHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        ' Opens help at the "Settings" topic key.
        ShowHelp("Settings")
    End Sub

    Private Sub frmSettings_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

    End Sub
End Class
