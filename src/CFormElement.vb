''' <summary>
''' Turns the raw text of one HTML form, input or select tag into a form element: its type word,
''' name, value, and whether it is to be sent (Use). GetVariable finds "name=" case-insensitively
''' and hands off to GetText, which cuts out a quoted or unquoted value. AddOption then fills a
''' select's value from its option tags.
''' </summary>
Public Class CFormElement

	Public Enum EFormElementType
		fetUnknown
		fetTextbox
		fetCheckbox
		fetCombobox
		fetPassword
		fetButton
		fetSubmitButton
		fetHidden
		fetRadioButton
	End Enum

	Public Use As Boolean
	Public Text As String
	Public Name As String
	Public TypeText As String
	Public TagType As CParseHTML.ETag
	Public TagTypeName As String
	Public Value As String
	Public IdentifiedAs As String
	Public Other As String
	Public SelectedSubmit As Boolean

	Public ReadOnly Property TypeEnum() As EFormElementType
		Get
			' A missing input type or "text" is stored as "textbox", so both reach fetTextbox; a
			' form's method such as "post" maps to fetUnknown.
			Select Case TypeText
				Case "textbox"
					Return EFormElementType.fetTextbox
				Case "password"
					Return EFormElementType.fetPassword
				Case "checkbox"
					Return EFormElementType.fetCheckbox
				Case "button"
					Return EFormElementType.fetButton
				Case "submit"
					Return EFormElementType.fetSubmitButton
				Case "combobox"
					Return EFormElementType.fetCombobox
				Case "hidden"
					Return EFormElementType.fetHidden
				Case "radio"
					Return EFormElementType.fetRadioButton
				Case Else
					Return EFormElementType.fetUnknown
			End Select
		End Get
	End Property
	Public Sub New(ByVal strData As String, ByVal id As CParseHTML.ETag)
		Text = strData
		TagType = id
		Select Case id
			Case CParseHTML.ETag.tagForm
				'<form name="fname" method="post" action="alternate.php">
				TagTypeName = "Form"
				TypeText = GetVariable("method", strData).ToLower
				Name = GetVariable("name", strData)
				Value = GetVariable("action", strData)
				' The form tag keeps its method in TypeText and its action in Value, with Use
				' False.
				Use = False
			Case CParseHTML.ETag.tagInput
				'<input type="text" name="fieldname" value="fieldvalue">
				TagTypeName = "Input"
				TypeText = GetVariable("type", strData).ToLower
				Name = GetVariable("name", strData)
				If TypeText = "" Then TypeText = "textbox"
				Value = GetVariable("value", strData)
				Select Case TypeText
					Case "radio"
						' Counts as checked with checked=checked or a tag ending in checked> or
						' checked/>; only checked ones get Use True.
						If GetVariable("checked", strData).ToLower = "checked" Or strData.ToLower.EndsWith("checked>") Or strData.ToLower.EndsWith("checked/>") Then
							Other = "checked"
							Use = True
						Else
							Other = "unchecked"
							Use = False
						End If
					Case "submit"
						Other = GetVariable("onclick", strData)
						Use = True
					Case "text"
						TypeText = "textbox"
						Use = True
					Case "checkbox"
						If GetVariable("checked", strData).ToLower = "checked" Or strData.ToLower.EndsWith("checked>") Or strData.ToLower.EndsWith("checked/>") Then
							Other = "checked"
							Use = True
						Else
							Other = "unchecked"
							Use = False
						End If
					Case "button"
						Use = False
					Case Else
						Use = True
				End Select
			Case CParseHTML.ETag.tagSelect
				'<select name="fieldname"><option value="fieldvalue">option name</option><option value="2" selected>number two</option></select>
				TagTypeName = "Select"
				TypeText = "combobox"
				Name = GetVariable("name", strData)
				Use = True
		End Select
		' Whatever the type, an element without a name gets Use False.
		If Name = "" Then Use = False
		IdentifiedAs = ""
	End Sub

	Public Sub AddOption(ByVal strData As String)
		' A select's constructor leaves Value Nothing, so the first option sets it and a later
		' selected option overrides it: options 1, 2 (selected), 3 leave "2".
		If GetVariable("selected", strData).ToLower = "selected" Or Value Is Nothing Or strData.ToLower.EndsWith("selected>") Then
			Value = GetVariable("value", strData)
		End If
	End Sub

	Private Function GetVariable(ByVal strName As String, ByVal strData As String) As String
		' Searches the lowercased tag but GetText reads the original, so pass attribute names in
		' lowercase; values keep their case.
		Dim pos As Integer = strData.ToLower.IndexOf(strName & "=")
		If pos <> -1 Then
			Return GetText(strData, pos + Len(strName) + 1)
		Else
			Return ""
		End If
	End Function

	Private Function GetText(ByVal strData As String, ByVal intPos As Integer) As String
		Dim strReturn As String
		Dim intEnd As Integer
		strReturn = ""
		' For value="abc" the opening quote is skipped and the text up to the closing quote gives
		' abc; an unquoted value is ended by FindNext on space, line-break, tab, slash or >
		' characters.
		Select Case strData.Chars(intPos)
			Case """"c
				intPos += 1
				intEnd = strData.IndexOf("""", intPos)
			Case "'"c
				intPos += 1
				intEnd = strData.IndexOf("'", intPos)
			Case Else
				intEnd = g_oStrings.FindNext(strData, " " & vbCrLf & vbTab & "/>", intPos + 1)
		End Select
		If intEnd <> -1 Then
			strReturn = strData.Substring(intPos, intEnd - intPos)
		Else
			' No closing delimiter gives an empty value.
			strReturn = ""
		End If
		Return strReturn
	End Function

End Class
