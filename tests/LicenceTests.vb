Imports System.IO
Imports aitextraspi_table_tools
Imports AuthorIT.API

Public Class LicenceTests

    <Fact>
    Public Sub LicenceFile_IsReadIntoTheSettingsAndAKeyThatCannotBeDecryptedIsRefused()
        Dim Log As String = NewLog()
        Dim Library As String = NewLibrary()
        Dim Key As String = Convert.ToBase64String(New Byte(47) {})
        ' The licence file holds three lines in order: key, registered email, company. It sits
        ' beside the library file, in the folder the test expects GetLicenceFolder to return.
        File.WriteAllLines(Path.Combine(Path.GetDirectoryName(Library), "aitextrapi_table_tools.lic"), {Key, "writer@example.com", "Example Ltd"})
        Settings.Key = ""
        Dim Context As ApplicationContext = LoggedIn(Library)

        Dim Licence As New Licence(Settings.Key, CommonAuthorITProcs.GetLicenceFolder(Context))

        Assert.Equal(Key, Settings.Key)
        Assert.Equal("writer@example.com", Settings.RegisteredEmail)
        Assert.Equal("Example Ltd", Settings.RegisteredCompany)
        ' CheckLicence refuses the key but still logs the active users. The user logged in above
        ' appears after two tokens and a colon.
        Assert.False(General.CheckLicence(Context, Licence))
        Dim Written As String = File.ReadAllText(Log)
        Assert.Contains("ERROR: Invalid licence. Error decrypting licence key.", Written)
        Assert.Matches("ACTIVE USERS:\s+\S+ \S+:     writer", Written)
    End Sub

End Class
