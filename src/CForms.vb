''' <summary>
''' Scans the parsed HTML one form at a time and fills FormElementsCollection with one inner
''' collection per form, in document order, each holding a CFormElement for every form, input and
''' select tag met inside that form. Tags are read with GetNextData and classified with TagID, and
''' Position is rewound whenever a tag that belongs to an outer loop has been read too early. Any
''' exception ends the scan but keeps the forms already added.
''' </summary>
Public Class CForms
    Public FormElementsCollection As Collection

    Sub New(ByVal oParseHTML As CParseHTML)
        Dim oElements As Collection
        Dim nTagID As CParseHTML.ETag = CParseHTML.ETag.tagUnknown
        Dim strTag As String
        Dim nSavePosition As Integer
        Dim oFormElement As CFormElement

        Try
            FormElementsCollection = New Collection

            ' Build all the fields
            Do While (oParseHTML.PositionAtNext("<form", False)) = True
                oElements = New Collection
                strTag = oParseHTML.GetNextData
                nTagID = oParseHTML.TagID(strTag)
                Do
                    Select Case nTagID
                        Case CParseHTML.ETag.tagForm, CParseHTML.ETag.tagInput
                            oElements.Add(New CFormElement(strTag, nTagID))
                        Case CParseHTML.ETag.tagSelect
                            oFormElement = New CFormElement(strTag, nTagID)
                            ' This tag can have no close tag, eg <SELECT /> 
                            If Not strTag.EndsWith("/>") Then
                                ' So far we've only got the opening select tag. Look for options or form end
                                nSavePosition = oParseHTML.Position
                                strTag = oParseHTML.GetNextData
                                nTagID = oParseHTML.TagID(strTag)
                                ' Option tags are gathered until the select closes; an input,
                                ' select, form or form-end tag, or the end of the data, also stops
                                ' the scan, because a select without a closing tag runs straight
                                ' into them.
                                Do Until (nTagID = CParseHTML.ETag.tagSelectEnd) Or (nTagID = CParseHTML.ETag.tagInput) Or (nTagID = CParseHTML.ETag.tagSelect) Or (nTagID = CParseHTML.ETag.tagForm) Or (nTagID = CParseHTML.ETag.tagFormEnd) Or (oParseHTML.EOF = True)
                                    If nTagID = CParseHTML.ETag.tagOption Then oFormElement.AddOption(strTag)
                                    nSavePosition = oParseHTML.Position
                                    strTag = oParseHTML.GetNextData
                                    nTagID = oParseHTML.TagID(strTag)
                                Loop
                                ' Can break on one which requires a re-evaluate
                                If (nTagID = CParseHTML.ETag.tagInput) Or (nTagID = CParseHTML.ETag.tagSelect) Or (nTagID = CParseHTML.ETag.tagForm) Or (nTagID = CParseHTML.ETag.tagFormEnd) Then
                                    ' Stepping back makes the outer loop's next GetNextData return
                                    ' this same tag and handle it there, whereas a closing select
                                    ' tag is simply consumed.
                                    oParseHTML.Position = nSavePosition
                                End If
                            End If
                            oElements.Add(oFormElement)
                        Case CParseHTML.ETag.tagFormEnd

                        Case Else
                            ' Do nothing

                    End Select
                    ' Saved so that a following form tag can be pushed back for the next
                    ' PositionAtNext search.
                    nSavePosition = oParseHTML.Position
                    strTag = oParseHTML.GetNextData
                    nTagID = oParseHTML.TagID(strTag)
                Loop Until (nTagID = CParseHTML.ETag.tagFormEnd) Or (nTagID = CParseHTML.ETag.tagForm) Or (oParseHTML.EOF = True)
                ' Reposition: we've found a new <form tag, or end of form
                If nTagID = CParseHTML.ETag.tagForm Then oParseHTML.Position = nSavePosition
                ' A form is added even when the data ends before its form-end tag.
                FormElementsCollection.Add(oElements)
            Loop
        Catch ex As Exception
        End Try

    End Sub
End Class
