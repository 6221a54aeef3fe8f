<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents mnuMain As System.Windows.Forms.MainMenu
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents sipMain As Microsoft.WindowsCE.Forms.InputPanel
    Friend WithEvents ladvDetails As Resco.Controls.AdvancedList
    Friend WithEvents mitNewEntry As System.Windows.Forms.MenuItem
    Friend WithEvents dtvEditCat As Resco.Controls.DetailView
    Friend WithEvents mitNewCategory As System.Windows.Forms.MenuItem
    Friend WithEvents dtvEditData As Resco.Controls.DetailView
    Friend WithEvents lblMailTo As OpenNETCF.Windows.Forms.LinkLabel
    Friend WithEvents dtvWizard As Resco.Controls.DetailView
    Friend WithEvents mitChangePassword As System.Windows.Forms.MenuItem
    Friend WithEvents limgLadv As System.Windows.Forms.ImageList
    Friend WithEvents mitInfo As System.Windows.Forms.MenuItem
    Friend WithEvents mitQuit As System.Windows.Forms.MenuItem
    Friend WithEvents dtvLogin As Resco.Controls.DetailView
    Friend WithEvents mnuSmall As System.Windows.Forms.MainMenu
    Friend WithEvents mitSmallCancel As System.Windows.Forms.MenuItem
    Friend WithEvents pnlInfo As System.Windows.Forms.Panel
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents dtvPassword As Resco.Controls.DetailView
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents pbxLogo As System.Windows.Forms.PictureBox
    Friend WithEvents dtvDeleteCategory As Resco.Controls.DetailView
    Friend WithEvents lblVersionInfo As System.Windows.Forms.Label
    Friend WithEvents mitHelp As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents mitSmallHelp As System.Windows.Forms.MenuItem
    Friend WithEvents mitHelpContents As System.Windows.Forms.MenuItem
    Friend WithEvents mitHelpTasks As System.Windows.Forms.MenuItem
    Friend WithEvents mitHelpControls As System.Windows.Forms.MenuItem
    Friend WithEvents tmrIdleTiemout As System.Windows.Forms.Timer
    Friend WithEvents pbxLogoInfo As System.Windows.Forms.PictureBox
    Friend WithEvents lblCopyright As OpenNETCF.Windows.Forms.LinkLabel
    Friend WithEvents mitLock As System.Windows.Forms.MenuItem

    Private Sub InitializeComponent()
        Dim rowCategory As Resco.Controls.RowTemplate = New Resco.Controls.RowTemplate
        Dim row1Cell0 As Resco.Controls.TextCell = New Resco.Controls.TextCell
        Dim row1Cell1 As Resco.Controls.ImageCell = New Resco.Controls.ImageCell
        Dim rowCategorySelected As Resco.Controls.RowTemplate = New Resco.Controls.RowTemplate
        Dim row2Cell0 As Resco.Controls.TextCell = New Resco.Controls.TextCell
        Dim row2Cell1 As Resco.Controls.TextCell = New Resco.Controls.TextCell
        Dim row2Cell2 As Resco.Controls.SeparatorCell = New Resco.Controls.SeparatorCell
        Dim row2Cell3 As Resco.Controls.ImageCell = New Resco.Controls.ImageCell
        Dim row2Cell4 As Resco.Controls.ImageCell = New Resco.Controls.ImageCell
        Dim row2Cell5 As Resco.Controls.ImageCell = New Resco.Controls.ImageCell
        Dim row2Cell6 As Resco.Controls.ImageCell = New Resco.Controls.ImageCell
        Dim rowData As Resco.Controls.RowTemplate = New Resco.Controls.RowTemplate
        Dim row3Cell0 As Resco.Controls.TextCell = New Resco.Controls.TextCell
        Dim row3Cell1 As Resco.Controls.ImageCell = New Resco.Controls.ImageCell
        Dim rowDataDetails As Resco.Controls.RowTemplate = New Resco.Controls.RowTemplate
        Dim row4Cell0 As Resco.Controls.TextCell = New Resco.Controls.TextCell
        Dim row4Cell1 As Resco.Controls.ImageCell = New Resco.Controls.ImageCell
        Dim row4Cell2 As Resco.Controls.TextCell = New Resco.Controls.TextCell
        Dim row4Cell3 As Resco.Controls.ImageCell = New Resco.Controls.ImageCell
        Dim row4Cell4 As Resco.Controls.TextCell = New Resco.Controls.TextCell
        Dim row4Cell5 As Resco.Controls.ImageCell = New Resco.Controls.ImageCell
        Dim row4Cell6 As Resco.Controls.SeparatorCell = New Resco.Controls.SeparatorCell
        Dim row4Cell7 As Resco.Controls.SeparatorCell = New Resco.Controls.SeparatorCell
        Dim row4Cell8 As Resco.Controls.SeparatorCell = New Resco.Controls.SeparatorCell
        Dim Item1 As Resco.Controls.Item = New Resco.Controls.Item
        Dim dtvtxtIntroLabel As Resco.Controls.ItemTextBox = New Resco.Controls.ItemTextBox
        Dim dtvtxtIntroText As Resco.Controls.ItemTextBox = New Resco.Controls.ItemTextBox
        Dim dtvtxtWizardPage1 As Resco.Controls.ItemPageBreak = New Resco.Controls.ItemPageBreak
        Dim Item5 As Resco.Controls.Item = New Resco.Controls.Item
        Dim dtvtxtStorageIntro As Resco.Controls.ItemTextBox = New Resco.Controls.ItemTextBox
        Dim dtvcbxDataPath As Resco.Controls.ItemComboBox = New Resco.Controls.ItemComboBox
        Dim dtvtxtLoacationText As Resco.Controls.ItemTextBox = New Resco.Controls.ItemTextBox
        Dim dtvtxtWizardPage2 As Resco.Controls.ItemPageBreak = New Resco.Controls.ItemPageBreak
        Dim Item8 As Resco.Controls.Item = New Resco.Controls.Item
        Dim dtvtxtPasswordIntro As Resco.Controls.ItemTextBox = New Resco.Controls.ItemTextBox
        Dim dtvtxtPassword As Resco.Controls.ItemTextBox = New Resco.Controls.ItemTextBox
        Dim dtvtxtPasswordRep As Resco.Controls.ItemTextBox = New Resco.Controls.ItemTextBox
        Dim dtvtxtPasswordWarning As Resco.Controls.ItemTextBox = New Resco.Controls.ItemTextBox
        Dim dtvtxtWizardPage3 As Resco.Controls.ItemPageBreak = New Resco.Controls.ItemPageBreak
        Dim Item4 As Resco.Controls.Item = New Resco.Controls.Item
        Dim dtvtxtWizardEndLabel As Resco.Controls.ItemTextBox = New Resco.Controls.ItemTextBox
        Dim dtvtxtWizardEndText As Resco.Controls.ItemTextBox = New Resco.Controls.ItemTextBox
        Dim dtvtxtWizardPage4 As Resco.Controls.ItemPageBreak = New Resco.Controls.ItemPageBreak
        Dim Item2 As Resco.Controls.Item = New Resco.Controls.Item
        Dim dtvtxtDataIntro As Resco.Controls.ItemTextBox = New Resco.Controls.ItemTextBox
        Dim dtvtxtDataName As Resco.Controls.ItemTextBox = New Resco.Controls.ItemTextBox
        Dim dtvtxtDataDescription As Resco.Controls.ItemTextBox = New Resco.Controls.ItemTextBox
        Dim dtvtxtDataValue As Resco.Controls.ItemTextBox = New Resco.Controls.ItemTextBox
        Dim dtvtxtDataBreakIntro As Resco.Controls.ItemTextBox = New Resco.Controls.ItemTextBox
        Dim dtvtxtWizardPage5 As Resco.Controls.ItemPageBreak = New Resco.Controls.ItemPageBreak
        Dim Item6 As Resco.Controls.Item = New Resco.Controls.Item
        Dim dtvtxtIntroduction As Resco.Controls.ItemTextBox = New Resco.Controls.ItemTextBox
        Dim dtvcbxDataCategory As Resco.Controls.ItemComboBox = New Resco.Controls.ItemComboBox
        Dim dtvtxtWizardPage6 As Resco.Controls.ItemPageBreak = New Resco.Controls.ItemPageBreak
        Dim Item7 As Resco.Controls.Item = New Resco.Controls.Item
        Dim dtvtxtCategoryIntro As Resco.Controls.ItemTextBox = New Resco.Controls.ItemTextBox
        Dim dtvtxtCategoryName As Resco.Controls.ItemTextBox = New Resco.Controls.ItemTextBox
        Dim dtvtxtCategoryDescription As Resco.Controls.ItemTextBox = New Resco.Controls.ItemTextBox
        Dim Item3 As Resco.Controls.Item = New Resco.Controls.Item
        Dim dtvtxtCategory As Resco.Controls.ItemTextBox = New Resco.Controls.ItemTextBox
        Dim dtvtxtCategoryPassword As Resco.Controls.ItemTextBox = New Resco.Controls.ItemTextBox
        Dim Item9 As Resco.Controls.Item = New Resco.Controls.Item
        Dim dtvtxtChangeText As Resco.Controls.ItemTextBox = New Resco.Controls.ItemTextBox
        Dim dtvtxtPasswordOld As Resco.Controls.ItemTextBox = New Resco.Controls.ItemTextBox
        Dim dtvtxtPasswordNew As Resco.Controls.ItemTextBox = New Resco.Controls.ItemTextBox
        Dim dtvtxtPasswordNewRep As Resco.Controls.ItemTextBox = New Resco.Controls.ItemTextBox
        Dim dtvtxtWarning2 As Resco.Controls.ItemTextBox = New Resco.Controls.ItemTextBox
        Dim dtvtxtmyCodesLabel As Resco.Controls.ItemTextBox = New Resco.Controls.ItemTextBox
        Dim Item10 As Resco.Controls.Item = New Resco.Controls.Item
        Dim Item11 As Resco.Controls.Item = New Resco.Controls.Item
        Dim dtvtxtDeleteText As Resco.Controls.ItemTextBox = New Resco.Controls.ItemTextBox
        Dim dtvcmdDeleteMove As Resco.Controls.ItemLink = New Resco.Controls.ItemLink
        Dim dtvcbxDeleteCat As Resco.Controls.ItemComboBox = New Resco.Controls.ItemComboBox
        Dim dtvcmdDeleteAll As Resco.Controls.ItemLink = New Resco.Controls.ItemLink
        Dim dtvcmdDeleteCancel As Resco.Controls.ItemLink = New Resco.Controls.ItemLink
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmMain))
        Me.limgLadv = New System.Windows.Forms.ImageList
        Me.mnuMain = New System.Windows.Forms.MainMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.mitNewCategory = New System.Windows.Forms.MenuItem
        Me.mitNewEntry = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.mitChangePassword = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.mitQuit = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.mitHelp = New System.Windows.Forms.MenuItem
        Me.mitHelpContents = New System.Windows.Forms.MenuItem
        Me.mitHelpControls = New System.Windows.Forms.MenuItem
        Me.mitHelpTasks = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.mitInfo = New System.Windows.Forms.MenuItem
        Me.mitLock = New System.Windows.Forms.MenuItem
        Me.ladvDetails = New Resco.Controls.AdvancedList
        Me.sipMain = New Microsoft.WindowsCE.Forms.InputPanel
        Me.pnlInfo = New System.Windows.Forms.Panel
        Me.lblCopyright = New OpenNETCF.Windows.Forms.LinkLabel
        Me.lblMailTo = New OpenNETCF.Windows.Forms.LinkLabel
        Me.pbxLogoInfo = New System.Windows.Forms.PictureBox
        Me.lblVersionInfo = New System.Windows.Forms.Label
        Me.lblTitle = New System.Windows.Forms.Label
        Me.dtvWizard = New Resco.Controls.DetailView
        Me.mnuSmall = New System.Windows.Forms.MainMenu
        Me.mitSmallCancel = New System.Windows.Forms.MenuItem
        Me.mitSmallHelp = New System.Windows.Forms.MenuItem
        Me.dtvEditData = New Resco.Controls.DetailView
        Me.dtvEditCat = New Resco.Controls.DetailView
        Me.dtvLogin = New Resco.Controls.DetailView
        Me.dtvPassword = New Resco.Controls.DetailView
        Me.pbxLogo = New System.Windows.Forms.PictureBox
        Me.dtvDeleteCategory = New Resco.Controls.DetailView
        Me.tmrIdleTiemout = New System.Windows.Forms.Timer
        '
        'limgLadv
        '
        Me.limgLadv.Images.Add(CType(resources.GetObject("resource"), System.Drawing.Image))
        Me.limgLadv.Images.Add(CType(resources.GetObject("resource1"), System.Drawing.Image))
        Me.limgLadv.Images.Add(CType(resources.GetObject("resource2"), System.Drawing.Image))
        Me.limgLadv.Images.Add(CType(resources.GetObject("resource3"), System.Drawing.Image))
        Me.limgLadv.Images.Add(CType(resources.GetObject("resource4"), System.Drawing.Image))
        Me.limgLadv.Images.Add(CType(resources.GetObject("resource5"), System.Drawing.Image))
        Me.limgLadv.Images.Add(CType(resources.GetObject("resource6"), System.Drawing.Image))
        Me.limgLadv.Images.Add(CType(resources.GetObject("resource7"), System.Drawing.Image))
        Me.limgLadv.Images.Add(CType(resources.GetObject("resource8"), System.Drawing.Image))
        Me.limgLadv.Images.Add(CType(resources.GetObject("resource9"), System.Drawing.Image))
        Me.limgLadv.Images.Add(CType(resources.GetObject("resource10"), System.Drawing.Image))
        Me.limgLadv.Images.Add(CType(resources.GetObject("resource11"), System.Drawing.Image))
        Me.limgLadv.ImageSize = New System.Drawing.Size(16, 16)
        '
        'mnuMain
        '
        Me.mnuMain.MenuItems.Add(Me.MenuItem1)
        Me.mnuMain.MenuItems.Add(Me.MenuItem2)
        Me.mnuMain.MenuItems.Add(Me.mitLock)
        '
        'MenuItem1
        '
        Me.MenuItem1.MenuItems.Add(Me.mitNewCategory)
        Me.MenuItem1.MenuItems.Add(Me.mitNewEntry)
        Me.MenuItem1.MenuItems.Add(Me.MenuItem3)
        Me.MenuItem1.MenuItems.Add(Me.mitChangePassword)
        Me.MenuItem1.Text = "Edit"
        '
        'mitNewCategory
        '
        Me.mitNewCategory.Text = "New category..."
        '
        'mitNewEntry
        '
        Me.mitNewEntry.Text = "New record..."
        '
        'MenuItem3
        '
        Me.MenuItem3.Text = "-"
        '
        'mitChangePassword
        '
        Me.mitChangePassword.Text = "Change password..."
        '
        'MenuItem2
        '
        Me.MenuItem2.MenuItems.Add(Me.mitQuit)
        Me.MenuItem2.MenuItems.Add(Me.MenuItem4)
        Me.MenuItem2.MenuItems.Add(Me.mitHelp)
        Me.MenuItem2.MenuItems.Add(Me.MenuItem6)
        Me.MenuItem2.MenuItems.Add(Me.mitInfo)
        Me.MenuItem2.Text = "Extras"
        '
        'mitQuit
        '
        Me.mitQuit.Text = "Quit"
        '
        'MenuItem4
        '
        Me.MenuItem4.Text = "-"
        '
        'mitHelp
        '
        Me.mitHelp.MenuItems.Add(Me.mitHelpContents)
        Me.mitHelp.MenuItems.Add(Me.mitHelpControls)
        Me.mitHelp.MenuItems.Add(Me.mitHelpTasks)
        Me.mitHelp.Text = "Help..."
        '
        'mitHelpContents
        '
        Me.mitHelpContents.Text = "Index"
        '
        'mitHelpControls
        '
        Me.mitHelpControls.Text = "Controls"
        '
        'mitHelpTasks
        '
        Me.mitHelpTasks.Text = "Tasks"
        '
        'MenuItem6
        '
        Me.MenuItem6.Text = "-"
        '
        'mitInfo
        '
        Me.mitInfo.Text = "Info..."
        '
        'mitLock
        '
        Me.mitLock.Text = "Lock"
        '
        'ladvDetails
        '
        Me.ladvDetails.BackColor = System.Drawing.Color.Lavender
        Me.ladvDetails.Border = False
        Me.ladvDetails.GridColor = System.Drawing.Color.RoyalBlue
        Me.ladvDetails.Location = New System.Drawing.Point(368, 8)
        Me.ladvDetails.MultiSelect = True
        Me.ladvDetails.ScrollbarWidth = 12
        Me.ladvDetails.SelectionMode = Resco.Controls.SelectionMode.MultiSimple
        Me.ladvDetails.Size = New System.Drawing.Size(240, 268)
        rowCategory.BackColor = System.Drawing.Color.WhiteSmoke
        row1Cell0.AutoHeight = False
        row1Cell0.Bounds = New System.Drawing.Rectangle(0, 0, 208, 16)
        row1Cell0.CellSource.ColumnIndex = 1
        row1Cell0.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        row1Cell1.AutoHeight = False
        row1Cell1.AutoTransparent = True
        row1Cell1.Bounds = New System.Drawing.Rectangle(208, 0, 16, 16)
        row1Cell1.CellSource.ConstantData = "2"
        row1Cell1.ImageIndex = 2
        row1Cell1.ImageList = Me.limgLadv
        rowCategory.CellTemplates.Add(row1Cell0)
        rowCategory.CellTemplates.Add(row1Cell1)
        rowCategory.Name = "rowCategory"
        rowCategorySelected.BackColor = System.Drawing.Color.WhiteSmoke
        row2Cell0.AutoHeight = False
        row2Cell0.Bounds = New System.Drawing.Rectangle(0, 0, 158, 16)
        row2Cell0.CellSource.ColumnIndex = 1
        row2Cell0.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic)
        row2Cell1.AutoHeight = False
        row2Cell1.Bounds = New System.Drawing.Rectangle(158, 0, 4, 16)
        row2Cell1.CellSource.ColumnIndex = 2
        row2Cell1.TextFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        row2Cell2.AutoHeight = False
        row2Cell2.BackColor = System.Drawing.Color.WhiteSmoke
        row2Cell2.Bounds = New System.Drawing.Rectangle(160, 0, 2, 16)
        row2Cell2.ForeColor = System.Drawing.Color.WhiteSmoke
        row2Cell2.SeparatorType = Resco.Controls.SeparatorType.Vertical
        row2Cell3.AutoHeight = False
        row2Cell3.AutoTransparent = True
        row2Cell3.Bounds = New System.Drawing.Rectangle(160, 0, -1, 16)
        row2Cell3.CellSource.ConstantData = "6"
        row2Cell3.ImageIndex = 6
        row2Cell3.ImageList = Me.limgLadv
        row2Cell4.AutoHeight = False
        row2Cell4.AutoTransparent = True
        row2Cell4.Bounds = New System.Drawing.Rectangle(176, 0, -1, 16)
        row2Cell4.CellSource.ConstantData = "9"
        row2Cell4.ImageIndex = 9
        row2Cell4.ImageList = Me.limgLadv
        row2Cell5.AutoHeight = False
        row2Cell5.AutoTransparent = True
        row2Cell5.Bounds = New System.Drawing.Rectangle(192, 0, -1, 16)
        row2Cell5.CellSource.ConstantData = "10"
        row2Cell5.ImageIndex = 10
        row2Cell5.ImageList = Me.limgLadv
        row2Cell6.AutoHeight = False
        row2Cell6.AutoTransparent = True
        row2Cell6.Bounds = New System.Drawing.Rectangle(208, 0, -1, 16)
        row2Cell6.CellSource.ConstantData = "3"
        row2Cell6.ImageIndex = 3
        row2Cell6.ImageList = Me.limgLadv
        rowCategorySelected.CellTemplates.Add(row2Cell0)
        rowCategorySelected.CellTemplates.Add(row2Cell1)
        rowCategorySelected.CellTemplates.Add(row2Cell2)
        rowCategorySelected.CellTemplates.Add(row2Cell3)
        rowCategorySelected.CellTemplates.Add(row2Cell4)
        rowCategorySelected.CellTemplates.Add(row2Cell5)
        rowCategorySelected.CellTemplates.Add(row2Cell6)
        rowCategorySelected.Name = "rowCategorySelected"
        rowData.BackColor = System.Drawing.Color.Lavender
        row3Cell0.AutoHeight = False
        row3Cell0.Bounds = New System.Drawing.Rectangle(0, 0, 208, 16)
        row3Cell0.CellSource.ColumnIndex = 2
        row3Cell0.TextFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        row3Cell1.AutoHeight = False
        row3Cell1.AutoTransparent = True
        row3Cell1.Bounds = New System.Drawing.Rectangle(208, 0, 16, 16)
        row3Cell1.CellSource.ConstantData = "0"
        row3Cell1.ImageIndex = 0
        row3Cell1.ImageList = Me.limgLadv
        rowData.CellTemplates.Add(row3Cell0)
        rowData.CellTemplates.Add(row3Cell1)
        rowData.Name = "rowData"
        rowDataDetails.BackColor = System.Drawing.Color.Lavender
        row4Cell0.AutoHeight = False
        row4Cell0.Bounds = New System.Drawing.Rectangle(0, 0, 208, 16)
        row4Cell0.CellSource.ColumnIndex = 2
        row4Cell0.TextFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic)
        row4Cell1.AutoHeight = False
        row4Cell1.AutoTransparent = True
        row4Cell1.Bounds = New System.Drawing.Rectangle(208, 0, 16, 16)
        row4Cell1.CellSource.ConstantData = "1"
        row4Cell1.ImageIndex = 1
        row4Cell1.ImageList = Me.limgLadv
        row4Cell2.AutoHeight = False
        row4Cell2.Bounds = New System.Drawing.Rectangle(8, 16, 200, 16)
        row4Cell2.CellSource.ColumnIndex = 3
        row4Cell2.TextFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        row4Cell3.AutoHeight = False
        row4Cell3.AutoTransparent = True
        row4Cell3.Bounds = New System.Drawing.Rectangle(208, 16, 16, 16)
        row4Cell3.CellSource.ConstantData = "7"
        row4Cell3.ImageIndex = 7
        row4Cell3.ImageList = Me.limgLadv
        row4Cell4.AutoHeight = False
        row4Cell4.Bounds = New System.Drawing.Rectangle(8, 32, 200, 16)
        row4Cell4.CellSource.ColumnIndex = 4
        row4Cell4.TextFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Italic)
        row4Cell5.AutoHeight = False
        row4Cell5.AutoTransparent = True
        row4Cell5.Bounds = New System.Drawing.Rectangle(208, 32, 16, 16)
        row4Cell5.CellSource.ConstantData = "8"
        row4Cell5.ImageIndex = 8
        row4Cell5.ImageList = Me.limgLadv
        row4Cell6.AutoHeight = False
        row4Cell6.Bounds = New System.Drawing.Rectangle(0, 16, 48, 1)
        row4Cell6.ForeColor = System.Drawing.Color.RoyalBlue
        row4Cell6.SeparatorType = Resco.Controls.SeparatorType.Bottom
        row4Cell7.AutoHeight = False
        row4Cell7.Bounds = New System.Drawing.Rectangle(8, 16, 1, 32)
        row4Cell7.ForeColor = System.Drawing.Color.RoyalBlue
        row4Cell8.AutoHeight = False
        row4Cell8.Bounds = New System.Drawing.Rectangle(8, 32, 48, 1)
        row4Cell8.ForeColor = System.Drawing.Color.RoyalBlue
        row4Cell8.SeparatorType = Resco.Controls.SeparatorType.Bottom
        rowDataDetails.CellTemplates.Add(row4Cell0)
        rowDataDetails.CellTemplates.Add(row4Cell1)
        rowDataDetails.CellTemplates.Add(row4Cell2)
        rowDataDetails.CellTemplates.Add(row4Cell3)
        rowDataDetails.CellTemplates.Add(row4Cell4)
        rowDataDetails.CellTemplates.Add(row4Cell5)
        rowDataDetails.CellTemplates.Add(row4Cell6)
        rowDataDetails.CellTemplates.Add(row4Cell7)
        rowDataDetails.CellTemplates.Add(row4Cell8)
        rowDataDetails.Height = 48
        rowDataDetails.Name = "rowDataDetails"
        Me.ladvDetails.Templates.Add(rowCategory)
        Me.ladvDetails.Templates.Add(rowCategorySelected)
        Me.ladvDetails.Templates.Add(rowData)
        Me.ladvDetails.Templates.Add(rowDataDetails)
        Me.ladvDetails.Visible = False
        '
        'pnlInfo
        '
        Me.pnlInfo.BackColor = System.Drawing.Color.Lavender
        Me.pnlInfo.Controls.Add(Me.lblCopyright)
        Me.pnlInfo.Controls.Add(Me.lblMailTo)
        Me.pnlInfo.Controls.Add(Me.pbxLogoInfo)
        Me.pnlInfo.Controls.Add(Me.lblVersionInfo)
        Me.pnlInfo.Controls.Add(Me.lblTitle)
        Me.pnlInfo.Location = New System.Drawing.Point(640, 8)
        Me.pnlInfo.Size = New System.Drawing.Size(320, 208)
        Me.pnlInfo.Visible = False
        '
        'lblCopyright
        '
        Me.lblCopyright.ActiveLinkColor = System.Drawing.Color.RoyalBlue
        Me.lblCopyright.AutoSize = True
        Me.lblCopyright.LinkColor = System.Drawing.Color.RoyalBlue
        Me.lblCopyright.LinkData = "http://pda.cylaria.example/"
        Me.lblCopyright.Location = New System.Drawing.Point(192, 136)
        Me.lblCopyright.Size = New System.Drawing.Size(122, 15)
        Me.lblCopyright.Text = "www.cylaRia.example"
        Me.lblCopyright.VisitedLinkColor = System.Drawing.Color.RoyalBlue
        '
        'lblMailTo
        '
        Me.lblMailTo.ActiveLinkColor = System.Drawing.Color.RoyalBlue
        Me.lblMailTo.AutoSize = True
        Me.lblMailTo.Font = New System.Drawing.Font("Tahoma", 8.5!, System.Drawing.FontStyle.Underline)
        Me.lblMailTo.LinkColor = System.Drawing.Color.RoyalBlue
        Me.lblMailTo.LinkData = "mycodes@cylaria.example"
        Me.lblMailTo.Location = New System.Drawing.Point(192, 172)
        Me.lblMailTo.Size = New System.Drawing.Size(94, 15)
        Me.lblMailTo.Text = "Mail cylaRia"
        Me.lblMailTo.VisitedLinkColor = System.Drawing.Color.RoyalBlue
        '
        'pbxLogoInfo
        '
        Me.pbxLogoInfo.Image = CType(resources.GetObject("pbxLogoInfo.Image"), System.Drawing.Image)
        Me.pbxLogoInfo.Location = New System.Drawing.Point(0, 8)
        Me.pbxLogoInfo.Size = New System.Drawing.Size(192, 192)
        '
        'lblVersionInfo
        '
        Me.lblVersionInfo.Font = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.lblVersionInfo.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblVersionInfo.Location = New System.Drawing.Point(192, 8)
        Me.lblVersionInfo.Size = New System.Drawing.Size(120, 20)
        Me.lblVersionInfo.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblTitle
        '
        Me.lblTitle.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic)
        Me.lblTitle.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblTitle.Location = New System.Drawing.Point(192, 48)
        Me.lblTitle.Size = New System.Drawing.Size(120, 48)
        Me.lblTitle.Text = "cylaRia myCodes lite"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'dtvWizard
        '
        Me.dtvWizard.BackColor = System.Drawing.Color.Lavender
        Me.dtvWizard.ForeColor = System.Drawing.SystemColors.ControlText
        Item1.Label = "myCodes lite"
        Item1.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Center
        Item1.LabelFont = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic)
        Item1.LabelHeight = 16
        Item1.Style = Resco.Controls.RescoItemStyle.Caption
        dtvtxtIntroLabel.Enabled = False
        dtvtxtIntroLabel.Height = 42
        dtvtxtIntroLabel.ItemBorder = Resco.Controls.ItemBorder.None
        dtvtxtIntroLabel.Label = "Setup wizard"
        dtvtxtIntroLabel.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Center
        dtvtxtIntroLabel.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
        dtvtxtIntroLabel.LabelHeight = 24
        dtvtxtIntroLabel.MultiLine = True
        dtvtxtIntroLabel.Style = Resco.Controls.RescoItemStyle.Caption
        dtvtxtIntroLabel.Text = "Welcome to myCodes lite - your personal safe for all sensitive data."
        dtvtxtIntroLabel.TextFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        dtvtxtIntroLabel.WordWrap = True
        dtvtxtIntroText.Enabled = False
        dtvtxtIntroText.Height = 88
        dtvtxtIntroText.ItemBorder = Resco.Controls.ItemBorder.None
        dtvtxtIntroText.LabelHeight = 4
        dtvtxtIntroText.MultiLine = True
        dtvtxtIntroText.Style = Resco.Controls.RescoItemStyle.Caption
        dtvtxtIntroText.Text = "This wizard will guide you through the nessecary steps of setting up myCodes lite" & _
            ". It will create a file for storing your data and a password to secure them. Yo" & _
            "u may cancel this wizard anytime."
        dtvtxtIntroText.TextFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        dtvtxtIntroText.WordWrap = True
        dtvtxtWizardPage1.ItemBorder = Resco.Controls.ItemBorder.None
        dtvtxtWizardPage1.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        dtvtxtWizardPage1.Text = "Welcome!"
        dtvtxtWizardPage1.TextFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Item5.Label = "myCodes lite"
        Item5.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Center
        Item5.LabelFont = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic)
        Item5.LabelHeight = 16
        Item5.Style = Resco.Controls.RescoItemStyle.Caption
        dtvtxtStorageIntro.Enabled = False
        dtvtxtStorageIntro.Height = 32
        dtvtxtStorageIntro.ItemBorder = Resco.Controls.ItemBorder.None
        dtvtxtStorageIntro.Label = "Storage location"
        dtvtxtStorageIntro.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Center
        dtvtxtStorageIntro.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
        dtvtxtStorageIntro.LabelHeight = 24
        dtvtxtStorageIntro.MultiLine = True
        dtvtxtStorageIntro.Style = Resco.Controls.RescoItemStyle.Caption
        dtvtxtStorageIntro.Text = "Choose the location your data should be stored in:"
        dtvtxtStorageIntro.TextFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        dtvtxtStorageIntro.WordWrap = True
        dtvcbxDataPath.DropDownStyle = Resco.Controls.RescoComboBoxStyle.DropDownList
        dtvcbxDataPath.LabelHeight = 4
        dtvcbxDataPath.Name = "dtvcbxDataPath"
        dtvcbxDataPath.StringData = New String(-1) {}
        dtvcbxDataPath.Style = Resco.Controls.RescoItemStyle.Caption
        dtvcbxDataPath.TextFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Italic)
        dtvtxtLoacationText.Enabled = False
        dtvtxtLoacationText.Height = 80
        dtvtxtLoacationText.ItemBorder = Resco.Controls.ItemBorder.None
        dtvtxtLoacationText.LabelHeight = 8
        dtvtxtLoacationText.MultiLine = True
        dtvtxtLoacationText.Style = Resco.Controls.RescoItemStyle.Caption
        dtvtxtLoacationText.Text = "Your data will get stored in the file ""myCodes.myc"". Backup this file regularly t" & _
            "o prevent data loss!"
        dtvtxtLoacationText.TextFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        dtvtxtLoacationText.WordWrap = True
        dtvtxtWizardPage2.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        dtvtxtWizardPage2.Text = "Data storage"
        dtvtxtWizardPage2.TextFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Item8.Label = "myCodes lite"
        Item8.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Center
        Item8.LabelFont = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic)
        Item8.LabelHeight = 16
        Item8.Style = Resco.Controls.RescoItemStyle.Caption
        dtvtxtPasswordIntro.Enabled = False
        dtvtxtPasswordIntro.Height = 48
        dtvtxtPasswordIntro.ItemBorder = Resco.Controls.ItemBorder.None
        dtvtxtPasswordIntro.Label = "Choose password"
        dtvtxtPasswordIntro.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Center
        dtvtxtPasswordIntro.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
        dtvtxtPasswordIntro.LabelHeight = 24
        dtvtxtPasswordIntro.MultiLine = True
        dtvtxtPasswordIntro.Style = Resco.Controls.RescoItemStyle.Caption
        dtvtxtPasswordIntro.Text = "Please set your password for encryption of your data. You may change it anytime."
        dtvtxtPasswordIntro.TextFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        dtvtxtPasswordIntro.WordWrap = True
        dtvtxtPassword.Label = "Password:"
        dtvtxtPassword.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Italic)
        dtvtxtPassword.MaxLength = 32
        dtvtxtPassword.Name = "dtvtxtPassword"
        dtvtxtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        dtvtxtPassword.TextFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        dtvtxtPasswordRep.Label = "Confirmation:"
        dtvtxtPasswordRep.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Italic)
        dtvtxtPasswordRep.MaxLength = 32
        dtvtxtPasswordRep.Name = "dtvtxtPasswordRep"
        dtvtxtPasswordRep.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        dtvtxtPasswordRep.TextFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        dtvtxtPasswordWarning.Enabled = False
        dtvtxtPasswordWarning.Height = 48
        dtvtxtPasswordWarning.ItemBorder = Resco.Controls.ItemBorder.None
        dtvtxtPasswordWarning.Label = "Attention!"
        dtvtxtPasswordWarning.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Center
        dtvtxtPasswordWarning.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic Or System.Drawing.FontStyle.Underline)
        dtvtxtPasswordWarning.LabelForeColor = System.Drawing.Color.Red
        dtvtxtPasswordWarning.LabelHeight = 20
        dtvtxtPasswordWarning.MultiLine = True
        dtvtxtPasswordWarning.Style = Resco.Controls.RescoItemStyle.Caption
        dtvtxtPasswordWarning.Text = "Don´t forget this password! There is no possibility to retrieve it again, and all " & _
            "stored data would be inaccessible!"
        dtvtxtPasswordWarning.TextFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Italic)
        dtvtxtPasswordWarning.WordWrap = True
        dtvtxtWizardPage3.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        dtvtxtWizardPage3.Text = "Password"
        dtvtxtWizardPage3.TextFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Item4.Label = "myCodes lite"
        Item4.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Center
        Item4.LabelFont = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic)
        Item4.LabelHeight = 16
        Item4.Style = Resco.Controls.RescoItemStyle.Caption
        dtvtxtWizardEndLabel.Enabled = False
        dtvtxtWizardEndLabel.Height = 64
        dtvtxtWizardEndLabel.ItemBorder = Resco.Controls.ItemBorder.None
        dtvtxtWizardEndLabel.Label = "Finish"
        dtvtxtWizardEndLabel.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Center
        dtvtxtWizardEndLabel.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
        dtvtxtWizardEndLabel.LabelHeight = 24
        dtvtxtWizardEndLabel.MultiLine = True
        dtvtxtWizardEndLabel.Style = Resco.Controls.RescoItemStyle.Caption
        dtvtxtWizardEndLabel.Text = "You have entered all nesseccary data for using myCodes lite. After clicking at ""O" & _
            "K"" this wizard will create your storage file and set your password."
        dtvtxtWizardEndLabel.TextFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        dtvtxtWizardEndLabel.WordWrap = True
        dtvtxtWizardEndText.Enabled = False
        dtvtxtWizardEndText.Height = 56
        dtvtxtWizardEndText.ItemBorder = Resco.Controls.ItemBorder.None
        dtvtxtWizardEndText.LabelHeight = 8
        dtvtxtWizardEndText.MultiLine = True
        dtvtxtWizardEndText.Style = Resco.Controls.RescoItemStyle.Caption
        dtvtxtWizardEndText.Text = "Enjoy using myCodes lite - your personal data safe!"
        dtvtxtWizardEndText.TextFont = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Italic)
        dtvtxtWizardEndText.WordWrap = True
        dtvtxtWizardPage4.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        dtvtxtWizardPage4.Text = "Finish wizard"
        dtvtxtWizardPage4.TextFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.dtvWizard.Items.Add(Item1)
        Me.dtvWizard.Items.Add(dtvtxtIntroLabel)
        Me.dtvWizard.Items.Add(dtvtxtIntroText)
        Me.dtvWizard.Items.Add(dtvtxtWizardPage1)
        Me.dtvWizard.Items.Add(Item5)
        Me.dtvWizard.Items.Add(dtvtxtStorageIntro)
        Me.dtvWizard.Items.Add(dtvcbxDataPath)
        Me.dtvWizard.Items.Add(dtvtxtLoacationText)
        Me.dtvWizard.Items.Add(dtvtxtWizardPage2)
        Me.dtvWizard.Items.Add(Item8)
        Me.dtvWizard.Items.Add(dtvtxtPasswordIntro)
        Me.dtvWizard.Items.Add(dtvtxtPassword)
        Me.dtvWizard.Items.Add(dtvtxtPasswordRep)
        Me.dtvWizard.Items.Add(dtvtxtPasswordWarning)
        Me.dtvWizard.Items.Add(dtvtxtWizardPage3)
        Me.dtvWizard.Items.Add(Item4)
        Me.dtvWizard.Items.Add(dtvtxtWizardEndLabel)
        Me.dtvWizard.Items.Add(dtvtxtWizardEndText)
        Me.dtvWizard.Items.Add(dtvtxtWizardPage4)
        Me.dtvWizard.LabelWidth = 80
        Me.dtvWizard.Location = New System.Drawing.Point(248, 0)
        Me.dtvWizard.SeparatorWidth = 4
        Me.dtvWizard.Size = New System.Drawing.Size(240, 268)
        Me.dtvWizard.Visible = False
        '
        'mnuSmall
        '
        Me.mnuSmall.MenuItems.Add(Me.mitSmallCancel)
        Me.mnuSmall.MenuItems.Add(Me.mitSmallHelp)
        '
        'mitSmallCancel
        '
        Me.mitSmallCancel.Text = "Cancel"
        '
        'mitSmallHelp
        '
        Me.mitSmallHelp.Text = "Help"
        '
        'dtvEditData
        '
        Me.dtvEditData.BackColor = System.Drawing.Color.Lavender
        Me.dtvEditData.ForeColor = System.Drawing.SystemColors.ControlText
        Item2.Enabled = False
        Item2.Label = "myCodes lite"
        Item2.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Center
        Item2.LabelFont = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic)
        Item2.LabelHeight = 16
        Item2.Style = Resco.Controls.RescoItemStyle.Caption
        dtvtxtDataIntro.Enabled = False
        dtvtxtDataIntro.Height = 32
        dtvtxtDataIntro.ItemBorder = Resco.Controls.ItemBorder.None
        dtvtxtDataIntro.Label = "Edit Record"
        dtvtxtDataIntro.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Center
        dtvtxtDataIntro.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
        dtvtxtDataIntro.LabelHeight = 24
        dtvtxtDataIntro.MultiLine = True
        dtvtxtDataIntro.Name = "dtvtxtDataIntro"
        dtvtxtDataIntro.Style = Resco.Controls.RescoItemStyle.Caption
        dtvtxtDataIntro.Text = "You have to enter at least a name and a value for this record."
        dtvtxtDataIntro.TextFont = New System.Drawing.Font("Tahoma", 8.5!, System.Drawing.FontStyle.Regular)
        dtvtxtDataIntro.WordWrap = True
        dtvtxtDataName.Height = 18
        dtvtxtDataName.Label = "Name:"
        dtvtxtDataName.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Italic)
        dtvtxtDataName.MaxLength = 96
        dtvtxtDataName.Name = "dtvtxtDataName"
        dtvtxtDataName.TextFont = New System.Drawing.Font("Tahoma", 8.5!, System.Drawing.FontStyle.Regular)
        dtvtxtDataDescription.Height = 56
        dtvtxtDataDescription.Label = "Description:"
        dtvtxtDataDescription.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Italic)
        dtvtxtDataDescription.MaxLength = 512
        dtvtxtDataDescription.MultiLine = True
        dtvtxtDataDescription.Name = "dtvtxtDataDescription"
        dtvtxtDataDescription.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        dtvtxtDataDescription.TextFont = New System.Drawing.Font("Tahoma", 8.5!, System.Drawing.FontStyle.Regular)
        dtvtxtDataDescription.WordWrap = True
        dtvtxtDataValue.Height = 18
        dtvtxtDataValue.Label = "Value:"
        dtvtxtDataValue.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Italic)
        dtvtxtDataValue.MaxLength = 96
        dtvtxtDataValue.Name = "dtvtxtDataValue"
        dtvtxtDataValue.TextFont = New System.Drawing.Font("Tahoma", 8.5!, System.Drawing.FontStyle.Regular)
        dtvtxtDataBreakIntro.Enabled = False
        dtvtxtDataBreakIntro.Height = 32
        dtvtxtDataBreakIntro.ItemBorder = Resco.Controls.ItemBorder.None
        dtvtxtDataBreakIntro.LabelHeight = 4
        dtvtxtDataBreakIntro.MultiLine = True
        dtvtxtDataBreakIntro.Style = Resco.Controls.RescoItemStyle.Caption
        dtvtxtDataBreakIntro.Text = "At the next page you can choose a category for this record."
        dtvtxtDataBreakIntro.TextFont = New System.Drawing.Font("Tahoma", 8.5!, System.Drawing.FontStyle.Italic)
        dtvtxtDataBreakIntro.WordWrap = True
        dtvtxtWizardPage5.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        dtvtxtWizardPage5.Text = "Record"
        dtvtxtWizardPage5.TextFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Item6.Enabled = False
        Item6.Label = "myCodes lite"
        Item6.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Center
        Item6.LabelFont = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic)
        Item6.LabelHeight = 16
        Item6.Style = Resco.Controls.RescoItemStyle.Caption
        dtvtxtIntroduction.Enabled = False
        dtvtxtIntroduction.Height = 56
        dtvtxtIntroduction.ItemBorder = Resco.Controls.ItemBorder.None
        dtvtxtIntroduction.Label = "Choose category"
        dtvtxtIntroduction.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Center
        dtvtxtIntroduction.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
        dtvtxtIntroduction.LabelHeight = 24
        dtvtxtIntroduction.MultiLine = True
        dtvtxtIntroduction.Style = Resco.Controls.RescoItemStyle.Caption
        dtvtxtIntroduction.Text = "Choose the category this record should belong to. To accept changes click on ""OK" & _
            """."
        dtvtxtIntroduction.TextFont = New System.Drawing.Font("Tahoma", 8.5!, System.Drawing.FontStyle.Regular)
        dtvtxtIntroduction.WordWrap = True
        dtvcbxDataCategory.DropDownStyle = Resco.Controls.RescoComboBoxStyle.DropDownList
        dtvcbxDataCategory.Height = 18
        dtvcbxDataCategory.Label = "Category:"
        dtvcbxDataCategory.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Italic)
        dtvcbxDataCategory.Name = "dtvcbxDataCategory"
        dtvcbxDataCategory.TextFont = New System.Drawing.Font("Tahoma", 8.5!, System.Drawing.FontStyle.Regular)
        dtvtxtWizardPage6.LabelFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Bold)
        dtvtxtWizardPage6.Text = "Category"
        dtvtxtWizardPage6.TextFont = New System.Drawing.Font("Tahoma", 8.0!, System.Drawing.FontStyle.Regular)
        Me.dtvEditData.Items.Add(Item2)
        Me.dtvEditData.Items.Add(dtvtxtDataIntro)
        Me.dtvEditData.Items.Add(dtvtxtDataName)
        Me.dtvEditData.Items.Add(dtvtxtDataDescription)
        Me.dtvEditData.Items.Add(dtvtxtDataValue)
        Me.dtvEditData.Items.Add(dtvtxtDataBreakIntro)
        Me.dtvEditData.Items.Add(dtvtxtWizardPage5)
        Me.dtvEditData.Items.Add(Item6)
        Me.dtvEditData.Items.Add(dtvtxtIntroduction)
        Me.dtvEditData.Items.Add(dtvcbxDataCategory)
        Me.dtvEditData.Items.Add(dtvtxtWizardPage6)
        Me.dtvEditData.LabelWidth = 96
        Me.dtvEditData.Location = New System.Drawing.Point(488, 208)
        Me.dtvEditData.PagingStyle = Resco.Controls.RescoPageStyle.Paging
        Me.dtvEditData.SeparatorWidth = 4
        Me.dtvEditData.Size = New System.Drawing.Size(240, 268)
        '
        'dtvEditCat
        '
        Me.dtvEditCat.BackColor = System.Drawing.Color.Lavender
        Me.dtvEditCat.ForeColor = System.Drawing.SystemColors.ControlText
        Item7.Enabled = False
        Item7.Label = "myCodes lite"
        Item7.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Center
        Item7.LabelFont = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic)
        Item7.LabelHeight = 16
        Item7.Style = Resco.Controls.RescoItemStyle.Caption
        dtvtxtCategoryIntro.Enabled = False
        dtvtxtCategoryIntro.Height = 56
        dtvtxtCategoryIntro.ItemBorder = Resco.Controls.ItemBorder.None
        dtvtxtCategoryIntro.Label = "Edit category"
        dtvtxtCategoryIntro.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Center
        dtvtxtCategoryIntro.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
        dtvtxtCategoryIntro.LabelHeight = 24
        dtvtxtCategoryIntro.MultiLine = True
        dtvtxtCategoryIntro.Name = "dtvtxtCategoryIntro"
        dtvtxtCategoryIntro.Style = Resco.Controls.RescoItemStyle.Caption
        dtvtxtCategoryIntro.Text = "Enter a name and a short description for the category. To accept changes, click on" & _
            " ""OK""."
        dtvtxtCategoryIntro.TextFont = New System.Drawing.Font("Tahoma", 8.5!, System.Drawing.FontStyle.Regular)
        dtvtxtCategoryIntro.WordWrap = True
        dtvtxtCategoryName.Height = 18
        dtvtxtCategoryName.Label = "Name:"
        dtvtxtCategoryName.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Italic)
        dtvtxtCategoryName.MaxLength = 96
        dtvtxtCategoryName.Name = "dtvtxtCategoryName"
        dtvtxtCategoryName.TextFont = New System.Drawing.Font("Tahoma", 8.5!, System.Drawing.FontStyle.Regular)
        dtvtxtCategoryDescription.Height = 56
        dtvtxtCategoryDescription.Label = "Description:"
        dtvtxtCategoryDescription.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Italic)
        dtvtxtCategoryDescription.MaxLength = 512
        dtvtxtCategoryDescription.MultiLine = True
        dtvtxtCategoryDescription.Name = "dtvtxtCategoryDescription"
        dtvtxtCategoryDescription.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        dtvtxtCategoryDescription.TextFont = New System.Drawing.Font("Tahoma", 8.5!, System.Drawing.FontStyle.Regular)
        dtvtxtCategoryDescription.WordWrap = True
        Me.dtvEditCat.Items.Add(Item7)
        Me.dtvEditCat.Items.Add(dtvtxtCategoryIntro)
        Me.dtvEditCat.Items.Add(dtvtxtCategoryName)
        Me.dtvEditCat.Items.Add(dtvtxtCategoryDescription)
        Me.dtvEditCat.LabelWidth = 96
        Me.dtvEditCat.Location = New System.Drawing.Point(576, 176)
        Me.dtvEditCat.SeparatorWidth = 4
        Me.dtvEditCat.Size = New System.Drawing.Size(240, 268)
        '
        'dtvLogin
        '
        Me.dtvLogin.BackColor = System.Drawing.Color.Lavender
        Me.dtvLogin.ForeColor = System.Drawing.SystemColors.ControlText
        Item3.Enabled = False
        Item3.Label = "myCodes lite"
        Item3.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Center
        Item3.LabelFont = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic)
        Item3.LabelHeight = 16
        Item3.Style = Resco.Controls.RescoItemStyle.Caption
        dtvtxtCategory.Enabled = False
        dtvtxtCategory.Height = 80
        dtvtxtCategory.ItemBorder = Resco.Controls.ItemBorder.None
        dtvtxtCategory.Label = "LogIn"
        dtvtxtCategory.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Center
        dtvtxtCategory.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
        dtvtxtCategory.LabelHeight = 24
        dtvtxtCategory.MultiLine = True
        dtvtxtCategory.Name = "dtvtxtIntroLabel"
        dtvtxtCategory.Style = Resco.Controls.RescoItemStyle.Caption
        dtvtxtCategory.Text = "For gaining access to the stored data, enter your password and click ""OK"" in the u" & _
            "pper right, or press [Enter]."
        dtvtxtCategory.TextFont = New System.Drawing.Font("Tahoma", 8.5!, System.Drawing.FontStyle.Regular)
        dtvtxtCategory.WordWrap = True
        dtvtxtCategoryPassword.Label = "Password:"
        dtvtxtCategoryPassword.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Italic)
        dtvtxtCategoryPassword.MaxLength = 32
        dtvtxtCategoryPassword.Name = "dtvtxtPassword"
        dtvtxtCategoryPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        dtvtxtCategoryPassword.TextFont = New System.Drawing.Font("Tahoma", 8.5!, System.Drawing.FontStyle.Regular)
        Me.dtvLogin.Items.Add(Item3)
        Me.dtvLogin.Items.Add(dtvtxtCategory)
        Me.dtvLogin.Items.Add(dtvtxtCategoryPassword)
        Me.dtvLogin.LabelWidth = 72
        Me.dtvLogin.SeparatorWidth = 4
        Me.dtvLogin.Size = New System.Drawing.Size(240, 268)
        Me.dtvLogin.Visible = False
        '
        'dtvPassword
        '
        Me.dtvPassword.BackColor = System.Drawing.Color.Lavender
        Me.dtvPassword.ForeColor = System.Drawing.SystemColors.ControlText
        Item9.Enabled = False
        Item9.Label = "myCodes lite"
        Item9.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Center
        Item9.LabelFont = New System.Drawing.Font("Tahoma", 16.0!, System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic)
        Item9.LabelHeight = 16
        Item9.Style = Resco.Controls.RescoItemStyle.Caption
        dtvtxtChangeText.Enabled = False
        dtvtxtChangeText.Height = 48
        dtvtxtChangeText.ItemBorder = Resco.Controls.ItemBorder.None
        dtvtxtChangeText.Label = "Change your password"
        dtvtxtChangeText.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Center
        dtvtxtChangeText.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Regular)
        dtvtxtChangeText.LabelHeight = 24
        dtvtxtChangeText.MultiLine = True
        dtvtxtChangeText.Style = Resco.Controls.RescoItemStyle.Caption
        dtvtxtChangeText.Text = "This assistant helps you change your password. To accept changes click on ""OK""."
        dtvtxtChangeText.WordWrap = True
        dtvtxtPasswordOld.Height = 18
        dtvtxtPasswordOld.Label = "Old Password:"
        dtvtxtPasswordOld.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Italic)
        dtvtxtPasswordOld.MaxLength = 32
        dtvtxtPasswordOld.Name = "dtvtxtPasswordOld"
        dtvtxtPasswordOld.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        dtvtxtPasswordOld.TextFont = New System.Drawing.Font("Tahoma", 8.5!, System.Drawing.FontStyle.Regular)
        dtvtxtPasswordNew.Height = 18
        dtvtxtPasswordNew.Label = "New Password:"
        dtvtxtPasswordNew.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Italic)
        dtvtxtPasswordNew.MaxLength = 32
        dtvtxtPasswordNew.Name = "dtvtxtPasswordNew"
        dtvtxtPasswordNew.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        dtvtxtPasswordNew.TextFont = New System.Drawing.Font("Tahoma", 8.5!, System.Drawing.FontStyle.Regular)
        dtvtxtPasswordNewRep.Height = 18
        dtvtxtPasswordNewRep.Label = "Confirmation:"
        dtvtxtPasswordNewRep.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Italic)
        dtvtxtPasswordNewRep.MaxLength = 32
        dtvtxtPasswordNewRep.Name = "dtvtxtPasswordNewRep"
        dtvtxtPasswordNewRep.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        dtvtxtPasswordNewRep.TextFont = New System.Drawing.Font("Tahoma", 8.5!, System.Drawing.FontStyle.Regular)
        dtvtxtWarning2.Enabled = False
        dtvtxtWarning2.Height = 48
        dtvtxtWarning2.ItemBorder = Resco.Controls.ItemBorder.None
        dtvtxtWarning2.Label = "Attention!"
        dtvtxtWarning2.LabelAlignment = System.Windows.Forms.HorizontalAlignment.Center
        dtvtxtWarning2.LabelFont = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic Or System.Drawing.FontStyle.Underline)
        dtvtxtWarning2.LabelForeColor = System.Drawing.Color.Red
        dtvtxtWarning2.LabelHeight = 20
        dtvtxtWarning2.MultiLine = True
        dtvtxtWarning2.Style = Resco.Controls.RescoItemStyle.Caption
        dtvtxtWarning2.Text = "Remember your password! It might not be retrieved back once forgotten!"
        dtvtxtWarning2.TextFont = New System.Drawing.Font("Tahoma", 8.5!, System.Drawing.FontStyle.Italic)
        dtvtxtWarning2.WordWrap = True
        Me.dtvPassword.Items.Add(Item9)
        Me.dtvPassword.Items.Add(dtvtxtChangeText)
        Me.dtvPassword.Items.Add(dtvtxtPasswordOld)
        Me.dtvPassword.Items.Add(dtvtxtPasswordNew)
        Me.dtvPassword.Items.Add(dtvtxtPasswordNewRep)
        Me.dtvPassword.Items.Add(dtvtxtWarning2)
        Me.dtvPassword.LabelWidth = 112
        Me.dtvPassword.Location = New System.Drawing.Point(272, 40)
        Me.dtvPassword.SeparatorWidth = 4
        Me.dtvPassword.Size = New System.Drawing.Size(240, 268)
        '
        'pbxLogo
        '
        Me.pbxLogo.Image = CType(resources.GetObject("pbxLogo.Image"), System.Drawing.Image)
        Me.pbxLogo.Location = New System.Drawing.Point(256, 8)
        Me.pbxLogo.Size = New System.Drawing.Size(16, 16)
        Me.pbxLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbxLogo.Visible = False
        '
        'dtvDeleteCategory
        '
        Me.dtvDeleteCategory.BackColor = System.Drawing.SystemColors.Window
        Me.dtvDeleteCategory.Border = True
        Me.dtvDeleteCategory.ForeColor = System.Drawing.SystemColors.ControlText
        dtvtxtmyCodesLabel.Enabled = False
        dtvtxtmyCodesLabel.ItemBorder = Resco.Controls.ItemBorder.None
        dtvtxtmyCodesLabel.LabelBackColor = System.Drawing.SystemColors.ActiveBorder
        dtvtxtmyCodesLabel.LabelHeight = 4
        dtvtxtmyCodesLabel.Style = Resco.Controls.RescoItemStyle.Caption
        dtvtxtmyCodesLabel.Text = "myCodes"
        dtvtxtmyCodesLabel.TextBackColor = System.Drawing.SystemColors.ActiveBorder
        dtvtxtmyCodesLabel.TextFont = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold)
        dtvtxtmyCodesLabel.TextForeColor = System.Drawing.Color.White
        Item10.Enabled = False
        Item10.Height = 0
        Item10.ItemBorder = Resco.Controls.ItemBorder.None
        Item10.LabelBackColor = System.Drawing.SystemColors.ActiveBorder
        Item10.LabelHeight = 4
        Item10.Style = Resco.Controls.RescoItemStyle.Caption
        Item11.Enabled = False
        Item11.Height = 0
        Item11.ItemBorder = Resco.Controls.ItemBorder.None
        Item11.LabelBackColor = System.Drawing.Color.Black
        Item11.LabelHeight = 1
        Item11.Style = Resco.Controls.RescoItemStyle.Caption
        Item11.TextBackColor = System.Drawing.Color.White
        dtvtxtDeleteText.Enabled = False
        dtvtxtDeleteText.Height = 32
        dtvtxtDeleteText.ItemBorder = Resco.Controls.ItemBorder.None
        dtvtxtDeleteText.LabelHeight = 4
        dtvtxtDeleteText.MultiLine = True
        dtvtxtDeleteText.Style = Resco.Controls.RescoItemStyle.Caption
        dtvtxtDeleteText.Text = "Delete all records in this category?"
        dtvtxtDeleteText.WordWrap = True
        dtvcmdDeleteMove.LabelHeight = 4
        dtvcmdDeleteMove.Name = "dtvcmdDeleteMove"
        dtvcmdDeleteMove.Style = Resco.Controls.RescoItemStyle.Caption
        dtvcmdDeleteMove.Text = "No, move to..."
        dtvcbxDeleteCat.DropDownStyle = Resco.Controls.RescoComboBoxStyle.DropDownList
        dtvcbxDeleteCat.LabelHeight = 8
        dtvcbxDeleteCat.Name = "dtvcbxDeleteCat"
        dtvcbxDeleteCat.Style = Resco.Controls.RescoItemStyle.Caption
        dtvcmdDeleteAll.LabelHeight = 16
        dtvcmdDeleteAll.Name = "dtvcmdDeleteAll"
        dtvcmdDeleteAll.Style = Resco.Controls.RescoItemStyle.Caption
        dtvcmdDeleteAll.Text = "Yes, delete all."
        dtvcmdDeleteCancel.LabelHeight = 8
        dtvcmdDeleteCancel.Name = "dtvcmdDeleteCancel"
        dtvcmdDeleteCancel.Style = Resco.Controls.RescoItemStyle.Caption
        dtvcmdDeleteCancel.Text = "Cancel"
        Me.dtvDeleteCategory.Items.Add(dtvtxtmyCodesLabel)
        Me.dtvDeleteCategory.Items.Add(Item10)
        Me.dtvDeleteCategory.Items.Add(Item11)
        Me.dtvDeleteCategory.Items.Add(dtvtxtDeleteText)
        Me.dtvDeleteCategory.Items.Add(dtvcmdDeleteMove)
        Me.dtvDeleteCategory.Items.Add(dtvcbxDeleteCat)
        Me.dtvDeleteCategory.Items.Add(dtvcmdDeleteAll)
        Me.dtvDeleteCategory.Items.Add(dtvcmdDeleteCancel)
        Me.dtvDeleteCategory.LabelWidth = 0
        Me.dtvDeleteCategory.Location = New System.Drawing.Point(512, 16)
        Me.dtvDeleteCategory.Size = New System.Drawing.Size(172, 172)
        Me.dtvDeleteCategory.Visible = False
        '
        'tmrIdleTiemout
        '
        Me.tmrIdleTiemout.Interval = 120000
        '
        'frmMain
        '
        Me.BackColor = System.Drawing.Color.Lavender
        Me.ClientSize = New System.Drawing.Size(970, 270)
        Me.Controls.Add(Me.ladvDetails)
        Me.Controls.Add(Me.dtvDeleteCategory)
        Me.Controls.Add(Me.pbxLogo)
        Me.Controls.Add(Me.pnlInfo)
        Me.Controls.Add(Me.dtvPassword)
        Me.Controls.Add(Me.dtvLogin)
        Me.Controls.Add(Me.dtvEditCat)
        Me.Controls.Add(Me.dtvWizard)
        Me.Controls.Add(Me.dtvEditData)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Menu = Me.mnuSmall
        Me.Text = "myCodes lite"

    End Sub

End Class
