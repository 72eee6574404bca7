''' <summary>
''' A column of the result list: a field name and type, shown for the current category.
''' </summary>
Public Class CColumn
    Public Name As String
    Public Type As CField.EFieldType = CField.EFieldType.ftText
    Public Width As Integer = 80
    ''' <summary>
    ''' The number of the category's engines that offer this column.
    ''' </summary>
    Public Count As Integer

    Public Sub New(ByVal strName As String)
        Name = strName
    End Sub

    Public ReadOnly Property Key() As String
        Get
            ' Same form as CField.ColumnKey, so "Size" of type Filesize gives "Size2".
            Return Name & CInt(Type).ToString
        End Get
    End Property

    ''' <summary>
    ''' The type as stored in the registry and shown in the Columns dialog. Unknown text reads as
    ''' Text.
    ''' </summary>
    Public Property TypeString() As String
        Get
            Select Case Type
                Case CField.EFieldType.ftNumber : Return "Number"
                Case CField.EFieldType.ftFilesize : Return "Filesize"
                Case CField.EFieldType.ftDate : Return "Date"
                Case Else : Return "Text"
            End Select
        End Get
        Set(ByVal Value As String)
            Select Case Value
                Case "Number" : Type = CField.EFieldType.ftNumber
                Case "Filesize" : Type = CField.EFieldType.ftFilesize
                Case "Date" : Type = CField.EFieldType.ftDate
                Case Else : Type = CField.EFieldType.ftText
            End Select
        End Set
    End Property

    Public ReadOnly Property Alignment() As HorizontalAlignment
        Get
            ' Numbers and sizes line up on the right, as the engine list's counts do.
            If Type = CField.EFieldType.ftNumber Or Type = CField.EFieldType.ftFilesize Then Return HorizontalAlignment.Right
            Return HorizontalAlignment.Left
        End Get
    End Property
End Class
