Imports System.Text
Imports System.IO
Imports System.Security.Cryptography

Public Class CStrings
    ''' <summary>
    ''' Replaces each character that Windows file names reserve, and each control character, with
    ''' "#". A Nothing input becomes "#". Example: " a:b?.txt " is trimmed to "a:b?.txt" and returns
    ''' "a#b#.txt".
    ''' </summary>
    Public Function FixFilename(ByVal strFilename As String) As String
        Dim sReturn As String = ""
        Dim chrX As Char

        'we remove a white space characters
        If strFilename Is Nothing Then
            strFilename = "#"
        Else
            strFilename = strFilename.Trim()
        End If

        'here we should replace those chars that cannot be used in NTFS
        For Each chrX In strFilename
            Select Case chrX
                Case "\"c
                    chrX = "#"c
                Case "/"c
                    chrX = "#"c
                Case ":"c
                    chrX = "#"c
                Case "*"c
                    chrX = "#"c
                Case "?"c
                    chrX = "#"c
                Case """"c
                    chrX = "#"c
                Case "<"c
                    chrX = "#"c
                Case ">"c
                    chrX = "#"c
                Case "|"c
                    chrX = "#"c
                Case Else
                    If Char.IsControl(chrX) Then chrX = "#"c
            End Select
            sReturn &= chrX
        Next

        ' A leading dot gets a "#" in front, so ".cfg" becomes "#.cfg" and the result never starts
        ' with a dot.
        If sReturn.StartsWith(".") Then sReturn = "#" & sReturn
        Return sReturn
    End Function

    ''' <summary>
    ''' Walks the text once and copies only characters outside "&lt;...&gt;" markup. Inside a tag, a
    ''' double quote opens a quoted run in which "&gt;" does not close the tag, so `&lt;a
    ''' title="x&gt;y"&gt;link` yields "link". Everything after an unclosed "&lt;" is dropped.
    ''' </summary>
    Public Function StripHTMLTags(ByVal strHTML As String) As String
        Dim iX As Integer = 0
        Dim chrX As Char
        Dim boolInMarkup As Boolean
        Dim boolInQuotes As Boolean

        Dim sReturn As String = ""

        Do While iX < strHTML.Length
            chrX = strHTML(iX)
            If boolInQuotes Then
                If chrX = """" Then boolInQuotes = False
            Else
                If boolInMarkup Then
                    Select Case chrX
                        Case """"c
                            boolInQuotes = True
                        Case ">"c
                            boolInMarkup = False
                        Case Else
                        'do nothing with current char
                    End Select
                Else
                    Select Case chrX
                        Case "<"c
                            boolInMarkup = True
                        Case Else
                            sReturn &= chrX
                    End Select
                End If
            End If
            iX += 1
        Loop
        ' Entity decoding is skipped when no ampersand remains. "&amp;" is decoded last so that
        ' "&amp;lt;" ends as "&lt;" rather than "<".
        If sReturn.IndexOf("&"c) = -1 Then Return sReturn
        sReturn = Replace(sReturn, "&quot;", """")
        sReturn = Replace(sReturn, "&lt;", "<")
        sReturn = Replace(sReturn, "&gt;", ">")
        sReturn = Replace(sReturn, "&#x200B;", "")
        sReturn = Replace(sReturn, "&#039;", "'")
        sReturn = Replace(sReturn, "&amp;", "&")
        Return sReturn
    End Function

    ''' <summary>
    ''' Finds the first line feed at index 1 or later, so iX - 1 is always a valid index. If the
    ''' character before that LF is not a CR, every LF in the text becomes CRLF. For example, "a"
    ''' &amp; vbLf &amp; "b" becomes "a" &amp; vbCrLf &amp; "b", while text whose first LF already
    ''' follows a CR is returned unchanged.
    ''' </summary>
    Public Function ConvertCRLF(ByVal strText As String) As String
        If strText = "" Then Return strText
        Dim iX As Integer = strText.IndexOf(Chr(10), Math.Min(1, strText.Length))
        If iX <> -1 Then
            'we have a one byte char in the file
            If strText(iX - 1) <> Chr(13) Then
                strText = strText.Replace(vbLf, vbCrLf)
            End If
        End If
        Return strText
    End Function

    ''' <summary>
    ''' Encrypts the UTF-8 bytes of the text with DES using the provider's default mode and padding,
    ''' and returns Base64. Decrypt derives the key the same way and uses the same IV bytes, so it
    ''' reverses this method.
    ''' </summary>
    Public Function Encrypt(ByVal strText As String, ByVal strKey As String) As String
        Dim memStream As MemoryStream
        Dim cryptStream As CryptoStream
        Dim desProvider As DESCryptoServiceProvider
        Dim bInput() As Byte = Nothing
        Dim bIV() As Byte = {&H12, &H34, &H56, &H78, &H90, &HAB, &HCD, &HEF}
        Dim bKey() As Byte = Nothing

        ' The key is padded with spaces or cut to exactly 8 characters before UTF-8 encoding. This
        ' gives the 8-byte key DES expects when those characters are ASCII.
        bKey = Encoding.UTF8.GetBytes(strKey.PadRight(8).Substring(0, 8))
        desProvider = New DESCryptoServiceProvider
        bInput = Encoding.UTF8.GetBytes(strText)

        memStream = New MemoryStream
        cryptStream = New CryptoStream(memStream, desProvider.CreateEncryptor(bKey, bIV), CryptoStreamMode.Write)

        cryptStream.Write(bInput, 0, bInput.Length)
        ' FlushFinalBlock pads and writes the last block; without it, memStream would be missing
        ' the final bytes.
        cryptStream.FlushFinalBlock()

        Return Convert.ToBase64String(memStream.ToArray)
    End Function

    Public Function Decrypt(ByVal strText As String, ByVal strKey As String) As String
        Dim memStream As MemoryStream
        Dim cryptStream As CryptoStream
        Dim desProvider As DESCryptoServiceProvider
        Dim bInput() As Byte
        Dim bIV() As Byte = {&H12, &H34, &H56, &H78, &H90, &HAB, &HCD, &HEF}
        Dim bKey() As Byte = Nothing

        ReDim bInput(strText.Length)
        bKey = Encoding.UTF8.GetBytes(strKey.PadRight(8).Substring(0, 8))
        desProvider = New DESCryptoServiceProvider
        ' The input must be Base64 produced by Encrypt. Malformed Base64 throws here, and a
        ' different key usually makes FlushFinalBlock throw on invalid padding.
        bInput = Convert.FromBase64String(strText)

        memStream = New MemoryStream
        cryptStream = New CryptoStream(memStream, desProvider.CreateDecryptor(bKey, bIV), CryptoStreamMode.Write)

        cryptStream.Write(bInput, 0, bInput.Length)
        cryptStream.FlushFinalBlock()
        Return Encoding.UTF8.GetString(memStream.ToArray)
    End Function

    ''' <summary>
    ''' Returns the lowest index, at or after intStartAt, of any character in strFindChars, or -1 if
    ''' none occurs. For example, FindNext("a,b;c", ";,", 0) checks ";" at 3 and "," at 1, and
    ''' returns 1. An empty strFindChars gives -1.
    ''' </summary>
    Public Function FindNext(ByVal strData As String, ByVal strFindChars As String, ByVal intStartAt As Integer) As Integer
        Dim iPos As Integer
        Dim iNext As Integer = Integer.MaxValue
        For Each chrX As Char In strFindChars
            iPos = strData.IndexOf(chrX, intStartAt)
            If iPos <> -1 AndAlso iPos < iNext Then
                iNext = iPos
            End If
        Next
        ' Integer.MaxValue serves as the "not found" marker and is mapped to -1.
        Return CInt(IIf(iNext = Integer.MaxValue, -1, iNext))
    End Function

    ''' <summary>
    ''' Returns the text with surrounding white space and any leading or trailing CR and LF
    ''' characters removed.
    ''' </summary>
    Public Function CRLFTrim(ByVal strSource As String) As String
        strSource = strSource.Trim()

        Do While strSource.StartsWith(vbCr) Or strSource.StartsWith(vbLf)
            strSource = strSource.Substring(1)
        Loop

        Do While strSource.EndsWith(vbCr) Or strSource.EndsWith(vbLf)
            strSource = strSource.Substring(0, strSource.Length - 1)
        Loop

        Return strSource
    End Function

End Class
