''' <summary>
''' One cookie read from a cookie file of the selected cookie folder.
''' </summary>
Public Class CCookie
    Public Name As String
    Public Value As String
    ''' <summary>
    ''' The host part only, for example "example.com", as typed into an engine's Login.Domain.
    ''' </summary>
    Public Domain As String
    Public Expire As Date
    Public Filename As String
End Class
