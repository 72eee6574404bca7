Option Strict Off
Option Explicit On

Imports System.Xml

''' <summary>
''' Downloads an update definitions XML from a base URL, reads one program entry and any engine
''' entries from it, and later fetches the chosen files. Load must run first: it stores the base URL
''' that FullURL relies on and fills Version, URL, Filename, WhatsNew and UpdateEngines, which
''' Update and each CUpdateEngine's Update then use. An engine entry is kept only if its version
''' equals ProgramVersion and either no engine of that name is found or the found one has an earlier
''' date.
''' </summary>
Public Class CUpdate

    Dim xmlDoc As New XmlDocument

Public Version As String
Public Filename As String

Public URL As String

Public UpdateEngines As Collection
Public WhatsNew As String

Private _strUpdatesURL As String
Public Function FullURL(ByVal strRelativeURL As String) As String
If strRelativeURL Is Nothing Then strRelativeURL = ""

If strRelativeURL.IndexOf("://") <> -1 Then
' already an absolute path
FullURL = strRelativeURL
Else
Dim strURL As String
strURL = _strUpdatesURL
If strURL.EndsWith("/") Then
	strURL = strURL.Substring(0, strURL.Length - 1)
End If
If strRelativeURL.StartsWith("/") Then
	strRelativeURL = strRelativeURL.Substring(1)
End If
If strRelativeURL.StartsWith(":") Then
	strRelativeURL = strURL & strRelativeURL
Else
	strRelativeURL = strURL & "/" & strRelativeURL
End If
FullURL = strRelativeURL
End If
End Function
Public Function Load(ByVal strURL As String) As Boolean
_strUpdatesURL = strURL
Try
' The definitions are saved under TempFolder and then parsed from that copy.
If Download("Update Definitions", _strUpdatesURL & "/" & UpdatesFilename, UpdatesFilename, TempFolder, "") Then
	Dim oUpdateEngine As CUpdateEngine
	UpdateEngines = New Collection

	Dim oNodeRoot As CXMLNode = New CXMLNode(TempFolder & UpdatesFilename)
	Dim oNode As CXMLNode = oNodeRoot.SelectNode("updates")

	For Each oNode In oNode.ChildNodes
		Select Case oNode.Name
			Case "engine"
				oUpdateEngine = New CUpdateEngine
				oUpdateEngine.URL = FullURL(oNode("url", ""))
				oUpdateEngine.Name = oNode("name", "")
				oUpdateEngine.Filename = oNode("filename", "")
				' A missing or unparsable date falls back to 1 Jan 1980, so an installed engine
				' with any later date keeps this entry out.
				oUpdateEngine.EngineDate = ConvDateWithMask(oNode("date", ""), "yyyyMMdd", #1/1/1980#)
				oUpdateEngine.Version = oNode("version", "")
				If oUpdateEngine.Version = ProgramVersion Then
					' Nothing here means no engine of that name was found, so the entry is always
					' offered.
					If oUpdateEngine.Engine Is Nothing Then
						UpdateEngines.Add(oUpdateEngine)
					Else
						If oUpdateEngine.Engine.EngineDate < oUpdateEngine.EngineDate Then
							UpdateEngines.Add(oUpdateEngine)
						End If
					End If
				End If
			Case "program"
				Version = oNode("version", "")
				URL = FullURL(oNode("url", ""))
				Filename = oNode("filename", "")
				WhatsNew = g_oStrings.ConvertCRLF(oNode.TextValue)
			' Any other child element makes Load fail at once, even though earlier entries have
			' already been stored.
			Case Else
				Load = False
				Exit Function
		End Select
	Next

	Load = True
Else
	Load = False
End If
Catch ex As Exception
' Any exception, including one from parsing, is reported only as False.
Load = False
End Try
End Function
''' <summary>
''' Both paths are resolved and compared by case-insensitive prefix. The trailing separator stops
''' folder "C:\tmp" from matching "C:\tmp2\a". An empty folder means the current directory, and
''' "..\x.exe" resolves outside, giving False.
''' </summary>
Private Shared Function IsInsideFolder(ByVal strFolder As String, ByVal strFilename As String) As Boolean
If strFolder Is Nothing Then strFolder = ""
If strFilename Is Nothing OrElse strFilename = "" Then Return False
Dim strBase As String = System.IO.Path.GetFullPath(If(strFolder = "", ".", strFolder))
If Not strBase.EndsWith(System.IO.Path.DirectorySeparatorChar.ToString()) Then strBase &= System.IO.Path.DirectorySeparatorChar
Dim strFull As String = System.IO.Path.GetFullPath(If(strFolder = "", strFilename, strFolder & strFilename))
Return strFull.StartsWith(strBase, StringComparison.OrdinalIgnoreCase)
End Function
Public Sub Update()
' Update returns silently when Filename would land outside TempFolder.
If Not IsInsideFolder(TempFolder, Filename) Then Exit Sub
If Download("Torrent Harvester Version " & Version, URL, Filename, TempFolder, "") Then
If MsgBox("Torrent Harvester Version " & Version & " has been downloaded to " & TempFolder & ". Do you want to install this now?", MsgBoxStyle.YesNo, "Install Torrent Harvester") = MsgBoxResult.Yes Then
	' After the file is opened, End stops the whole application.
	LaunchBrowser(IO.Path.GetFullPath(TempFolder & Filename))
	End
End If
End If
End Sub

End Class

Public Class CUpdateEngine

Public Name As String
Public URL As String
Public Filename As String
Public EngineDate As Date
Public Version As String

Public ReadOnly Property Engine() As CEngine
Get
Try
	' Any error in the lookup by Name leaves the result as Nothing.
	Engine = Engines(Name)
Catch
	' error trapped
End Try
End Get
End Property
Private Shared Function IsInsideFolder(ByVal strFolder As String, ByVal strFilename As String) As Boolean
If strFolder Is Nothing Then strFolder = ""
If strFilename Is Nothing OrElse strFilename = "" Then Return False
Dim strBase As String = System.IO.Path.GetFullPath(If(strFolder = "", ".", strFolder))
If Not strBase.EndsWith(System.IO.Path.DirectorySeparatorChar.ToString()) Then strBase &= System.IO.Path.DirectorySeparatorChar
Dim strFull As String = System.IO.Path.GetFullPath(If(strFolder = "", strFilename, strFolder & strFilename))
Return strFull.StartsWith(strBase, StringComparison.OrdinalIgnoreCase)
End Function
Public Sub Update()
' Filename is checked against both folders because it names both the download and the copy
' destination.
If Not IsInsideFolder(TempFolder, Filename) OrElse Not IsInsideFolder(EnginesFolder, Filename) Then Exit Sub
If Download(Name, URL, Filename, TempFolder, "") Then
' Passing True overwrites an existing engine file of the same name.
System.IO.File.Copy(TempFolder & Filename, EnginesFolder & Filename, True)
End If
End Sub

End Class
