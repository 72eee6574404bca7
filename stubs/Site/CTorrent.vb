' Stand-in: one torrent of the stand-in site's catalogue (stubs/Site), with its .torrent file.
Imports System.IO
Imports System.Security.Cryptography
Imports System.Text

Public Class CTorrent
    Public Id As Integer
    Public Category As String
    Public Title As String
    Public SizeMB As Double
    Public Added As Date
    Public Seeds As Integer
    Public Peers As Integer

    Private Const PieceLength As Long = 16777216

    Public Sub New(ByVal intId As Integer, ByVal strCategory As String, ByVal strTitle As String, ByVal dblSizeMB As Double, ByVal strAdded As String, ByVal intSeeds As Integer, ByVal intPeers As Integer)
        Id = intId
        Category = strCategory
        Title = strTitle
        SizeMB = dblSizeMB
        Added = Date.ParseExact(strAdded, "yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture)
        Seeds = intSeeds
        Peers = intPeers
    End Sub

    ' "700.0 MB" below a thousand megabytes, else "1.40 GB".
    Public ReadOnly Property SizeString() As String
        Get
            If SizeMB < 1000 Then Return SizeMB.ToString("0.0", Globalization.CultureInfo.InvariantCulture) & " MB"
            Return (SizeMB / 1000).ToString("0.00", Globalization.CultureInfo.InvariantCulture) & " GB"
        End Get
    End Property

    Public ReadOnly Property DateString() As String
        Get
            Return Added.ToString("yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture)
        End Get
    End Property

    ' True when the title holds every word of the search text, ignoring case.
    Public Function Matches(ByVal strSearch As String) As Boolean
        Dim strWord As String
        For Each strWord In Split(LCase(strSearch).Replace("+", " "), " ")
            If strWord <> "" AndAlso Title.ToLower.IndexOf(strWord) = -1 Then Return False
        Next
        Return True
    End Function

    ' The bencoded metainfo: announce, creation date and a single-file info dictionary.
    Public Function TorrentFile(ByVal strAnnounce As String) As Byte()
        Dim lngLength As Long = CLng(SizeMB * 1000000)
        Dim intPieces As Integer = CInt((lngLength + PieceLength - 1) \ PieceLength)
        Dim oStream As New MemoryStream
        Dim oSHA1 As SHA1 = SHA1.Create()
        Dim nPiece As Integer

        WriteText(oStream, "d8:announce")
        WriteString(oStream, Encoding.UTF8.GetBytes(strAnnounce))
        WriteText(oStream, "13:creation datei" & CLng((Added - #1/1/1970#).TotalSeconds) & "e4:infod6:lengthi" & lngLength & "e4:name")
        WriteString(oStream, Encoding.UTF8.GetBytes(Title))
        WriteText(oStream, "12:piece lengthi" & PieceLength & "e6:pieces" & (intPieces * 20) & ":")
        ' Each piece hash here is SHA-1 of the title, "#" and the piece number, not of file
        ' content as BitTorrent metainfo holds, so no download can be checked against it; 698.4 MB
        ' gives 698400000 bytes, or 42 pieces of 16777216 bytes.
        For nPiece = 1 To intPieces
            oStream.Write(oSHA1.ComputeHash(Encoding.UTF8.GetBytes(Title & "#" & nPiece)), 0, 20)
        Next
        WriteText(oStream, "ee")
        Return oStream.ToArray
    End Function

    Private Sub WriteText(ByVal oStream As Stream, ByVal strText As String)
        Dim abytText() As Byte = Encoding.ASCII.GetBytes(strText)
        oStream.Write(abytText, 0, abytText.Length)
    End Sub

    Private Sub WriteString(ByVal oStream As Stream, ByVal abytValue() As Byte)
        WriteText(oStream, abytValue.Length & ":")
        oStream.Write(abytValue, 0, abytValue.Length)
    End Sub
End Class
