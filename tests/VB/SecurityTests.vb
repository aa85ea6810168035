Imports Talratra.Security

Public Class SecurityTests

    <Fact>
    Public Sub PasswordHashWithTheAddInSizesValidatesOnlyTheRightPassword()
        ' These sizes are shared settings, so they are set before any hash is created. The result
        ' reads "10000:salt:hash", with Base64 parts.
        PasswordHash.SALT_BYTE_SIZE = 24
        PasswordHash.HASH_BYTE_SIZE = 24
        PasswordHash.PBKDF2_ITERATIONS = 10000

        Dim hash As String = PasswordHash.CreateHash("secret")

        Assert.Matches("^10000:[A-Za-z0-9+/=]+:[A-Za-z0-9+/=]+$", hash)
        Assert.True(PasswordHash.ValidatePassword("secret", hash))
        ' Validation is case sensitive: "Secret" fails against the hash of "secret".
        Assert.False(PasswordHash.ValidatePassword("Secret", hash))
        ' CreateTestHash, given the password and the stored hash, reproduces that string exactly.
        Assert.Equal(hash, PasswordHash.CreateTestHash("secret", hash))
    End Sub

    <Fact>
    Public Sub EncryptionRoundTripsTextAndHexStrings()
        ' The key has 24 bytes (1 to 24) and the IV has 8 bytes (3, 6, … 24).
        Dim key As Byte() = Enumerable.Range(1, 24).Select(Function(i) CByte(i)).ToArray()
        Dim iv As Byte() = Enumerable.Range(1, 8).Select(Function(i) CByte(i * 3)).ToArray()

        Dim data As Byte() = Encryption.Encrypt("client;RTTPINV15;0A1B", key, iv)

        Assert.NotEqual(Text.Encoding.UTF8.GetBytes("client;RTTPINV15;0A1B"), data)
        Assert.Equal("client;RTTPINV15;0A1B", Encryption.Decrypt(data, key, iv))
        ' Each byte becomes two upper-case hex digits: 0→"00", 10→"0A", 255→"FF", 16→"10".
        ' HexStrToByte reverses this.
        Dim hex As String = Encryption.ByteToHexStr(New Byte() {0, 10, 255, 16})
        Assert.Equal("000AFF10", hex)
        Assert.Equal(New Byte() {0, 10, 255, 16}, Encryption.HexStrToByte(hex))
    End Sub

End Class
