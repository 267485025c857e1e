Public Class RijndaelTest
    ' The settings files (Impostazioni.txt, Ammin.txt, Riepilogo.txt) are written with Encrypt and
    ' read back with Decrypt: a line must come back as it was, and only with its own passphrase.
    <Fact>
    Public Sub DecryptGivesBackWhatEncryptWrote()
        Dim cifrato As String = Module1.RijndaelSimple.Encrypt("Si", "PASSPHRASE_PLACEHOLDER_1", "SALT_PLACEHOLDER", "SHA1", 2, "IV_PLACEHOLDER16", 256)
        Assert.NotEqual("Si", cifrato)
        Assert.Equal("Si", Module1.RijndaelSimple.Decrypt(cifrato, "PASSPHRASE_PLACEHOLDER_1", "SALT_PLACEHOLDER", "SHA1", 2, "IV_PLACEHOLDER16", 256))
        Assert.NotEqual("Si", Module1.RijndaelSimple.Decrypt(cifrato, "altra", "SALT_PLACEHOLDER", "SHA1", 2, "IV_PLACEHOLDER16", 256))
    End Sub
End Class
