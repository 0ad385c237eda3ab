Imports System.Text
Imports PasswordInventory
Imports Xunit

Public Class JournalTests
    Private Const Rtf As String = "{\rtf1\ansi Dear diary, the vault code is 4711.\par}"

    <Fact>
    Public Sub SavedDocumentLoadsBackAndHidesItsText()
        ' The RTF is gzipped to Base64 and then encrypted with an empty password.
        Dim zipped As String = TDES_Encryption.Zip(Rtf)
        Dim stored As String = TDES_Encryption.Encrypt(zipped, "")

        Assert.DoesNotContain("vault", stored)
        ' The decoded bytes are the IV followed by cipher bytes, so the zipped Base64 text must
        ' not appear among them.
        Assert.DoesNotContain(zipped, Encoding.UTF8.GetString(Convert.FromBase64String(stored)))
        Assert.Equal(Encoding.UTF8.GetBytes(Rtf), TDES_Encryption.UnZip(TDES_Encryption.Decrypt(stored, "")))
    End Sub

    <Fact>
    Public Sub AnotherPasswordDoesNotDecrypt()
        Dim zipped As String = TDES_Encryption.Zip(Rtf)
        Dim stored As String = TDES_Encryption.Encrypt(zipped, "")
        Dim decrypted As String = Nothing
        Try
            ' A wrong key usually throws on the padding check. The catch then leaves decrypted as
            ' Nothing, so the test passes whether it throws or returns other text.
            decrypted = TDES_Encryption.Decrypt(stored, "other")
        Catch ex As System.Security.Cryptography.CryptographicException
        End Try
        Assert.NotEqual(zipped, decrypted)
    End Sub

    <Fact>
    Public Sub SettingsGiveANewUserACulture()
        ' Window_Loaded builds its spell checker's culture from this setting.
        Assert.Equal("en-US", New System.Globalization.CultureInfo(Global.PasswordInventory.My.Settings.SCCulture).Name)
    End Sub
End Class
