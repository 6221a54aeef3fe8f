''' <summary>
''' Each test gets a storage folder of its own, which strarrStorageSpaces points at.
''' </summary>
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public MustInherit Class Vault
    Implements IDisposable
    Protected Const Password As String = "Sesame 42"
    Protected ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "talvelor-" & Path.GetRandomFileName())

    Sub New()
        Directory.CreateDirectory(Folder)
        modMain.strarrStorageSpaces = New String() {Folder}
    End Sub

    Protected ReadOnly Property VaultFile() As String
        Get
            Return Path.Combine(Folder, "myCodes.myc")
        End Get
    End Property

    ''' <summary>
    ''' Runs the wizard's and the login's calls, as the form does.
    ''' </summary>
    Protected Sub CreateAndOpen()
        Assert.True(modMain.FirstRun(0, Password, Password))
        Assert.True(modMain.LogIn(Password))
        modMain.LoadXML()
    End Sub

    Protected Function FirstCategoryID() As String
        Return CStr(modMain.GetCategories().Rows(0)("ID"))
    End Function

    Public Overridable Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(Folder, True)
    End Sub
End Class
