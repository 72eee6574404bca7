''' <summary>
''' Describes one field definition. Load and Save move its name, value type, source column and flags
''' between an XML node and the object; the type is a lowercase word in XML and an EFieldType in
''' memory. Transform reads the field's text from a data row and runs it through the field's
''' transforms. The key properties identify the field by column, by row, and across rows.
''' </summary>
Public Class CField
	Public Name As String
	Public Type As EFieldType
	Public Column As Integer
	Private _strRow As String
	Public InheritIfBlank As Boolean
	Public Hidden As Boolean
	Private Field_Type_Text As String = "text"
	Private Field_Type_Number As String = "number"
	Private Field_Type_Filesize As String = "filesize"
	Private Field_Type_Date As String = "date"
	Public Transforms As New CTextTransforms

	Public Enum EFieldType
		ftUnknown = -1
		ftText
		ftNumber
		ftFilesize
		ftDate
	End Enum

	Private Const Key_Field As String = "field"
	Private Const Key_Field_Name As String = "name"
	Private Const Key_Field_Type As String = "type"
	Private Const Key_Field_Column As String = "column"
	Private Const Key_Field_Row As String = "row"
	Private Const Key_Field_Inherit As String = "inherit"
	Private Const Key_Field_Hidden As String = "hidden"

	Public Overrides Function ToString() As String
		Return Name
	End Function

	Public ReadOnly Property ColumnKey() As String
		Get
			' Joins the name with the enum's integer, so a field named Size of type ftFilesize
			' gives "Size2"; CFilter.ColumnKey builds the same form.
			Return Name & CInt(Type).ToString
		End Get
	End Property

	Public ReadOnly Property RowKey() As String
		Get
			Return Name
		End Get
	End Property

	Public ReadOnly Property GlobalKey() As String
		Get
			' Needs Row to be assigned, which only the XML constructor does here; field Size in
			' row Files gives "Size~Files".
			Return Name & "~" & Row.Name
		End Get
	End Property

	Public Row As CRow
	Public Overloads Function Transform(ByVal oDataRow As DataRow, Optional ByVal intExtraColumns As Integer = 1) As String
		Dim strText As String
		' Column 0 means the field has no source column and yields an empty string.
		If Column = 0 Then
			strText = ""
		Else
			' With the default intExtraColumns of 1 the index equals Column, so Column 3 reads
			' oDataRow(3); passing 2 reads oDataRow(4).
			strText = Transforms.Transform(oDataRow(Column + intExtraColumns - 1).ToString)
		End If
		Return strText.Trim
	End Function


	Public Sub New(ByVal oXMLNode As CXMLNode, ByVal oRow As CRow)
		Load(oXMLNode)
		Row = oRow
	End Sub


	Public Sub New()
		Me.Type = EFieldType.ftText
	End Sub

	Public Sub Load(ByVal oXMLNode As CXMLNode)
		Name = oXMLNode(Key_Field_Name, "")
		Select Case oXMLNode(Key_Field_Type, "")
			Case Field_Type_Text
				Type = EFieldType.ftText
			Case Field_Type_Number
				Type = EFieldType.ftNumber
			Case Field_Type_Filesize
				Type = EFieldType.ftFilesize
			Case Field_Type_Date
				Type = EFieldType.ftDate
			Case Else
				' A missing or unrecognized type word falls back to text.
				Type = EFieldType.ftText
		End Select
		Column = oXMLNode.IntegerAttribute(Key_Field_Column, 0)
		InheritIfBlank = oXMLNode.BooleanAttribute(Key_Field_Inherit, False)
		Hidden = oXMLNode.BooleanAttribute(Key_Field_Hidden, False)
		Transforms = New CTextTransforms(oXMLNode)
	End Sub


	Public Sub Save(ByVal oXMLNode As CXMLNode)
		' From here on oXMLNode is the node returned by Create, so the attributes and the
		' transforms go into it rather than into the node passed in.
		oXMLNode = oXMLNode.Create(Key_Field)
		With oXMLNode
			.AddAttribute(Key_Field_Name, Name, False)
			' ftUnknown matches no case and writes no type attribute, which Load reads back as
			' text.
			Select Case Type
				Case EFieldType.ftText
					.AddAttribute(Key_Field_Type, Field_Type_Text, False)
				Case EFieldType.ftNumber
					.AddAttribute(Key_Field_Type, Field_Type_Number, False)
				Case EFieldType.ftFilesize
					.AddAttribute(Key_Field_Type, Field_Type_Filesize, False)
				Case EFieldType.ftDate
					.AddAttribute(Key_Field_Type, Field_Type_Date, False)
			End Select
			.AddAttribute(Key_Field_Column, Column.ToString, False)
			.AddAttribute(Key_Field_Inherit, IIf(InheritIfBlank, "Y", "").ToString, False)
			.AddAttribute(Key_Field_Hidden, IIf(Hidden, "Y", "").ToString, False)
		End With
		Transforms.Save(oXMLNode)
	End Sub

End Class
