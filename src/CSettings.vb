' Stores application settings in a writable key under HKEY_LOCAL_MACHINE and caches each value in
' a private field after its first read. Most settings pair a Key_ value name with a Default_ value
' used when seeding the registry, a backing field whose sentinel (Nothing or Integer.MinValue)
' means "not yet read", and a property whose getter loads through RegistryString or
' RegistryInteger and whose setter updates cache and registry together. Booleans are kept as
' "Y"/"N" strings, the proxy password passes through g_oStrings encryption, and the proxy flags
' are derived from host and username lengths rather than stored. Column layouts are stored per
' category as flat name/width/type triples and resolved against CategoryAllColumns, which is built
' from the fields of the engines in CurrentCategory, and changing the category drops both column
' caches. The constructor runs InitialiseRegistry first, so the seeded defaults exist before any
' getter reads them.
Imports TorrentHarvester.modGlobal
Imports Microsoft.Win32

Public Class CSettings
    ''' <summary>
    ''' Sentinel for the integer caches: a field holding it is read from the registry on the next
    ''' get, so a stored value equal to Integer.MinValue is never cached and is read again on every
    ''' get.
    ''' </summary>
    Private UninitialisedInteger As Integer = Integer.MinValue

    'List Font
    Private Key_ListFont As String = "List Font"
    Private _ListFont As Font
    Public Property ListFont() As Font
        Get
            ' Nothing means the font has not been loaded; after the first get the cached Font is
            ' returned without touching the registry.
            If _ListFont Is Nothing Then
                Dim oTypeConverter As System.ComponentModel.TypeConverter
                oTypeConverter = System.ComponentModel.TypeDescriptor.GetConverter(GetType(Font))
                Try
                    ' The registry holds the converter's string form, as written by the setter; if
                    ' the value is missing or cannot be parsed the conversion throws and the Catch
                    ' falls back to a font given only by family name.
                    _ListFont = oTypeConverter.ConvertFromString(RegistryString(Key_ListFont))
                Catch
                    _ListFont = oTypeConverter.ConvertFromString("Microsoft Sans Serif")
                End Try
            End If
            ListFont = _ListFont
        End Get
        Set(ByVal Value As Font)
            _ListFont = Value
            Dim oTypeConverter As System.ComponentModel.TypeConverter
            oTypeConverter = System.ComponentModel.TypeDescriptor.GetConverter(GetType(Font))
            ' Stored with the same TypeConverter the getter uses, so the string converts back to
            ' an equal font description.
            RegistryString(Key_ListFont) = oTypeConverter.ConvertToString(_ListFont)
        End Set
    End Property

    'Max Concurrent Searches
    Private Default_MaxConcurrentSearches As Integer = 5
    Private Key_MaxConcurrentSearches As String = "Max Concurrent Searches"
    Private _MaxConcurrentSearches As Integer = UninitialisedInteger
    Public Property MaxConcurrentSearches() As Integer
        Get
            ' Example: the first get after construction finds Integer.MinValue, reads the registry
            ' (5 after a fresh InitialiseRegistry), and later gets return the cached 5 with no
            ' registry access.
            If _MaxConcurrentSearches = UninitialisedInteger Then
                _MaxConcurrentSearches = RegistryInteger(Key_MaxConcurrentSearches)
            End If
            MaxConcurrentSearches = _MaxConcurrentSearches
        End Get
        Set(ByVal Value As Integer)
            ' Cache and registry are written together, so a later get needs no read.
            _MaxConcurrentSearches = Value
            RegistryInteger(Key_MaxConcurrentSearches) = _MaxConcurrentSearches
        End Set
    End Property

    'Max Results Per Engine
    Private Default_MaxResultsPerEngine As Integer = 5
    Private Key_MaxResultsPerEngine As String = "Max Results Per Engine"
    Private _MaxResultsPerEngine As Integer = UninitialisedInteger
    Public Property MaxResultsPerEngine() As Integer
        Get
            If _MaxResultsPerEngine = UninitialisedInteger Then
                ' InitialiseRegistry seeds no value under this name, so until the setter has run
                ' this read finds nothing and RegistryInteger gives 0.
                _MaxResultsPerEngine = RegistryInteger(Key_MaxResultsPerEngine)
            End If
            MaxResultsPerEngine = _MaxResultsPerEngine
        End Get
        Set(ByVal Value As Integer)
            _MaxResultsPerEngine = Value
            RegistryInteger(Key_MaxResultsPerEngine) = _MaxResultsPerEngine
        End Set
    End Property

    'Max Pages Per Engine
    Private Default_MaxPagesPerEngine As Integer = 0
    Private Key_MaxPagesPerEngine As String = "Max Pages Per Engine"
    Private _MaxPagesPerEngine As Integer = UninitialisedInteger
    Public Property MaxPagesPerEngine() As Integer
        Get
            If _MaxPagesPerEngine = UninitialisedInteger Then
                _MaxPagesPerEngine = RegistryInteger(Key_MaxPagesPerEngine)
            End If
            MaxPagesPerEngine = _MaxPagesPerEngine
        End Get
        Set(ByVal Value As Integer)
            _MaxPagesPerEngine = Value
            RegistryInteger(Key_MaxPagesPerEngine) = _MaxPagesPerEngine
        End Set
    End Property

    'Ask Before Execute
    Private Default_AskBeforeExecute As String = "N"
    Private Key_AskBeforeExecute As String = "Ask Before Execute"
    Private _AskBeforeExecute As String
    Public Property AskBeforeExecute() As Boolean
        Get
            ' Nothing marks "not read"; ToUpper makes the stored flag case-insensitive, so a
            ' stored "y" also reads as True.
            If _AskBeforeExecute Is Nothing Then
                _AskBeforeExecute = RegistryString(Key_AskBeforeExecute).ToUpper
            End If
            ' Any stored value other than "Y" after upper-casing, including "N", reads as False.
            AskBeforeExecute = (_AskBeforeExecute = "Y")
        End Get
        Set(ByVal Value As Boolean)
            ' IIf returns Object, hence the ToString; the flag is kept in the same "Y"/"N" form
            ' the getter compares against.
            _AskBeforeExecute = IIf(Value, "Y", "N").ToString
            RegistryString(Key_AskBeforeExecute) = _AskBeforeExecute
        End Set
    End Property

    'Show Splash Screen
    Private Default_ShowSplashScreen As String = "Y"
    Private Key_ShowSplashScreen As String = "Show Splash Screen"
    Private _ShowSplashScreen As String
    Public Property ShowSplashScreen() As Boolean
        Get
            If _ShowSplashScreen Is Nothing Then
                _ShowSplashScreen = RegistryString(Key_ShowSplashScreen).ToUpper
            End If
            ShowSplashScreen = (_ShowSplashScreen = "Y")
        End Get
        Set(ByVal Value As Boolean)
            _ShowSplashScreen = IIf(Value, "Y", "N").ToString
            RegistryString(Key_ShowSplashScreen) = _ShowSplashScreen
        End Set
    End Property

    'Show Tooltips
    Private Default_ShowTooltips As String = "Y"
    Private Key_ShowTooltips As String = "Show Tooltips"
    Private _ShowTooltips As String
    Public Property ShowTooltips() As Boolean
        Get
            If _ShowTooltips Is Nothing Then
                _ShowTooltips = RegistryString(Key_ShowTooltips).ToUpper
            End If
            ShowTooltips = (_ShowTooltips = "Y")
        End Get
        Set(ByVal Value As Boolean)
            _ShowTooltips = IIf(Value, "Y", "N").ToString
            RegistryString(Key_ShowTooltips) = _ShowTooltips
        End Set
    End Property

    'Match All Title Words
    Private Default_MatchAllTitleWords As String = "Y"
    Private Key_MatchAllTitleWords As String = "Match All Title Words"
    Private _MatchAllTitleWords As String
    Public Property MatchAllTitleWords() As Boolean
        Get
            If _MatchAllTitleWords Is Nothing Then
                _MatchAllTitleWords = RegistryString(Key_MatchAllTitleWords).ToUpper
            End If
            MatchAllTitleWords = (_MatchAllTitleWords = "Y")
        End Get
        Set(ByVal Value As Boolean)
            _MatchAllTitleWords = IIf(Value, "Y", "N").ToString
            RegistryString(Key_MatchAllTitleWords) = _MatchAllTitleWords
        End Set
    End Property

    'Page Load Timeout
    Private Default_PageLoadTimeout As Integer = 30
    Private Key_PageLoadTimeout As String = "Page Load Timeout"
    Private _PageLoadTimeout As Integer = UninitialisedInteger
    Public Property PageLoadTimeout() As Integer
        Get
            If _PageLoadTimeout = UninitialisedInteger Then
                _PageLoadTimeout = RegistryInteger(Key_PageLoadTimeout)
            End If
            PageLoadTimeout = _PageLoadTimeout
        End Get
        Set(ByVal Value As Integer)
            _PageLoadTimeout = Value
            RegistryInteger(Key_PageLoadTimeout) = _PageLoadTimeout
        End Set
    End Property

    'Selected Cookie Folder
    Private Default_SelectedCookieFolder As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Cookies)
    Private Key_SelectedCookieFolder As String = "Selected Cookie Folder"
    Private _SelectedCookieFolder As String
    Public Property SelectedCookieFolder() As String
        Get
            If _SelectedCookieFolder Is Nothing Then
                ' RegistryString returns Nothing for a missing value, which leaves the cache
                ' unset, so the registry is read again on each get until a value exists.
                _SelectedCookieFolder = RegistryString(Key_SelectedCookieFolder)
            End If
            SelectedCookieFolder = _SelectedCookieFolder
        End Get
        Set(ByVal Value As String)
            _SelectedCookieFolder = Value
            RegistryString(Key_SelectedCookieFolder) = _SelectedCookieFolder
        End Set
    End Property

    'User Cookie Folder
    Private Default_UserCookieFolder As String = DefaultCookieFolder
    Private Key_UserCookieFolder As String = "User Cookie Folder"
    Private _UserCookieFolder As String
    Public Property UserCookieFolder() As String
        Get
            If _UserCookieFolder Is Nothing Then
                _UserCookieFolder = RegistryString(Key_UserCookieFolder)
            End If
            UserCookieFolder = _UserCookieFolder
        End Get
        Set(ByVal Value As String)
            _UserCookieFolder = Value
            RegistryString(Key_UserCookieFolder) = _UserCookieFolder
        End Set
    End Property

    'Proxy Host
    Private Default_ProxyHost As String = ""
    Private Key_ProxyHost As String = "Proxy Host"
    Private _ProxyHost As String
    Public Property ProxyHost() As String
        Get
            If _ProxyHost Is Nothing Then _ProxyHost = RegistryString(Key_ProxyHost)
            ProxyHost = _ProxyHost
        End Get
        Set(ByVal Value As String)
            _ProxyHost = Value
            RegistryString(Key_ProxyHost) = _ProxyHost
        End Set
    End Property

    'Window Width
    Private Default_WindowWidth As Integer = 800
    Private Key_WindowWidth As String = "Window Width"
    Private _WindowWidth As Integer = UninitialisedInteger
    Public Property WindowWidth() As Integer
        Get
            If _WindowWidth = UninitialisedInteger Then
                _WindowWidth = RegistryInteger(Key_WindowWidth)
            End If
            WindowWidth = _WindowWidth
        End Get
        Set(ByVal Value As Integer)
            _WindowWidth = Value
            RegistryInteger(Key_WindowWidth) = _WindowWidth
        End Set
    End Property

    'Window Height
    Private Default_WindowHeight As Integer = 550
    Private Key_WindowHeight As String = "Window Height"
    Private _WindowHeight As Integer = UninitialisedInteger
    Public Property WindowHeight() As Integer
        Get
            If _WindowHeight = UninitialisedInteger Then
                _WindowHeight = RegistryInteger(Key_WindowHeight)
            End If
            WindowHeight = _WindowHeight
        End Get
        Set(ByVal Value As Integer)
            _WindowHeight = Value
            RegistryInteger(Key_WindowHeight) = _WindowHeight
        End Set
    End Property

    'Window State
    Private Default_WindowState As Integer = 0
    Private Key_WindowState As String = "Window State"
    Private _WindowState As Integer = UninitialisedInteger
    Public Property WindowState() As FormWindowState
        Get
            If _WindowState = UninitialisedInteger Then
                _WindowState = RegistryInteger(Key_WindowState)
            End If
            ' Kept as a plain Integer and cast back to the enum; the seeded default 0 is
            ' FormWindowState.Normal.
            WindowState = CType(_WindowState, FormWindowState)
        End Get
        Set(ByVal Value As FormWindowState)
            ' The enum widens to Integer for both the cache and the registry.
            _WindowState = Value
            RegistryInteger(Key_WindowState) = _WindowState
        End Set
    End Property

    'Proxy Port
    Private Default_ProxyPort As Integer = 0
    Private Key_ProxyPort As String = "Proxy Port"
    Private _ProxyPort As Integer = UninitialisedInteger
    Public Property ProxyPort() As Integer
        Get
            If _ProxyPort = UninitialisedInteger Then _ProxyPort = RegistryInteger(Key_ProxyPort)
            ProxyPort = _ProxyPort
        End Get
        Set(ByVal Value As Integer)
            _ProxyPort = Value
            ' Written as a string value rather than a number; RegistryInteger still reads it back
            ' because CInt parses numeric strings.
            RegistryString(Key_ProxyPort) = _ProxyPort.ToString
        End Set
    End Property

    'Proxy Username
    Private Default_ProxyUsername As String = ""
    Private Key_ProxyUsername As String = "Proxy Username"
    Private _ProxyUsername As String
    Public Property ProxyUsername() As String
        Get
            If _ProxyUsername Is Nothing Then _ProxyUsername = RegistryString(Key_ProxyUsername)
            ProxyUsername = _ProxyUsername
        End Get
        Set(ByVal Value As String)
            _ProxyUsername = Value
            RegistryString(Key_ProxyUsername) = _ProxyUsername
        End Set
    End Property

    'Proxy Password
    Private Default_ProxyPassword As String = ""
    Private Key_ProxyPassword As String = "Proxy Password"
    Private _ProxyPassword As String
    Public Property ProxyPassword() As String
        Get
            ' The registry value is encrypted with the same key string the setter uses; the cache
            ' holds the decrypted text.
            If _ProxyPassword Is Nothing Then _ProxyPassword = g_oStrings.Decrypt(RegistryString(Key_ProxyPassword), "TorrentH")
            ProxyPassword = _ProxyPassword
        End Get
        Set(ByVal Value As String)
            _ProxyPassword = Value
            ' The cache keeps the plain text while the registry gets the encrypted form, so a get
            ' after this set skips decryption.
            RegistryString(Key_ProxyPassword) = g_oStrings.Encrypt(_ProxyPassword, "TorrentH")
        End Set
    End Property

    'Use Proxy
    Public Property UseProxy() As Boolean
        Get
            ' Derived rather than stored: a non-empty ProxyHost means a proxy is in use.
            UseProxy = (ProxyHost.Length <> 0)
        End Get
        Set(ByVal Value As Boolean)
            ' Setting True changes nothing because the host decides; setting False clears host,
            ' port and credentials, so both derived flags read False afterwards.
            If Value = False Then
                ProxyHost = ""
                ProxyPort = 0
                ProxyAuthentication = False
            End If
        End Set
    End Property

    'Proxy Authentication
    Public Property ProxyAuthentication() As Boolean
        Get
            ' Derived from ProxyUsername being non-empty; a password without a username does not
            ' count.
            ProxyAuthentication = (ProxyUsername.Length <> 0)
        End Get
        Set(ByVal Value As Boolean)
            If Value = False Then
                ProxyUsername = ""
                ProxyPassword = ""
            End If
        End Set
    End Property

    'Web Proxy
    Public Function WebProxy() As System.Net.WebProxy
        ' When no proxy host is set the function assigns nothing and so returns Nothing instead of
        ' a WebProxy.
        If UseProxy Then
            Dim oWebProxy As System.Net.WebProxy
            oWebProxy = New System.Net.WebProxy(ProxyHost, ProxyPort)
            ' Requests to local addresses go direct rather than through the proxy.
            oWebProxy.BypassProxyOnLocal = True
            If ProxyAuthentication Then
                ' Credentials are attached only when a username is set.
                oWebProxy.Credentials = New System.Net.NetworkCredential(ProxyUsername, ProxyPassword)
            End If
            WebProxy = oWebProxy
        End If
    End Function

    'Current Engines
    Private Default_CurrentEngines() As String = {}
    Private Key_CurrentEngines As String = "Current Engines"

    'Read Current Engines
    Public Sub ReadCurrentEngines()
        Dim oEngine As CEngine

        'Clear all into to start with
        For Each oEngine In Engines
            ' Every engine is first marked not current so that engines missing from the stored
            ' list end up cleared rather than keeping an earlier state.
            oEngine.IsCurrentNoSave = False
        Next

        'Read engine names from the registry
        Dim astrCurrentEngines() As String
        Dim oRegistryKey As RegistryKey = RegistryBase()
        ' The value is a multi-string array of engine names; if it is missing the empty
        ' Default_CurrentEngines array is used and no engine becomes current.
        astrCurrentEngines = oRegistryKey.GetValue(Key_CurrentEngines, Default_CurrentEngines)
        oRegistryKey.Close()
        oRegistryKey = Nothing

        'Mark engines as current, skipping any that we can't find
        Dim strCurrentEngine As String
        For Each strCurrentEngine In astrCurrentEngines
            Try
                ' A stored name no longer present in Engines makes the lookup throw, which the
                ' empty Catch swallows so the remaining names are still applied.
                oEngine = Engines.Item(strCurrentEngine)
                oEngine.IsCurrentNoSave = True
            Catch
            End Try
        Next
    End Sub

    'Save Current Engines
    Public Sub SaveCurrentEngines()
        'Get the number of current engines
        Dim nCurrentEngines As Integer = 0
        Dim oEngine As CEngine
        ' Two passes over Engines: this one counts the current engines to size the array exactly,
        ' the next fills it in order. Example: five engines with the 2nd and 4th current give a
        ' count of 2, an array with bounds 0 to 1, and their names at indices 0 and 1.
        For Each oEngine In Engines
            If oEngine.IsCurrent Then nCurrentEngines += 1
        Next

        'Store all current engine names in a string array
        Dim astrCurrentEngines(nCurrentEngines - 1) As String
        ' With no current engine the array above has upper bound -1, so it is empty and an empty
        ' list is stored.
        Dim nCurrentEngine As Integer = 0
        For Each oEngine In Engines
            If oEngine.IsCurrent Then
                astrCurrentEngines(nCurrentEngine) = oEngine.Name
                nCurrentEngine += 1
            End If
        Next

        'Store the array in the registry
        Dim oRegistryKey As RegistryKey = RegistryBase()
        ' Stored as a multi-string value, the form ReadCurrentEngines reads back as a String
        ' array.
        oRegistryKey.SetValue(Key_CurrentEngines, astrCurrentEngines)
        oRegistryKey.Close()
        oRegistryKey = Nothing
    End Sub

    'Current Category
    Private Default_CurrentCategory As String = "Torrents"
    Private Key_CurrentCategory As String = "Current Category"
    Private _CurrentCategory As String
    Public Property CurrentCategory() As String
        Get
            If _CurrentCategory Is Nothing Then
                _CurrentCategory = RegistryString(Key_CurrentCategory)
            End If
            CurrentCategory = _CurrentCategory
        End Get
        Set(ByVal Value As String)
            _CurrentCategory = Value
            ' The column choices depend on the category's engines, so both column caches are
            ' dropped and rebuilt on their next get.
            _CategoryColumns = Nothing
            _CategoryAllColumns = Nothing
            RegistryString(Key_CurrentCategory) = _CurrentCategory
        End Set
    End Property

    'Reset Columns
    Public Sub ResetColumns()
        ' Forces CategoryColumns and CategoryAllColumns to be rebuilt on their next get without
        ' changing the category.
        _CategoryColumns = Nothing
        _CategoryAllColumns = Nothing
    End Sub

    'Category Columns
    Private Key_CategoryColumns As String = "Category Columns"
    Private _CategoryColumns As Collection
    Public Property CategoryColumns() As Collection
        Get
            If _CategoryColumns Is Nothing Then
                'Read from the registry
                _CategoryColumns = New Collection
                ' Each category's layout is a value named after the category under the Category
                ' Columns subkey; a missing value gives Nothing and leaves the collection empty.
                Dim oRegistryKey As RegistryKey = RegistryCategoryColumnsBase()
                Dim astrKeys() As String = oRegistryKey.GetValue(CurrentCategory)
                oRegistryKey.Close()
                oRegistryKey = Nothing

                Dim bSaveRequired As Boolean = False
                If Not astrKeys Is Nothing Then
                    'Parse into column array
                    Dim nKeyIndex As Integer
                    ' Entries come in triples of name, width and type string, so the column count
                    ' is the entry count divided by three with any remainder dropped. Example: 18
                    ' entries give columns 0 to 5; 7 entries give 2 columns and the last lone
                    ' entry is ignored.
                    For nKeyIndex = 0 To ((astrKeys.GetUpperBound(0) + 1) \ 3) - 1
                        Dim oColumn As CColumn
                        ' A column the current category's engines do not offer, a key already
                        ' added, or a width that is not an integer throws inside this block, and
                        ' that triple is skipped.
                        Try
                            'Column description
                            oColumn = New CColumn(astrKeys(nKeyIndex * 3))
                            ' The temporary column exists only to derive its Key from name and
                            ' type; the next line replaces it with the shared instance from
                            ' CategoryAllColumns.
                            oColumn.TypeString = astrKeys(nKeyIndex * 3 + 2)
                            oColumn = CategoryAllColumns.Item(oColumn.Key)
                            _CategoryColumns.Add(oColumn, oColumn.Key)
                            ' Width is set on the shared instance after it has been added, so a
                            ' bad width leaves the column in the collection with its old width
                            ' while the Catch still flags a save.
                            oColumn.Width = CInt(astrKeys(nKeyIndex * 3 + 1))
                        Catch
                            'Cannot retrieve column, so skip it and save the columns found
                            bSaveRequired = True
                        End Try
                    Next
                End If

                ' Rewrites the stored layout with only the columns that loaded; _CategoryColumns
                ' is already set, so the CategoryColumns calls inside SaveCategoryColumns return
                ' it instead of reloading.
                If bSaveRequired Then SaveCategoryColumns()
            End If
            CategoryColumns = _CategoryColumns
        End Get
        Set(ByVal Value As Collection)
            _CategoryColumns = Value
            ' Replacing the whole collection persists it at once under the current category.
            SaveCategoryColumns()
        End Set
    End Property

    'Save Category Columns
    Public Sub SaveCategoryColumns()
        'Store all columns in a string array
        Dim astrKeys(CategoryColumns.Count * 3 - 1) As String
        Dim nColumn As Integer
        Dim oColumn As CColumn
        ' Collection items are 1-based, hence nColumn + 1; each column fills three slots in the
        ' name, width, type order the getter parses, and an empty collection gives an empty array.
        For nColumn = 0 To CategoryColumns.Count - 1
            oColumn = CategoryColumns.Item(nColumn + 1)
            astrKeys(nColumn * 3) = oColumn.Name
            astrKeys(nColumn * 3 + 1) = oColumn.Width.ToString
            astrKeys(nColumn * 3 + 2) = oColumn.TypeString
        Next

        'Store the array in the registry
        Dim oRegistryKey As RegistryKey = RegistryCategoryColumnsBase()
        ' The value is named by CurrentCategory, matching the read in the CategoryColumns getter.
        oRegistryKey.SetValue(CurrentCategory, astrKeys)
        oRegistryKey.Close()
        oRegistryKey = Nothing
    End Sub

    'Category All Columns
    Private _CategoryAllColumns As Collection
    Public ReadOnly Property CategoryAllColumns() As Collection
        Get
            ' Built once and cached until CurrentCategory changes or ResetColumns runs.
            If _CategoryAllColumns Is Nothing Then
                _CategoryAllColumns = New Collection

                'Add Engine column
                Dim oEngineColumn As CColumn
                ' The Engine column always comes first and is counted once per engine in the
                ' category.
                oEngineColumn = New CColumn("Engine")
                _CategoryAllColumns.Add(oEngineColumn, oEngineColumn.Key)

                'Fill out with other searchable columns
                Dim oEngine As CEngine
                For Each oEngine In CategoryEngines
                    Dim oField As CField
                    For Each oField In oEngine.AllFields
                        'Don't add invisible fields and don't add the title text field
                        If ((oField.Name <> "Title") Or (oField.Type <> CField.EFieldType.ftText)) And Not oField.Hidden Then
                            Dim oColumn As CColumn
                            Try
                                ' Collection.Item throws for an unknown key, so the Catch is the
                                ' path that creates a column the first time its key is seen.
                                oColumn = _CategoryAllColumns.Item(oField.ColumnKey)
                            Catch
                                oColumn = New CColumn(oField.Name)
                                oColumn.Type = oField.Type
                                _CategoryAllColumns.Add(oColumn, oColumn.Key)
                            End Try
                            ' Count records how many matching fields across the category's engines
                            ' map to this column. Example: three engines in the category, two with
                            ' a visible Seeds field, give Seeds a Count of 2 and Engine a Count of
                            ' 3.
                            oColumn.Count += 1
                        End If
                    Next
                    oEngineColumn.Count += 1
                Next
            End If
            CategoryAllColumns = _CategoryAllColumns
        End Get
    End Property

    'Category Engines
    Public ReadOnly Property CategoryEngines() As Collection
        Get
            ' Rebuilt from Engines on every get, filtered by BelongsToCategory with the current
            ' category; keyed by engine name, so two engines with the same name would make Add
            ' throw.
            Dim oCategoryEngines As Collection = New Collection
            Dim oEngine As CEngine
            For Each oEngine In Engines
                If oEngine.BelongsToCategory(CurrentCategory) Then oCategoryEngines.Add(oEngine, oEngine.Name)
            Next
            Return oCategoryEngines
        End Get
    End Property

    'Settings Registry
    Public Sub New()
        ' Seeding runs before any property can be read, so first reads find stored defaults.
        InitialiseRegistry()
    End Sub

    'Initialise Registry
    Public Sub InitialiseRegistry()
        'Add current version if it doesn't exist
        Dim oRegistryKey As RegistryKey = RegistryBase()
        ' The base key's unnamed value holds a marker string; a missing value reads as "0", so
        ' both a first run and any marker mismatch take this branch.
        If oRegistryKey.GetValue("", "0").ToString <> "0.7b" Then
            oRegistryKey.SetValue("", "0.7b")

            'Add default settings (cannot use property setters as settings not yet registered)
            oRegistryKey.SetValue(Key_UserCookieFolder, Default_UserCookieFolder)
            oRegistryKey.SetValue(Key_SelectedCookieFolder, Default_SelectedCookieFolder)
            oRegistryKey.SetValue(Key_ProxyPort, Default_ProxyPort)
            oRegistryKey.SetValue(Key_ProxyHost, Default_ProxyHost)
            oRegistryKey.SetValue(Key_ProxyUsername, Default_ProxyUsername)
            ' The empty default password is stored encrypted so the ProxyPassword getter can
            ' decrypt it like any other.
            oRegistryKey.SetValue(Key_ProxyPassword, g_oStrings.Encrypt(Default_ProxyPassword, "TorrentH"))
            oRegistryKey.SetValue(Key_AskBeforeExecute, Default_AskBeforeExecute)
            oRegistryKey.SetValue(Key_WindowWidth, Default_WindowWidth)
            oRegistryKey.SetValue(Key_WindowHeight, Default_WindowHeight)
            oRegistryKey.SetValue(Key_WindowState, Default_WindowState)
            oRegistryKey.SetValue(Key_MaxConcurrentSearches, Default_MaxConcurrentSearches)
            oRegistryKey.SetValue(Key_PageLoadTimeout, Default_PageLoadTimeout)
            oRegistryKey.SetValue(Key_ShowSplashScreen, Default_ShowSplashScreen)
            oRegistryKey.SetValue(Key_ShowTooltips, Default_ShowTooltips)
            oRegistryKey.SetValue(Key_MatchAllTitleWords, Default_MatchAllTitleWords)
            oRegistryKey.SetValue(Key_CurrentCategory, Default_CurrentCategory)
            ' Default layouts are flat name, width, type triples; the torrent array, for instance,
            ' holds six columns starting with Size 73 Filesize and Engine 80 Text.
            Dim oColumnRegistryKey As RegistryKey = oRegistryKey.CreateSubKey(Key_CategoryColumns)
            Dim astrDefaultGeneralKeys() As String = {"Size", "73", "Filesize", "Engine", "80", "Text"}
            Dim astrDefaultIRCKeys() As String = {"Size", "73", "Filesize", "Engine", "80", "Text", "Server", "70", "Text", "Channel", "70", "Text", "User", "70", "Text"}
            Dim astrDefaultTorrentKeys() As String = {"Size", "73", "Filesize", "Engine", "80", "Text", "Category", "92", "Text", "Date", "79", "Date", "Seeds", "48", "Number", "Peers", "48", "Number"}
            Dim astrDefaultUsenetKeys() As String = {"Engine", "80", "Text"}
            ' The unnamed value holds the general layout, and the three torrent categories share
            ' one array.
            oColumnRegistryKey.SetValue("", astrDefaultGeneralKeys)
            oColumnRegistryKey.SetValue("IRC", astrDefaultIRCKeys)
            oColumnRegistryKey.SetValue("Torrents", astrDefaultTorrentKeys)
            oColumnRegistryKey.SetValue("Torrents (Signup)", astrDefaultTorrentKeys)
            oColumnRegistryKey.SetValue("Torrents (Public)", astrDefaultTorrentKeys)
            oColumnRegistryKey.SetValue("Usenet", astrDefaultUsenetKeys)
            oColumnRegistryKey.Close()
            oColumnRegistryKey = Nothing

            ' Set whenever the defaults were written, which includes a marker mismatch as well as
            ' a first install.
            g_bFirstRun = True
        End If
        oRegistryKey.Close()
        oRegistryKey = Nothing
    End Sub

    'Registry Integer
    Default Public Property RegistryInteger(ByVal strKey As String) As Integer
        Get
            ' The key is opened and closed on every call, with no caching at this level. A missing
            ' value gives Nothing, which CInt turns into 0, and a numeric string is parsed, so
            ' values written as strings read back too.
            Dim oRegistryKey As RegistryKey = RegistryBase()
            Dim nValue As Integer = CInt(oRegistryKey.GetValue(strKey))
            oRegistryKey.Close()
            oRegistryKey = Nothing
            RegistryInteger = nValue
        End Get
        Set(ByVal Value As Integer)
            Dim oRegistryKey As RegistryKey = RegistryBase()
            oRegistryKey.SetValue(strKey, Value)
            oRegistryKey.Close()
            oRegistryKey = Nothing
        End Set
    End Property

    'Registry String
    Public Property RegistryString(ByVal strKey As String) As String
        Get
            Dim strValue As String
            Dim oRegistryKey As RegistryKey = RegistryBase()
            Try
                ' A missing value makes ToString throw on Nothing; the empty Catch leaves strValue
                ' as Nothing, so callers get Nothing for a missing name.
                strValue = oRegistryKey.GetValue(strKey).ToString
            Catch
            End Try
            oRegistryKey.Close()
            oRegistryKey = Nothing
            RegistryString = strValue
        End Get
        Set(ByVal Value As String)
            Dim oRegistryKey As RegistryKey = RegistryBase()
            oRegistryKey.SetValue(strKey, Value)
            oRegistryKey.Close()
            oRegistryKey = Nothing
        End Set
    End Property

    'Registry Double
    Public Property RegistryDouble(ByVal strKey As String) As Double
        Get
            Dim oRegistryKey As RegistryKey = RegistryBase()
            ' CDbl turns a missing value into 0.
            Dim dblValue As Double = CDbl(oRegistryKey.GetValue(strKey))
            oRegistryKey.Close()
            oRegistryKey = Nothing
            RegistryDouble = dblValue
        End Get
        Set(ByVal Value As Double)
            Dim oRegistryKey As RegistryKey = RegistryBase()
            oRegistryKey.SetValue(strKey, Value)
            oRegistryKey.Close()
            oRegistryKey = Nothing
        End Set
    End Property

    'Registry Colour
    Public Property RegistryColour(ByVal strKey As String) As Color
        Get
            Dim oRegistryKey As RegistryKey = RegistryBase()
            ' The stored text must parse as a KnownColor name, and no Try surrounds this, so a
            ' missing or unparseable value throws to the caller; the setter's Color.Name matches a
            ' KnownColor name only for colours made from a known colour.
            Dim oValue As Color = Color.FromKnownColor(System.Enum.Parse(GetType(KnownColor), oRegistryKey.GetValue(strKey).ToString))
            oRegistryKey.Close()
            oRegistryKey = Nothing
            RegistryColour = oValue
        End Get
        Set(ByVal Value As Color)
            Dim oRegistryKey As RegistryKey = RegistryBase()
            oRegistryKey.SetValue(strKey, Value.Name)
            oRegistryKey.Close()
            oRegistryKey = Nothing
        End Set
    End Property

    'Registry Base
    Private Function RegistryBase() As RegistryKey
        ' CreateSubKey opens the key with write access, creating it if absent; every caller closes
        ' the returned key itself.
        RegistryBase = Registry.LocalMachine.CreateSubKey("SOFTWARE\\GarneZa\\Torrent Harvester")
    End Function
    Private Function RegistryCategoryColumnsBase() As RegistryKey
        ' Subkey holding the per-category column layouts, one multi-string value per category
        ' name.
        RegistryCategoryColumnsBase = Registry.LocalMachine.CreateSubKey("SOFTWARE\\GarneZa\\Torrent Harvester\\" & Key_CategoryColumns)
    End Function
End Class
