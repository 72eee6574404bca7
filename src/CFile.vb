''' <summary>
''' Holds one result item's field values in a table keyed by field name. It fills ~~name~~
''' placeholders in text and in the engine's tooltip template, and tests the item against the global
''' filters. It also starts an XDCC download or a channel visit from the Server, Channel, User,
''' Slot, Title and Size fields. Page links the item to its engine and supplies the key prefix.
''' </summary>
Public Class CFile
	Private _Filename As String
	Public Index As Integer
	Public Page As CPage

	Public ReadOnly Property Key() As String
		Get
			Return Page.Key & "_" & Index.ToString
		End Get
	End Property

	Private _FieldText As New Hashtable
	Default Public Property FieldText(ByVal strFieldName As String) As String
		Get
			' A name that was never set returns Nothing instead of throwing.
			If _FieldText(strFieldName) Is Nothing Then Return Nothing
			Return _FieldText(strFieldName).ToString
		End Get
		Set(ByVal Value As String)
			_FieldText(strFieldName) = Value
		End Set
	End Property


	Public Function Translate(ByVal strText As String) As String
		Dim strField As String
		For Each strField In _FieldText.Keys
			strText = Replace(strText, "~~" & strField & "~~", FieldText(strField))
		Next
		Return strText
	End Function


	Public Sub LaunchAutoXDCC()
		Dim dblSize As Double
		Dim strSize As String = Me.FieldText("Size")
		' Converts the size to megabytes: "1.5 GB" gives 1500, "700 MB" gives 700, "512 KB" gives
		' 0.512; any other suffix leaves 0.
		If strSize.EndsWith(" GB") Then
			dblSize = Val(strSize.Substring(0, strSize.Length - 3)) * 1000
		ElseIf strSize.EndsWith(" MB") Then
			dblSize = Val(strSize.Substring(0, strSize.Length - 3))
		ElseIf strSize.EndsWith(" KB") Then
			dblSize = Val(strSize.Substring(0, strSize.Length - 3)) / 1000
		End If

		Dim strFilename As String = TempFolder & "temp.xdcc"
		Dim writer As New IO.StreamWriter(strFilename)
		writer.WriteLine("server: " & Me.FieldText("Server"))
		writer.WriteLine("port: " & "6667")
		writer.WriteLine("channel: " & Me.FieldText("Channel"))
		writer.WriteLine("command: " & "/msg " & Me.FieldText("User") & " xdcc send #" & Me.FieldText("Slot"))
		writer.WriteLine("filename: " & Me.FieldText("Title"))
		writer.WriteLine("filesize: " & dblSize.ToString)
		writer.Close()

		' Opens the written file through the shell, so the program associated with the .xdcc
		' extension handles it.
		Process.Start(strFilename)
	End Sub

	Public Sub VisitChannel()
		Dim strChannel As String = Me.FieldText("Channel")
		Dim strCommand As String = "/ctcp " & Me.FieldText("User") & " xdcc send " & Me.FieldText("Slot")
		Dim strURL As String = "irc://" & Me.FieldText("Server") & "/" & strChannel.Substring(1, strChannel.Length - 1)

		' The send command is left on the clipboard while the URL is opened.
		Clipboard.SetDataObject(strCommand)

		Process.Start(strURL)
	End Sub

	Public Function ToolTip() As String
		Dim strResult As String = Me.Page.Engine.ToolTip
		Dim oField As CField
		For Each oField In Me.Page.Engine.AllFields
			strResult = Replace(strResult, "~~" & oField.Name & "~~", Me.FieldText(oField.Name))
		Next
		Return strResult
	End Function

	Public Function Matches() As Boolean
		Try
			If g_oSettings.MatchAllTitleWords Then
				If Not CompareText(Me.FieldText("Title"), Me.Page.Engine.CurrentSearchText) Then
					Return False
				End If
			End If
			For Each Filter As CFilter In Filters
				Dim strText As String = Me.FieldText(Filter.FieldName)
				' A filter on the name Engine compares the engine's name rather than a stored
				' field value.
				If Filter.FieldName = "Engine" Then strText = Me.Page.Engine.Name
				If Not Filter.Matches(strText) Then Return False
			Next
			Return True
		Catch
			Return False
		End Try
	End Function

End Class
