''' <summary>
''' Keeps a named, ordered list of CCommand objects and runs them in turn against one file, stopping
''' at the first command that returns False. The list loads from the child nodes of an XML node. It
''' saves back as an action element with a name attribute and one child per command; each child
''' carries the command's variable names and values as attributes.
''' </summary>
Public Class CMenu
    Public Name As String
    Public Commands As Collection


    Public ReadOnly Property Key() As String
        Get
            Return Name
        End Get
    End Property


    Public Sub Perform(ByVal oFile As CFile)
        Dim oCommand As CCommand

        For Each oCommand In Commands
            ' If it returns false then stop
            If Not oCommand.Perform(oFile) Then Exit For
        Next
    End Sub


#Region "Persistent storage"
    Private Const Key_Action As String = "action"
    Private Const Key_Action_Name As String = "name"

    Public Sub New()
        ' Initialise
        Commands = New Collection
    End Sub

    Public Sub New(ByVal oXMLNode As CXMLNode)
        ' Initialise
        Commands = New Collection

        ' Load
        Load(oXMLNode)
    End Sub

    Public Sub Load(ByVal oXMLNode As CXMLNode)
        Dim oCommand As CCommand
        Dim oNode As CXMLNode

        ' Load from XML
        Name = oXMLNode(Key_Action_Name, "")
        ' Every child node, whatever its name, becomes a command, and commands already present are
        ' kept, so loading a second time appends to the list.
        For Each oNode In oXMLNode.ChildNodes
            oCommand = New CCommand(oNode)
            Commands.Add(oCommand)
        Next oNode
    End Sub

    ' Save to the XML node
    Public Sub Save(ByVal oXMLNode As CXMLNode)
        Dim nVariable As Integer
        Dim oCommand As CCommand
        Dim oNode As CXMLNode

        ' From here oXMLNode refers to the new action element, so each command is written as its
        ' child.
        oXMLNode = oXMLNode.Create(Key_Action)
        oXMLNode.AddAttribute(Key_Action_Name, Name, False)

        ' Loop through all elements
        For Each oCommand In Commands
            oNode = oXMLNode.Create(oCommand.Name)
            For nVariable = 0 To oCommand.NumVariables - 1
                oNode.AddAttribute(oCommand.VariableName(nVariable), oCommand.Item(nVariable), False)
            Next nVariable
            oNode = Nothing
        Next oCommand
    End Sub
#End Region


    Public Overrides Function ToString() As String
        Return Name
    End Function
End Class
