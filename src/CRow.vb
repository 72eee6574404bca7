' Describes one row rule: a name, a column and a text prefix that Matches uses to pick out
' DataRows, plus a final flag and a keyed collection of CField objects. Load and Save move it to
' and from a CXMLNode "row" element, with the DEFAULT row written in a shortened form.
Option Strict On
Imports System.Data

Public Class CRow
    Public Name As String
    Public Text As String
    Public Column As Integer

    Public IsFinal As Boolean
    ''' <summary>
    ''' CField objects keyed by their RowKey; a duplicate key makes Load fail, since Collection.Add
    ''' rejects it.
    ''' </summary>
    Public Fields As New Collection

    Private Const Key_Row As String = "row"
    Private Const Key_Row_Name As String = "name"
    Private Const Key_Row_Column As String = "column"
    Private Const Key_Row_Text As String = "text"
    Private Const Key_Row_Final As String = "final"
    Private Const Key_Field As String = "field"

    Public Overrides Function ToString() As String
        Return Name
    End Function

    ''' <summary>
    ''' The default row is marked only by its name; setting False leaves the name as it is.
    ''' </summary>
    Public Property IsDefault() As Boolean
        Get
            Return Name = "DEFAULT"
        End Get
        Set(ByVal Value As Boolean)
            If Value = True Then Name = "DEFAULT"
        End Set
    End Property

    Public ReadOnly Property Key() As String
        Get 'this is the key used for the row in the key collection for this row
            Return Name
        End Get
    End Property

    ''' <summary>
    ''' A Column of -1 matches every row. Otherwise the cell, with DBNull read as "" and leading
    ''' spaces ignored, must start with Text, or be blank when Text is empty. Example: Text "Total"
    ''' matches "  Total: 5". A column out of range gives no match instead of an error.
    ''' </summary>
    Public Function Matches(ByVal row As DataRow) As Boolean
        If Column = -1 Then
            Matches = True
            Exit Function
        End If

        Try
            Dim cell As String
            If IsDBNull(row(Column)) = True Then
                cell = ""
            Else
                cell = row(Column).ToString
            End If
            If Text = "" Then
                Matches = cell.TrimStart() = ""
            Else
                Matches = cell.TrimStart().StartsWith(Text)
            End If
        Catch : Matches = False
        End Try
    End Function

    Public Sub New()
    End Sub

    Public Sub New(ByVal oXMLNode As CXMLNode)
        Load(oXMLNode)
    End Sub

    Public Sub Load(ByVal oXMLNode As CXMLNode)
        Name = oXMLNode(Key_Row_Name, "DEFAULT")
        Column = oXMLNode.IntegerAttribute(Key_Row_Column)
        Text = oXMLNode(Key_Row_Text, "")
        IsFinal = oXMLNode.BooleanAttribute(Key_Row_Final)

        Dim oField As CField
        Dim strType As String
        ' The loop variable reuses the parameter, so the row's own attributes must be read before
        ' the loop.
        For Each oXMLNode In oXMLNode.ChildNodes
            strType = oXMLNode.Name
            If strType = Key_Field Then
                oField = New CField(oXMLNode, Me)
                Me.Fields.Add(oField, oField.RowKey)
            End If
        Next
    End Sub

    Public Sub Save(ByVal oXMLNode As CXMLNode)
        ' A default row with no fields is not written at all. A default row with fields writes
        ' only the final flag and its fields, and Load passes "DEFAULT" with the name lookup.
        If Name = "DEFAULT" And Fields.Count = 0 Then Exit Sub

        oXMLNode = oXMLNode.Create(Key_Row)
        With oXMLNode
            If Name <> "DEFAULT" Then
                .AddAttribute(Key_Row_Name, Name)
                .AddAttribute(Key_Row_Column, Column.ToString)
                .AddAttribute(Key_Row_Text, Text)
            End If
            ' Final is stored as "Y" or an empty string.
            .AddAttribute(Key_Row_Final, IIf(IsFinal = True, "Y", "").ToString)

            Dim oField As CField
            For Each oField In Fields
                oField.Save(oXMLNode)
            Next
        End With
    End Sub
End Class
