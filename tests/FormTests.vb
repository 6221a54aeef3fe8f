''' <summary>
''' The jobs of the form, through its own menu items, masks and handlers; clicks and keys are raised
''' on the controls as a person's would be. No path here shows a message box.
''' </summary>
Public Class FormTests
    Inherits Vault
    ''' <summary>
    ''' xUnit builds a new instance of the class for each Fact, so every test starts with its own
    ''' frmMain, which Dispose releases before the base class's own Dispose runs.
    ''' </summary>
    Private ReadOnly frm As New frmMain

    Public Overrides Sub Dispose()
        frm.Dispose()
        MyBase.Dispose()
    End Sub

    Private Sub Open()
        frm.Show()
        ' DoEvents lets the messages queued by Show be handled before the test reads any control.
        Application.DoEvents()
    End Sub

    Private Sub OpenLoggedIn()
        Open()
        frm.dtvLogin.Items("dtvtxtPassword").Text = Password
        ' Close does not end the form here: the tests treat it as the confirm action of the mask
        ' on top, and after each Close they assert on the next mask or on the list.
        frm.Close()
    End Sub

    ''' <summary>
    ''' Calls a protected On... method of a control or component, as a click, key or timer does.
    ''' </summary>
    Private Shared Sub Raise(ByVal Target As Object, ByVal Method As String, ByVal e As EventArgs)
        ' GetType gives the runtime type, so an override such as the OpenNETCF link's
        ' OnLinkClicked is the one that runs. GetMethod with NonPublic also finds protected
        ' methods inherited from base classes. An exception thrown inside the handler reaches the
        ' test wrapped in a TargetInvocationException.
        Target.GetType().GetMethod(Method, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Target, New Object() {e})
    End Sub

    ''' <summary>
    ''' The window is landscape, so the icon columns are at 240, 256, 272 and 288.
    ''' </summary>
    Private Sub ClickList(ByVal X As Integer, ByVal Y As Integer)
        ' X picks an icon column from the summary; for example, 290 lies in the column that starts
        ' at 288. The tests use Y values of 5, 21, 37 and 53, in steps of 16, which are rows 0 to
        ' 3 while each row is 16 high and the list is not scrolled. The list adds its scroll
        ' offset only while its bar is visible.
        Raise(frm.ladvDetails, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, X, Y, 0))
    End Sub

    Private Shared Sub PressEnter(ByVal Target As Control)
        ' ChrW(13) is the carriage return that Enter types. Raising it on a DetailView works
        ' because DetailView forwards each editor's KeyPress to the view's own OnKeyPress.
        Raise(Target, "OnKeyPress", New KeyPressEventArgs(ChrW(13)))
    End Sub

    Private Shared Sub ClickLink(ByVal Link As LinkLabel)
        ' Uses the label's first link; Links(0) throws on a label that has no links.
        Raise(Link, "OnLinkClicked", New LinkLabelLinkClickedEventArgs(Link.Links(0)))
    End Sub

    Private Shared Function FindControl(ByVal Parent As Control, ByVal Text As String) As Control
        ' The search is depth-first in Controls order, and a control's own Text is checked before
        ' its children. When several controls share a text, the first one met in that walk wins,
        ' and Nothing comes back when none matches.
        For Each ctrl As Control In Parent.Controls
            If ctrl.Text = Text Then Return ctrl
            Dim ctrlFound As Control = FindControl(ctrl, Text)
            If ctrlFound IsNot Nothing Then Return ctrlFound
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Puts a program of that name first on PATH that writes its argument to the returned file.
    ''' </summary>
    Private Function FakeProgram(ByVal Program As String) As String
        Dim strBin As String = Path.Combine(Folder, "bin")
        Directory.CreateDirectory(strBin)
        ' printf '%s' writes the first argument with no trailing newline, so the file can be
        ' compared exactly. $0 is the script's own path, so the output file is the returned path,
        ' the program name with .arg appended.
        File.WriteAllText(Path.Combine(strBin, Program), "#!/bin/sh" & vbLf & "printf '%s' ""$1"" > ""$0.arg""" & vbLf)
        ' The script runs only once it is marked executable, and only where sh and chmod exist, as
        ' on a Unix-like host.
        Diagnostics.Process.Start("chmod", "+x """ & Path.Combine(strBin, Program) & """").WaitForExit()
        ' The colon is the Unix PATH separator. Putting strBin first makes this script win over
        ' any other program of that name for the rest of the process.
        Environment.SetEnvironmentVariable("PATH", strBin & ":" & Environment.GetEnvironmentVariable("PATH"))
        Return Path.Combine(strBin, Program & ".arg")
    End Function

    Private Shared Sub AssertWritten(ByVal Expected As String, ByVal ArgFile As String)
        Dim datUntil As Date = Now.AddSeconds(10)
        ' The program runs as a separate process, so its file can appear late. The loop polls
        ' every 50 ms for up to 10 s until the file holds Expected. This also covers a second run
        ' that overwrites an earlier file, as in the help test.
        While Now < datUntil And Not (File.Exists(ArgFile) AndAlso File.ReadAllText(ArgFile) = Expected)
            Threading.Thread.Sleep(50)
        End While
        ' After a timeout this reports the mismatch; if the file was never written, ReadAllText
        ' throws instead.
        Assert.Equal(Expected, File.ReadAllText(ArgFile))
    End Sub

    <Fact>
    Public Sub StartShowsTheWizardWithoutAVaultAndTheLoginWithOne()
        Assert.Equal("\My Documents", modMain.FindStorageSpace()(0))
        Open()
        Assert.True(frm.dtvWizard.Visible)
        Dim cbxPath As Resco.Controls.ItemComboBox = CType(frm.dtvWizard.Items("dtvcbxDataPath"), Resco.Controls.ItemComboBox)
        ' The test expects index 0 of the path list to give the test's own Folder as its Value.
        cbxPath.SelectedIndex = 0
        Assert.Equal(Folder, cbxPath.Value)
        CreateAndOpen()
        ' Once a vault exists, a second form must open on the login mask instead of the wizard;
        ' Using disposes that form at the end.
        Using frmAgain As New frmMain
            frmAgain.Show()
            Assert.True(frmAgain.dtvLogin.Visible)
            Assert.False(frmAgain.dtvWizard.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub WizardPagesLeadToTheVaultAndTheLogin()
        Open()
        CType(frm.dtvWizard.Items("dtvcbxDataPath"), Resco.Controls.ItemComboBox).SelectedIndex = 0
        ' Each set raises PageChanging, which a handler may cancel. The IsCurrent check on page 3
        ' shows that none of the three moves was refused once both passwords were filled in.
        frm.dtvWizard.CurrentPageIndex = 1
        frm.dtvWizard.CurrentPageIndex = 2
        frm.dtvWizard.Items("dtvtxtPassword").Text = Password
        frm.dtvWizard.Items("dtvtxtPasswordRep").Text = Password
        frm.dtvWizard.CurrentPageIndex = 3
        Assert.True(frm.dtvWizard.Pages(3).IsCurrent)
        ' Closing on the last page is expected to create the vault and show the login. LogIn with
        ' the same password then proves the password was stored.
        frm.Close()
        Assert.True(frm.dtvLogin.Visible)
        Assert.True(modMain.LogIn(Password))
    End Sub

    <Fact>
    Public Sub LogInListsTheCategories()
        CreateAndOpen()
        OpenLoggedIn()
        Assert.True(frm.ladvDetails.Visible)
        Assert.Same(frm.mnuMain, frm.Menu)
        Assert.Equal(1, frm.ladvDetails.DataRows.Count)
        ' Row's default indexer reads a column: column 1 of row 0 holds the category name.
        Assert.Equal("Your first category", frm.ladvDetails.DataRows(0)(1))
    End Sub

    <Fact>
    Public Sub CategoriesAndRecordsOpenAndClose()
        CreateAndOpen()
        OpenLoggedIn()
        ' The click lands in the 288 column of row 0, which opens the category and adds its record
        ' as row 1, with the record's name in column 2.
        ClickList(290, 5)
        Assert.Equal(2, frm.ladvDetails.DataRows.Count)
        Assert.Equal("Your first record", frm.ladvDetails.DataRows(1)(2))
        ClickList(290, 21)
        ' CurrentTemplateIndex gives the selected template while Selected is True, and the list's
        ' own click selects nothing. So 3 and then 2 shows the form switching row 1's selection on
        ' and then off.
        Assert.Equal(3, frm.ladvDetails.DataRows(1).CurrentTemplateIndex)
        ClickList(290, 21)
        Assert.Equal(2, frm.ladvDetails.DataRows(1).CurrentTemplateIndex)
        ClickList(290, 5)
        Assert.Equal(1, frm.ladvDetails.DataRows.Count)
    End Sub

    <Fact>
    Public Sub NewCategoryFromTheEditMenu()
        CreateAndOpen()
        OpenLoggedIn()
        frm.mitNewCategory.PerformClick()
        Assert.True(frm.dtvEditCat.Visible)
        frm.dtvEditCat.Items("dtvtxtCategoryName").Text = "Bank"
        frm.Close()
        Assert.True(frm.ladvDetails.Visible)
        Assert.Equal("Bank", frm.ladvDetails.DataRows(0)(1))
    End Sub

    <Fact>
    Public Sub EditCategoryFromItsIcon()
        CreateAndOpen()
        OpenLoggedIn()
        ClickList(290, 5)
        ' 258 lies in the icon column at 256 of the category row.
        ClickList(258, 5)
        Assert.Equal("Your first category", frm.dtvEditCat.Items("dtvtxtCategoryName").Text)
        frm.dtvEditCat.Items("dtvtxtCategoryName").Text = "Mail"
        frm.Close()
        Assert.Equal("Mail", frm.ladvDetails.DataRows(0)(1))
        Assert.Equal(1, frm.ladvDetails.DataRows(0).CurrentTemplateIndex)
    End Sub

    <Fact>
    Public Sub DeleteTheOnlyCategoryWithItsRecords()
        CreateAndOpen()
        OpenLoggedIn()
        ClickList(290, 5)
        ' 274 lies in the column at 272. With only one category there is nowhere to move the
        ' records, so the move link must be disabled and the list inactive while the mask is open.
        ClickList(274, 5)
        Assert.True(frm.dtvDeleteCategory.Visible)
        Assert.False(frm.ladvDetails.Enabled)
        Assert.False(FindControl(frm.dtvDeleteCategory, "No, move to...").Enabled)
        ClickLink(CType(FindControl(frm.dtvDeleteCategory, "Yes, delete all."), LinkLabel))
        Assert.False(frm.dtvDeleteCategory.Visible)
        Assert.Equal(0, frm.ladvDetails.DataRows.Count)
        Assert.Equal(0, modMain.GetCategories().Rows.Count)
    End Sub

    <Fact>
    Public Sub NewRecordFromTheIconOfAnOpenCategory()
        CreateAndOpen()
        modMain.NewCategory("Bank", "")
        OpenLoggedIn()
        ' Bank becomes row 0, as the next test also reads it, so row 1 and its key in column 0
        ' belong to the first category.
        Dim strCategory As String = CStr(frm.ladvDetails.DataRows(1)(0))
        ClickList(290, 21)
        ' 242 lies in the column at 240 of row 1, and the category combo must default to that
        ' row's key.
        ClickList(242, 21)
        Assert.Equal(strCategory, frm.dtvEditData.Items("dtvcbxDataCategory").Value)
        frm.dtvEditData.Items("dtvtxtDataName").Text = "Visa"
        frm.dtvEditData.Items("dtvtxtDataValue").Text = "1234"
        frm.Close()
        Assert.Equal("Visa", modMain.GetDataForCategory(strCategory).Rows(0)("Name"))
        ' The 4 rows are two categories plus two records of the open category: the record the
        ' vault starts with, and Visa.
        Assert.Equal(4, frm.ladvDetails.DataRows.Count)
    End Sub

    <Fact>
    Public Sub EditRecordMovesItToAnotherCategory()
        CreateAndOpen()
        modMain.NewCategory("Bank", "")
        OpenLoggedIn()
        Dim strBank As String = CStr(frm.ladvDetails.DataRows(0)(0))
        ClickList(290, 21)
        ' The Y values 21, 37 and 53 step through rows 1, 2 and 3, and the record's edit mask is
        ' expected after the third click.
        ClickList(290, 37)
        ClickList(290, 53)
        Assert.Equal("Your first record", frm.dtvEditData.Items("dtvtxtDataName").Text)
        ' Index 0 of the category combo is expected to be Bank, so saving moves the record there.
        CType(frm.dtvEditData.Items("dtvcbxDataCategory"), Resco.Controls.ItemComboBox).SelectedIndex = 0
        frm.Close()
        Assert.Equal("Your first record", modMain.GetDataForCategory(strBank).Rows(0)("Name"))
    End Sub

    <Fact>
    Public Sub LockCoversTheListUntilTheNextLogIn()
        CreateAndOpen()
        OpenLoggedIn()
        frm.mitLock.PerformClick()
        Assert.True(frm.dtvLogin.Visible)
        Assert.Same(frm.mnuSmall, frm.Menu)
        frm.dtvLogin.Items("dtvtxtPassword").Text = Password
        frm.Close()
        Assert.False(frm.dtvLogin.Visible)
        Assert.Same(frm.mnuMain, frm.Menu)
        ' Deactivation must start the idle timer with an Interval of 120000 ms, and one Tick must
        ' bring back the login.
        Raise(frm, "OnDeactivate", EventArgs.Empty)
        Assert.True(frm.tmrIdleTiemout.Enabled)
        Assert.Equal(120000, frm.tmrIdleTiemout.Interval)
        Raise(frm.tmrIdleTiemout, "OnTick", EventArgs.Empty)
        Assert.True(frm.dtvLogin.Visible)
        frm.dtvLogin.Items("dtvtxtPassword").Text = Password
        frm.Close()
        ClickList(290, 5)
        ClickList(274, 5)
        frm.mitLock.PerformClick()
        frm.dtvLogin.Items("dtvtxtPassword").Text = Password
        frm.Close()
        ' In a Controls collection a lower child index sits nearer the front, so the delete mask
        ' opened before locking must still cover the list after the new login.
        Assert.True(frm.Controls.GetChildIndex(frm.dtvDeleteCategory) < frm.Controls.GetChildIndex(frm.ladvDetails))
    End Sub

    <Fact>
    Public Sub InfoShowsTheVersionAndStartsMailAndBrowser()
        Dim strMail As String = FakeProgram("tmail.exe")
        Dim strWeb As String = FakeProgram("iexplore.exe")
        CreateAndOpen()
        OpenLoggedIn()
        frm.mitInfo.PerformClick()
        Assert.True(frm.pnlInfo.Visible)
        Assert.Equal("v1.0.0.0 EN", frm.lblVersionInfo.Text)
        ClickLink(frm.lblMailTo)
        AssertWritten("mailto:mycodes@cylaria.example?subject=myCodes lite v1.0.0.0 EN", strMail)
        ClickLink(frm.lblCopyright)
        AssertWritten("http://pda.cylaria.example/", strWeb)
        frm.Close()
        Assert.False(frm.pnlInfo.Visible)
        Assert.True(frm.ladvDetails.Visible)
    End Sub

    <Fact>
    Public Sub HelpOpensTheTopicOfTheMenuOrTheMask()
        Dim strHelp As String = FakeProgram("PegHelp.exe")
        Open()
        frm.mitSmallHelp.PerformClick()
        ' With no vault the form shows the wizard, so its help item must pass the FirstRun topic.
        AssertWritten("myCodes lite.htm#FirstRun", strHelp)
        frm.mitHelpTasks.PerformClick()
        AssertWritten("myCodes lite.htm#Tasks", strHelp)
        Dim strPath As String = Environment.GetEnvironmentVariable("PATH")
        ' Folder alone on PATH holds no PegHelp.exe, since the fake lives in its bin subfolder, so
        ' CallHelp must return False. PATH is restored afterwards.
        Environment.SetEnvironmentVariable("PATH", Folder)
        Assert.False(New clsUtility().CallHelp())
        Environment.SetEnvironmentVariable("PATH", strPath)
    End Sub

    <Fact>
    Public Sub CancelReturnsToTheListOrEndsTheProgramAtTheLogin()
        CreateAndOpen()
        OpenLoggedIn()
        frm.mitNewCategory.PerformClick()
        frm.mitSmallCancel.PerformClick()
        Assert.True(frm.ladvDetails.Visible)
        ' Cancel saves nothing, so the count stays at the one category the vault starts with.
        Assert.Equal(1, modMain.GetCategories().Rows.Count)
        frm.mitLock.PerformClick()
        frm.dtvLogin.Items("dtvtxtPassword").Text = Password
        frm.mitSmallCancel.PerformClick()
        ' Either state counts, since ending the program may dispose the form or only hide it.
        Assert.True(frm.IsDisposed Or Not frm.Visible)
    End Sub

    <Fact>
    Public Sub MasksFollowTheWindowAndTheInputPanel()
        CreateAndOpen()
        OpenLoggedIn()
        frm.ClientSize = New Size(240, 268)
        Assert.Equal(frm.ClientSize, frm.ladvDetails.Size)
        Assert.Equal(208, frm.ladvDetails.Templates(0).CellTemplates(1).Bounds.X)
        frm.mitNewCategory.PerformClick()
        ' InputPanel's fixed Bounds start at 188 and are 80 high, so the mask must end above the
        ' panel and take the full 268 once the panel is off. EnabledChanged fires only when the
        ' value really changes.
        Assert.Equal(268 - 80, frm.dtvEditCat.Height)
        frm.sipMain.Enabled = False
        Assert.Equal(268, frm.dtvEditCat.Height)
    End Sub

    <Fact>
    Public Sub EnterMovesThroughTheWizardAndLogsIn()
        Open()
        CType(frm.dtvWizard.Items("dtvcbxDataPath"), Resco.Controls.ItemComboBox).SelectedIndex = 0
        frm.dtvWizard.Items("dtvtxtPassword").Text = Password
        frm.dtvWizard.Items("dtvtxtPasswordRep").Text = Password
        frm.dtvWizard.Items("dtvtxtPassword").SetFocus()
        ' Password has the focus, so one Enter must move to the repeated password, and a second
        ' must finish the page and jump to page 3.
        PressEnter(frm.dtvWizard)
        Assert.Same(frm.dtvWizard.Items("dtvtxtPasswordRep"), frm.dtvWizard.SelectedItem)
        PressEnter(frm.dtvWizard)
        Assert.True(frm.dtvWizard.Pages(3).IsCurrent)
        PressEnter(frm.dtvWizard)
        Assert.True(frm.dtvLogin.Visible)
        frm.dtvLogin.Items("dtvtxtPassword").Text = Password
        PressEnter(frm.dtvLogin)
        Assert.True(frm.ladvDetails.Visible)
    End Sub
End Class
