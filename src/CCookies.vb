''' <summary>
''' The cookies of the selected cookie folder. Rescan gives every engine with a login the cookies
''' of its domain, which is what makes it available.
''' </summary>
Public Class CCookies
    ' Made before the settings and engines exist, so New reads neither.
    Public Cookies As New Collection
    Public Folders As New Collection

    Public Sub GetFolders()
        Dim strFolder As String = Environment.GetFolderPath(Environment.SpecialFolder.Cookies)
        ' The same string CSettings stores as the default selected folder.
        Folders = New Collection
        If strFolder <> "" Then Folders.Add(strFolder)
    End Sub

    ''' <summary>
    ''' Reads the cookie files of g_oSettings.SelectedCookieFolder. A missing folder, or files that
    ''' are not cookie files, give no cookies and no error.
    ''' </summary>
    Public Sub Rescan()
        Dim strFolder As String
        Dim strFile As String
        Dim oEngine As CEngine
        Dim oCookie As CCookie

        Cookies = New Collection
        Try
            strFolder = g_oSettings.SelectedCookieFolder
            If strFolder <> "" AndAlso IO.Directory.Exists(strFolder) Then
                For Each strFile In IO.Directory.GetFiles(strFolder, "*.txt")
                    ReadFile(strFile)
                Next
            End If

            If Engines Is Nothing Then Exit Sub
            For Each oEngine In Engines
                If Not oEngine.Login Is Nothing Then
                    ' Set afresh each time, so a cookie that has gone is cleared. The pairs are
                    ' joined as the value of an HTTP Cookie header.
                    oEngine.Login.Cookie = ""
                    For Each oCookie In Cookies
                        If oCookie.Domain = oEngine.Login.Domain Then
                            If oEngine.Login.Cookie <> "" Then oEngine.Login.Cookie &= "; "
                            oEngine.Login.Cookie &= oCookie.Name & "=" & oCookie.Value
                        End If
                    Next
                End If
            Next
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' IE cookie files hold records of 9 lines: name, value, host/path, flags, expiry low and high,
    ''' creation low and high, then "*". Reading stops at the first line 9 that is not "*".
    ''' </summary>
    Private Sub ReadFile(ByVal strFilename As String)
        Dim astrRecord(8) As String
        Dim nLine As Integer
        Dim oCookie As CCookie
        Dim oReader As IO.StreamReader

        Try
            oReader = New IO.StreamReader(strFilename)
            Do
                For nLine = 0 To 8
                    astrRecord(nLine) = oReader.ReadLine
                Next
                If astrRecord(8) <> "*" Then Exit Do

                oCookie = New CCookie
                oCookie.Name = astrRecord(0)
                oCookie.Value = astrRecord(1)
                oCookie.Domain = astrRecord(2).Split("/"c)(0)
                oCookie.Expire = Date.FromFileTime((CLng(astrRecord(5)) << 32) Or CLng(astrRecord(4)))
                oCookie.Filename = IO.Path.GetFileName(strFilename)
                Cookies.Add(oCookie)
            Loop
        Catch
        Finally
            If Not oReader Is Nothing Then oReader.Close()
        End Try
    End Sub
End Class
