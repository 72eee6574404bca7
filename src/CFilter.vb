''' <summary>
''' Represents one search filter: a field name, a field type, an operator, and a value of the
''' matching kind. CFile.Matches uses it to accept or reject a result. Matches dispatches on
''' FieldType to a text, date, number or size comparison; the text comparison ignores the operator
''' and requires every word instead. TextValue and FilesizeValue normalize on assignment, so
''' comparisons use the stored forms.
''' </summary>
Public Class CFilter
	Public FieldName As String
	Public [Operator] As EOperator = EOperator.opEqualTo

	Public bAllowBlank As Boolean = False
	Public FieldType As CField.EFieldType

	Private m_strTextValue As String
	Public Property TextValue() As String
		Get
			Return m_strTextValue
		End Get
		Set(ByVal Value As String)
			' Lowercased here and CompareText lowercases the candidate too, making the word test
			' case-insensitive.
			m_strTextValue = Value.ToLower()
		End Set
	End Property
	Public NumberValue As Double
	Public DateValue As Date

	Private m_strFilesizeValue As String
	Private dblFilesizeInKB As Double
	Public Property FilesizeValue() As String
		Get
			Return m_strFilesizeValue
		End Get
		Set(ByVal Value As String)
			m_strFilesizeValue = Value
			' Caches the size in KB so CompareSizes converts only the candidate text.
			dblFilesizeInKB = FilesizeInKB(Value)
		End Set
	End Property

	Public Enum EOperator
		opNone
		opEqualTo
		opLessThan
		opLessThanOrEqualTo
		opGreaterThan
		opGreaterThanOrEqualTo
		opNotEqualTo
	End Enum


	Public Property OperatorString() As String
		Get
			Select Case [Operator]
				Case EOperator.opEqualTo
					Return "="
				Case EOperator.opLessThan
					Return "<"
				Case EOperator.opLessThanOrEqualTo
					Return "<="
				Case EOperator.opGreaterThan
					Return ">"
				Case EOperator.opGreaterThanOrEqualTo
					Return ">="
				Case EOperator.opNotEqualTo
					Return "<>"
			End Select
		End Get
		Set(ByVal Value As String)
			Select Case Value
				Case "="
					[Operator] = EOperator.opEqualTo
				Case "<"
					[Operator] = EOperator.opLessThan
				Case "<="
					[Operator] = EOperator.opLessThanOrEqualTo
				Case ">"
					[Operator] = EOperator.opGreaterThan
				Case ">="
					[Operator] = EOperator.opGreaterThanOrEqualTo
				Case "<>"
					[Operator] = EOperator.opNotEqualTo
				Case Else
					' An unrecognized symbol gives opNone, which the date, number and size
					' comparisons don't handle, so those filters then reject every non-blank
					' value.
					[Operator] = EOperator.opNone
			End Select
		End Set
	End Property

	Public Function Matches(ByVal strText As String) As Boolean
		' Blank text never reaches a comparison; the result is bAllowBlank alone. ftUnknown falls
		' through the Select and returns False.
		If strText = "" Then Return bAllowBlank
		Select Case FieldType
			Case CField.EFieldType.ftDate
				Return CompareDates(strText)
			Case CField.EFieldType.ftFilesize
				Return CompareSizes(strText)
			Case CField.EFieldType.ftNumber
				Return CompareNumbers(strText)
			Case CField.EFieldType.ftText
				Return CompareText(strText)
		End Select
	End Function


	Private Function CompareText(ByVal strText As String) As Boolean
		strText = strText.ToLower()
		Dim strWord As String
		' Every non-empty word of TextValue must occur somewhere in the text, in any order: "foo
		' bar" matches "Bar Foo baz" but not "foo baz"; a TextValue of only spaces matches
		' anything.
		For Each strWord In Split(TextValue, " ")
			If strWord <> "" Then
				If strText.IndexOf(strWord) = -1 Then Return False
			End If
		Next
		Return True
	End Function

	Private Function CompareDates(ByVal strText As String) As Boolean
		' ConvDate is given 1/1/1980 as the default for text it cannot read as a date.
		Dim dteValue As Date = ConvDate(strText, #1/1/1980#)
		Select Case [Operator]
			Case EOperator.opEqualTo
				Return dteValue = DateValue
			Case EOperator.opGreaterThan
				Return dteValue > DateValue
			Case EOperator.opGreaterThanOrEqualTo
				Return dteValue >= DateValue
			Case EOperator.opLessThan
				Return dteValue < DateValue
			Case EOperator.opLessThanOrEqualTo
				Return dteValue <= DateValue
			Case EOperator.opNotEqualTo
				Return dteValue <> DateValue
		End Select
	End Function

	Private Function CompareNumbers(ByVal strText As String) As Boolean
		' Val reads the leading number and ignores the rest, so "12 files" gives 12 and text
		' without a leading number gives 0.
		Dim dblValue As Double = Val(strText)
		Select Case [Operator]
			Case EOperator.opEqualTo
				Return dblValue = NumberValue
			Case EOperator.opGreaterThan
				Return dblValue > NumberValue
			Case EOperator.opGreaterThanOrEqualTo
				Return dblValue >= NumberValue
			Case EOperator.opLessThan
				Return dblValue < NumberValue
			Case EOperator.opLessThanOrEqualTo
				Return dblValue <= NumberValue
			Case EOperator.opNotEqualTo
				Return dblValue <> NumberValue
		End Select
	End Function

	Private Function CompareSizes(ByVal strText As String) As Boolean
		Dim dblSizeInKB As Double = FilesizeInKB(strText)
		Select Case [Operator]
			Case EOperator.opEqualTo
				Return dblSizeInKB = dblFilesizeInKB
			Case EOperator.opGreaterThan
				Return dblSizeInKB > dblFilesizeInKB
			Case EOperator.opGreaterThanOrEqualTo
				Return dblSizeInKB >= dblFilesizeInKB
			Case EOperator.opLessThan
				Return dblSizeInKB < dblFilesizeInKB
			Case EOperator.opLessThanOrEqualTo
				Return dblSizeInKB <= dblFilesizeInKB
			Case EOperator.opNotEqualTo
				Return dblSizeInKB <> dblFilesizeInKB
		End Select
	End Function

	Public ReadOnly Property ColumnKey() As String
		Get
			' Same form as CField.ColumnKey, for example "Date3" for a date field named Date.
			Return FieldName & CInt(FieldType).ToString
		End Get
	End Property

End Class
