' Turns a text into a lowercase hex digest by hashing its UTF-16 bytes with two algorithms and
' interleaving the halves of the two hex strings. makeLegacyHash pairs SHA-1 with MD5 and makeHash
' pairs SHA-512 with MD5; the steps are otherwise the same, and neither keeps state between calls,
' so equal input always gives equal output. Each ends by dropping its locals and forcing a garbage
' collection.
Imports System.Text
Imports System.Security.Cryptography

Namespace NetworkToolset.PortsDatabase.SharedModule
Module Ports_Database_Shared_Modules


    ''' <summary>
    ''' SHA-1 gives 40 hex characters and MD5 32, so the result is 20 + 16 + 20 + 16 = 72
    ''' characters.
    ''' </summary>
    Public Function makeLegacyHash(ByVal sourceText As String) As String
        Dim UE As UnicodeEncoding = New UnicodeEncoding()
        ' Text is encoded as UTF-16 little-endian, so the digests differ from those of the same
        ' text in ASCII or UTF-8. A Nothing argument makes GetBytes throw; an empty string still
        ' yields a full-length result.
        Dim byteSourceText As Byte() = UE.GetBytes(sourceText)
        Dim Md5 As MD5CryptoServiceProvider
        Dim SHA1 As SHA1CryptoServiceProvider = New SHA1CryptoServiceProvider()
        Md5 = New MD5CryptoServiceProvider
        Dim byteHashMD5 As Byte()
        Dim byteHash1 As Byte()
        byteHash1 = SHA1.ComputeHash(byteSourceText)
        byteHashMD5 = Md5.ComputeHash(byteSourceText)
        ' BitConverter.ToString gives upper-case pairs joined by hyphens; lowering and removing
        ' the hyphens leaves a plain lowercase hex string.
        Dim stringHash1 As String = System.BitConverter.ToString(byteHash1).ToLower.Replace("-", "")
        Dim stringHash1FirstHalf As String
        Dim stringHash1SecondHalf As String
        Dim lengthStringHash1 As Short = stringHash1.Length
        ' The hex length is always even, so dividing by 2 and rounding with CInt gives an exact
        ' half, 20 for SHA-1.
        stringHash1FirstHalf = stringHash1.Substring(0, CInt(lengthStringHash1 / 2))
        stringHash1SecondHalf = stringHash1.Substring(CInt(lengthStringHash1 / 2), CInt(lengthStringHash1 / 2))
        Dim stringHashMD5 As String = System.BitConverter.ToString(byteHashMD5).ToLower.Replace("-", "")
        Dim stringHashMD5FirstHalf As String
        Dim stringHashMD5SecondHalf As String
        Dim lengthStringHashMD5 As Short = stringHashMD5.Length
        stringHashMD5FirstHalf = stringHashMD5.Substring(0, CInt(lengthStringHashMD5 / 2))
        stringHashMD5SecondHalf = stringHashMD5.Substring(CInt(lengthStringHashMD5 / 2), CInt(lengthStringHashMD5 / 2))
        Dim resultHash As String
        ' Order is SHA-1 first half, MD5 first half, SHA-1 second half, MD5 second half.
        resultHash = stringHash1FirstHalf & stringHashMD5FirstHalf & stringHash1SecondHalf & stringHashMD5SecondHalf
        ' Clearing the locals leaves resultHash untouched; GC.Collect below then forces a full
        ' blocking collection on every call.
        stringHashMD5 = Nothing
        stringHash1 = Nothing
        lengthStringHash1 = Nothing
        lengthStringHashMD5 = Nothing
        stringHash1FirstHalf = Nothing
        stringHashMD5FirstHalf = Nothing
        stringHash1SecondHalf = Nothing
        stringHashMD5SecondHalf = Nothing
        byteHash1 = Nothing
        byteHashMD5 = Nothing
        Md5 = Nothing
        SHA1 = Nothing
        byteSourceText = Nothing
        UE = Nothing
        sourceText = Nothing
        GC.Collect()
        Return resultHash
    End Function

    ''' <summary>
    ''' Same layout as makeLegacyHash, except that SHA-512 (128 hex characters) takes the place of
    ''' SHA-1. The result is 64 + 16 + 64 + 16 = 160 characters, so its output never
    ''' matches makeLegacyHash's.
    ''' </summary>
    Public Function makeHash(ByVal sourceText As String) As String
        Dim UE As UnicodeEncoding = New UnicodeEncoding()
        ' For the same input, the two MD5 halves in this result equal those in makeLegacyHash's
        ' result, only at different offsets.
        Dim byteSourceText As Byte() = UE.GetBytes(sourceText)
        Dim Md5 As MD5CryptoServiceProvider
        Dim SHA512 As SHA512CryptoServiceProvider = New SHA512CryptoServiceProvider()
        Md5 = New MD5CryptoServiceProvider
        Dim byteHashMD5 As Byte()
        Dim byteHashSHA512 As Byte()
        byteHashSHA512 = SHA512.ComputeHash(byteSourceText)
        byteHashMD5 = Md5.ComputeHash(byteSourceText)
        Dim stringHashSHA512 As String = System.BitConverter.ToString(byteHashSHA512).ToLower.Replace("-", "")
        Dim stringHashSHA512FirstHalf As String
        Dim stringHashSHA512SecondHalf As String
        Dim lengthStringHashSHA512 As Short = stringHashSHA512.Length
        stringHashSHA512FirstHalf = stringHashSHA512.Substring(0, CInt(lengthStringHashSHA512 / 2))
        stringHashSHA512SecondHalf = stringHashSHA512.Substring(CInt(lengthStringHashSHA512 / 2), CInt(lengthStringHashSHA512 / 2))
        Dim stringHashMD5 As String = System.BitConverter.ToString(byteHashMD5).ToLower.Replace("-", "")
        Dim stringHashMD5FirstHalf As String
        Dim stringHashMD5SecondHalf As String
        Dim lengthStringHashMD5 As Short = stringHashMD5.Length
        stringHashMD5FirstHalf = stringHashMD5.Substring(0, CInt(lengthStringHashMD5 / 2))
        stringHashMD5SecondHalf = stringHashMD5.Substring(CInt(lengthStringHashMD5 / 2), CInt(lengthStringHashMD5 / 2))
        Dim resultHash As String
        ' Interleaves in the same order as makeLegacyHash, with SHA-512 in place of SHA-1.
        resultHash = stringHashSHA512FirstHalf & stringHashMD5FirstHalf & stringHashSHA512SecondHalf & stringHashMD5SecondHalf
        stringHashMD5 = Nothing
        stringHashSHA512 = Nothing
        lengthStringHashSHA512 = Nothing
        lengthStringHashMD5 = Nothing
        stringHashSHA512FirstHalf = Nothing
        stringHashMD5FirstHalf = Nothing
        stringHashSHA512SecondHalf = Nothing
        stringHashMD5SecondHalf = Nothing
        byteHashSHA512 = Nothing
        byteHashMD5 = Nothing
        Md5 = Nothing
        SHA512 = Nothing
        byteSourceText = Nothing
        UE = Nothing
        sourceText = Nothing
        ' Forces a garbage collection on every call, as makeLegacyHash does.
        GC.Collect()
        Return resultHash
    End Function

End Module
End Namespace
