Option Strict Off
Option Explicit On


Public Class CTextTransforms

Public TransformsCollection As Collection

Public Function Transform(ByVal strData As String) As String
Dim intPtr As Integer = 0
Dim oTransform As CTextTransform
Dim strClipboard As String = ""

Dim bError As Boolean
Dim strOriginal As String

bError = False
strOriginal = strData

For Each oTransform In TransformsCollection
If bError Then
	' if we have an error then we stop processing until we find an error handling structure
	' only the error handling transformation step should be acted on
	bError = oTransform.ActionType <> CTextTransform.ETransformType.ttErrorHandler
Else
	Select Case oTransform.ActionType
		Case CTextTransform.ETransformType.ttErrorHandler
			' error handling routine
			Exit For
		Case CTextTransform.ETransformType.ttRestore
			' restore to original
			strData = strOriginal
			intPtr = 0
		Case Else
			bError = Not oTransform.Perform(strData, intPtr, strClipboard)
	End Select

End If
Next
If bError Then
Transform = ""
Else
Transform = strData
End If
End Function

Public Sub New(ByVal oXMLNode As CXMLNode)
MyBase.New()

TransformsCollection = New Collection

Call Load(oXMLNode)
End Sub
Public Sub New()
MyBase.New()

TransformsCollection = New Collection
End Sub
Public Sub Load(ByVal oXMLNode As CXMLNode)
TransformsCollection = New Collection

Dim oTransform As CTextTransform

For Each oXMLNode In oXMLNode.ChildNodes
oTransform = New CTextTransform
oTransform.Load(oXMLNode)
TransformsCollection.Add(oTransform)
Next oXMLNode
End Sub
Public Sub Save(ByVal oXMLNode As CXMLNode)
Dim oTransform As CTextTransform

For Each oTransform In TransformsCollection
oTransform.Save(oXMLNode)
Next oTransform
End Sub

End Class
