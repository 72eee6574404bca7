' Applies one text-editing step, chosen by an ETransformType value and tuned by named string
' parameters, to a string that travels with a cursor index and a clipboard string. Perform
' dispatches on the type to a private Perform_ routine that takes all three by reference, so steps
' run in turn see each other's text edits, cursor moves and clipboard contents. Set_ methods clear
' the parameters, store the type and fill in the values they are given. Assigning ActionType, Name
' or Description instead resets the parameters to Init_ defaults. Load and Save map a step to an
' XML node named after the step, with its parameters as attributes.
Option Explicit On

Public Class CTextTransform

#Region "Declarations - Core"
#End Region

#Region "Constructors"
#End Region

#Region "Properties - Core"

#Region "Name"
    ''' <summary>
    ''' Parameters of the current step, keyed by name (from, to, text, count, mask, value). It stays
    ''' Nothing until ClearVariables first runs, and each Set_ and Init_ call replaces it with a
    ''' fresh empty collection, which drops the previous type's parameters. The default
    ''' NameValueCollection compares keys without regard to case, so an attribute loaded as Text
    ''' answers Me("text").
    ''' </summary>
    Private _Variables As Specialized.NameValueCollection
    ''' <summary>
    ''' The transform that Perform runs. Set_ methods write it directly, while the ActionType
    ''' property writes it and then runs the matching Init_.
    ''' </summary>
    Private _ActionType As ETransformType

    ''' <summary>
    ''' Maps the step type to and from its short name, which is the entry at index 1 of the matching
    ''' TransformName_ value. Load and Save use this name as the XML node name.
    ''' </summary>
    Public Property Name() As String
        Get
            ' A type with no case here leaves the getter's result at Nothing.
            Select Case _ActionType
                Case ETransformType.ttStripHTML : Name = TransformName_StripHTML(1)
                Case ETransformType.ttReplace : Name = TransformName_Replace(1)
                Case ETransformType.ttPositionAt : Name = TransformName_PositionAt(1)
                Case ETransformType.ttPositionAtReverse : Name = TransformName_PositionAtReverse(1)
                Case ETransformType.ttPositionAfter : Name = TransformName_PositionAfter(1)
                Case ETransformType.ttPositionAfterReverse : Name = TransformName_PositionAfterReverse(1)
                Case ETransformType.ttCut : Name = TransformName_Cut(1)
                Case ETransformType.ttCutReverse : Name = TransformName_CutReverse(1)
                Case ETransformType.ttCutTo : Name = TransformName_CutTo(1)
                Case ETransformType.ttCutToReverse : Name = TransformName_CutToReverse(1)
                Case ETransformType.ttCopy : Name = TransformName_Copy(1)
                Case ETransformType.ttCopyReverse : Name = TransformName_CopyReverse(1)
                Case ETransformType.ttCopyTo : Name = TransformName_CopyTo(1)
                Case ETransformType.ttCopyToReverse : Name = TransformName_CopyToReverse(1)
                Case ETransformType.ttPaste : Name = TransformName_Paste(1)
                Case ETransformType.ttInsert : Name = TransformName_Insert(1)
                Case ETransformType.ttTextTo : Name = TransformName_TextTo(1)
                Case ETransformType.ttTextToReverse : Name = TransformName_TextToReverse(1)
                Case ETransformType.ttTextBetween : Name = TransformName_TextBetween(1)
                Case ETransformType.ttTrim : Name = TransformName_Trim(1)
                Case ETransformType.ttRemoveBoundingQuotes : Name = TransformName_RemoveBoundingQuotes(1)
                Case ETransformType.ttRemoveControlCharacters : Name = TransformName_RemoveControlCharacters(1)
                Case ETransformType.ttPositionIncrement : Name = TransformName_PositionIncrement(1)
                Case ETransformType.ttPositionDecrement : Name = TransformName_PositionDecrement(1)
                Case ETransformType.ttTextIfBlank : Name = TransformName_TextIfBlank(1)
                Case ETransformType.ttRestore : Name = TransformName_Restore(1)
                Case ETransformType.ttFormatDate : Name = TransformName_FormatDate(1)
                Case ETransformType.ttDateDifference : Name = TransformName_DateDifference(1)
                Case ETransformType.ttInsertTodaysDate : Name = TransformName_InsertTodaysDate(1)
                Case ETransformType.ttConvertFilesizeToMB : Name = TransformName_ConvertFilesizeToMB(1)
                Case ETransformType.ttErrorHandler : Name = TransformName_ErrorHandler(1)
                Case ETransformType.ttAddValue : Name = TransformName_AddValue(1)
            End Select
        End Get
        Set(ByVal Value As String)
            ' Assigns through the ActionType property rather than _ActionType, so a recognized
            ' name also resets the parameters to that type's Init_ defaults. A name that matches
            ' no case changes neither the type nor the parameters.
            Select Case value
                Case TransformName_StripHTML(1) : ActionType = ETransformType.ttStripHTML
                Case TransformName_Replace(1) : ActionType = ETransformType.ttReplace
                Case TransformName_PositionAt(1) : ActionType = ETransformType.ttPositionAt
                Case TransformName_PositionAtReverse(1) : ActionType = ETransformType.ttPositionAtReverse
                Case TransformName_PositionAfter(1) : ActionType = ETransformType.ttPositionAfter
                Case TransformName_PositionAfterReverse(1) : ActionType = ETransformType.ttPositionAfterReverse
                Case TransformName_Cut(1) : ActionType = ETransformType.ttCut
                Case TransformName_CutReverse(1) : ActionType = ETransformType.ttCutReverse
                Case TransformName_CutTo(1) : ActionType = ETransformType.ttCutTo
                Case TransformName_CutToReverse(1) : ActionType = ETransformType.ttCutToReverse
                Case TransformName_Copy(1) : ActionType = ETransformType.ttCopy
                Case TransformName_CopyReverse(1) : ActionType = ETransformType.ttCopyReverse
                Case TransformName_CopyTo(1) : ActionType = ETransformType.ttCopyTo
                Case TransformName_CopyToReverse(1) : ActionType = ETransformType.ttCopyToReverse
                Case TransformName_Paste(1) : ActionType = ETransformType.ttPaste
                Case TransformName_Insert(1) : ActionType = ETransformType.ttInsert
                Case TransformName_TextTo(1) : ActionType = ETransformType.ttTextTo
                Case TransformName_TextToReverse(1) : ActionType = ETransformType.ttTextToReverse
                Case TransformName_TextBetween(1) : ActionType = ETransformType.ttTextBetween
                Case TransformName_Trim(1) : ActionType = ETransformType.ttTrim
                Case TransformName_RemoveBoundingQuotes(1) : ActionType = ETransformType.ttRemoveBoundingQuotes
                Case TransformName_RemoveControlCharacters(1) : ActionType = ETransformType.ttRemoveControlCharacters
                Case TransformName_PositionIncrement(1) : ActionType = ETransformType.ttPositionIncrement
                Case TransformName_PositionDecrement(1) : ActionType = ETransformType.ttPositionDecrement
                Case TransformName_TextIfBlank(1) : ActionType = ETransformType.ttTextIfBlank
                Case TransformName_Restore(1) : ActionType = ETransformType.ttRestore
                Case TransformName_FormatDate(1) : ActionType = ETransformType.ttFormatDate
                Case TransformName_DateDifference(1) : ActionType = ETransformType.ttDateDifference
                Case TransformName_InsertTodaysDate(1) : ActionType = ETransformType.ttInsertTodaysDate
                Case TransformName_ConvertFilesizeToMB(1) : ActionType = ETransformType.ttConvertFilesizeToMB
                Case TransformName_ErrorHandler(1) : ActionType = ETransformType.ttErrorHandler
                Case TransformName_AddValue(1) : ActionType = ETransformType.ttAddValue
            End Select
        End Set
    End Property
#End Region

#Region "Description"
    ''' <summary>
    ''' Same mapping as Name, but it uses the entry at index 0 of each TransformName_ value. It can
    ''' select the type as well.
    ''' </summary>
    Public Property Description() As String
        Get
            Select Case _ActionType
                Case ETransformType.ttStripHTML : Description = TransformName_StripHTML(0)
                Case ETransformType.ttReplace : Description = TransformName_Replace(0)
                Case ETransformType.ttPositionAt : Description = TransformName_PositionAt(0)
                Case ETransformType.ttPositionAtReverse : Description = TransformName_PositionAtReverse(0)
                Case ETransformType.ttPositionAfter : Description = TransformName_PositionAfter(0)
                Case ETransformType.ttPositionAfterReverse : Description = TransformName_PositionAfterReverse(0)
                Case ETransformType.ttCut : Description = TransformName_Cut(0)
                Case ETransformType.ttCutReverse : Description = TransformName_CutReverse(0)
                Case ETransformType.ttCutTo : Description = TransformName_CutTo(0)
                Case ETransformType.ttCutToReverse : Description = TransformName_CutToReverse(0)
                Case ETransformType.ttCopy : Description = TransformName_Copy(0)
                Case ETransformType.ttCopyReverse : Description = TransformName_CopyReverse(0)
                Case ETransformType.ttCopyTo : Description = TransformName_CopyTo(0)
                Case ETransformType.ttCopyToReverse : Description = TransformName_CopyToReverse(0)
                Case ETransformType.ttPaste : Description = TransformName_Paste(0)
                Case ETransformType.ttInsert : Description = TransformName_Insert(0)
                Case ETransformType.ttTextTo : Description = TransformName_TextTo(0)
                Case ETransformType.ttTextToReverse : Description = TransformName_TextToReverse(0)
                Case ETransformType.ttTextBetween : Description = TransformName_TextBetween(0)
                Case ETransformType.ttTrim : Description = TransformName_Trim(0)
                Case ETransformType.ttRemoveBoundingQuotes : Description = TransformName_RemoveBoundingQuotes(0)
                Case ETransformType.ttRemoveControlCharacters : Description = TransformName_RemoveControlCharacters(0)
                Case ETransformType.ttPositionIncrement : Description = TransformName_PositionIncrement(0)
                Case ETransformType.ttPositionDecrement : Description = TransformName_PositionDecrement(0)
                Case ETransformType.ttTextIfBlank : Description = TransformName_TextIfBlank(0)
                Case ETransformType.ttRestore : Description = TransformName_Restore(0)
                Case ETransformType.ttFormatDate : Description = TransformName_FormatDate(0)
                Case ETransformType.ttDateDifference : Description = TransformName_DateDifference(0)
                Case ETransformType.ttInsertTodaysDate : Description = TransformName_InsertTodaysDate(0)
                Case ETransformType.ttConvertFilesizeToMB : Description = TransformName_ConvertFilesizeToMB(0)
                Case ETransformType.ttErrorHandler : Description = TransformName_ErrorHandler(0)
                Case ETransformType.ttAddValue : Description = TransformName_AddValue(0)
            End Select
        End Get
        Set(ByVal Value As String)
            ' A match reinitializes the parameters through ActionType, just as the Name setter
            ' does, and an unmatched text is ignored.
            Select Case value
                Case TransformName_StripHTML(0) : ActionType = ETransformType.ttStripHTML
                Case TransformName_Replace(0) : ActionType = ETransformType.ttReplace
                Case TransformName_PositionAt(0) : ActionType = ETransformType.ttPositionAt
                Case TransformName_PositionAtReverse(0) : ActionType = ETransformType.ttPositionAtReverse
                Case TransformName_PositionAfter(0) : ActionType = ETransformType.ttPositionAfter
                Case TransformName_PositionAfterReverse(0) : ActionType = ETransformType.ttPositionAfterReverse
                Case TransformName_Cut(0) : ActionType = ETransformType.ttCut
                Case TransformName_CutReverse(0) : ActionType = ETransformType.ttCutReverse
                Case TransformName_CutTo(0) : ActionType = ETransformType.ttCutTo
                Case TransformName_CutToReverse(0) : ActionType = ETransformType.ttCutToReverse
                Case TransformName_Copy(0) : ActionType = ETransformType.ttCopy
                Case TransformName_CopyReverse(0) : ActionType = ETransformType.ttCopyReverse
                Case TransformName_CopyTo(0) : ActionType = ETransformType.ttCopyTo
                Case TransformName_CopyToReverse(0) : ActionType = ETransformType.ttCopyToReverse
                Case TransformName_Paste(0) : ActionType = ETransformType.ttPaste
                Case TransformName_Insert(0) : ActionType = ETransformType.ttInsert
                Case TransformName_TextTo(0) : ActionType = ETransformType.ttTextTo
                Case TransformName_TextToReverse(0) : ActionType = ETransformType.ttTextToReverse
                Case TransformName_TextBetween(0) : ActionType = ETransformType.ttTextBetween
                Case TransformName_Trim(0) : ActionType = ETransformType.ttTrim
                Case TransformName_RemoveBoundingQuotes(0) : ActionType = ETransformType.ttRemoveBoundingQuotes
                Case TransformName_RemoveControlCharacters(0) : ActionType = ETransformType.ttRemoveControlCharacters
                Case TransformName_PositionIncrement(0) : ActionType = ETransformType.ttPositionIncrement
                Case TransformName_PositionDecrement(0) : ActionType = ETransformType.ttPositionDecrement
                Case TransformName_TextIfBlank(0) : ActionType = ETransformType.ttTextIfBlank
                Case TransformName_Restore(0) : ActionType = ETransformType.ttRestore
                Case TransformName_FormatDate(0) : ActionType = ETransformType.ttFormatDate
                Case TransformName_DateDifference(0) : ActionType = ETransformType.ttDateDifference
                Case TransformName_InsertTodaysDate(0) : ActionType = ETransformType.ttInsertTodaysDate
                Case TransformName_ConvertFilesizeToMB(0) : ActionType = ETransformType.ttConvertFilesizeToMB
                Case TransformName_ErrorHandler(0) : ActionType = ETransformType.ttErrorHandler
                Case TransformName_AddValue(0) : ActionType = ETransformType.ttAddValue
            End Select
        End Set
    End Property
#End Region

#Region "ActionType"
    ''' <summary>
    ''' For each type listed in the setter, assigning a type rebuilds the parameter collection
    ''' through the matching Init_, even when the new value equals the current one. Any values set
    ''' earlier are therefore lost, so parameters must be set after the type, not before.
    ''' </summary>
    Public Property ActionType() As ETransformType
        Get
            ActionType = _ActionType
        End Get
        Set(ByVal Value As ETransformType)
            _ActionType = Value
            Select Case _ActionType
                Case ETransformType.ttStripHTML : Init_StripHTML()
                Case ETransformType.ttReplace : Init_Replace()
                Case ETransformType.ttPositionAt : Init_PositionAt()
                Case ETransformType.ttPositionAtReverse : Init_PositionAtReverse()
                Case ETransformType.ttPositionAfter : Init_PositionAfter()
                Case ETransformType.ttPositionAfterReverse : Init_PositionAfterReverse()
                Case ETransformType.ttCut : Init_Cut()
                Case ETransformType.ttCutReverse : Init_CutReverse()
                Case ETransformType.ttCutTo : Init_CutTo()
                Case ETransformType.ttCutToReverse : Init_CutToReverse()
                Case ETransformType.ttCopy : Init_Copy()
                Case ETransformType.ttCopyReverse : Init_CopyReverse()
                Case ETransformType.ttCopyTo : Init_CopyTo()
                Case ETransformType.ttCopyToReverse : Init_CopyToReverse()
                Case ETransformType.ttPaste : Init_Paste()
                Case ETransformType.ttInsert : Init_Insert()
                Case ETransformType.ttTextTo : Init_TextTo()
                Case ETransformType.ttTextToReverse : Init_TextToReverse()
                Case ETransformType.ttTextBetween : Init_TextBetween()
                Case ETransformType.ttTrim : Init_Trim()
                Case ETransformType.ttRemoveBoundingQuotes : Init_RemoveBoundingQuotes()
                Case ETransformType.ttRemoveControlCharacters : Init_RemoveControlCharacters()
                Case ETransformType.ttPositionIncrement : Init_PositionIncrement()
                Case ETransformType.ttPositionDecrement : Init_PositionDecrement()
                Case ETransformType.ttTextIfBlank : Init_TextIfBlank()
                Case ETransformType.ttRestore : Init_Restore()
                Case ETransformType.ttFormatDate : Init_FormatDate()
                Case ETransformType.ttAddValue : Init_AddValue()
                Case ETransformType.ttDateDifference : Init_DateDifference()
                Case ETransformType.ttInsertTodaysDate : Init_InsertTodaysDate()
                Case ETransformType.ttConvertFilesizeToMB : Init_ConvertFilesizeToMB()
                Case ETransformType.ttErrorHandler : Init_ErrorHandler()
            End Select
        End Set
    End Property
#End Region

#End Region

#Region "Methods - Set Action"
    ''' <summary>
    ''' Set_ methods are the coded way to build a step. They clear the parameters, write _ActionType
    ''' directly so no Init_ defaults are applied, and then store only the values they are given.
    ''' StripHTML takes no parameters.
    ''' </summary>
    Public Sub Set_StripHTML()
        ClearVariables()
        _ActionType = ETransformType.ttStripHTML
    End Sub
#End Region

#Region "Methods - Init to sensible defaults"
    ''' <summary>
    ''' Init_ methods run from the ActionType setter and give a step its default parameters.
    ''' StripHTML has none, so this only empties the collection.
    ''' </summary>
    Public Sub Init_StripHTML()
        ClearVariables()
    End Sub
#End Region


#Region "Methods - Actions"

#Region "Action : StripHTML"
    ''' <summary>
    ''' Each Perform_ routine shares this signature: the text, the cursor index into it, and the
    ''' clipboard, all ByRef so changes reach the caller and the next step. The result is True when
    ''' the step applied and False when it could not. On failure most routines leave the text and
    ''' cursor as they were, but FormatDate, DateDifference and AddValue empty the text.
    ''' </summary>
    Private Function Perform_StripHTML(ByRef strSource As String, ByRef intPos As Integer, ByRef strClipboard As String) As Boolean
        strSource = g_oStrings.StripHTMLTags(strSource)
        ' With the tags removed, old indexes no longer line up, so the cursor restarts at 0, as in
        ' the other steps that rebuild the whole text, such as Trim and Replace.
        intPos = 0
        Perform_StripHTML = True
    End Function
#End Region

#Region "Action : Replace"
    Public Sub Set_Replace(ByVal strFrom As String, ByVal strTo As String, ByVal intCount As Integer)
        ClearVariables()
        _ActionType = ETransformType.ttReplace
        Me("from") = strFrom
        Me("to") = strTo
    End Sub

    Public Sub Init_Replace()
        ClearVariables()
        Me("from") = ""
        Me("to") = ""
    End Sub

    ''' <summary>
    ''' Replaces each occurrence of from with to using String.Replace, which matches case exactly.
    ''' For example, a-b-c with from - and to + becomes a+b+c. An empty from skips the replacement
    ''' and keeps the cursor where it was, and the routine reports True on both paths.
    ''' </summary>
    Private Function Perform_Replace(ByRef strSource As String, ByRef intPos As Integer, ByRef strClipboard As String) As Boolean
        Dim strFrom As String
        Dim strTo As String

        strFrom = Me("from")
        strTo = Me("to")
        If strFrom <> "" Then
            strSource = strSource.Replace(strFrom, strTo)
            intPos = 0
        End If

        Perform_Replace = True
    End Function
#End Region

#Region "Action : PositionAt"
    ''' <summary>
    ''' A count of 1 is stored as an empty string and any other count as its digits. The Perform_
    ''' routines read it back through ConvInt with 1 as the second argument. The other count-taking
    ''' Set_ methods follow the same rule.
    ''' </summary>
    Public Sub Set_PositionAt(ByVal strText As String, ByVal intCount As Integer)
        ClearVariables()
        _ActionType = ETransformType.ttPositionAt
        Me("text") = strText
        If intCount = 1 Then
            Me("count") = ""
        Else
            Me("count") = intCount.ToString
        End If
    End Sub

    Public Sub Init_PositionAt()
        ClearVariables()
        Me("text") = ""
        Me("count") = ""
    End Sub

    ''' <summary>
    ''' Moves the cursor onto the start of the count-th match of text, searching forward from the
    ''' cursor. Example: a,b,c with cursor 0, text comma and count 2. IndexOf finds 1 and the count
    ''' drops to 1, so the cursor steps to 2. IndexOf then finds 3 and the count reaches 0, leaving
    ''' the cursor at 3. A match starting exactly at the cursor counts, so repeating a count-1
    ''' PositionAt does not move the cursor.
    ''' </summary>
    Private Function Perform_PositionAt(ByRef strSource As String, ByRef intPos As Integer, ByRef strClipboard As String) As Boolean
        Dim intCount As Integer
        Dim intCurrentPos As Integer
        Dim strText As String
        Dim strVar As String

        strText = Me("text")
        strVar = Me("count")
        intCount = ConvInt(strVar, 1)

        intCurrentPos = intPos

        ' With no search text, the cursor goes to the start of the string and the step succeeds.
        If strText = "" Then
            intPos = 0
        Else
            Do
                intPos = strSource.IndexOf(strText, intPos)
                intCount -= 1
                ' Stepping past the match keeps the next IndexOf from finding the same one again.
                ' The step is skipped on the last match so the cursor lands on it rather than
                ' after it. A count of 0 or less never reaches zero here, so the loop runs until
                ' no match is left and the step fails.
                If ((intPos <> -1) And (intCount <> 0)) Then intPos += strText.Length
            Loop Until ((intPos = -1) Or (intCount = 0))
        End If

        ' On failure the cursor returns to where it started, so a failed search leaves no partial
        ' move.
        If intPos = -1 Then
            intPos = intCurrentPos
            Return False
        Else
            Return True
        End If
    End Function
#End Region

#Region "Action : PositionAtReverse"
    Public Sub Set_PositionAtReverse(ByVal strText As String, ByVal intCount As Integer)
        ClearVariables()
        _ActionType = ETransformType.ttPositionAtReverse
        Me("text") = strText
        If intCount = 1 Then
            Me("count") = ""
        Else
            Me("count") = intCount.ToString
        End If
    End Sub

    Public Sub Init_PositionAtReverse()
        ClearVariables()
        Me("text") = ""
        Me("count") = ""
    End Sub

    ''' <summary>
    ''' Mirror of PositionAt that searches backward with LastIndexOf from the cursor and lands on
    ''' the first character of the count-th earlier match. Example: a,b,c with cursor 4, text comma
    ''' and count 2. LastIndexOf finds 3 and the cursor steps to 2, then LastIndexOf finds 1, so the
    ''' cursor ends at 1.
    ''' </summary>
    Private Function Perform_PositionAtReverse(ByRef strSource As String, ByRef intPos As Integer, ByRef strClipboard As String) As Boolean
        Dim intCount As Integer
        Dim intCurrentPos As Integer
        Dim strText As String
        Dim strVar As String

        strText = Me("text")
        strVar = Me("count")
        intCount = ConvInt(strVar, 1)

        intCurrentPos = intPos

        If strText = "" Then
            ' With no search text, the cursor goes to the end of the string.
            intPos = strSource.Length
        Else
            Do
                intPos = strSource.LastIndexOf(strText, intPos)
                intCount -= 1
                ' Stepping one back keeps the next search off the match just found. If that match
                ' was at index 0 and more remain to be found, the cursor becomes -1, which ends
                ' the loop as a failure.
                If ((intPos <> -1) And (intCount <> 0)) Then intPos -= 1
            Loop Until ((intPos = -1) Or (intCount = 0))
        End If

        If intPos = -1 Then
            intPos = intCurrentPos
            Return False
        Else
            Return True
        End If
    End Function
#End Region

#Region "Action : PositionAfter"
    Public Sub Set_PositionAfter(ByVal strText As String, ByVal intCount As Integer)
        ClearVariables()
        _ActionType = ETransformType.ttPositionAfter
        Me("text") = strText
        If intCount = 1 Then
            Me("count") = ""
        Else
            Me("count") = intCount.ToString
        End If
    End Sub

    Public Sub Init_PositionAfter()
        ClearVariables()
        Me("text") = ""
        Me("count") = ""
    End Sub

    ''' <summary>
    ''' Like PositionAt, but the cursor lands just past the count-th match. With a,b,c, cursor 0,
    ''' text comma and count 2, the matches at 1 and 3 give a final cursor of 4. Because the cursor
    ''' leaves the match, running the step again moves on to the next one.
    ''' </summary>
    Private Function Perform_PositionAfter(ByRef strSource As String, ByRef intPos As Integer, ByRef strClipboard As String) As Boolean
        Dim intCount As Integer
        Dim intCurrentPos As Integer
        Dim strText As String
        Dim strVar As String

        strText = Me("text")
        strVar = Me("count")
        intCount = ConvInt(strVar, 1)

        intCurrentPos = intPos

        If strText = "" Then
            intPos = 0
        Else
            Do
                intPos = strSource.IndexOf(strText, intPos)
                intCount -= 1
                ' Unlike PositionAt, each match including the last is stepped over. The intPos =
                ' -1 test below still catches a miss, because -1 is never adjusted here.
                If intPos <> -1 Then intPos += strText.Length
            Loop Until ((intPos = -1) Or (intCount = 0))
        End If

        If intPos = -1 Then
            intPos = intCurrentPos
            Return False
        Else
            Return True
        End If
    End Function
#End Region

#Region "Action : PositionAfterReverse"
    Public Sub Set_PositionAfterReverse(ByVal strText As String, ByVal intCount As Integer)
        ClearVariables()
        _ActionType = ETransformType.ttPositionAfterReverse
        Me("text") = strText
        If intCount = 1 Then
            Me("count") = ""
        Else
            Me("count") = intCount.ToString
        End If
    End Sub

    Public Sub Init_PositionAfterReverse()
        ClearVariables()
        Me("text") = ""
        Me("count") = ""
    End Sub

    ''' <summary>
    ''' Finds the count-th match backward exactly as PositionAtReverse does, then moves the cursor
    ''' past it. With a,b,c, cursor 4, text comma and count 2, the match lands at 1 and the cursor
    ''' ends at 2.
    ''' </summary>
    Private Function Perform_PositionAfterReverse(ByRef strSource As String, ByRef intPos As Integer, ByRef strClipboard As String) As Boolean
        Dim intCount As Integer
        Dim intCurrentPos As Integer
        Dim strText As String
        Dim strVar As String

        strText = Me("text")
        strVar = Me("count")
        intCount = ConvInt(strVar, 1)

        intCurrentPos = intPos

        If strText = "" Then
            intPos = strSource.Length
        Else
            Do
                intPos = strSource.LastIndexOf(strText, intPos)
                intCount -= 1
                If ((intPos <> -1) And (intCount <> 0)) Then intPos -= 1
            Loop Until ((intPos = -1) Or (intCount = 0))
            ' The length is added only after the loop, so the intermediate searches run backward
            ' from a match's start, not its end.
            If intPos <> -1 Then intPos += strText.Length
        End If

        If intPos = -1 Then
            intPos = intCurrentPos
            Perform_PositionAfterReverse = False
        Else
            Perform_PositionAfterReverse = True
        End If
    End Function
#End Region

#Region "Action : Cut"
    Public Sub Set_Cut(ByVal strText As String, ByVal intCount As Integer)
        ClearVariables()
        _ActionType = ETransformType.ttCut
        If intCount = 1 Then
            Me("count") = ""
        Else
            Me("count") = intCount.ToString
        End If
    End Sub

    Public Sub Init_Cut()
        ClearVariables()
        Me("count") = ""
    End Sub

    ''' <summary>
    ''' Moves count characters starting at the cursor into the clipboard, replacing its old
    ''' contents, and deletes them from the text. The cursor keeps its index, which now points at
    ''' the character after the cut. Example: abcdef with cursor 2 and count 3 gives clipboard cde,
    ''' text abf and cursor 2.
    ''' </summary>
    Private Function Perform_Cut(ByRef strSource As String, ByRef intPos As Integer, ByRef strClipboard As String) As Boolean
        Dim intCount As Integer
        Dim strVar As String

        strVar = Me("count")
        intCount = ConvInt(strVar, 1)

        ' The step fails, changing nothing, when fewer than count characters remain after the
        ' cursor. For a 6-character text, 2 + 3 passes but 4 + 3 does not.
        If ((intPos + intCount) > strSource.Length) Then
            Perform_Cut = False
        Else
            strClipboard = strSource.Substring(intPos, intCount)
            strSource = strSource.Remove(intPos, intCount)
            Perform_Cut = True
        End If
    End Function
#End Region

#Region "Action : CutReverse"
    Public Sub Set_CutReverse(ByVal strText As String, ByVal intCount As Integer)
        ClearVariables()
        _ActionType = ETransformType.ttCutReverse
        If intCount = 1 Then
            Me("count") = ""
        Else
            Me("count") = intCount.ToString
        End If
    End Sub

    Public Sub Init_CutReverse()
        ClearVariables()
        Me("count") = ""
    End Sub

    ''' <summary>
    ''' Takes the count characters just before the cursor, and the cursor moves back by count so it
    ''' stays on the same following character. Example: abcdef with cursor 4 and count 3 gives
    ''' clipboard bcd, text aef and cursor 1.
    ''' </summary>
    Private Function Perform_CutReverse(ByRef strSource As String, ByRef intPos As Integer, ByRef strClipboard As String) As Boolean
        Dim intCount As Integer
        Dim strVar As String

        strVar = Me("count")
        intCount = ConvInt(strVar, 1)

        ' Fails without changes when fewer than count characters lie before the cursor.
        If intCount > intPos Then
            Perform_CutReverse = False
        Else
            strClipboard = strSource.Substring(intPos - intCount, intCount)
            strSource = strSource.Remove(intPos - intCount, intCount)
            intPos -= intCount
            Perform_CutReverse = True
        End If
    End Function
#End Region

#Region "Action : CutTo"
    Public Sub Set_CutTo(ByVal strText As String)
        ClearVariables()
        _ActionType = ETransformType.ttCutTo
        Me("text") = strText
    End Sub

    Public Sub Init_CutTo()
        ClearVariables()
        Me("text") = ""
    End Sub

    ''' <summary>
    ''' Cuts from the cursor up to, but not including, the next match of text, or to the end of the
    ''' string when text is empty. Example: key=value;rest with cursor 4 and text ; finds 9, so
    ''' value goes to the clipboard. The text becomes key=;rest and the cursor stays at 4.
    ''' </summary>
    Private Function Perform_CutTo(ByRef strSource As String, ByRef intPos As Integer, ByRef strClipboard As String) As Boolean
        Dim intPos2 As Integer
        Dim strText As String

        strText = Me("text")
        If strText = "" Then
            intPos2 = strSource.Length
        Else
            ' A match right at the cursor gives a zero-length cut, which still succeeds and leaves
            ' the clipboard empty.
            intPos2 = strSource.IndexOf(strText, intPos)
        End If
        If intPos2 = -1 Then
            Perform_CutTo = False
        Else
            strClipboard = strSource.Substring(intPos, intPos2 - intPos)
            strSource = strSource.Remove(intPos, intPos2 - intPos)

            Perform_CutTo = True
        End If
    End Function
#End Region

#Region "Action : CutToReverse"
    Public Sub Set_CutToReverse(ByVal strText As String)
        ClearVariables()
        _ActionType = ETransformType.ttCutToReverse
        Me("text") = strText
    End Sub

    Public Sub Init_CutToReverse()
        ClearVariables()
        Me("text") = ""
    End Sub

    ''' <summary>
    ''' Cuts from the nearest match found backward from the cursor up to the cursor, and unlike
    ''' CutTo the match itself is part of the cut. Example: key=value with cursor 7 and text = finds
    ''' 3, so =val goes to the clipboard, the text becomes keyue and the cursor moves to 3. An empty
    ''' text cuts everything before the cursor.
    ''' </summary>
    Private Function Perform_CutToReverse(ByRef strSource As String, ByRef intPos As Integer, ByRef strClipboard As String) As Boolean
        Dim intPos2 As Integer
        Dim strText As String

        strText = Me("text")
        If strText = "" Then
            intPos2 = 0
        Else
            intPos2 = strSource.LastIndexOf(strText, intPos)
        End If
        If intPos2 = -1 Then
            Perform_CutToReverse = False
        Else
            strClipboard = strSource.Substring(intPos2, intPos - intPos2)
            strSource = strSource.Remove(intPos2, intPos - intPos2)
            intPos = intPos2
            Perform_CutToReverse = True
        End If
    End Function
#End Region

#Region "Action : Copy"
    Public Sub Set_Copy(ByVal strText As String, ByVal intCount As Integer)
        ClearVariables()
        _ActionType = ETransformType.ttCopy
        If intCount = 1 Then
            Me("count") = ""
        Else
            Me("count") = intCount.ToString
        End If
    End Sub

    Public Sub Init_Copy()
        ClearVariables()
        Me("count") = ""
    End Sub

    ''' <summary>
    ''' Copies count characters from the cursor into the clipboard, with the same bounds rule as
    ''' Cut. The text and cursor are unchanged.
    ''' </summary>
    Private Function Perform_Copy(ByRef strSource As String, ByRef intPos As Integer, ByRef strClipboard As String) As Boolean
        Dim intCount As Integer
        Dim strVar As String

        strVar = Me("count")
        intCount = ConvInt(strVar, 1)

        If ((intPos + intCount) > strSource.Length) Then
            Perform_Copy = False
        Else
            strClipboard = strSource.Substring(intPos, intCount)
            Perform_Copy = True
        End If
    End Function
#End Region

#Region "Action : CopyReverse"
    Public Sub Set_CopyReverse(ByVal strText As String, ByVal intCount As Integer)
        ClearVariables()
        _ActionType = ETransformType.ttCopyReverse
        If intCount = 1 Then
            Me("count") = ""
        Else
            Me("count") = intCount.ToString
        End If
    End Sub

    Public Sub Init_CopyReverse()
        ClearVariables()
        Me("count") = ""
    End Sub

    ''' <summary>
    ''' Copies the count characters before the cursor, with CutReverse's bounds rule, and leaves the
    ''' text and cursor alone. With abcdef, cursor 4 and count 3, the clipboard becomes bcd.
    ''' </summary>
    Private Function Perform_CopyReverse(ByRef strSource As String, ByRef intPos As Integer, ByRef strClipboard As String) As Boolean
        Dim intCount As Integer
        Dim strVar As String

        strVar = Me("count")
        intCount = ConvInt(strVar, 1)

        If intCount > intPos Then
            Perform_CopyReverse = False
        Else
            strClipboard = strSource.Substring(intPos - intCount, intCount)
            Perform_CopyReverse = True
        End If
    End Function
#End Region

#Region "Action : CopyTo"
    Public Sub Set_CopyTo(ByVal strText As String)
        ClearVariables()
        _ActionType = ETransformType.ttCopyTo
        Me("text") = strText
    End Sub

    Public Sub Init_CopyTo()
        ClearVariables()
        Me("text") = ""
    End Sub

    ''' <summary>
    ''' Copies from the cursor up to the next match of text, excluding the match, or to the end for
    ''' an empty text. The text and cursor stay as they are.
    ''' </summary>
    Private Function Perform_CopyTo(ByRef strSource As String, ByRef intPos As Integer, ByRef strClipboard As String) As Boolean
        Dim intPos2 As Integer
        Dim strText As String

        strText = Me("text")
        If strText = "" Then
            intPos2 = strSource.Length
        Else
            intPos2 = strSource.IndexOf(strText, intPos)
        End If
        If intPos2 = -1 Then
            Perform_CopyTo = False
        Else
            strClipboard = strSource.Substring(intPos, intPos2 - intPos)
            Perform_CopyTo = True
        End If
    End Function
#End Region

#Region "Action : CopyToReverse"
    Public Sub Set_CopyToReverse(ByVal strText As String)
        ClearVariables()
        _ActionType = ETransformType.ttCopyToReverse
        Me("text") = strText
    End Sub

    Public Sub Init_CopyToReverse()
        ClearVariables()
        Me("text") = ""
    End Sub

    ''' <summary>
    ''' Copies from the nearest match at or before the cursor, match included, up to the cursor, or
    ''' from the start for an empty text. The text and cursor stay as they are.
    ''' </summary>
    Private Function Perform_CopyToReverse(ByRef strSource As String, ByRef intPos As Integer, ByRef strClipboard As String) As Boolean
        Dim intPos2 As Integer
        Dim strText As String

        strText = Me("text")
        If strText = "" Then
            intPos2 = 0
        Else
            intPos2 = strSource.LastIndexOf(strText, intPos)
        End If
        If intPos2 = -1 Then
            Perform_CopyToReverse = False
        Else
            strClipboard = strSource.Substring(intPos2, intPos - intPos2)
            Perform_CopyToReverse = True
        End If
    End Function
#End Region

#Region "Action : Paste"
    Public Sub Set_Paste(ByVal strText As String)
        ClearVariables()
        _ActionType = ETransformType.ttPaste
    End Sub

    Public Sub Init_Paste()
        ClearVariables()
    End Sub

    ''' <summary>
    ''' Inserts the clipboard at the cursor and moves the cursor past it, so a Copy or Cut in an
    ''' earlier step, followed by moves and then Paste, duplicates or relocates text. Example: abf
    ''' with clipboard cde and cursor 3 becomes abfcde with cursor 6.
    ''' </summary>
    Private Function Perform_Paste(ByRef strSource As String, ByRef intPos As Integer, ByRef strClipboard As String) As Boolean
        strSource = strSource.Insert(intPos, strClipboard)
        intPos += strClipboard.Length
        Perform_Paste = True
    End Function
#End Region

#Region "Action : Insert"
    Public Sub Set_Insert(ByVal strText As String)
        ClearVariables()
        _ActionType = ETransformType.ttInsert
        Me("text") = strText
    End Sub

    Public Sub Init_Insert()
        ClearVariables()
        Me("text") = ""
    End Sub

    ''' <summary>
    ''' Inserts the stored text at the cursor and leaves the cursor just after it, so consecutive
    ''' Insert steps build up in order. The clipboard is not touched.
    ''' </summary>
    Private Function Perform_Insert(ByRef strSource As String, ByRef intPos As Integer, ByRef strClipboard As String) As Boolean
        Dim strText As String

        strText = Me("text")
        strSource = strSource.Insert(intPos, strText)
        intPos += strText.Length
        Perform_Insert = True
    End Function
#End Region

#Region "Action : TextTo"
    Public Sub Set_TextTo(ByVal strText As String)
        ClearVariables()
        _ActionType = ETransformType.ttTextTo
        Me("text") = strText
    End Sub

    Public Sub Init_TextTo()
        ClearVariables()
        Me("text") = ""
    End Sub

    Private Function Perform_TextTo(ByRef strSource As String, ByRef intPos As Integer, ByRef strClipboard As String) As Boolean
        Dim intPos2 As Integer
        Dim strText As String

        strText = Me("text")
        ' An empty text runs to the end, as in CopyTo, CutTo and TextBetween.
        intPos2 = strSource.IndexOf(strText, intPos)
        If strText = "" Then intPos2 = strSource.Length
        If intPos2 = -1 Then
            Perform_TextTo = False
        Else
            ' Only the span from the cursor up to the match survives. For example, abc;def with
            ' cursor 1 and text ; finds 3 and leaves bc. Text before the cursor is discarded as
            ' well, which is why the cursor resets.
            strSource = strSource.Substring(intPos, intPos2 - intPos)
            intPos = 0
            Perform_TextTo = True
        End If
    End Function
#End Region

#Region "Action : TextToReverse"
    Public Sub Set_TextToReverse(ByVal strText As String)
        ClearVariables()
        _ActionType = ETransformType.ttTextToReverse
        Me("text") = strText
    End Sub

    Public Sub Init_TextToReverse()
        ClearVariables()
        Me("text") = ""
    End Sub

    ''' <summary>
    ''' TextTo in the other direction. The kept span replaces the whole text and the cursor returns
    ''' to 0 within it, while a failure leaves both unchanged.
    ''' </summary>
    Private Function Perform_TextToReverse(ByRef strSource As String, ByRef intPos As Integer, ByRef strClipboard As String) As Boolean
        Dim intPos2 As Integer
        Dim strText As String

        strText = Me("text")
        ' The kept span starts just after the match and ends just before the cursor. For "a|bc"
        ' with the cursor at 4 and text "|", the result is "bc". An empty text keeps from the start.
        ' With the cursor at 0 there is nothing before it to find.
        If intPos > 0 Then intPos2 = strSource.LastIndexOf(strText, intPos - 1) Else intPos2 = -1
        If strText = "" Then intPos2 = 0
        If intPos2 = -1 Then
            Perform_TextToReverse = False
        Else
            strSource = strSource.Substring(intPos2 + strText.Length, intPos - intPos2 - strText.Length)
            intPos = 0
            Perform_TextToReverse = True
        End If
    End Function
#End Region

#Region "Action : TextBetween"
    Public Sub Set_TextBetween(ByVal strFrom As String, ByVal strTo As String)
        ClearVariables()
        _ActionType = ETransformType.ttTextBetween
        Me("from") = strFrom
        Me("to") = strTo
    End Sub

    Public Sub Init_TextBetween()
        ClearVariables()
        Me("from") = ""
        Me("to") = ""
    End Sub

    ''' <summary>
    ''' Keeps only the text between the first from at or after the cursor and the next to after it,
    ''' with both markers excluded. Example: &lt;b&gt;x&lt;/b&gt; with cursor 0, from &lt;b&gt; and
    ''' to &lt;/b&gt; gives x. An empty from starts at the cursor, an empty to runs to the end, and
    ''' a missing marker fails without changes.
    ''' </summary>
    Private Function Perform_TextBetween(ByRef strSource As String, ByRef intPos As Integer, ByRef strClipboard As String) As Boolean
        Dim intPos2 As Integer
        Dim intPos3 As Integer
        Dim strFrom As String
        Dim strTo As String

        strFrom = Me("from")
        strTo = Me("to")
        If strFrom = "" Then
            intPos2 = intPos
            strFrom = ""
        Else
            intPos2 = strSource.IndexOf(strFrom, intPos)
        End If
        If intPos2 = -1 Then
            Perform_TextBetween = False
        Else
            ' Skipping the marker's length makes the kept text start after from, and makes the
            ' search for to begin past it, so from and to may be the same text.
            intPos2 += strFrom.Length
            If strTo = "" Then
                intPos3 = strSource.Length
            Else
                intPos3 = strSource.IndexOf(strTo, intPos2)
            End If
            If intPos3 = -1 Then
                Perform_TextBetween = False
            Else
                ' The result replaces the whole text, so the cursor restarts at 0.
                strSource = strSource.Substring(intPos2, intPos3 - intPos2)
                intPos = 0
                Perform_TextBetween = True
            End If
        End If
    End Function
#End Region

#Region "Action : Trim"
    Public Sub Set_Trim()
        ClearVariables()
        _ActionType = ETransformType.ttTrim
    End Sub

    Public Sub Init_Trim()
        ClearVariables()
    End Sub

    ''' <summary>
    ''' Removes leading and trailing white space with String.Trim. The cursor is reset because its
    ''' old index may now point elsewhere.
    ''' </summary>
    Private Function Perform_Trim(ByRef strSource As String, ByRef intPos As Integer, ByRef strClipboard As String) As Boolean
        strSource = strSource.Trim()
        intPos = 0
        Perform_Trim = True
    End Function
#End Region

#Region "Action : RemoveBoundingQuotes"
    Public Sub Set_RemoveBoundingQuotes()
        ClearVariables()
        _ActionType = ETransformType.ttRemoveBoundingQuotes
    End Sub

    Public Sub Init_RemoveBoundingQuotes()
        ClearVariables()
    End Sub

    Private Function Perform_RemoveBoundingQuotes(ByRef strSource As String, ByRef intPos As Integer, ByRef strClipboard As String) As Boolean
        ' The quotes are removed only when both ends carry one. The cursor moves back one to
        ' follow the removed leading quote, staying within the shortened text.
        If strSource.StartsWith("""") And strSource.EndsWith("""") Then
            strSource = strSource.Substring(1, strSource.Length - 2)
            ' Example: "abc" with its quotes and the cursor at 5 becomes abc. The cursor value 5 -
            ' 1 = 4 is then clamped to the new length 3.
            intPos = Math.Max(0, Math.Min(intPos - 1, strSource.Length))
        End If
        Perform_RemoveBoundingQuotes = True
    End Function
#End Region

#Region "Action : RemoveControlCharacters"
    Public Sub Set_RemoveControlCharacters()
        ClearVariables()
        _ActionType = ETransformType.ttRemoveControlCharacters
    End Sub

    Public Sub Init_RemoveControlCharacters()
        ClearVariables()
    End Sub

    ''' <summary>
    ''' Rebuilds the text from the characters whose Asc value is 32 or more. This drops tabs,
    ''' carriage returns, line feeds and the other codes below the space. The cursor resets because
    ''' indexes shift.
    ''' </summary>
    Private Function Perform_RemoveControlCharacters(ByRef strSource As String, ByRef intPos As Integer, ByRef strClipboard As String) As Boolean
        Dim strResult As String
        Dim ch As Char
        Dim chEnum As CharEnumerator

        strResult = ""
        chEnum = strSource.GetEnumerator
        While chEnum.MoveNext
            ch = chEnum.Current
            If Asc(ch) >= 32 Then strResult += ch
        End While
        strSource = strResult

        intPos = 0
        Perform_RemoveControlCharacters = True
    End Function
#End Region

#Region "Action : PositionIncrement"
    Public Sub Set_PositionIncrement(ByVal intCount As Integer)
        ClearVariables()
        _ActionType = ETransformType.ttPositionIncrement
        If intCount = 1 Then
            Me("count") = ""
        Else
            Me("count") = intCount.ToString
        End If
    End Sub

    Public Sub Init_PositionIncrement()
        ClearVariables()
        Me("count") = ""
    End Sub

    ''' <summary>
    ''' Moves the cursor count places forward when that stays within the text, where a position
    ''' equal to the length is allowed. With abc and cursor 1, count 2 gives 3, while count 3 fails
    ''' and the cursor stays at 1.
    ''' </summary>
    Private Function Perform_PositionIncrement(ByRef strSource As String, ByRef intPos As Integer, ByRef strClipboard As String) As Boolean
        Dim intCount As Integer
        Dim strVar As String

        strVar = Me("count")
        intCount = ConvInt(strVar, 1)

        If (intPos + intCount) <= strSource.Length Then
            intPos += intCount
            Perform_PositionIncrement = True
        Else
            Perform_PositionIncrement = False
        End If
    End Function
#End Region

#Region "Action : PositionDecrement"
    Public Sub Set_PositionDecrement(ByVal intCount As Integer)
        ClearVariables()
        _ActionType = ETransformType.ttPositionDecrement
        If intCount = 1 Then
            Me("count") = ""
        Else
            Me("count") = intCount.ToString
        End If
    End Sub

    Public Sub Init_PositionDecrement()
        ClearVariables()
        Me("count") = ""
    End Sub

    ''' <summary>
    ''' Moves the cursor count places back, failing without a move if that would go below 0. With
    ''' cursor 2, count 2 gives 0 and count 3 fails.
    ''' </summary>
    Private Function Perform_PositionDecrement(ByRef strSource As String, ByRef intPos As Integer, ByRef strClipboard As String) As Boolean
        Dim intCount As Integer
        Dim strVar As String

        strVar = Me("count")
        intCount = ConvInt(strVar, 1)

        If (intPos - intCount) >= 0 Then
            intPos -= intCount
            Perform_PositionDecrement = True
        Else
            Perform_PositionDecrement = False
        End If
    End Function
#End Region

#Region "Action : TextIfBlank"
    Public Sub Set_TextIfBlank(ByVal strText As String)
        ClearVariables()
        _ActionType = ETransformType.ttTextIfBlank
        Me("text") = strText
    End Sub

    Public Sub Init_TextIfBlank()
        ClearVariables()
        Me("text") = ""
    End Sub

    ''' <summary>
    ''' Supplies a fallback: only an empty text is replaced by the stored text, with the cursor set
    ''' to 0, and any other text passes through untouched. The step reports True either way.
    ''' </summary>
    Private Function Perform_TextIfBlank(ByRef strSource As String, ByRef intPos As Integer, ByRef strClipboard As String) As Boolean
        Dim strText As String
        strText = Me("text")
        If strSource = "" Then
            strSource = strText
            intPos = 0
        End If
        Perform_TextIfBlank = True
    End Function
#End Region

#Region "Action : ErrorHandler"
    ''' <summary>
    ''' This type takes no parameters, and Perform returns True for it without touching the text,
    ''' cursor or clipboard.
    ''' </summary>
    Public Sub Set_ErrorHandler()
        ClearVariables()
        _ActionType = ETransformType.ttErrorHandler
    End Sub

    Public Sub Init_ErrorHandler()
        ClearVariables()
    End Sub
#End Region

#Region "Action : RestoreDefault"
    ''' <summary>
    ''' Like ErrorHandler, this type has no parameters, and Perform only returns True for it.
    ''' </summary>
    Public Sub Set_Restore()
        ClearVariables()
        _ActionType = ETransformType.ttRestore
    End Sub

    Public Sub Init_Restore()
        ClearVariables()
    End Sub
#End Region

#Region "Action : FormatDate"
    Public Sub Set_FormatDate(ByVal strMask As String)
        ClearVariables()
        _ActionType = ETransformType.ttFormatDate
        Me("mask") = strMask
    End Sub

    Public Sub Init_FormatDate()
        ClearVariables()
        Me("mask") = ""
    End Sub

    ''' <summary>
    ''' Parses the text as a date and writes it back in the current culture's default format. With
    ''' an empty mask the current culture's rules parse it; otherwise the text must match the mask
    ''' exactly.
    ''' </summary>
    Private Function Perform_FormatDate(ByRef strSource As String, ByRef intPos As Integer, ByRef strClipboard As String) As Boolean
        Dim dDate As Date
        Dim strMask As String

        strMask = Me("mask")
        Try
            If strMask = "" Then
                dDate = Date.Parse(strSource)
            Else
                Dim oCultureInfo As Globalization.CultureInfo
                ' An empty culture name gives the invariant culture. Setting its short date
                ' pattern to the mask makes the standard format d in ParseExact mean exactly the
                ' mask.
                oCultureInfo = New Globalization.CultureInfo("", True)
                oCultureInfo.DateTimeFormat.ShortDatePattern = strMask
                ' NoCurrentDateDefault makes a text that holds only a time fall on the first day
                ' of year 1 rather than on today.
                dDate = Date.ParseExact(strSource, "d", oCultureInfo, Globalization.DateTimeStyles.NoCurrentDateDefault)
            End If

            ' A parsed date more than two days after today is moved back a year. So a mask with
            ' day and month but no year, which the parser places in the current year, reads as
            ' last year's date when that day is still ahead.
            If dDate > Today.AddDays(2) Then dDate = dDate.AddYears(-1)
            strSource = dDate.ToString
            intPos = 0
            Perform_FormatDate = True
        Catch ex As Exception
            ' A parse failure empties the text as well as returning False, and the cursor is left
            ' as it was.
            strSource = ""
            Perform_FormatDate = False
        End Try
    End Function
#End Region

#Region "Action : DateDifference"
    Public Sub Set_DateDifference()
        ClearVariables()
        _ActionType = ETransformType.ttDateDifference
    End Sub

    Public Sub Init_DateDifference()
        ClearVariables()
    End Sub

    ''' <summary>
    ''' Turns an age such as 2w3d into the point in time that long before now, reading from the
    ''' start of the text whatever the cursor. The units are looked for in the order w, d, h, m, and
    ''' each number is the text since the previous unit. For 2w3d, w at 1 gives 2 weeks and then d
    ''' at 3 gives 3 days, so the result is 17 days ago.
    ''' </summary>
    Private Function Perform_DateDifference(ByRef strSource As String, ByRef intPos As Integer, ByRef strClipboard As String) As Boolean
        Dim dDate As Date
        Dim bDoneHour As Boolean
        Dim intPosW As Integer
        Dim intPos2 As Integer

        dDate = Now
        Try
            ' The seconds field of the base time is zeroed before any unit is applied.
            dDate = dDate.AddSeconds(-dDate.Second)
            intPos2 = 0
            intPosW = strSource.IndexOf("w", intPos2)
            If intPosW <> -1 Then
                ' Negating the substring makes VB convert it to a number first, so fractional
                ' values such as 1.5 work. A non-numeric piece throws and is caught below, which
                ' empties the text.
                dDate = dDate.AddDays(7 * (-strSource.Substring(intPos2, intPosW - intPos2)))
                intPos2 = intPosW + 1
            End If
            intPosW = strSource.IndexOf("d", intPos2)
            If intPosW <> -1 Then
                dDate = dDate.AddDays(-strSource.Substring(intPos2, intPosW - intPos2))
                intPos2 = intPosW + 1
            End If
            intPosW = strSource.IndexOf("h", intPos2)
            If intPosW <> -1 Then
                dDate = dDate.AddHours(-strSource.Substring(intPos2, intPosW - intPos2))
                intPos2 = intPosW + 1
                ' Records that an hour count was given, so the missing-minutes branch below keeps
                ' the current minute. For example, 2h at 14:37:12 gives 12:37:00.
                bDoneHour = True
            Else
                bDoneHour = False
            End If
            intPosW = strSource.IndexOf("m", intPos2)
            If intPosW <> -1 Then
                dDate = dDate.AddMinutes(-strSource.Substring(intPos2, intPosW - intPos2))
                intPos2 = intPosW + 1
            Else
                ' With neither hours nor minutes given, the hour and minutes are zeroed, so "3d" at
                ' 14:37:12 gives midnight three days back. "1h30m" at 14:37:12 gives 13:07:00.
                If Not bDoneHour Then dDate = dDate.AddHours(-dDate.Hour).AddMinutes(-dDate.Minute)
            End If

            ' The result replaces the whole text in the current culture's default date and time
            ' format, and the cursor resets.
            strSource = dDate.ToString
            intPos = 0
            Perform_DateDifference = True
        Catch ex As Exception
            strSource = ""
            Perform_DateDifference = False
        End Try
    End Function
#End Region

#Region "Action : InsertTodaysDate"
    Public Sub Set_InsertTodaysDate()
        ClearVariables()
        _ActionType = ETransformType.ttInsertTodaysDate
    End Sub

    Public Sub Init_InsertTodaysDate()
        ClearVariables()
    End Sub

    ''' <summary>
    ''' Inserts today's date at midnight, formatted by Date.ToString in the current culture, at the
    ''' cursor and moves the cursor past it. An insert at an index outside the text throws and is
    ''' reported as False with nothing changed.
    ''' </summary>
    Private Function Perform_InsertTodaysDate(ByRef strSource As String, ByRef intPos As Integer, ByRef strClipboard As String) As Boolean
        Dim strDate As String

        strDate = Today.ToString
        Try
            strSource = strSource.Insert(intPos, strDate)
            intPos += strDate.Length
            Perform_InsertTodaysDate = True
        Catch
            Perform_InsertTodaysDate = False
        End Try
    End Function
#End Region

#Region "Action : ConvertFilesizeToMB"
    Public Sub Set_ConvertFilesizeToMB()
        ClearVariables()
        _ActionType = ETransformType.ttConvertFilesizeToMB
    End Sub

    Public Sub Init_ConvertFilesizeToMB()
        ClearVariables()
    End Sub

    ''' <summary>
    ''' Converts a size such as 1.5 GB or 500 KB to a plain number of megabytes, using factors of
    ''' 1000, so 1.5 GB gives 1500 and 500 KB gives 0.5. A text with no unit is taken as megabytes
    ''' already.
    ''' </summary>
    Private Function Perform_ConvertFilesizeToMB(ByRef strSource As String, ByRef intPos As Integer, ByRef strClipboard As String) As Boolean
        Dim dSize As Double

        Try
            If strSource.EndsWith("GB") Then
                dSize = CDbl(strSource.Substring(0, strSource.Length - 2).Trim) * 1000
            ElseIf strSource.EndsWith("MB") Then
                dSize = CDbl(strSource.Substring(0, strSource.Length - 2).Trim)
            ElseIf strSource.EndsWith("KB") Then
                dSize = CDbl(strSource.Substring(0, strSource.Length - 2).Trim) / 1000
            Else
                ' Suffixes are matched in upper case only, so any other text must convert whole
                ' with CDbl, which follows the current culture. A failure leaves the text
                ' unchanged and returns False.
                dSize = CDbl(strSource)
            End If
            ' The whole text is replaced, so the cursor goes back to 0.
            strSource = dSize.ToString
            intPos = 0
            Perform_ConvertFilesizeToMB = True
        Catch
            Perform_ConvertFilesizeToMB = False
        End Try
    End Function
#End Region

#Region "Action : AddValue"
    Public Sub Set_AddValue(ByVal intValue As Integer)
        ClearVariables()
        _ActionType = ETransformType.ttAddValue
        Me("value") = CStr(intValue)
    End Sub

    Public Sub Init_AddValue()
        ClearVariables()
        Me("value") = "0"
    End Sub

    ''' <summary>
    ''' Treats the text as an integer and adds the stored value, so 41 with value 1 gives 42 and
    ''' value -5 turns 10 into 5. The stored value comes from Set_AddValue, or is the default 0 from
    ''' Init_AddValue.
    ''' </summary>
    Private Function Perform_AddValue(ByRef strSource As String, ByRef intPos As Integer, ByRef strClipboard As String) As Boolean
        Dim strValue As String

        strValue = Me("value")
        Try
            strSource = (CInt(strSource) + CInt(strValue)).ToString()
            intPos = 0
            Perform_AddValue = True
        Catch
            ' When either text fails CInt, the text is emptied. The function's result is not
            ' assigned on this path, so it returns False.
            strSource = ""
        End Try
    End Function
#End Region

#Region "Action : Perform"
    ''' <summary>
    ''' Runs the current step on the caller's text, cursor and clipboard, passing all three on by
    ''' reference. Restore and ErrorHandler change nothing and report True. A type with no case here
    ''' leaves the result at False.
    ''' </summary>
    Public Function Perform(ByRef strText As String, ByRef intPos As Integer, ByRef strClipboard As String) As Boolean
        Select Case _ActionType
            Case ETransformType.ttStripHTML : Perform = Perform_StripHTML(strText, intPos, strClipboard)
            Case ETransformType.ttReplace : Perform = Perform_Replace(strText, intPos, strClipboard)
            Case ETransformType.ttPositionAt : Perform = Perform_PositionAt(strText, intPos, strClipboard)
            Case ETransformType.ttPositionAtReverse : Perform = Perform_PositionAtReverse(strText, intPos, strClipboard)
            Case ETransformType.ttPositionAfter : Perform = Perform_PositionAfter(strText, intPos, strClipboard)
            Case ETransformType.ttPositionAfterReverse : Perform = Perform_PositionAfterReverse(strText, intPos, strClipboard)
            Case ETransformType.ttCutTo : Perform = Perform_CutTo(strText, intPos, strClipboard)
            Case ETransformType.ttCutToReverse : Perform = Perform_CutToReverse(strText, intPos, strClipboard)
            Case ETransformType.ttCut : Perform = Perform_Cut(strText, intPos, strClipboard)
            Case ETransformType.ttCutReverse : Perform = Perform_CutReverse(strText, intPos, strClipboard)
            Case ETransformType.ttCopyTo : Perform = Perform_CopyTo(strText, intPos, strClipboard)
            Case ETransformType.ttCopyToReverse : Perform = Perform_CopyToReverse(strText, intPos, strClipboard)
            Case ETransformType.ttCopy : Perform = Perform_Copy(strText, intPos, strClipboard)
            Case ETransformType.ttCopyReverse : Perform = Perform_CopyReverse(strText, intPos, strClipboard)
            Case ETransformType.ttPaste : Perform = Perform_Paste(strText, intPos, strClipboard)
            Case ETransformType.ttInsert : Perform = Perform_Insert(strText, intPos, strClipboard)
            Case ETransformType.ttTextTo : Perform = Perform_TextTo(strText, intPos, strClipboard)
            Case ETransformType.ttTextToReverse : Perform = Perform_TextToReverse(strText, intPos, strClipboard)
            Case ETransformType.ttTextBetween : Perform = Perform_TextBetween(strText, intPos, strClipboard)
            Case ETransformType.ttTrim : Perform = Perform_Trim(strText, intPos, strClipboard)
            Case ETransformType.ttRemoveBoundingQuotes : Perform = Perform_RemoveBoundingQuotes(strText, intPos, strClipboard)
            Case ETransformType.ttRemoveControlCharacters : Perform = Perform_RemoveControlCharacters(strText, intPos, strClipboard)
            Case ETransformType.ttPositionIncrement : Perform = Perform_PositionIncrement(strText, intPos, strClipboard)
            Case ETransformType.ttPositionDecrement : Perform = Perform_PositionDecrement(strText, intPos, strClipboard)
            Case ETransformType.ttTextIfBlank : Perform = Perform_TextIfBlank(strText, intPos, strClipboard)
            Case ETransformType.ttFormatDate : Perform = Perform_FormatDate(strText, intPos, strClipboard)
            Case ETransformType.ttDateDifference : Perform = Perform_DateDifference(strText, intPos, strClipboard)
            Case ETransformType.ttInsertTodaysDate : Perform = Perform_InsertTodaysDate(strText, intPos, strClipboard)
            Case ETransformType.ttConvertFilesizeToMB : Perform = Perform_ConvertFilesizeToMB(strText, intPos, strClipboard)
            Case ETransformType.ttAddValue : Perform = Perform_AddValue(strText, intPos, strClipboard)
            Case ETransformType.ttRestore : Return True
            Case ETransformType.ttErrorHandler : Return True
        End Select
    End Function
#End Region

#End Region

#Region "Methods - Collection"
    ''' <summary>
    ''' Replacing the collection, rather than clearing it, is also what first creates it, and
    ''' NumVariables and the indexers need it to exist.
    ''' </summary>
    Public Sub ClearVariables()
        _Variables = New Specialized.NameValueCollection
    End Sub

    Public ReadOnly Property NumVariables() As Integer
        Get
            NumVariables = _Variables.Count
        End Get
    End Property

    ''' <summary>
    ''' Index-based access in insertion order, used by Save. The setter goes through the key at that
    ''' index, so it writes the same entry the string indexer would.
    ''' </summary>
    Default Public Property Variable(ByVal intIndex As Integer) As String
        Get
            Variable = _Variables.Item(intIndex)
        End Get
        Set(ByVal Value As String)
            _Variables.Item(VariableName(intIndex)) = value
        End Set
    End Property

    ''' <summary>
    ''' The indexer behind the Me("name") calls in this class. Reading a name that was never set
    ''' returns Nothing, which VB compares equal to an empty string in the checks above. Writing
    ''' replaces any value already held under that name.
    ''' </summary>
    Default Public Property Variable(ByVal strName As String) As String
        Get
            Variable = _Variables.Item(strName)
        End Get
        Set(ByVal Value As String)
            _Variables.Item(strName) = value
        End Set
    End Property

    ''' <summary>
    ''' The key at a position, paired with Variable(intIndex) when Save walks the collection.
    ''' </summary>
    Public ReadOnly Property VariableName(ByVal intIndex As Integer) As String
        Get
            VariableName = _Variables.GetKey(intIndex)
        End Get
    End Property

    ''' <summary>
    ''' Numeric values of the step types. Within this class, Save and Load store a step by its Name
    ''' rather than by one of these numbers.
    ''' </summary>
    Public Enum ETransformType
        ttStripHTML = 0
        ttReplace = 1
        ttPositionAt = 2
        ttPositionAtReverse = 3
        ttPositionAfter = 4
        ttPositionAfterReverse = 5
        ttPositionAtStart = 6
        ttPositionAtEnd = 7
        ttCutTo = 8
        ttCutToReverse = 9
        ttCut = 10
        ttCutReverse = 11
        ttCopyTo = 12
        ttCopyToReverse = 13
        ttCopy = 14
        ttCopyReverse = 15
        ttPaste = 16
        ttInsert = 17
        ttTextTo = 18
        ttTextToReverse = 19
        ttTextBetween = 20
        ttTrim = 21
        ttRemoveBoundingQuotes = 22
        ttRemoveControlCharacters = 23
        ttPositionIncrement = 24
        ttPositionDecrement = 25
        ttTextIfBlank = 26
        ttRestore = 27
        ttFormatDate = 28
        ttDateDifference = 29
        ttInsertTodaysDate = 30
        ttConvertFilesizeToMB = 31
        ttErrorHandler = 32
        ttAddValue = 33
    End Enum
#End Region

#Region "Methods - Storage"
    ''' <summary>
    ''' Rebuilds a step from an XML node: the node name selects the type through Name, then each
    ''' attribute becomes a parameter, with an empty default. The order matters, because setting
    ''' Name reinitializes the parameters and would wipe any values copied earlier. Attributes
    ''' absent from the node keep their Init_ defaults.
    ''' </summary>
    Public Sub Load(ByVal oXMLNode As CXMLNode)
        Dim strVariable As String

        Name = oXMLNode.Name
        For Each strVariable In oXMLNode.AttributeNames
            Variable(strVariable) = oXMLNode(strVariable, "")
        Next
    End Sub

    ''' <summary>
    ''' Writes the step as a new child of the given node, named by Name and carrying each parameter
    ''' as an attribute in collection order, which is the shape Load reads back.
    ''' </summary>
    Public Sub Save(ByVal oXMLNode As CXMLNode)
        Dim oNewXMLNode As CXMLNode
        Dim I As Integer

        oNewXMLNode = oXMLNode.Create(Name)
        For I = 0 To NumVariables - 1
            oNewXMLNode.AddAttribute(VariableName(I), Variable(I), False)
        Next
        oNewXMLNode = Nothing
    End Sub
#End Region

End Class
