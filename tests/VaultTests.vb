''' <summary>
''' The data jobs and the rules they rest on, through modMain as the form calls it.
''' </summary>
Public Class VaultTests
    Inherits Vault

    ''' <summary>
    ''' A fresh temporary folder per test is why IsFirstRun starts True here; CreateAndOpen must
    ''' turn it False.
    ''' </summary>
    <Fact>
    Public Sub SetupCreatesTheVaultWithTheSampleCategoryAndRecord()
        Assert.True(modMain.IsFirstRun())
        CreateAndOpen()
        Assert.False(modMain.IsFirstRun())
        Assert.Equal("Your first category", modMain.GetCategories().Rows(0)("Name"))
        Assert.Equal("Your first record", modMain.GetDataForCategory(FirstCategoryID()).Rows(0)("Name"))
    End Sub

    <Fact>
    Public Sub FirstRunRefusesDifferingPasswordsAndNegativePaths()
        ' Both refused calls must leave no vault file behind, which the File.Exists check
        ' confirms.
        Assert.False(modMain.FirstRun(0, Password, "other"))
        Assert.False(modMain.FirstRun(-1, Password, Password))
        Assert.False(File.Exists(VaultFile))
    End Sub

    <Fact>
    Public Sub LogInJudgesThePasswordByTheFirstCategoryRow()
        ' FirstRun alone writes a file that LogIn can judge, with no LoadXML call needed first.
        Assert.True(modMain.FirstRun(0, Password, Password))
        Assert.False(modMain.LogIn("wrong"))
        Assert.True(modMain.LogIn(Password))
    End Sub

    <Fact>
    Public Sub TheFileKeepsIdsPlainAndTextsEncrypted()
        CreateAndOpen()
        Dim strFile As String = File.ReadAllText(VaultFile)
        ' IDs and category references must appear unencrypted between their tags, while the sample
        ' names must not appear anywhere in the raw text.
        Assert.Contains("<ID>" & FirstCategoryID() & "</ID>", strFile)
        Assert.Contains("<Category>" & FirstCategoryID() & "</Category>", strFile)
        Assert.Contains("<Deletable>1</Deletable>", strFile)
        Assert.DoesNotContain("Your first", strFile)
        Assert.DoesNotContain("DUMMY", strFile)
    End Sub

    <Fact>
    Public Sub CryptoRoundTripsAndFailsOnAWrongPassphrase()
        ' The input mixes a zero byte, bytes above 127 and a CR LF pair, so the round trip covers
        ' more than printable text.
        Dim bytData() As Byte = {0, 1, 2, 250, 13, 10, 128}
        Dim bytCipher() As Byte = clsCrypto.Encrypt(Password, bytData)
        Assert.NotEqual(bytData, bytCipher)
        Assert.Equal(bytData, clsCrypto.Decrypt(Password, bytCipher))
        ' xUnit's Assert.Throws needs the exact type, so a wrong passphrase must raise
        ' SystemException itself, not a subclass.
        Assert.Throws(Of SystemException)(Function() clsCrypto.Decrypt("wrong", bytCipher))
    End Sub

    <Fact>
    Public Sub NewCategoryAndRecordAreStoredAndReadBack()
        CreateAndOpen()
        Assert.True(modMain.NewCategory("Bank", "Cards and PINs"))
        ' Select returns an array of DataRow, so the new ID is taken from its first match.
        Dim strBank As String = CStr(modMain.GetCategories().Select("Name = 'Bank'")(0)("ID"))
        Assert.True(modMain.NewEntry(strBank, "Visa", "the blue one", "1234"))
        ' Logging in again and reloading reads the values back from the file rather than from the
        ' in-memory set.
        Assert.True(modMain.LogIn(Password))
        modMain.LoadXML()
        Assert.Equal("1234", modMain.GetDataForCategory(strBank).Rows(0)("Value"))
        ' After the reload, the Bank category is expected at row 0 of GetCategories.
        Assert.Equal("Cards and PINs", modMain.GetCategories().Rows(0)("Description"))
    End Sub

    <Fact>
    Public Sub DeleteEntryRemovesTheRecordFromTheFile()
        CreateAndOpen()
        Dim strRecord As String = CStr(modMain.GetDataForCategory(FirstCategoryID()).Rows(0)("ID"))
        Assert.True(modMain.DeleteEntry(strRecord))
        ' LoadXML works here without a new LogIn, using the state CreateAndOpen left behind.
        modMain.LoadXML()
        Assert.Equal(0, modMain.GetDataForCategory(FirstCategoryID()).Rows.Count)
    End Sub

    <Fact>
    Public Sub TheHiddenCategoryIsNeitherListedNorDeleted()
        CreateAndOpen()
        Assert.Equal(1, modMain.GetCategories().Rows.Count)
        Assert.False(modMain.DeleteCategory("000", False))
        Assert.Equal(1, modMain.GetDataForCategory("000").Rows.Count)
        ' Tables(1) holds records, so its two rows are the hidden record plus the sample one.
        Assert.Equal(2, modMain.dsetData.Tables(1).Rows.Count)
    End Sub

    <Fact>
    Public Sub DeleteCategoryMovesOrDeletesItsRecords()
        CreateAndOpen()
        Dim strFirst As String = FirstCategoryID()
        modMain.NewCategory("Other", "")
        Dim strOther As String = CStr(modMain.GetCategories().Select("Name = 'Other'")(0)("ID"))
        ' Moving records to an empty target is refused and deletes nothing.
        Assert.False(modMain.DeleteCategory(strFirst, True, ""))
        Assert.Equal(2, modMain.GetCategories().Rows.Count)
        Assert.True(modMain.DeleteCategory(strFirst, True, strOther))
        Assert.Equal("Your first record", modMain.GetDataForCategory(strOther).Rows(0)("Name"))
        Assert.True(modMain.DeleteCategory(strOther, False))
        Assert.Equal(0, modMain.GetCategories().Rows.Count)
        ' Only the hidden category row remains in Tables(0).
        Assert.Equal(1, modMain.dsetData.Tables(0).Rows.Count)
    End Sub

    <Fact>
    Public Sub ChangePasswordRewritesTheFileWithTheNewOne()
        CreateAndOpen()
        Assert.False(modMain.ChangePassword("wrong", "new one"))
        ' A refused change must leave the vault readable with the old password.
        Assert.Equal("Your first category", modMain.GetCategories().Rows(0)("Name"))
        Assert.True(modMain.LogIn(Password))
        Assert.True(modMain.ChangePassword(Password, "new one"))
        Assert.False(modMain.LogIn(Password))
        Assert.True(modMain.LogIn("new one"))
        ' Reloading after logging in with the new password proves the file was rewritten with it.
        modMain.LoadXML()
        Assert.Equal("Your first category", modMain.GetCategories().Rows(0)("Name"))
    End Sub
End Class
