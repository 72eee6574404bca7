''' <summary>
''' Holds the login and registration settings for one domain and persists Domain, RegisterURL and
''' LoginURL to XML, while Cookie stays in memory only. Load reads the values directly from the node
''' it is given, but Save writes them under a new login child of its node, so Load expects that
''' child and Save expects its parent. Missing values load as empty strings.
''' </summary>
Public Class CLogin
    Public RegisterURL As String = ""
    Public Domain As String
    Public LoginURL As String = ""
    Public Cookie As String = ""


#Region "Persistent storage"
    Private Const Key_Login As String = "login"
    Private Const Key_Login_Domain As String = "domain"
    Private Const Key_Login_RegisterURL As String = "registerurl"
    Private Const Key_Login_LoginURL As String = "loginurl"

    Public Sub New()
        ' Nothing to do
    End Sub

    Public Sub New(ByVal oXMLNode As CXMLNode)
        Load(oXMLNode)
    End Sub

    Public Sub Load(ByVal oXMLNode As CXMLNode)
        With oXMLNode
            Domain = .StringValue(Key_Login_Domain, "")
            RegisterURL = .StringValue(Key_Login_RegisterURL, "")
            LoginURL = .StringValue(Key_Login_LoginURL, "")
        End With
    End Sub

    Public Sub Save(ByVal oXMLNode As CXMLNode)
        With oXMLNode.Create(Key_Login)
            .CreateText(Key_Login_Domain, Domain, False)
            .CreateText(Key_Login_RegisterURL, RegisterURL, False)
            .CreateText(Key_Login_LoginURL, LoginURL, False)
        End With
    End Sub
#End Region


End Class
