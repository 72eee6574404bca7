''' <summary>
''' Compares two ListView items on one column for sorting. It chooses file-size, numeric, date or
''' text order from the type of the matching category column, treating column 0 always as text, and
''' negates the result for descending order.
''' </summary>
Class ListViewItemComparer
    Implements System.Collections.IComparer

    Private _intColumn As Integer
    Private _bAscending As Boolean

    Public Sub New()
        _intColumn = 0
        _bAscending = True
    End Sub

    Public Sub New(ByVal intColumn As Integer, ByVal bAscending As Boolean)
        _intColumn = intColumn
        _bAscending = bAscending
    End Sub

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        ' Evaluate the two lisview items, trying to sort correctly.
        Dim nResult As Integer
        Dim dblX As Double
        Dim dblY As Double
        Dim oColumn As CColumn
        Dim dtmX As Date
        Dim dtmY As Date

        ' An exception anywhere below makes the function return 0, so the pair counts as equal; a
        ' field type that no case handles also gives 0.
        Try
            ' Work out what field type
            Dim nType As CField.EFieldType
            If _intColumn = 0 Then
                nType = CField.EFieldType.ftText
            Else
                ' The list view column index is used directly as the Collection's 1-based index,
                ' so column 1 maps to the first category column.
                oColumn = g_oSettings.CategoryColumns.Item(_intColumn)
                nType = oColumn.Type
            End If

            ' Get the two values
            Dim strX As String = CType(x, ListViewItem).SubItems(_intColumn).Text
            Dim strY As String = CType(y, ListViewItem).SubItems(_intColumn).Text

            ' Compare by the appropriate field type
            Select Case nType

                Case CField.EFieldType.ftFilesize
                    ' Special value for filesize
                    dblX = ConvertFilesize(strX)
                    dblY = ConvertFilesize(strY)
                    nResult = IIf(dblX > dblY, 1, IIf(dblX < dblY, -1, 0))

                Case CField.EFieldType.ftNumber
                    ' Val reads only a leading number, so 12 kB gives 12 and text with no leading
                    ' digits gives 0.
                    dblX = Val(strX)
                    dblY = Val(strY)
                    nResult = IIf(dblX > dblY, 1, IIf(dblX < dblY, -1, 0))

                Case CField.EFieldType.ftDate
                    ' Sort date
                    dtmX = ConvDate(strX, #1/1/1980#)
                    dtmY = ConvDate(strY, #1/1/1980#)
                    nResult = IIf(dtmX > dtmY, 1, IIf(dtmX < dtmY, -1, 0))

                Case CField.EFieldType.ftText
                    ' Do the comparison
                    nResult = String.Compare(strX, strY)
            End Select

            ' Return result
            Return IIf(_bAscending = True, nResult, -nResult)
        Catch
        End Try
    End Function

    ''' <summary>
    ''' Converts a size string to megabytes using its case-sensitive suffix: 1.5 GB gives 1.5 * 1000
    ''' = 1500, and 300 KB gives 0.3. A string with no known suffix is read by Val alone, so 7 TB
    ''' gives 7, and any exception yields 0.
    ''' </summary>
    Private Function ConvertFilesize(ByVal strFilesize As String) As Double
        Dim dblValue As Double
        Try
            If strFilesize.EndsWith("GB") Then
                dblValue = Val(strFilesize.Substring(0, strFilesize.Length - 2).Trim) * 1000
            ElseIf strFilesize.EndsWith("MB") Then
                dblValue = Val(strFilesize.Substring(0, strFilesize.Length - 2).Trim)
            ElseIf strFilesize.EndsWith("KB") Then
                dblValue = Val(strFilesize.Substring(0, strFilesize.Length - 2).Trim) / 1000
            Else
                dblValue = Val(strFilesize)
            End If
        Catch
            dblValue = 0
        End Try
        Return dblValue
    End Function
End Class
