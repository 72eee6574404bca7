''' <summary>
''' Acts as both the startup splash screen and the About box, chosen by bAbout, which the caller
''' must set before the form loads. In splash mode, the first activation scans EnginesFolder for
''' engine definition files. It adds those whose Version matches ProgramVersion to the shared
''' Engines collection and reports progress through Status. It then waits five seconds on Timer1 and
''' closes itself. In About mode, only the OK button closes the form.
''' </summary>
Public Class frmSplash

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Load reads this to show the OK button, and Activated reads it to skip engine loading, so it
    ''' must be set before the form is shown.
    ''' </summary>
    Public bAbout As Boolean = False
    ''' <summary>
    ''' Only Timer1's tick sets this; the wait loop in Activated spins on it.
    ''' </summary>
    Private bClose As Boolean = False
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        bClose = True
    End Sub

    Private Sub frmSplash_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblVersion.Text = "Version 0.7b"
        lnkEmail.Text = "author@mail.example"
        btnOk.Visible = bAbout
    End Sub

    Private Sub frmSplash_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        ' Static, so the scan runs once; in About mode the early exit happens before it is set.
        Static bLoaded As Boolean
        If Not bLoaded Then
            If bAbout Then Exit Sub
            Dim nEngineCount As Integer
            Dim thisEngine As CEngine
            Dim strEngine As String
            Dim oldCursor As Cursor = Me.Cursor
            Me.Cursor = Cursors.AppStarting
            bLoaded = True
            nEngineCount = 0
            Engines = New Collection
            strEngine = Dir(EnginesFolder & "Engine - *.xml")
            Do While strEngine <> ""
                'Loop through each *.xml engine definitions.
                Dim EngineName As String = strEngine.Substring(9, strEngine.Length - 13)
                thisEngine = New CEngine(EngineName)
                thisEngine.Filename = EnginesFolder & strEngine
                If thisEngine.Version = ProgramVersion Then
                    ' Keyed by Name; a second engine with the same Name makes Collection.Add
                    ' throw.
                    Engines.Add(thisEngine, thisEngine.Name)
                    nEngineCount += 1
                    Status("Loaded Engine " & nEngineCount.ToString & " :  " & EngineName)
                    Application.DoEvents()
                End If
                strEngine = Dir()
            Loop
            Status("Complete")
            Timer1.Interval = 5000
            Timer1.Start()
            ' DoEvents keeps the form responsive until the 5000 ms tick sets bClose.
            Do Until bClose
                Application.DoEvents()
            Loop
            Timer1.Stop()
            Me.Cursor = oldCursor
            Me.Close()
        End If
    End Sub
    Private Sub Status(ByVal strNewText As String)
        Static nCount As Integer
        Dim strText As String = lblStatus.Text
        ' The first call adds no leading line break; from the seventh call on, the oldest line is
        ' cut, so the label holds at most six lines.
        If nCount Then
            strText &= vbCrLf
            If nCount > 5 Then strText = strText.Substring(strText.IndexOf(vbCrLf) + 2)
        End If
        strText &= strNewText
        lblStatus.Text = strText
        nCount += 1
    End Sub

    Private Sub lnkEmail_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkEmail.LinkClicked
        LaunchBrowser("mailto:author@mail.example")
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        LaunchBrowser("http://www.homepage.example")
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Me.Close()
    End Sub
End Class
