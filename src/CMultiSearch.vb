' Runs a set of search engines on background threads, never more at once than
' g_oSettings.MaxConcurrentSearches, and queues the rest. Start fills the queue and calls
' StartWaitingThreads, which moves engines into running threads. Whenever an engine reports an
' error, OK or stopped status, its slot is freed and StartWaitingThreads runs again. Engine, page
' and file events from worker threads go through the synchronising object's Invoke, so this
' class's events fire on that object's thread. Start must run first, because it creates the
' collection that the other members lock on.
Imports System.Threading
Imports System.ComponentModel

Public Class CMultiSearch
    Public Event EngineStatusChanged(ByVal oEngine As CEngine)
    Public Event PageStatusChanged(ByVal oPage As CPage)
    Public Event FileStatusChanged(ByVal oFile As CFile)
    Public Event Finished()

    Private _oRunningThreads As Collection
    Private _oWaitingEngines As Collection
    Private _SynchronisingObject As ISynchronizeInvoke


    Public Sub Start(ByVal oEngines As Collection, ByVal strSearchText As String)
        Dim oEngine As CEngine

        ' Initialise
        _oRunningThreads = New Collection
        ' The queue is the caller's collection object itself, so engines are removed from it as
        ' they start or are halted.
        _oWaitingEngines = oEngines

        ' Run the initial engines
        For Each oEngine In _oWaitingEngines
            oEngine.CurrentSearchText = strSearchText
            oEngine.Status = CEngine.EEngineStatus.esWaiting
            RaiseEvent EngineStatusChanged(oEngine)
        Next oEngine
        Me.StartWaitingThreads()
    End Sub


    ' Starts a thread if we can
    Public Sub StartWaitingThreads()
        Dim oEngine As CEngine
        Dim thrTemp As Thread

        SyncLock _oRunningThreads
            Do While (_oWaitingEngines.Count <> 0) And (_oRunningThreads.Count < g_oSettings.MaxConcurrentSearches)
                oEngine = _oWaitingEngines.Item(1)
                ' The engine is removed by its Name as a key and its thread is stored under the
                ' same name, so engine names must be unique and the caller's collection must be
                ' keyed by them.
                _oWaitingEngines.Remove(oEngine.Name)
                CreateFileStatusChangedEventHandler(oEngine)
                CreatePageStatusChangedEventHandler(oEngine)
                CreateEngineStatusChangedEventHandler(oEngine)
                thrTemp = New Thread(AddressOf oEngine.Search)
                thrTemp.Name = oEngine.Name
                _oRunningThreads.Add(thrTemp, thrTemp.Name)
                thrTemp.Start()
            Loop
            ' This event is raised directly on the calling thread, which after the first round is
            ' an engine's worker thread rather than the synchronising object's thread.
            If (_oWaitingEngines.Count + _oRunningThreads.Count = 0) Then
                RaiseEvent Finished()
            End If
        End SyncLock
    End Sub


    Public Sub Halt()
        Dim thrTemp As Thread
        Dim oEngine As CEngine

        SyncLock _oRunningThreads
            Do While (_oWaitingEngines.Count <> 0)
                ' Queued engines are taken from the end and removed by position; they never start,
                ' and only their status changes.
                oEngine = _oWaitingEngines.Item(_oWaitingEngines.Count)
                _oWaitingEngines.Remove(_oWaitingEngines.Count)
                oEngine.Status = CEngine.EEngineStatus.esStopped
                RaiseEvent EngineStatusChanged(oEngine)
            Loop
            For Each thrTemp In _oRunningThreads
                thrTemp.Abort()
            Next
        End SyncLock
    End Sub


    ' Handlers for events; all raise the main event for this class but invoked thread-safe in the form
    ' Result file has changed (passes it on)
    Private Sub FileStatusChangedSub(ByVal oFile As CFile)
        RaiseEvent FileStatusChanged(oFile)
    End Sub
    Private Sub Engine_FileStatusChanged(ByVal oFile As CFile)
        ' Files with an empty Title are not forwarded, and Invoke blocks the engine's thread until
        ' the handler on the synchronising thread returns.
        If oFile("Title") <> "" Then _SynchronisingObject.Invoke(New FileStatusChangedDelegate(AddressOf FileStatusChangedSub), New Object() {oFile})
    End Sub
    Private Sub CreateFileStatusChangedEventHandler(ByVal oEngine As CEngine)
        AddHandler oEngine.FileStatusChanged, AddressOf Me.Engine_FileStatusChanged
    End Sub


    ' Page has new status
    Private Sub PageStatusChangedSub(ByVal oPage As CPage)
        RaiseEvent PageStatusChanged(oPage)
    End Sub
    Private Sub Engine_PageStatusChanged(ByVal oPage As CPage)
        _SynchronisingObject.Invoke(New PageStatusChangedDelegate(AddressOf PageStatusChangedSub), New Object() {oPage})
    End Sub
    Private Sub CreatePageStatusChangedEventHandler(ByVal oEngine As CEngine)
        AddHandler oEngine.PageStatusChanged, AddressOf Me.Engine_PageStatusChanged
    End Sub


    ' Engine has new status
    Private Sub EngineStatusChangedSub(ByVal oEngine As CEngine)
        RaiseEvent EngineStatusChanged(oEngine)
    End Sub
    Private Sub Engine_EngineStatusChanged(ByVal oEngine As CEngine)
        ' A finished engine leaves the running set before StartWaitingThreads counts the free
        ' slots, so a queued engine can take its place. If the name is not in the set, Remove
        ' throws and the Try skips the restart, but the status is still forwarded below.
        If (oEngine.Status = CEngine.EEngineStatus.esError) Or (oEngine.Status = CEngine.EEngineStatus.esOK) Or (oEngine.Status = CEngine.EEngineStatus.esStopped) Then
            Try
                SyncLock _oRunningThreads
                    _oRunningThreads.Remove(oEngine.Name)
                End SyncLock
                Me.StartWaitingThreads()
            Catch
            End Try
        End If
        _SynchronisingObject.Invoke(New EngineStatusChangedDelegate(AddressOf EngineStatusChangedSub), New Object() {oEngine})
    End Sub
    Private Sub CreateEngineStatusChangedEventHandler(ByVal oEngine As CEngine)
        AddHandler oEngine.EngineStatusChanged, AddressOf Me.Engine_EngineStatusChanged
    End Sub


    Public Sub New(ByVal objSynchronisingObject As ISynchronizeInvoke)
        MyBase.New()
        _SynchronisingObject = objSynchronisingObject
    End Sub


    ' Used to thread-safe the use of these events
    Private Delegate Sub EngineStatusChangedDelegate(ByVal oEngine As CEngine)
    Private Delegate Sub FileStatusChangedDelegate(ByVal oFile As CFile)
    Public Delegate Sub PageStatusChangedDelegate(ByVal oPage As CPage)
End Class
