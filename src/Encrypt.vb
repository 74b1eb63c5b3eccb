Imports System.Security.Cryptography
Imports System.Text

Public Class Encrypt

    Public Shared Function EncStr(ByVal sInpStr As String) As String
        'initialize an ASCII-encoded byte array
        Dim bytValue() As Byte = Encoding.ASCII.GetBytes(sInpStr)
        Dim bytHash() As Byte
        Dim oSha1 As New SHA1Managed
        ' The SHA-1 digest is always 20 bytes, whatever the input length.
        bytHash = oSha1.ComputeHash(bytValue)
        Dim sHash As String = ""
        Dim y As Byte
        For Each y In bytHash
            ' Hex adds no leading zero, so a byte of 10 appends "A" rather than "0A", and the
            ' result can be shorter than 40 characters.
            sHash &= Hex(y)
        Next
        Return sHash
    End Function

End Class
