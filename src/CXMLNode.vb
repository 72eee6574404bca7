' Wraps one System.Xml node so XML can be read and built. A wrapper comes from a file, an existing
' node or a new empty document, and every selected or child node comes back as a new CXMLNode
' around the same underlying node. The String readers return the caller's default when the item is
' missing, and the Boolean and Integer readers convert that text. Create, CreateText and
' AddAttribute write into the owning document, which Save writes to a file.
Imports System.Xml

Public Class CXMLNode
    Private _xmlNode As System.Xml.XmlNode

    ''' <summary>
    ''' A document node has no owner document, so in that case the wrapped node is itself the
    ''' document.
    ''' </summary>
    Private ReadOnly Property _xmlDoc() As XmlDocument
        Get
            Return CType(IIf(_xmlNode.OwnerDocument Is Nothing, _xmlNode, _xmlNode.OwnerDocument), XmlDocument)
        End Get
    End Property

    Sub New(ByVal strFilename As String)
        MyBase.New()
        _xmlNode = LoadXMLFile(strFilename)
    End Sub

    Sub New(ByVal xmlNode As System.Xml.XmlNode)
        MyBase.New()
        _xmlNode = xmlNode
    End Sub

    Sub New()
        MyBase.New()
        _xmlNode = New System.Xml.XmlDocument
    End Sub

    ''' <summary>
    ''' Filled on the first read of ChildNodes and reused after that. Children appended later
    ''' through Create or CreateText are not in it unless this field is set back to Nothing.
    ''' </summary>
    Public _ChildNodes As Collection
    Public ReadOnly Property ChildNodes() As Collection
        Get
            If _ChildNodes Is Nothing Then
                _ChildNodes = New Collection
                If Not _xmlNode Is Nothing Then
                    Dim c As XmlNode
                    For Each c In _xmlNode.ChildNodes
                        Dim cx As New CXMLNode(c)
                        _ChildNodes.Add(cx)
                    Next
                End If
            End If
            Return _ChildNodes
        End Get
    End Property

    ''' <summary>
    ''' strName is run as an XPath query and the first match is wrapped. When nothing matches, the
    ''' wrapper holds Nothing, and ChildNodes on it gives an empty collection.
    ''' </summary>
    Public Function SelectNode(ByVal strName As String) As CXMLNode
        Dim node As XmlNode = _xmlNode.SelectSingleNode(strName)
        Return New CXMLNode(node)
    End Function

    ''' <summary>
    ''' Returns the new element wrapped, so calls can be chained to build nesting, as in
    ''' doc.Create("a").Create("b").
    ''' </summary>
    Public Function Create(ByVal strName As String) As CXMLNode
        Dim node As XmlNode = _xmlDoc.CreateElement(strName)
        _xmlNode.AppendChild(node)
        Return New CXMLNode(node)
    End Function

    ''' <summary>
    ''' Without bAllowBlank, an empty strText adds nothing at all. With it, the element is added
    ''' with an empty text child.
    ''' </summary>
    Public Sub CreateText(ByVal strName As String, ByVal strText As String, Optional ByVal bAllowBlank As Boolean = False)
        If bAllowBlank Or strText <> "" Then
            Dim node As XmlNode = _xmlDoc.CreateElement(strName)
            Dim textNode As XmlText = _xmlDoc.CreateTextNode(strText)
            node.AppendChild(textNode)
            _xmlNode.AppendChild(node)
        End If
    End Sub

    Public Sub AddAttribute(ByVal strName As String, ByVal strValue As String, Optional ByVal bAllowBlank As Boolean = False)
        If bAllowBlank Or strValue <> "" Then
            Dim newItem As XmlAttribute = _xmlDoc.CreateAttribute(strName)
            newItem.Value = strValue
            ' SetNamedItem replaces an attribute of the same name, so only the last value set is
            ' kept.
            _xmlNode.Attributes.SetNamedItem(newItem)
        End If
    End Sub

    Public ReadOnly Property TextValue() As String
        Get
            ' Only the first child's value is read. An empty element has none and gives "".
            Return If(_xmlNode.HasChildNodes, _xmlNode.ChildNodes(0).Value, "")
        End Get
    End Property

    Public ReadOnly Property Name() As String
        Get
            Return _xmlNode.Name
        End Get
    End Property

    Public ReadOnly Property AttributeNames() As Specialized.StringCollection
        Get
            Dim sc As New Specialized.StringCollection
            Dim Attr As XmlAttribute
            For Each Attr In _xmlNode.Attributes
                sc.Add(Attr.Name)
            Next
            Return sc
        End Get
    End Property
    ''' <summary>
    ''' As the default property, node("x") reads attribute x. For a missing attribute GetNamedItem
    ''' gives Nothing, so reading Value throws, and the empty Catch turns that into strDefault.
    ''' </summary>
    Default Public ReadOnly Property StringAttribute(ByVal strName As String, Optional ByVal strDefault As String = "") As String
        Get
            Try
                strDefault = _xmlNode.Attributes.GetNamedItem(strName).Value
            Catch
            End Try
            Return strDefault
        End Get
    End Property
    Public ReadOnly Property BooleanAttribute(ByVal strName As String, Optional ByVal bDefault As Boolean = False) As Boolean
        Get
            ' The default is passed down as "Y" or "N" so that a missing attribute still yields
            ' bDefault. Only "Y" or "y" counts as True, so "yes" reads as False.
            Return Me.StringAttribute(strName, IIf(bDefault, "Y", "N").ToString).ToUpper = "Y"
        End Get
    End Property

    Public ReadOnly Property IntegerAttribute(ByVal strName As String, Optional ByVal intDefault As Integer = 0) As Integer
        Get
            ' Nothing catches CInt here, so attribute text it cannot convert raises an exception.
            Return CInt(Me.StringAttribute(strName, intDefault.ToString))
        End Get
    End Property

    ''' <summary>
    ''' Takes the first child's value of the first element that strName selects and strips one pair
    ''' of surrounding double quotes. A missing or childless element leaves strDefault. A lone quote
    ''' character fails in Substring after strDefault was assigned, so it is returned as read.
    ''' </summary>
    Public ReadOnly Property StringValue(ByVal strName As String, Optional ByVal strDefault As String = "") As String
        Get
            Try
                Dim node As XmlNode = _xmlNode.SelectSingleNode(strName)
                If node IsNot Nothing Then
                    strDefault = node.ChildNodes(0).Value
                    If strDefault.StartsWith("""") Then
                        If strDefault.EndsWith("""") Then
                            strDefault = strDefault.Substring(1, strDefault.Length - 2)
                        End If
                    End If
                End If
            Catch
            End Try
            Return strDefault
        End Get
    End Property


    Public ReadOnly Property BooleanValue(ByVal strName As String, Optional ByVal bDefault As Boolean = False) As Boolean
        Get
            Return Me.StringValue(strName, IIf(bDefault, "Y", "N").ToString).ToUpper = "Y"
        End Get
    End Property

    Public ReadOnly Property IntegerValue(ByVal strName As String, Optional ByVal intDefault As Integer = 0) As Integer
        Get
            Return CInt(Me.StringValue(strName, intDefault.ToString))
        End Get
    End Property

    ''' <summary>
    ''' Saves the whole owning document, even when this wrapper holds a child node.
    ''' </summary>
    Public Sub Save(ByVal strFilename As String)
        _xmlDoc.Save(strFilename)
    End Sub

End Class
