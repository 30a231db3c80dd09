' Checks StringCryptography: JaMi on empty and three-letter input, and that EncryptString output
' decrypts back to the same text.
Imports Evvovo.FenmeNo.Common.Encrypt

Public Class EncryptTests

    <Fact>
    Public Sub JaMiOfEmptyPasswordIsEmpty()
        Assert.Equal("", StringCryptography.JaMi(""))
    End Sub

    <Fact>
    Public Sub JaMiSumsNeighbouringCharactersInReverseOrder()
        ' "ab": a+b = 195, then b+a (wrap to first) = 195 -> "195195"; "abc": 97+98, 98+99, 99+97
        Assert.Equal("196197195", StringCryptography.JaMi("abc"))
    End Sub

    <Fact>
    Public Sub EncryptThenDecryptGivesTheTextBack()
        Dim cipher As String = StringCryptography.EncryptString("sa@@127.0.0.1")
        Assert.NotEqual("", cipher)
        Dim plain As String = ""
        ' DecryptString hands the plain text back through its ByRef argument; any return above
        ' zero counts as success.
        Assert.True(StringCryptography.DecryptString(cipher, plain) > 0)
        Assert.Equal("sa@@127.0.0.1", plain)
    End Sub
End Class
