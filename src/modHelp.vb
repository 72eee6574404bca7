'// Help ID Constants
Module modHelp

    'Help File Constants
    Public Const HLP_IntroductionToTorrent As Integer = 1
    ''' <summary>
    ''' Each help topic gets a distinct Integer, numbered consecutively from 1 in the order
    ''' declared, so inserting a topic in the middle shifts every number after it.
    ''' </summary>
    Public Const HLP_IncludedEngines As Integer = 2
    Public Const HLP_MainScreen As Integer = 3
    Public Const HLP_SearchList As Integer = 4
    Public Const HLP_EnginesList As Integer = 5
    Public Const HLP_Filters As Integer = 6
    Public Const HLP_Settings As Integer = 7
    Public Const HLP_Columns As Integer = 8
    Public Const HLP_EngineDesignerMain As Integer = 9
    Public Const HLP_EngineDesignerLogin As Integer = 10
    Public Const HLP_EngineDesignerSearch As Integer = 11
    Public Const HLP_EngineDesignerTable As Integer = 12
    Public Const HLP_EngineDesignerPages As Integer = 13
    Public Const HLP_EngineDesigner As Integer = 14
    Public Const HLP_EngineDesigner2 As Integer = 15
    Public Const HLP_EngineDesignerScrape As Integer = 16
    Public Const HLP_EngineDesignerLogin2 As Integer = 17
    Public Const HLP_TextTransform As Integer = 18
    ''' <summary>
    ''' The what's-new topic is 19, then the history topics run from the newest release back to the
    ''' oldest, 20 through 25.
    ''' </summary>
    Public Const HLP_WhatsNewInV07b As Integer = 19
    Public Const HLP_HistoryV06b As Integer = 20
    Public Const HLP_HistoryV05b As Integer = 21
    Public Const HLP_HistoryV04b As Integer = 22
    Public Const HLP_HistoryV03b As Integer = 23
    Public Const HLP_HistoryV02b As Integer = 24
    Public Const HLP_HistoryV01b As Integer = 25

End Module
