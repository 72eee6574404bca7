<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Shared set-up: the program's settings (in the test hive named by MONO_REGISTRY_PATH) and its folders under a temp folder.
Public Module TestSetup

    Public ReadOnly TestFolder As String = Path.Combine(Path.GetTempPath(), "th-tests-" & Process.GetCurrentProcess().Id) & "\"

    Public Sub InitProgram()
        ' xunit runs the tests on changing pool threads, while Mono's WinForms context posts everything to one control
        ' made on the first thread that made a control: a web request's continuation posted there would never run.
        Windows.Forms.WindowsFormsSynchronizationContext.AutoInstall = False
        If g_oSettings Is Nothing Then g_oSettings = New CSettings
        EnginesFolder = TestFolder & "Engines\"
        DesignerCacheFolder = TestFolder & "Designer Cache\"
        TempFolder = TestFolder & "Temp\"
        DownloadFolder = TestFolder & "Download\"
        For Each strFolder As String In New String() {EnginesFolder, DesignerCacheFolder, TempFolder, DownloadFolder}
            Directory.CreateDirectory(strFolder)
        Next
        If Engines Is Nothing Then Engines = New Collection
    End Sub

    ' A loopback port that nothing listens on, for a test's own server or a site that is down.
    Public Function FreePort() As Integer
        Dim oListener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        oListener.Start()
        FreePort = CType(oListener.LocalEndpoint, Net.IPEndPoint).Port
        oListener.Stop()
    End Function

End Module
