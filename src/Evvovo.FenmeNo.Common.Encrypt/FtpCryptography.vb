' Encrypts and decrypts whole files with Rijndael or Triple DES, chosen by the constructor's type
' text. Encrypt and Decrypt derive the key and IV identically through GeneralKey and GeneralIV.
' These are built from the stored key text and a fixed IV text for each algorithm, so an instance
' with the same key and type reverses another's output. Both methods stream the input through a
' CryptoStream into an emptied output file, which is deleted if any step throws.
Imports System.IO
Imports System.Text
Imports System.Security.Cryptography

Public Class FtpCryptography
    Private aes As Rijndael
    Private des As TripleDES
    Private key, iv As String
    Private encryptType As String

    ''' <summary>
    ''' The type is matched without regard to case, so "AES" also selects Rijndael. Any other text
    ''' leaves both algorithm fields Nothing. The text is kept as given in encryptType and lowered
    ''' again at each later check.
    ''' </summary>
    Public Sub New(ByVal decryptKey As String, ByVal type As String)
        If type.ToLower() = "aes" Then
            aes = New RijndaelManaged
            iv = "67^%*(&(*Ghg7!rNIfb&95GUY86GfghUb#er57HBh(u%g6HJ($jhWk7&!hg4ui%$hjk"
        ElseIf type.ToLower() = "des" Then
            des = New TripleDESCryptoServiceProvider()
            iv = "#$^%&&*Yisifhsfjsljfslhgosdshf26382837sdfjskhf97(*&(*"
        End If
        encryptType = type
        key = decryptKey
    End Sub

    ''' <summary>
    ''' GenerateKey is called only to learn the algorithm's key length. The key text is then cut or
    ''' space-padded to that length and ASCII-encoded, one byte per character. For example, Triple
    ''' DES's default 24-byte key turns "abc" into "abc" plus 21 spaces. The type argument is not
    ''' read.
    ''' </summary>
    Private Function GeneralKey(ByVal type As String) As Byte()
        Dim arrayKey() As Byte
        If encryptType.ToLower() = "aes" Then
            aes.GenerateKey()
            arrayKey = aes.Key
        ElseIf encryptType.ToLower() = "des" Then
            des.GenerateKey()
            arrayKey = des.Key
        End If
        Dim keyTemp As String
        If arrayKey.Length < key.Length Then
            keyTemp = key.Substring(0, arrayKey.Length)
        ElseIf arrayKey.Length > key.Length Then
            keyTemp = key.PadRight(arrayKey.Length, " "c)
        Else
            keyTemp = key
        End If
        Return (System.Text.Encoding.ASCII.GetBytes(keyTemp))
    End Function

    ''' <summary>
    ''' Like GeneralKey, the length comes from a freshly generated IV: 16 bytes for Rijndael's
    ''' default block and 8 for Triple DES. Only that many leading characters of the fixed IV text
    ''' are used.
    ''' </summary>
    Private Function GeneralIV(ByVal type As String) As Byte()
        Dim arrayIV() As Byte
        If encryptType.ToLower() = "aes" Then
            aes.GenerateIV()
            arrayIV = aes.IV
        ElseIf encryptType.ToLower() = "des" Then
            des.GenerateIV()
            arrayIV = des.IV
        End If
        Dim ivTemp As String
        If arrayIV.Length < iv.Length Then
            ivTemp = iv.Substring(0, arrayIV.Length)
        ElseIf arrayIV.Length > iv.Length Then
            ivTemp = iv.PadRight(arrayIV.Length, " "c)
        Else
            ivTemp = iv
        End If
        Return (System.Text.Encoding.ASCII.GetBytes(ivTemp))
    End Function

    Public Sub Encrypt(ByVal inPath As String, ByVal outPath As String)
        Const dataSize As Integer = 100
        Dim data(dataSize - 1) As Byte
        Dim readLen As Integer
        Dim encryptor As ICryptoTransform
        Dim fin As FileStream
        Dim fout As FileStream
        Dim csEncrypt As CryptoStream
        Dim nLength As Integer
        Try
            fin = New FileStream(inPath, FileMode.Open, FileAccess.Read)
            ' OpenOrCreate keeps old content, so the SetLength(0) below stops a longer earlier
            ' file from leaving trailing bytes.
            fout = New FileStream(outPath, FileMode.OpenOrCreate, FileAccess.Write)
            fout.SetLength(0)
            If encryptType.ToLower() = "aes" Then
                aes.Key = GeneralKey(encryptType)
                aes.IV = GeneralIV(encryptType)
                encryptor = aes.CreateEncryptor()
            ElseIf encryptType.ToLower() = "des" Then
                des.Key = GeneralKey(encryptType)
                des.IV = GeneralIV(encryptType)
                encryptor = des.CreateEncryptor()
            End If
            csEncrypt = New CryptoStream(fout, encryptor, CryptoStreamMode.Write)
            ' Read can return fewer than 100 bytes, so the count actually read drives both the
            ' write and the progress.
            While nLength < fin.Length
                readLen = fin.Read(data, 0, dataSize)
                csEncrypt.Write(data, 0, readLen)
                nLength = nLength + readLen
            End While
            ' Closing the CryptoStream writes the final padded block and closes fout, so it must
            ' come before the file closes.
            csEncrypt.Close()
            fin.Close()
            fout.Close()
        Catch ex As Exception
            ' On any failure, the open files are closed, the partial output is removed and the
            ' exception still reaches the caller.
            MsgBox("   加密失败。", MsgBoxStyle.Information)
            If fin IsNot Nothing Then fin.Close()
            If fout IsNot Nothing Then fout.Close()
            If File.Exists(outPath) Then File.Delete(outPath)
            Throw
        End Try
    End Sub

    Public Sub Decrypt(ByVal inPath As String, ByVal outPath As String)
        Dim data() As Byte
        Dim readLen As Integer
        Dim decryptor As ICryptoTransform
        Dim fin As FileStream
        Dim fout As FileStream
        Dim csDecrypt As CryptoStream
        Dim nLength As Integer
        Try
            fin = New FileStream(inPath, FileMode.Open, FileAccess.Read)
            fout = New FileStream(outPath, FileMode.OpenOrCreate, FileAccess.Write)
            fout.SetLength(0)
            If encryptType.ToLower() = "aes" Then
                aes.Key = GeneralKey(encryptType)
                aes.IV = GeneralIV(encryptType)
                decryptor = aes.CreateDecryptor()
            ElseIf encryptType.ToLower() = "des" Then
                des.Key = GeneralKey(encryptType)
                des.IV = GeneralIV(encryptType)
                decryptor = des.CreateDecryptor()
            End If
            csDecrypt = New CryptoStream(fout, decryptor, CryptoStreamMode.Write)
            ' The buffer is sized to the whole input, so the loop normally runs once.
            ReDim data(CInt(fin.Length - 1))
            While nLength < fin.Length
                readLen = fin.Read(data, 0, data.Length)
                csDecrypt.Write(data, 0, readLen)
                nLength = nLength + readLen
            End While
            csDecrypt.Close()
            fin.Close()
            fout.Close()
        Catch ex As Exception
            MsgBox("   解密失败。", MsgBoxStyle.Information)
            If fin IsNot Nothing Then fin.Close()
            If fout IsNot Nothing Then fout.Close()
            If File.Exists(outPath) Then File.Delete(outPath)
            Throw
        End Try
    End Sub
End Class
