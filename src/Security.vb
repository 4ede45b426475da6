' Turns strings into fixed-length digests returned as Base64, using plain MD5 and SHA digests and
' keyed HMAC digests whose key comes from the Salt argument. Every function takes the same steps:
' it encodes the text as UTF-16, hashes the bytes with a new algorithm object, and Base64-encodes
' the result. The output cannot be turned back into the text. A stored value is checked by hashing
' the candidate again with the same function and Salt and comparing the strings. The functions
' share no state and can be called in any order.
Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' As a Module, its functions are shared and can be called without naming it.
''' </summary>
Public Module Security

    Public Function EncryptStringMD5(ByVal PlainTextString As String) As String

        Dim UE As New UnicodeEncoding()
        ' UnicodeEncoding gives UTF-16 little-endian, two bytes per character, so "ab" hashes as
        ' four bytes and the digest differs from one taken over UTF-8 bytes of the same text.
        ' Nothing throws ArgumentNullException, which is not caught here; an empty string still
        ' yields a full-length digest.
        Dim BytePlainText() As Byte = UE.GetBytes(PlainTextString)
        Dim MD5Hash As New MD5CryptoServiceProvider()
        Dim ByteHash() As Byte = MD5Hash.ComputeHash(BytePlainText)
        ' MD5 gives 16 bytes, which Base64 pads to 24 characters ending in ==.
        Dim sRes As String = Convert.ToBase64String(ByteHash)
        Return sRes

    End Function

    Public Function EncryptStringHMACMD5(ByVal PlainTextString As String, ByVal Salt As String) As String

        Dim UE As New UnicodeEncoding()
        Dim BytePlainText() As Byte = UE.GetBytes(PlainTextString)
        ' The Salt's UTF-16 bytes are the HMAC key, so changing Salt, even only its letter case,
        ' changes every digest.
        Dim HMACMD5Hash As New HMACMD5(UE.GetBytes(Salt))
        Dim ByteHash() As Byte = HMACMD5Hash.ComputeHash(BytePlainText)
        Dim sRes As String = Convert.ToBase64String(ByteHash)
        Return sRes

    End Function

    Public Function EncryptStringHMACSHA1(ByVal PlainTextString As String, ByVal Salt As String) As String

        Dim UE As New UnicodeEncoding
        Dim BytePlainText() As Byte = UE.GetBytes(PlainTextString)
        Dim HMACSHA1Hash As New HMACSHA1(UE.GetBytes(Salt))
        ' A 20-byte digest becomes 28 Base64 characters.
        Dim ByteHash() As Byte = HMACSHA1Hash.ComputeHash(BytePlainText)
        Dim sRes As String = Convert.ToBase64String(ByteHash)
        Return sRes

    End Function

    Public Function EncryptStringHMACSHA256(ByVal PlainTextString As String, ByVal Salt As String) As String

        Dim UE As New UnicodeEncoding
        Dim BytePlainText() As Byte = UE.GetBytes(PlainTextString)
        Dim HMACSHA256Hash As New HMACSHA256(UE.GetBytes(Salt))
        ' 32 bytes become 44 characters.
        Dim ByteHash() As Byte = HMACSHA256Hash.ComputeHash(BytePlainText)
        Dim sRes As String = Convert.ToBase64String(ByteHash)
        Return sRes

    End Function

    Public Function EncryptStringHMACSHA384(ByVal PlainTextString As String, ByVal Salt As String) As String

        Dim UE As New UnicodeEncoding
        Dim BytePlainText() As Byte = UE.GetBytes(PlainTextString)
        Dim HMACSHA384Hash As New HMACSHA384(UE.GetBytes(Salt))
        ' 48 bytes divide evenly into 3-byte groups, giving exactly 64 characters with no padding.
        Dim ByteHash() As Byte = HMACSHA384Hash.ComputeHash(BytePlainText)
        Dim sRes As String = Convert.ToBase64String(ByteHash)
        Return sRes

    End Function

    Public Function EncryptStringHMACSHA512(ByVal PlainTextString As String, ByVal Salt As String) As String

        Dim UE As New UnicodeEncoding
        Dim BytePlainText() As Byte = UE.GetBytes(PlainTextString)
        Dim HMACSHA512Hash As New HMACSHA512(UE.GetBytes(Salt))
        ' 64 bytes become 88 characters.
        Dim ByteHash() As Byte = HMACSHA512Hash.ComputeHash(BytePlainText)
        Dim sRes As String = Convert.ToBase64String(ByteHash)
        Return sRes

    End Function

    Public Function EncryptStringHMACRIPEMD160(ByVal PlainTextString As String, ByVal Salt As String) As String

        Dim UE As New UnicodeEncoding
        Dim BytePlainText() As Byte = UE.GetBytes(PlainTextString)
        Dim HMACRIPEMD160Hash As New HMACRIPEMD160(UE.GetBytes(Salt))
        ' RIPEMD-160 also gives 20 bytes and 28 characters, the same length as the SHA-1 results,
        ' so length alone does not show which function made a stored value.
        Dim ByteHash() As Byte = HMACRIPEMD160Hash.ComputeHash(BytePlainText)
        Dim sRes As String = Convert.ToBase64String(ByteHash)
        Return sRes

    End Function

    Public Function EncryptStringSHA1(ByVal PlainTextString As String) As String

        Dim UE As New UnicodeEncoding
        Dim BytePlainText() As Byte = UE.GetBytes(PlainTextString)
        Dim SHA1Hash As New SHA1Managed
        Dim ByteHash() As Byte = SHA1Hash.ComputeHash(BytePlainText)
        ' Unkeyed, so identical text always gives an identical string, unlike the HMAC functions,
        ' whose result also depends on Salt.
        Dim sRes As String = Convert.ToBase64String(ByteHash)
        Return sRes

    End Function

    Public Function EncryptStringSHA256(ByVal PlainTextString As String) As String

        Dim UE As New UnicodeEncoding
        Dim BytePlainText() As Byte = UE.GetBytes(PlainTextString)
        Dim SHA256Hash As New SHA256Managed
        Dim ByteHash() As Byte = SHA256Hash.ComputeHash(BytePlainText)
        Dim sRes As String = Convert.ToBase64String(ByteHash)
        Return sRes

    End Function

    Public Function EncryptStringSHA384(ByVal PlainTextString As String) As String

        Dim UE As New UnicodeEncoding
        Dim BytePlainText() As Byte = UE.GetBytes(PlainTextString)
        Dim SHA384Hash As New SHA384Managed
        Dim ByteHash() As Byte = SHA384Hash.ComputeHash(BytePlainText)
        Dim sRes As String = Convert.ToBase64String(ByteHash)
        Return sRes

    End Function

    Public Function EncryptStringSHA512(ByVal PlainTextString As String) As String

        Dim UE As New UnicodeEncoding
        Dim BytePlainText() As Byte = UE.GetBytes(PlainTextString)
        Dim SHA512Hash As New SHA512Managed
        Dim ByteHash() As Byte = SHA512Hash.ComputeHash(BytePlainText)
        Dim sRes As String = Convert.ToBase64String(ByteHash)
        Return sRes

    End Function

End Module
