' Converts text to uppercase hex ciphertext and back with one shared Rijndael instance set to
' 192-bit blocks and keys. JaMi is a separate mapping of a text to a digit string. Both string
' methods build the key and IV from the CreateKey text the same way and use Encoding.Default for
' characters, so DecryptString reverses EncryptString's output. Failures show a message box and
' become an empty string or a zero length instead of an exception.
Option Explicit On
Imports System.Security.Cryptography
Imports System.Text


Public Class StringCryptography
    ' 创建Rijndael密码算法的一个实例
    Private Shared rijndaelAlg As Rijndael = Rijndael.Create

    ''' <summary>
    ''' Each character code is added to the next one's, with the last wrapping to the first, and
    ''' each decimal sum goes in front of the result so far. For example, "ABC" gives 131, 133 and
    ''' then 132 (67+65), read out as "132133131". An empty text gives "".
    ''' </summary>
    Public Shared Function JaMi(ByVal strIn As String) As String
        Dim x As Integer
        Dim Y As Integer
        Dim l As Integer
        Dim strkey As String
        Dim strTmp As String
        JaMi = ""
        l = Len(strIn)
        strTmp = Mid(strIn, 1, 1)
        For x = 1 To l
            If x < l Then
                strkey = strTmp
                strTmp = Mid(strIn, x + 1, 1)
            Else
                strkey = Mid(strIn, 1, 1)
            End If
            Y = Asc(strkey) + Asc(strTmp)
            JaMi = CStr(Y) & JaMi
        Next
    End Function

    ''' <summary>
    ''' 加密字符串
    ''' </summary>
    ''' <param name="inString">需要加密的字符串</param>
    ''' <returns>返回16进制的密码字符串。如果不成功则返回空字符串。</returns>
    Public Shared Function EncryptString(ByVal inString As String) As String
        ' 待加密的字节数组
        Dim plainText() As Byte
        ' 结果字节数组
        Dim cipherText() As Byte
        Dim strKey As String
        ' 长度
        Dim Len0, i As Integer
        ' 结果字符串
        Dim strText As String
        ' 结果字符串
        Dim strRet As String = ""
        ' 内存流
        Dim fsEncrypt As System.IO.MemoryStream = New System.IO.MemoryStream
        ' 密钥长度
        Dim nKeySize As Integer = 192
        ' Sizes are in bits: 192/8 gives the 24-byte key and 24-byte IV built below.
        Dim nBlockSize As Integer = 192
        strKey = CreateKey()
        Try
            Len0 = Int(nKeySize / 8)
            ' 创建密钥数组
            cipherText = System.Text.Encoding.Default.GetBytes(strKey)
            ' ReDim Preserve cuts the bytes to 24 or pads them with zero bytes. Here cipherText
            ' holds the key and plainText the IV, both taken from the same text.
            ReDim Preserve cipherText(Len0 - 1)
            Len0 = Int(nBlockSize / 8)
            plainText = System.Text.Encoding.Default.GetBytes(strKey)
            ReDim Preserve plainText(Len0 - 1)
            ' 设置分组大小，密钥大小
            rijndaelAlg.BlockSize = nBlockSize
            ' Sizes are set on the shared instance before each transform is made, because
            ' DecryptString sets them too.
            rijndaelAlg.KeySize = nKeySize
            ' 创建加密流
            Dim csEncrypt As CryptoStream = New CryptoStream(fsEncrypt, rijndaelAlg.CreateEncryptor(cipherText, plainText), CryptoStreamMode.Write)
            ' 创建字符流
            Dim swEncrypt As System.IO.StreamWriter = New System.IO.StreamWriter(csEncrypt, System.Text.Encoding.Default)
            ' 将Plaintext写出到数据流
            swEncrypt.Write(inString)
            ' The writer is flushed so every character reaches the CryptoStream before
            ' FlushFinalBlock adds the padded last block.
            swEncrypt.Flush()
            ' 释放数据流
            csEncrypt.FlushFinalBlock()
            ' 创建结果字符数组
            ReDim plainText(CInt(fsEncrypt.Length - 1))
            fsEncrypt.Position = 0
            ' 将内存流中内容读到字节数组中
            fsEncrypt.Read(plainText, 0, CInt(fsEncrypt.Length))
            ' 将字节数组转换为字符串成员
            strText = ""
            ' Hex gives no leading zero, so "00" is prefixed and the last two characters kept; for
            ' example, byte 10 becomes "0A". Each 24-byte block yields 48 characters.
            For i = 0 To plainText.Length - 1
                ' 将字节打成16进制
                strText = strText & Right("00" & Hex(plainText(i)), 2)
            Next i
            ' 密封加密流 
            swEncrypt.Close()
            csEncrypt.Close()
            fsEncrypt.Close()
            ' 返回加密后的字符串
            strRet = strText
        Catch ex As Exception
            ' On failure strRet is still "", which the caller receives.
            MsgBox("加密提示：" & ex.Message, MsgBoxStyle.Information)
        End Try
        Return strRet
    End Function
    ''' <summary>
    ''' 解密字符串
    ''' </summary>
    ''' <param name="inString">待解密的字符串</param>
    ''' <param name="outString">输出的字符串</param>
    ''' <returns>输出字符串的长度，失败时为0</returns>
    Public Shared Function DecryptString(ByVal inString As String, ByRef outString As String) As Integer
        Dim plainText() As Byte
        Dim cipherText() As Byte
        Dim resultText() As Byte
        Dim Len0, i, Len2 As Integer
        Dim vntTmp As String
        Dim SingleHex, chrCipher() As String
        Dim byteCipher() As Byte
        Dim nPos As Integer
        Dim nOutStrLen As Integer = 0
        Dim nKeySize As Integer = 192
        Dim nBlockSize As Integer = 192
        Dim strKey As String
        nPos = 0
        strKey = CreateKey()
        Try
            Len0 = Int(nKeySize / 8)
            cipherText = System.Text.Encoding.Default.GetBytes(strKey)
            ReDim Preserve cipherText(Len0 - 1)
            Len0 = Int(nBlockSize / 8)
            plainText = System.Text.Encoding.Default.GetBytes(strKey)
            ReDim Preserve plainText(Len0 - 1)
            rijndaelAlg.BlockSize = nBlockSize
            rijndaelAlg.KeySize = nKeySize
            ' 将输入的16进制字符串转换为字节数组
            Len0 = Len(inString) / 2
            ' VB's "/" yields a Double that is rounded on assignment. For example, 96 hex
            ' characters give Len0 48 pairs and Len2 47, the highest index.
            Len2 = Len0 - 1
            ReDim chrCipher(Len2)
            vntTmp = inString
            SingleHex = ""
            ' Each pass takes the front two characters and drops them; when exactly two remain,
            ' they are taken and the loop stops.
            For i = 0 To Len2
                chrCipher(i) = Left(vntTmp, 2)
                If Len(vntTmp) = 2 Then
                    chrCipher(i) = Right(vntTmp, 2)
                    Exit For
                Else
                    SingleHex = Right(vntTmp, Len(vntTmp) - 2)
                    vntTmp = SingleHex
                End If
            Next i
            ' 创建内存流
            Dim msDecrypt As System.IO.MemoryStream = New System.IO.MemoryStream(Len2)
            ' 将16进制数组转换为比特数组
            ReDim byteCipher(Len2)
            nPos = 0
            For i = 0 To UBound(chrCipher)
                ' Each pair is parsed as base 16; a non-hex pair throws and ends in the catch with
                ' a zero result.
                byteCipher(nPos) = CByte(Convert.ToInt32(chrCipher(i), 16))
                nPos = nPos + 1
            Next i
            ' 将要解密的数据写到内存流
            msDecrypt.Write(byteCipher, 0, byteCipher.Length)
            msDecrypt.Position = 0
            ' 创建结果字节数组
            ReDim resultText(CInt(msDecrypt.Length))
            msDecrypt.Position = 0
            ' 创建解密流
            Dim csDecrypt As CryptoStream = New CryptoStream(msDecrypt, rijndaelAlg.CreateDecryptor(cipherText, plainText), CryptoStreamMode.Read)
            ' 创建字符流
            Dim srDecrypt As System.IO.StreamReader = New System.IO.StreamReader(csDecrypt, System.Text.Encoding.Default)
            ' 将解密的数据流转换为字符串
            outString = srDecrypt.ReadToEnd()
            ' 密封加密流 
            srDecrypt.Close()
            csDecrypt.Close()
            msDecrypt.Close()
            ' The length is set only after the whole decrypt succeeds, so any earlier failure
            ' returns 0.
            nOutStrLen = outString.Length
        Catch ex As Exception
            MsgBox("解密：" & ex.Message, MsgBoxStyle.Information)
        End Try
        Return nOutStrLen
    End Function

    ''' <summary>
    ''' Both string methods take key and IV from this one text, so changing it stops earlier hex
    ''' output from decrypting to its original text.
    ''' </summary>
    Private Shared Function CreateKey() As String
        Return "YOUR_ENCRYPTION_KEY"
    End Function
End Class
