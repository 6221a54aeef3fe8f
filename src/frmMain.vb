''' <summary>
''' Drives the whole user interface from one form: a set of full-size masks (setup wizard, login,
''' password change, category and record editors, info panel and the category list). Only one mask
''' sits at pntPanel and the rest are parked at pntPanelPark, with ctrlVisible naming the current
''' one. The form's Closing event acts as the OK action: it branches on ctrlVisible to validate the
''' visible mask, calls FirstRun, LogIn, ChangePassword or the category and record routines, and
''' then cancels the close. After each change ReadXML rebuilds the list and the category held in
''' strLastCategory is expanded again. An idle timer and the lock menu lay the login mask over the
''' screen, saving the previous mask, menu and MinimizeBox state so that a successful re-login
''' restores them.
''' </summary>
Public Class frmMain

#Region " Deklarationen "

    ' Interne Deklarationen

    Private clsUtil As New clsUtility
    ''' <summary>
    ''' Top-left position of the current mask and also its margin: ResizeMask subtracts twice its X
    ''' and Y from the client size.
    ''' </summary>
    Public pntPanel As Point
    ''' <summary>
    ''' Position where hidden masks, the logo and the delete dialog are parked while not in use.
    ''' </summary>
    Public pntPanelPark As Point
    Private pntDeletePanel As Point
    ''' <summary>
    ''' ID of the category whose delete dialog is open; set by MaskDeleteCatShow and cleared after a
    ''' successful delete.
    ''' </summary>
    Private strDeleteCatID As String
    ''' <summary>
    ''' ID of the category or record being edited; Closing only reads it when boolEditMode is True.
    ''' </summary>
    Private strEditID As String
    ''' <summary>
    ''' ID of the category whose records are expanded again after ReadXML rebuilds the list;
    ''' ShowLastOpenedCategory compares it with cell 0 of each row.
    ''' </summary>
    Private strLastCategory As String
    ''' <summary>
    ''' The mask currently shown. Closing, the cancel and help menus and the input-panel handler all
    ''' branch on it, so it must follow every mask switch: SwitchToMask sets it, and
    ''' ShowPasswordDialog and LogIn set it directly.
    ''' </summary>
    Private ctrlVisible As Control
    ''' <summary>
    ''' Mask that was showing when the login overlay or the info panel appeared; LogIn brings it
    ''' back to the front on a re-login.
    ''' </summary>
    Private ctrlVisiblePrev As Control
    ''' <summary>
    ''' Menu and MinimizeBox state saved by ShowPasswordDialog and put back by LogIn when unlocking.
    ''' </summary>
    Private mnuPrev As Menu
    Private mbxPrev As Boolean
    ''' <summary>
    ''' True while an editor works on an existing item, so Closing calls EditCategory or EditEntry;
    ''' False for a new one.
    ''' </summary>
    Private boolEditMode As Boolean
    ''' <summary>
    ''' False until the first successful login. After that, LogIn treats the login mask as an unlock
    ''' overlay, and Deactivate may start the idle timer.
    ''' </summary>
    Private boolReLogin As Boolean

#End Region

#Region " Subs "

#Region " Formularprozeduren "

    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Replaces the logo image with what clsUtil.FakeTransparency returns for the form's
        ' background colour, before any mask is shown.
        pbxLogo.Image = clsUtil.FakeTransparency(pbxLogo.Image, Me.BackColor)

        ' With no stored data yet, the setup wizard is shown with the input panel off and the
        ' storage combo filled. Otherwise the login mask appears, with the password field focused
        ' and the input panel up.
        If IsFirstRun() Then
            sipMain.Enabled = False
            FillStorageBox()
            SwitchToMask(dtvWizard)
        Else
            ' With MinimizeBox off, the title-bar button closes the form, and Closing then runs
            ' LogIn for the login mask instead of closing.
            Me.MinimizeBox = False
            SwitchToMask(dtvLogin)
            dtvLogin.Items("dtvtxtPassword").SetFocus()
            sipMain.Enabled = True
        End If

        Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub

    ''' <summary>
    ''' Keeps the bottom of every text-entry mask clear of the input panel. Example: client height
    ''' 268, panel height 80 and pntPanel.Y 4 give 268 - 80 - 4 = 184 while the panel is up, and 268
    ''' - 8 = 260 when it goes down. The list, the info panel and the delete dialog are left alone.
    ''' </summary>
    Private Sub sipMain_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles sipMain.EnabledChanged

        ' Panel retaillieren mit Input
        If ctrlVisible Is dtvWizard Or ctrlVisible Is dtvLogin Or ctrlVisible Is dtvPassword Or ctrlVisible Is dtvEditCat Or ctrlVisible Is dtvEditData Then
            If sipMain.Enabled Then
                ctrlVisible.Height = Me.ClientSize.Height - sipMain.Bounds.Height - pntPanel.Y
            Else
                ctrlVisible.Height = Me.ClientSize.Height - 2 * pntPanel.Y
            End If
        End If

    End Sub


    ''' <summary>
    ''' Lays out the current mask again after a rotation or resize. The delete dialog is re-centred
    ''' separately because ResizeMask never resizes it.
    ''' </summary>
    Private Sub frmMain_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize

        ' Wenn eine Maske sichtbar ist, Resize
        If Not ctrlVisible Is Nothing Then
            ResizeMask(ctrlVisible)
        End If

        ' Wenn Lösch-Kategorie sichbar ist
        If dtvDeleteCategory.Visible Then
            ' Centres the dialog. With a 240x268 client area and a 200x120 dialog, the location
            ' becomes (120 - 100, 134 - 60) = (20, 74).
            dtvDeleteCategory.Location = New Point(Me.ClientSize.Width / 2 - dtvDeleteCategory.Width / 2, Me.ClientSize.Height / 2 - dtvDeleteCategory.Height / 2)
        End If

    End Sub

    ''' <summary>
    ''' Starts the idle countdown only after the first login, only while the form is enabled, and
    ''' not when the login overlay is already up.
    ''' </summary>
    Private Sub frmMain_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Deactivate

        'Idle-Timeout starten
        If Me.Enabled And boolReLogin Then
            If Not ctrlVisible Is dtvLogin Then
                tmrIdleTiemout.Enabled = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Returning to the form stops the countdown, so only time spent away from the form counts.
    ''' </summary>
    Private Sub frmMain_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated

        ' Idle-Timeout stoppen
        tmrIdleTiemout.Enabled = False

    End Sub

    ''' <summary>
    ''' The timer is switched off before locking, so it fires once; Deactivate starts it again the
    ''' next time the form loses focus.
    ''' </summary>
    Private Sub tmrIdleTiemout_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrIdleTiemout.Tick

        ' Zeit abgelaufen, Lock
        If Me.Enabled Then
            tmrIdleTiemout.Enabled = False
            ShowPasswordDialog()
        End If

    End Sub

    ''' <summary>
    ''' Works as the OK handler. Every branch for a known mask sets e.Cancel so the form stays open;
    ''' when ctrlVisible is the list or Nothing, the close is not cancelled.
    ''' </summary>
    Private Sub frmMain_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        ' Wenn Info sichtbar ist -> Regulär wegklicken
        If ctrlVisible Is pnlInfo Then
            MinimizeBox = False
            ' The info panel has nothing to validate; OK simply returns to the list.
            MaskInfoAway()
            e.Cancel = True
        ElseIf ctrlVisible Is dtvLogin Then
            ' On the login mask, OK means checking the password; LogIn itself decides between
            ' first login and unlock.
            LogIn()
            e.Cancel = True

            ' Wenn Wizard sichbar
        ElseIf ctrlVisible Is dtvWizard Then

            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            ' FirstRun receives the chosen storage index and both password entries. On success the
            ' wizard hands over to the login mask, just as a normal start does.
            If FirstRun(CType(dtvWizard.Items("dtvcbxDataPath"), Resco.Controls.ItemComboBox).SelectedIndex, dtvWizard.Items("dtvtxtPassword").Text, dtvWizard.Items("dtvtxtPasswordRep").Text) Then

                'strData.myc erzeugt
                Me.MinimizeBox = False
                SwitchToMask(dtvLogin)
                dtvLogin.Items("dtvtxtPassword").SetFocus()
                sipMain.Enabled = True
                Cursor.Current = System.Windows.Forms.Cursors.Default

            Else

                Cursor.Current = System.Windows.Forms.Cursors.Default

                ' Error
                If CType(dtvWizard.Items("dtvcbxDataPath"), Resco.Controls.ItemComboBox).SelectedIndex > 0 Then
                    If IO.Directory.Exists(strarrStorageSpaces(CType(dtvWizard.Items("dtvcbxDataPath"), Resco.Controls.ItemComboBox).SelectedIndex)) Then
                        MessageBox.Show("Make sure that your storage card is not write-protected!", "myCodes", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                        dtvWizard.Items("dtvcbxDataPath").SetFocus()
                    Else
                        MessageBox.Show("Make sure that your storage card has not been removed!", "myCodes", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                        dtvWizard.Items("dtvcbxDataPath").SetFocus()
                    End If
                Else
                    MessageBox.Show("An error has occured." & Chr(13) & Chr(10) & "Please check your input data!", "myCodes", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    dtvWizard.Items("dtvtxtPassword").SetFocus()
                End If
            End If

            e.Cancel = True

            ' Wenn Password-Change sichtbar
        ElseIf ctrlVisible Is dtvPassword Then

            ' The input panel goes down while message boxes are up and comes back once focus is
            ' returned to a field. On success it stays down, because the list is shown next.
            sipMain.Enabled = False

            ' alle Felder gefüllt
            If dtvPassword.Items("dtvtxtPasswordOld").Text <> "" And dtvPassword.Items("dtvtxtPasswordNew").Text <> "" And dtvPassword.Items("dtvtxtPasswordNewRep").Text <> "" Then

                ' Neues Passwort stimmt
                If dtvPassword.Items("dtvtxtPasswordNew").Text = dtvPassword.Items("dtvtxtPasswordNewRep").Text Then

                    ' PasswordWechsel ok
                    Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                    If ChangePassword(dtvPassword.Items("dtvtxtPasswordOld").Text, dtvPassword.Items("dtvtxtPasswordNew").Text) Then

                        Cursor.Current = System.Windows.Forms.Cursors.Default
                        MessageBox.Show("Password changed successfully!" & Chr(13) & Chr(10) & "Use your new password for logging-in next time.", "myCodes", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
                        MaskPasswordAway()
                        e.Cancel = True

                        ' Fehler
                    Else
                        Cursor.Current = System.Windows.Forms.Cursors.Default
                        MessageBox.Show("Password could not be changed!" & Chr(13) & Chr(10) & "Check your input data and retry.", "myCodes", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                        dtvPassword.Items("dtvtxtPasswordOld").SetFocus()
                        sipMain.Enabled = True
                        e.Cancel = True
                    End If
                Else
                    MessageBox.Show("Password confirmation does not match your password!", "myCodes", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    dtvPassword.Items("dtvtxtPasswordNewRep").SetFocus()
                    sipMain.Enabled = True
                    e.Cancel = True
                End If
            Else
                MessageBox.Show("All fields have to be filled in to change the password." & Chr(13) & Chr(10) & "Choose 'Cancel' to leave this assistant.", "myCodes", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                dtvPassword.Items("dtvtxtPasswordOld").SetFocus()
                sipMain.Enabled = True
                e.Cancel = True
            End If

            ' Wenn Kategorie hinzufügen sichtbar
        ElseIf ctrlVisible Is dtvEditCat Then

            ' Only the name is required; the description may be empty.
            If dtvEditCat.Items("dtvtxtCategoryName").Text <> "" Then

                Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                sipMain.Enabled = False

                ' Edit mode writes back to strEditID, which the category cell click set. The
                ' category expanded before is then reopened, because ReadXML rebuilds the list
                ' with every category collapsed.
                If boolEditMode Then

                    ' Kategorie editieren ok
                    If EditCategory(strEditID, dtvEditCat.Items("dtvtxtCategoryName").Text, dtvEditCat.Items("dtvtxtCategoryDescription").Text) Then
                        ' ReadXML must come before ShowLastOpenedCategory, which searches the
                        ' fresh rows for strLastCategory.
                        ReadXML()
                        ShowLastOpenedCategory()
                        ' Both edit values are reset so the next editor starts as a new item
                        ' unless a cell click sets them again.
                        strEditID = ""
                        boolEditMode = False
                        Cursor.Current = System.Windows.Forms.Cursors.Default
                        MaskCategoryAway()
                        e.Cancel = True
                    Else
                        Cursor.Current = System.Windows.Forms.Cursors.Default
                        MessageBox.Show("Error when trying to save category.", "myCodes", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                        e.Cancel = True
                    End If
                Else

                    ' Neue Kategorie ok
                    If NewCategory(dtvEditCat.Items("dtvtxtCategoryName").Text, dtvEditCat.Items("dtvtxtCategoryDescription").Text) Then
                        ' A new category is only listed; no category is reopened on this path.
                        ReadXML()
                        Cursor.Current = System.Windows.Forms.Cursors.Default
                        MaskCategoryAway()
                        e.Cancel = True

                        ' Fehler
                    Else
                        Cursor.Current = System.Windows.Forms.Cursors.Default
                        MessageBox.Show("Error when trying to create new category.", "myCodes", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                        e.Cancel = True
                    End If
                End If
            Else
                sipMain.Enabled = False
                MessageBox.Show("At least a name has to be entered for the category!" & Chr(13) & Chr(10) & "Choose 'Cancel' to leave this assistant.", "myCodes", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                dtvEditCat.Items("dtvtxtCategoryName").SetFocus()
                sipMain.Enabled = True
                e.Cancel = True
            End If

            ' Wenn Daten editieren sichtbar
        ElseIf ctrlVisible Is dtvEditData Then

            ' Name, value and the combo's selected category value are all required; the
            ' description may be empty.
            If Not (dtvEditData.Items("dtvtxtDataName").Text = "" Or dtvEditData.Items("dtvtxtDataValue").Text = "" Or dtvEditData.Items("dtvcbxDataCategory").Value = "") Then

                Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                sipMain.Enabled = False

                If boolEditMode Then

                    'Daten editieren ok
                    If EditEntry(strEditID, dtvEditData.Items("dtvcbxDataCategory").Value, dtvEditData.Items("dtvtxtDataName").Text, dtvEditData.Items("dtvtxtDataDescription").Text, dtvEditData.Items("dtvtxtDataValue").Text) Then
                        ' The record's category was stored in strLastCategory when the editor
                        ' opened, so the rebuilt list reopens that category.
                        ReadXML()
                        ShowLastOpenedCategory()
                        boolEditMode = False
                        Cursor.Current = System.Windows.Forms.Cursors.Default
                        MaskDataAway()
                        e.Cancel = True
                    Else
                        Cursor.Current = System.Windows.Forms.Cursors.Default
                        MessageBox.Show("Error when trying to save record.", "myCodes", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                        e.Cancel = True
                    End If
                Else

                    ' Neue Daten ok
                    If NewEntry(dtvEditData.Items("dtvcbxDataCategory").Value, dtvEditData.Items("dtvtxtDataName").Text, dtvEditData.Items("dtvtxtDataDescription").Text, dtvEditData.Items("dtvtxtDataValue").Text) Then
                        ReadXML()
                        ' The chosen category becomes strLastCategory, so after the rebuild the
                        ' list shows the category the new record was saved into.
                        strLastCategory = dtvEditData.Items("dtvcbxDataCategory").Value
                        ShowLastOpenedCategory()
                        Cursor.Current = System.Windows.Forms.Cursors.Default
                        MaskDataAway()
                        e.Cancel = True
                    Else
                        Cursor.Current = System.Windows.Forms.Cursors.Default
                        MessageBox.Show("Error when trying to create new record.", "myCodes", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                        e.Cancel = True
                    End If
                End If
            Else
                sipMain.Enabled = False
                MessageBox.Show("At least a name and a value have to be entered for the record!" & Chr(13) & Chr(10) & "Choose 'Cancel' to leave this assistant.", "myCodes", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                dtvEditData.Items("dtvtxtDataName").SetFocus()
                sipMain.Enabled = True
                e.Cancel = True
            End If

        End If

    End Sub

    ''' <summary>
    ''' Shows one mask and hides the rest. The target is sized, placed at pntPanel and brought
    ''' forward. Then every DetailView, AdvancedList or Panel on the form other than the target is
    ''' hidden and moved to pntPanelPark. Controls of other types are left alone by the loop, so the
    ''' logo is handled separately below.
    ''' </summary>
    Private Sub SwitchToMask(ByRef Mask As Control)

        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ResizeMask(Mask)

        'Setzen
        Mask.Location = pntPanel
        Mask.BringToFront()
        Mask.Visible = True

        'Parken
        For Each ctrl As Control In Me.Controls
            If TypeOf ctrl Is Resco.Controls.DetailView Or TypeOf ctrl Is Resco.Controls.AdvancedList Or TypeOf ctrl Is Panel Then
                If Not ctrl Is Mask Then
                    With ctrl
                        .Visible = False
                        .Location = pntPanelPark
                    End With
                End If
            End If
        Next

        ' aktuell sichtbar
        ctrlVisible = Mask

        ' The logo overlays DetailView masks one pixel inside their top-left corner; for the list
        ' and the info panel it is hidden and parked.
        If TypeOf Mask Is Resco.Controls.DetailView Then
            pbxLogo.Location = New Point(pntPanel.X + 1, pntPanel.Y + 1)
            pbxLogo.Visible = True
            pbxLogo.BringToFront()
        Else
            pbxLogo.Visible = False
            pbxLogo.Location = pntPanelPark
        End If


        Cursor.Current = System.Windows.Forms.Cursors.Default


    End Sub


    ''' <summary>
    ''' A square or taller window counts as portrait.
    ''' </summary>
    Private Function IsLandscape() As Boolean

        If Me.Height < Me.Width Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Fits every mask except the delete dialog to the client area minus the pntPanel margin on
    ''' each side. It then lays out the info labels or the list's cell templates for the current
    ''' orientation. Example: a 320x188 client area with pntPanel (4,4) gives a 312x180 mask.
    ''' </summary>
    Private Sub ResizeMask(ByRef Mask As Control)

        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        'Resize
        If Mask IsNot dtvDeleteCategory Then
            If IsLandscape() Then
                Mask.Height = Me.ClientSize.Height - 2 * pntPanel.Y
                Mask.Width = Me.ClientSize.Width - 2 * pntPanel.X
            Else
                Mask.Width = Me.ClientSize.Width - 2 * pntPanel.X
                Mask.Height = Me.ClientSize.Height - 2 * pntPanel.Y
            End If
        End If

        'Info
        If Mask Is pnlInfo Then
            ' In landscape the logo sits at the left and the labels are centred in the strip right
            ' of x = 192. Example: client width 320 and a 120-wide title give (320 - 192) / 2 - 60
            ' + 192 = 196.
            If IsLandscape() Then
                pbxLogoInfo.Location = New System.Drawing.Point(0, 0)

                lblTitle.Size = New System.Drawing.Size(120, 48)
                lblTitle.Location = New System.Drawing.Point((Me.ClientSize.Width - 192) / 2 - lblTitle.Width / 2 + 192, 48)
                lblCopyright.Location = New System.Drawing.Point((Me.ClientSize.Width - 192) / 2 - lblCopyright.Width / 2 + 192, 136)
                lblVersionInfo.Size = New System.Drawing.Size(120, 20)
                lblVersionInfo.Location = New System.Drawing.Point((Me.ClientSize.Width - 192) / 2 - lblVersionInfo.Width / 2 + 192, 8)
                lblMailTo.Location = New System.Drawing.Point((Me.ClientSize.Width - 192) / 2 - lblMailTo.Width / 2 + 192, 172)

            Else
                ' In portrait the labels are centred across the full width below the logo. A
                ' 224-wide title in a 240-wide client lands at 120 - 112 = 8.
                pbxLogoInfo.Location = New System.Drawing.Point(24, 0)

                lblTitle.Size = New System.Drawing.Size(224, 24)
                lblTitle.Location = New System.Drawing.Point(Me.ClientSize.Width / 2 - lblTitle.Width / 2, 200)
                lblCopyright.Location = New System.Drawing.Point(Me.ClientSize.Width / 2 - lblCopyright.Width / 2, 230)
                lblVersionInfo.Size = New System.Drawing.Size(224, 20)
                lblVersionInfo.Location = New System.Drawing.Point(Me.ClientSize.Width / 2 - lblVersionInfo.Width / 2, 272)
                lblMailTo.Location = New System.Drawing.Point(Me.ClientSize.Width / 2 - lblMailTo.Width / 2, 250)
            End If

            'Daten
        ElseIf Mask Is ladvDetails Then
            ' Templates 0 and 2 hold a text cell plus a 16-pixel cell at the right edge. Template
            ' 1 has four 16-pixel cells at x 240 to 288 (portrait 160 to 208), which CellClick
            ' reads as cells 3 to 6. Landscape rows end at x 304, portrait rows at 224. Cell 6 of
            ' template 3 is not repositioned here.
            If IsLandscape() Then
                With ladvDetails
                    .Templates(0).CellTemplates(0).Bounds = New Rectangle(0, 0, 288, 16)
                    .Templates(0).CellTemplates(1).Bounds = New Rectangle(288, 0, 16, 16)

                    .Templates(1).CellTemplates(0).Bounds = New Rectangle(0, 0, 238, 16)
                    .Templates(1).CellTemplates(1).Bounds = New Rectangle(238, 0, 4, 16)
                    .Templates(1).CellTemplates(2).Bounds = New Rectangle(240, 0, 2, 16)
                    .Templates(1).CellTemplates(3).Bounds = New Rectangle(240, 0, 16, 16)
                    .Templates(1).CellTemplates(4).Bounds = New Rectangle(256, 0, 16, 16)
                    .Templates(1).CellTemplates(5).Bounds = New Rectangle(272, 0, 16, 16)
                    .Templates(1).CellTemplates(6).Bounds = New Rectangle(288, 0, 16, 16)

                    .Templates(2).CellTemplates(0).Bounds = New Rectangle(0, 0, 288, 16)
                    .Templates(2).CellTemplates(1).Bounds = New Rectangle(288, 0, 16, 16)

                    ' The opened record is 48 pixels high in landscape, with one-line cells. In
                    ' portrait it grows to 64, so cell 2 gets two lines (32 pixels), cell 4 moves
                    ' down to y 48, and the vertical line in cell 7 stretches to 48.
                    .Templates(3).Height = 48
                    .Templates(3).CellTemplates(0).Bounds = New Rectangle(0, 0, 288, 16)
                    .Templates(3).CellTemplates(1).Bounds = New Rectangle(288, 0, 16, 16)
                    .Templates(3).CellTemplates(2).Bounds = New Rectangle(8, 16, 280, 16)
                    .Templates(3).CellTemplates(3).Bounds = New Rectangle(288, 16, 16, 16)
                    .Templates(3).CellTemplates(4).Bounds = New Rectangle(8, 32, 280, 16)
                    .Templates(3).CellTemplates(5).Bounds = New Rectangle(288, 32, 16, 16)
                    .Templates(3).CellTemplates(7).Bounds = New Rectangle(8, 16, 1, 32)
                    .Templates(3).CellTemplates(8).Bounds = New Rectangle(8, 32, 48, 1)
                End With
            Else
                With ladvDetails
                    .Templates(0).CellTemplates(0).Bounds = New Rectangle(0, 0, 208, 16)
                    .Templates(0).CellTemplates(1).Bounds = New Rectangle(208, 0, 16, 16)

                    .Templates(1).CellTemplates(0).Bounds = New Rectangle(0, 0, 158, 16)
                    .Templates(1).CellTemplates(1).Bounds = New Rectangle(158, 0, 4, 16)
                    .Templates(1).CellTemplates(2).Bounds = New Rectangle(160, 0, 2, 16)
                    .Templates(1).CellTemplates(3).Bounds = New Rectangle(160, 0, 16, 16)
                    .Templates(1).CellTemplates(4).Bounds = New Rectangle(176, 0, 16, 16)
                    .Templates(1).CellTemplates(5).Bounds = New Rectangle(192, 0, 16, 16)
                    .Templates(1).CellTemplates(6).Bounds = New Rectangle(208, 0, 16, 16)

                    .Templates(2).CellTemplates(0).Bounds = New Rectangle(0, 0, 208, 16)
                    .Templates(2).CellTemplates(1).Bounds = New Rectangle(208, 0, 16, 16)

                    .Templates(3).Height = 64
                    .Templates(3).CellTemplates(0).Bounds = New Rectangle(0, 0, 208, 16)
                    .Templates(3).CellTemplates(1).Bounds = New Rectangle(208, 0, 16, 16)
                    .Templates(3).CellTemplates(2).Bounds = New Rectangle(8, 16, 200, 32)
                    .Templates(3).CellTemplates(3).Bounds = New Rectangle(208, 16, 16, 16)
                    .Templates(3).CellTemplates(4).Bounds = New Rectangle(8, 48, 216, 16)
                    .Templates(3).CellTemplates(5).Bounds = New Rectangle(208, 32, 16, 16)
                    .Templates(3).CellTemplates(7).Bounds = New Rectangle(8, 16, 1, 48)
                    .Templates(3).CellTemplates(8).Bounds = New Rectangle(8, 48, 48, 1)

                End With
            End If
        End If

        Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub

    ''' <summary>
    ''' A record needs a category, so the editor only opens when GetCategories returns rows. The
    ''' combo is bound to that table and preselects its first row.
    ''' </summary>
    Private Sub mitNewEntry_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mitNewEntry.Click

        ' Kategorie voranden?
        If GetCategories.Rows.Count = 0 Then
            MessageBox.Show("There is no category available yet." & Chr(13) & Chr(10) & "Create a category first to store new records in!", "myCodes", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
        Else

            ' neue Daten
            Me.MinimizeBox = False
            boolEditMode = False

            dtvEditData.Items("dtvtxtDataIntro").Label = "New record"
            dtvEditData.Items("dtvtxtDataName").Text = ""
            dtvEditData.Items("dtvtxtDataDescription").Text = ""
            dtvEditData.Items("dtvtxtDataValue").Text = ""
            With CType(dtvEditData.Items("dtvcbxDataCategory"), Resco.Controls.ItemComboBox)
                .Clear()

                .DisplayMember = "Name"
                .ValueMember = "ID"
                .DataSource = GetCategories()
                .SelectedIndex = 0
            End With
            SwitchToMask(dtvEditData)
            dtvEditData.Items("dtvtxtDataName").SetFocus()
            ' mnuSmall replaces the main menu while an editor is open; the Away helpers put
            ' mnuMain back.
            Me.Menu = mnuSmall
            sipMain.Enabled = True
        End If


    End Sub

    ''' <summary>
    ''' Opens the category editor in new mode with empty fields; on OK, Closing calls NewCategory.
    ''' </summary>
    Private Sub mitNewCategory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mitNewCategory.Click

        MinimizeBox = False
        boolEditMode = False

        dtvEditCat.Items("dtvtxtCategoryIntro").Label = "New category"
        dtvEditCat.Items("dtvtxtCategoryName").Text = ""
        dtvEditCat.Items("dtvtxtCategoryDescription").Text = ""
        SwitchToMask(dtvEditCat)
        dtvEditCat.Items("dtvtxtCategoryName").SetFocus()
        Me.Menu = mnuSmall
        sipMain.Enabled = True


    End Sub

    ''' <summary>
    ''' All three password fields are cleared on every open, so no earlier entry is left in the
    ''' mask.
    ''' </summary>
    Private Sub mitChangePassword_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mitChangePassword.Click

        MinimizeBox = False
        dtvPassword.Items("dtvtxtPasswordOld").Text = ""
        dtvPassword.Items("dtvtxtPasswordNew").Text = ""
        dtvPassword.Items("dtvtxtPasswordNewRep").Text = ""
        SwitchToMask(dtvPassword)
        dtvPassword.Items("dtvtxtPasswordOld").SetFocus()
        Me.Menu = mnuSmall
        sipMain.Enabled = True

    End Sub


    Private Sub mitInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mitInfo.Click

        Dim vrsVersion As Version

        MinimizeBox = False

        pbxLogoInfo.Image = clsUtil.FakeTransparency(pbxLogoInfo.Image, Me.BackColor)
        ' The version label is the executing assembly's version between "v" and " EN";
        ' lblMailTo_LinkClicked later uses this text in the mail subject.
        vrsVersion = System.Reflection.Assembly.GetExecutingAssembly.GetName.Version
        lblVersionInfo.Text = "v" & vrsVersion.ToString & " EN"
        ' ctrlVisiblePrev is recorded here, but MaskInfoAway always returns to the list and clears
        ' it.
        ctrlVisiblePrev = ctrlVisible
        SwitchToMask(pnlInfo)
        sipMain.Enabled = False
        ' With no menu and the input panel down, the title-bar button is the way back; the pnlInfo
        ' branch of Closing handles it.
        Me.Menu = Nothing
        Me.Refresh()

    End Sub

    ''' <summary>
    ''' Each help item lowers the input panel, asks clsUtil.CallHelp for a topic name and reports a
    ''' False result in a message box.
    ''' </summary>
    Private Sub mitHelpContents_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mitHelpContents.Click

        ' Hilfe Hauptmaske
        sipMain.Enabled = False

        If Not clsUtil.CallHelp("Main_Contents") Then
            MessageBox.Show("Could not call help file.", "myCodes", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
        End If

    End Sub

    Private Sub mitHelpControls_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mitHelpControls.Click

        ' Hilfe Kontrollelemente
        sipMain.Enabled = False

        If Not clsUtil.CallHelp("Controls") Then
            MessageBox.Show("Could not call help file.", "myCodes", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
        End If

    End Sub

    Private Sub mitHelpTasks_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mitHelpTasks.Click

        'Hilfe Aufgaben
        sipMain.Enabled = False

        If Not clsUtil.CallHelp("Tasks") Then
            MessageBox.Show("Could not call help file.", "myCodes", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
        End If


    End Sub

    Private Sub mitQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mitQuit.Click

        Application.Exit()

    End Sub

    ''' <summary>
    ''' Locks at once, as the idle timer does, and puts the cursor into the password field.
    ''' </summary>
    Private Sub mitLock_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mitLock.Click

        ShowPasswordDialog()
        dtvLogin.Items("dtvtxtPassword").SetFocus()

    End Sub

    ''' <summary>
    ''' Leaves the visible mask without saving. From the wizard or the login the application exits;
    ''' from the password mask or an editor the list returns with mnuMain.
    ''' </summary>
    Private Sub mitSmallCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mitSmallCancel.Click

        ' Panels gegensätzlich zu "mitOK" wegmachen

        ' Wenn First-Run oder Login sichtbar
        If ctrlVisible Is dtvLogin Or ctrlVisible Is dtvWizard Then
            ' Application.Exit raises Closing on the desktop; with no mask named there, the close
            ' goes through instead of being taken as OK.
            ctrlVisible = Nothing
            Application.Exit()

            ' Wenn Password-Change sichtbar
        ElseIf ctrlVisible Is dtvPassword Then
            MaskPasswordAway()

            ' Wenn Kategorie hinzufügen sichtbar
        ElseIf ctrlVisible Is dtvEditCat Then
            MaskCategoryAway()

            ' Wenn Daten hinzufügen sichtbar
        ElseIf ctrlVisible Is dtvEditData Then
            MaskDataAway()

        End If

    End Sub

    ''' <summary>
    ''' Chooses the help topic by mask: "FirstRun" for the wizard, "Tasks" for the password and
    ''' editor masks, and "Main_Contents" for anything else.
    ''' </summary>
    Private Sub mitSmallHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mitSmallHelp.Click

        Dim strHelpfile As String

        sipMain.Enabled = False

        strHelpfile = "Main_Contents"

        If ctrlVisible Is dtvWizard Then
            strHelpfile = "FirstRun"
        ElseIf ctrlVisible Is dtvPassword Or ctrlVisible Is dtvEditCat Or ctrlVisible Is dtvEditData Then
            strHelpfile = "Tasks"
        ElseIf ctrlVisible Is dtvLogin Then
            strHelpfile = "Main_Contents"
        End If

        If Not clsUtil.CallHelp(strHelpfile) Then
            MessageBox.Show("Could not call help file.", "myCodes", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
        End If

    End Sub

    ''' <summary>
    ''' Adds the storage locations in array order, each labelled "Folder '&lt;location&gt;'", so the
    ''' SelectedIndex read in Closing points to the same array entry.
    ''' </summary>
    Private Sub FillStorageBox()

        Dim strStorageSpace As String

        ' Storage-Box auffüllen
        With CType(dtvWizard.Items("dtvcbxDataPath"), Resco.Controls.ItemComboBox)
            .DisplayMember = "Text"
            .ValueMember = "Value"
            .Clear()
            For Each strStorageSpace In strarrStorageSpaces
                .Add(New ComboItem(strStorageSpace, "Folder '" & strStorageSpace & "'"))
            Next
        End With

    End Sub

    ''' <summary>
    ''' Validates the wizard one page at a time, cancelling the page change and focusing the
    ''' offending field when a check fails. Page 1 needs a storage location; page 2 needs a
    ''' non-empty password equal to its repeat. Passing page 2 clears MinimizeBox, so the last
    ''' page's title button raises Closing and with it FirstRun.
    ''' </summary>
    Private Sub dtvWizard_PageChanging(ByVal sender As Object, ByVal e As Resco.Controls.PageChangeEventArgs) Handles dtvWizard.PageChanging

        Select Case e.OldPageIndex
            Case 0
                If e.NewPageIndex = 1 Then
                    dtvWizard.Items("dtvcbxDataPath").SetFocus()
                End If
            Case 1
                If e.NewPageIndex = 2 Then
                    ' dtvcbxDataPath
                    If CType(dtvWizard.Items("dtvcbxDataPath"), Resco.Controls.ItemComboBox).SelectedIndex < 0 Then
                        sipMain.Enabled = False
                        e.Cancel = True
                        MessageBox.Show("Choose a storage location!", "myCodes", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                        dtvWizard.Items("dtvcbxDataPath").SetFocus()
                    Else
                        sipMain.Enabled = True
                        dtvWizard.Items("dtvtxtPassword").SetFocus()
                    End If
                End If

            Case 2
                If e.NewPageIndex = 3 Then
                    sipMain.Enabled = False
                    If dtvWizard.Items("dtvtxtPassword").Text = "" Then
                        e.Cancel = True
                        MessageBox.Show("Enter a password!", "myCodes", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                        dtvWizard.Items("dtvtxtPassword").SetFocus()
                        sipMain.Enabled = True
                    ElseIf dtvWizard.Items("dtvtxtPassword").Text <> dtvWizard.Items("dtvtxtPasswordRep").Text Then
                        e.Cancel = True
                        MessageBox.Show("Password confirmation does not match your password!", "myCodes", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                        dtvWizard.Items("dtvtxtPasswordRep").SetFocus()
                        sipMain.Enabled = True
                    Else
                        Me.MinimizeBox = False
                    End If
                ElseIf e.NewPageIndex = 1 Then
                    ' Going back from the password page to the storage page lowers the input
                    ' panel, since the combo needs no keyboard.
                    sipMain.Enabled = False
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Enter moves from the password to its repeat and from the repeat to the last page. On the
    ''' last page it closes the form, which Closing takes as OK.
    ''' </summary>
    Private Sub dtvWizard_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dtvWizard.KeyPress

        If e.KeyChar = Chr(13) Then
            If dtvWizard.SelectedItem Is dtvWizard.Items("dtvtxtPasswordRep") Then
                dtvWizard.CurrentPageIndex = 3
                e.Handled = True

            ElseIf dtvWizard.SelectedItem Is dtvWizard.Items("dtvtxtPassword") Then
                dtvWizard.Items("dtvtxtPasswordRep").SetFocus()
                e.Handled = True

            ElseIf dtvWizard.Pages(3).IsCurrent Then
                Me.Close()
                e.Handled = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Locks the form by laying the login mask over the current one without parking anything else.
    ''' Mask, menu and MinimizeBox are saved first so LogIn can restore them. Because ctrlVisible
    ''' becomes dtvLogin, Closing sends OK to LogIn and Deactivate does not restart the timer.
    ''' </summary>
    Private Sub ShowPasswordDialog()

        ' Login zeigen
        ctrlVisiblePrev = ctrlVisible
        ctrlVisible = dtvLogin
        mbxPrev = MinimizeBox
        ' MinimizeBox stays on until something is typed; dtvLogin_ItemChanged switches it off
        ' then.
        MinimizeBox = True
        mnuPrev = Menu
        Menu = mnuSmall

        With dtvLogin
            .Location = pntPanel
            .BringToFront()
            .Visible = True
        End With

        ' Focus setzen
        dtvLogin.Items("dtvtxtPassword").SetFocus()

    End Sub

    ''' <summary>
    ''' Checks the entered password, refusing an empty field before any check. A correct password
    ''' either unlocks the saved mask or, the first time, shows the list, loads and reads the data
    ''' and sets boolReLogin. A wrong password clears the field for another try.
    ''' </summary>
    Private Sub LogIn()

        If dtvLogin.Items("dtvtxtPassword").Text = "" Then
            sipMain.Enabled = False
            MessageBox.Show("Please enter your password!", "myCodes", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            dtvLogin.Items("dtvtxtPassword").SetFocus()
            sipMain.Enabled = True
        Else
            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            Me.Refresh()
            ' Qualified with modMain because an unqualified LogIn here would resolve to this
            ' form's own method.
            If modMain.LogIn(dtvLogin.Items("dtvtxtPassword").Text) Then
                If boolReLogin Then
                    ' Wenn schon einmal Login war, Neu-Login
                    With dtvLogin
                        ' On unlock the overlay is hidden and parked. The saved mask comes back to
                        ' the front, and menu and MinimizeBox are restored from the saved values.
                        .Visible = False
                        .Location = pntPanelPark
                    End With
                    ctrlVisiblePrev.BringToFront()
                    ' A delete dialog that was open when the lock came stays over the list.
                    If dtvDeleteCategory.Visible Then dtvDeleteCategory.BringToFront()
                    ctrlVisible = ctrlVisiblePrev
                    Me.Menu = mnuPrev
                    MinimizeBox = mbxPrev
                Else
                    ' Erster Login
                    SwitchToMask(ladvDetails)
                    Menu = mnuMain
                    MinimizeBox = False
                    LoadXML()
                    ReadXML()
                    ' From now on the login mask serves as the lock screen and carries the
                    ' "Security LogIn" heading.
                    boolReLogin = True
                    dtvLogin.Items("dtvtxtIntroLabel").Label = "Security LogIn"
                End If
                ' The password is cleared on success as well as on failure, so it never stays in
                ' the hidden mask.
                dtvLogin.Items("dtvtxtPassword").Text = ""
                MinimizeBox = False
                sipMain.Enabled = False
                Cursor.Current = System.Windows.Forms.Cursors.Default
            Else
                Cursor.Current = System.Windows.Forms.Cursors.Default
                sipMain.Enabled = False
                MessageBox.Show("Wrong password entered!" & Chr(13) & Chr(10) & "Please try it again.", "myCodes", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                dtvLogin.Items("dtvtxtPassword").Text = ""
                dtvLogin.Items("dtvtxtPassword").SetFocus()
                sipMain.Enabled = True
            End If
        End If

    End Sub

    Private Sub dtvLogin_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dtvLogin.KeyPress

        ' Verify Password bei [Enter]
        If e.KeyChar = Chr(13) Then
            LogIn()
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Only on the lock screen: with text in the password field MinimizeBox is off, so the title
    ''' button raises Closing and the check; with an empty field it is switched on again.
    ''' </summary>
    Private Sub dtvLogin_ItemChanged(ByVal sender As Object, ByVal e As Resco.Controls.ItemEventArgs) Handles dtvLogin.ItemChanged

        Dim strItemName As String

        ' Reactivate MinimizeBox
        If boolReLogin Then
            strItemName = e.Name
            If strItemName = "dtvtxtPassword" Then
                If e.item.Text <> "" Then
                    MinimizeBox = False
                Else
                    MinimizeBox = True
                End If
                dtvLogin.Items("dtvtxtPassword").SetFocus()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Raises the input panel whenever the password field gets focus, including after a failed
    ''' attempt.
    ''' </summary>
    Private Sub dtvLogin_ItemGotFocus(ByVal sender As Object, ByVal e As Resco.Controls.ItemEventArgs) Handles dtvLogin.ItemGotFocus

        ' SIP aktivieren
        Select Case e.Name
            Case "dtvtxtPassword"
                sipMain.Enabled = True
        End Select

    End Sub

    ''' <summary>
    ''' Leaves the info panel for the list and forgets the mask saved by mitInfo_Click.
    ''' </summary>
    Private Sub MaskInfoAway()

        Me.Menu = mnuMain
        SwitchToMask(ladvDetails)
        ctrlVisiblePrev = Nothing
        Me.MinimizeBox = False

    End Sub

    ''' <summary>
    ''' The mail link is LinkData followed by a subject of "myCodes lite " plus the version label
    ''' text that mitInfo_Click filled in.
    ''' </summary>
    Private Sub lblMailTo_LinkClicked(ByVal sender As Object, ByVal e As OpenNETCF.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblMailTo.LinkClicked

        Const Subject As String = "?subject=myCodes lite "

        If Not clsUtil.SendMail(lblMailTo.LinkData & Subject & lblVersionInfo.Text) Then
            MessageBox.Show("Message could not be sent.", "myCodes", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
        End If

    End Sub

    Private Sub lblCopyright_LinkClicked(ByVal sender As Object, ByVal e As OpenNETCF.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblCopyright.LinkClicked

        If Not clsUtil.CallWeb(lblCopyright.LinkData) Then
            MessageBox.Show("The website could not be accessed.", "myCodes", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
        End If
    End Sub

#End Region

#Region " AdvancedList "

    ' AdvancedList initialisieren
    Public Sub ReadXML()

        ' Rebuilds the list from scratch with one collapsed row per category, copying the category
        ' row's columns into cells in column order. CellClick reads cell 0 as the ID and cells 1
        ' and 2 as name and description. These rows use templates 0 and 1, which CellClick treats
        ' as category rows; any expanded records disappear.
        Dim DataRow As DataRow
        Dim RescoRow As Resco.Controls.Row
        Dim CellCount As Integer
        Dim IndexListed As Integer

        ' Liste zurücksetzen
        ladvDetails.DataRows.Clear()
        ' IndexListed starts at -1, so the first row goes in at 0 and each later one right after
        ' the previous, keeping the order of GetCategories.
        IndexListed = -1

        ' Kategorien-Datatable durchlaufen
        For Each DataRow In GetCategories.Rows

            ' Zeile und Columns anlegen
            RescoRow = New Resco.Controls.Row(0, 1, DataRow.ItemArray.Length)

            ' Cells in Zeile füllen
            For CellCount = 0 To DataRow.ItemArray.Length - 1
                RescoRow(CellCount) = DataRow.Item(CellCount)
            Next

            ' Zur Liste hinzufügen
            IndexListed = IndexListed + 1
            ladvDetails.DataRows.Insert(IndexListed, RescoRow)

        Next

    End Sub


    ' Details anzeigen
    Private Sub ShowDetails(ByVal Index As Integer, ByVal ID As String)

        ' Inserts the records of category ID directly below the category row at Index, in
        ' GetDataForCategory order, using templates 2 and 3. Example: a category at row 3 with two
        ' records gets them at rows 4 and 5, pushing every later category down by two.
        Dim RescoRow As Resco.Controls.Row
        Dim DataRow As DataRow
        Dim dtaDaten As DataTable = New DataTable
        Dim IndexListed As Integer
        Dim CellCount As Integer

        ' Daten abholen
        dtaDaten = GetDataForCategory(ID)

        ' Vorbedingungen
        IndexListed = Index

        For Each DataRow In dtaDaten.Rows

            ' Zeile und Columns anlegen
            RescoRow = New Resco.Controls.Row(2, 3, DataRow.ItemArray.Length)

            ' Cells in Zeile füllen
            For CellCount = 0 To DataRow.ItemArray.Length - 1
                RescoRow(CellCount) = DataRow.Item(CellCount)
            Next

            ' Zur Liste hinzufügen
            IndexListed = IndexListed + 1
            ladvDetails.DataRows.Insert(IndexListed, RescoRow)

        Next

    End Sub

    ''' <summary>
    ''' Collapses a category by deleting the record rows (templates 2 and 3) that follow Index,
    ''' stopping at the next category row or the end. Example: a category at 3 with records at 4 and
    ''' 5 and a category at 6 loses rows 4 and 5 one after the other from position 4, leaving the
    ''' next category at 4.
    ''' </summary>
    Private Sub RemoveDetails(ByVal Index As Integer)

        ' The outer check makes sure a row follows Index. The inner check ends the loop once the
        ' category row has become the last one, so DataRows(Index + 1) is never read past the end.
        If Index < ladvDetails.DataRows.Count - 1 Then
            While ladvDetails.DataRows(Index + 1).CurrentTemplateIndex = 2 Or ladvDetails.DataRows(Index + 1).CurrentTemplateIndex = 3
                ladvDetails.DataRows.RemoveAt(Index + 1)
                If Index = ladvDetails.DataRows.Count - 1 Then
                    Exit While
                End If
            End While
        End If

    End Sub

    ''' <summary>
    ''' Selects and expands each row whose cell 0 equals strLastCategory. The loop bound is the row
    ''' count taken before any expansion.
    ''' </summary>
    Private Sub ShowLastOpenedCategory()

        ' Wenn Kategorie editiert wurde, die vorher aufgeklappte zeigen
        Dim i As Integer

        For i = 0 To ladvDetails.DataRows.Count - 1
            If ladvDetails.DataRows(i)(0) = strLastCategory Then
                ladvDetails.DataRows(i).Selected = True
                ShowDetails(i, strLastCategory)
            End If
        Next

    End Sub
#End Region

#Region " Events "
    ''' <summary>
    ''' Branches on the row template and the clicked cell. Template 0 is a collapsed category, 1 an
    ''' expanded one with its action cells 3 to 6, 2 a collapsed record and 3 an opened record.
    ''' </summary>
    Private Sub ladvDetails_CellClick(ByVal sender As Object, ByVal e As Resco.Controls.CellEventArgs) Handles ladvDetails.CellClick

        Select Case e.DataRow.CurrentTemplateIndex
            Case 0
                Select Case e.CellIndex
                    Case 1
                        ' The row is marked selected and its records are inserted under it;
                        ' BeginInit and EndInit wrap the insertions.
                        e.DataRow.Selected = True
                        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                        ladvDetails.BeginInit()
                        ShowDetails(e.RowIndex, e.DataRow(0))
                        ladvDetails.EndInit()
                        Cursor.Current = System.Windows.Forms.Cursors.Default
                End Select
            Case 1
                Select Case e.CellIndex
                    ' Cell 3 starts a new record preset to this category. The category also
                    ' becomes strLastCategory, so the list reopens it after saving.
                    Case 3
                        Me.MinimizeBox = False
                        boolEditMode = False
                        dtvEditData.Items("dtvtxtDataIntro").Label = "New record"
                        dtvEditData.Items("dtvtxtDataName").Text = ""
                        dtvEditData.Items("dtvtxtDataDescription").Text = ""
                        dtvEditData.Items("dtvtxtDataValue").Text = ""
                        With CType(dtvEditData.Items("dtvcbxDataCategory"), Resco.Controls.ItemComboBox)
                            .Clear()
                            .DisplayMember = "Name"
                            .ValueMember = "ID"
                            .DataSource = GetCategories()
                            .SelectedItem = e.DataRow(0)
                        End With
                        strLastCategory = e.DataRow(0)
                        SwitchToMask(dtvEditData)
                        dtvEditData.Items("dtvtxtDataName").SetFocus()
                        Menu = mnuSmall
                        sipMain.Enabled = True
                    ' Cell 4 edits this category; its ID, name and description come from cells 0
                    ' to 2.
                    Case 4
                        Me.MinimizeBox = False
                        boolEditMode = True
                        strEditID = e.DataRow(0)
                        dtvEditCat.Items("dtvtxtCategoryIntro").Label = "Edit category"
                        dtvEditCat.Items("dtvtxtCategoryName").Text = e.DataRow(1)
                        dtvEditCat.Items("dtvtxtCategoryDescription").Text = e.DataRow(2)
                        strLastCategory = e.DataRow(0)
                        SwitchToMask(dtvEditCat)
                        dtvEditCat.Items("dtvtxtCategoryName").SetFocus()
                        Menu = mnuSmall
                        sipMain.Enabled = True
                    ' Cell 5 opens the delete dialog for this category; cell 6 unselects the row
                    ' and removes its record rows.
                    Case 5
                        MaskDeleteCatShow(e.DataRow(0))
                    Case 6
                        e.DataRow.Selected = False
                        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                        ladvDetails.BeginInit()
                        RemoveDetails(e.RowIndex)
                        ladvDetails.EndInit()
                        Cursor.Current = System.Windows.Forms.Cursors.Default
                End Select
            ' On record rows, cell 1 selects a collapsed record and unselects an opened one.
            Case 2
                Select Case e.CellIndex
                    Case 1
                        e.DataRow.Selected = True
                End Select
            Case 3
                Select Case e.CellIndex
                    Case 1
                        e.DataRow.Selected = False
                    ' Cell 3 edits the record. Cell 0 is its ID, cell 1 its category ID, and cells
                    ' 2 to 4 hold name, description and value, the same order Closing passes to
                    ' EditEntry.
                    Case 3
                        Me.MinimizeBox = False
                        boolEditMode = True
                        strEditID = e.DataRow(0)
                        dtvEditData.Items("dtvtxtDataIntro").Label = "Edit record"
                        dtvEditData.Items("dtvtxtDataName").Text = e.DataRow(2)
                        dtvEditData.Items("dtvtxtDataDescription").Text = e.DataRow(3)
                        dtvEditData.Items("dtvtxtDataValue").Text = e.DataRow(4)
                        With CType(dtvEditData.Items("dtvcbxDataCategory"), Resco.Controls.ItemComboBox)
                            .Clear()
                            .DisplayMember = "Name"
                            .ValueMember = "ID"
                            .DataSource = GetCategories()
                            .SelectedItem = e.DataRow(1)
                        End With
                        strLastCategory = e.DataRow(1)
                        SwitchToMask(dtvEditData)
                        dtvEditData.Items("dtvtxtDataName").SetFocus()
                        Menu = mnuSmall
                        sipMain.Enabled = True
                    Case 5
                        ' Deletion asks first. The record's category is kept in strLastCategory so
                        ' the rebuilt list reopens it, and the result is reported either way.
                        If MessageBox.Show("Really delete record '" & e.DataRow(2) & "'?", "myCodes", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.OK Then
                            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                            strLastCategory = e.DataRow(1)
                            If DeleteEntry(e.DataRow(0)) Then
                                ReadXML()
                                ShowLastOpenedCategory()
                                Cursor.Current = System.Windows.Forms.Cursors.Default
                                MessageBox.Show("Record deleted.", "myCodes", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
                            Else
                                Cursor.Current = System.Windows.Forms.Cursors.Default
                                MessageBox.Show("Error when trying to delete record.", "myCodes", MessageBoxButtons.OK, MessageBoxIcon.Asterisk, MessageBoxDefaultButton.Button1)
                            End If
                        End If
                End Select
        End Select
    End Sub

#End Region

#End Region

#Region " Passwort Verwaltung "

    ''' <summary>
    ''' Like MaskCategoryAway and MaskDataAway: lowers the input panel, returns to the list, clears
    ''' MinimizeBox and restores mnuMain.
    ''' </summary>
    Private Sub MaskPasswordAway()

        sipMain.Enabled = False
        SwitchToMask(ladvDetails)
        MinimizeBox = False
        Me.Menu = mnuMain

    End Sub

    ''' <summary>
    ''' Enter on the last field closes the form, which Closing treats as OK and validates. On the
    ''' earlier fields Enter moves on, scrolling so the repeat field stays in view.
    ''' </summary>
    Private Sub dtvPassword_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dtvPassword.KeyPress

        If e.KeyChar = Chr(13) Then
            If dtvPassword.SelectedItem Is dtvPassword.Items("dtvtxtPasswordNewRep") Then
                Me.Close()
                e.Handled = True
            ElseIf dtvPassword.SelectedItem Is dtvPassword.Items("dtvtxtPasswordOld") Then
                dtvPassword.Items("dtvtxtPasswordNew").SetFocus()
                dtvPassword.EnsureVisible(dtvPassword.Items("dtvtxtPasswordNewRep"), False)

                e.Handled = True
            ElseIf dtvPassword.SelectedItem Is dtvPassword.Items("dtvtxtPasswordNew") Then
                dtvPassword.Items("dtvtxtPasswordNewRep").SetFocus()
                e.Handled = True
            End If
        End If

    End Sub

#End Region

#Region " Kategorien "

    Private Sub MaskCategoryAway()

        sipMain.Enabled = False
        SwitchToMask(ladvDetails)
        MinimizeBox = False
        Me.Menu = mnuMain

    End Sub

    ''' <summary>
    ''' Only the name field is intercepted; Enter in the description reaches the control unchanged.
    ''' </summary>
    Private Sub dtvEditCat_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dtvEditCat.KeyPress

        ' Beim Kategorienname skippen, damit kein Zeilenumbruch kommt
        If e.KeyChar = Chr(13) Then
            If dtvEditCat.SelectedItem Is dtvEditCat.Items("dtvtxtCategoryName") Then
                dtvEditCat.Items("dtvtxtCategoryDescription").SetFocus()
                e.Handled = True
            End If
        End If

    End Sub


#End Region

#Region " Daten"

    Private Sub MaskDataAway()

        sipMain.Enabled = False
        SwitchToMask(ladvDetails)
        MinimizeBox = False
        Me.Menu = mnuMain
    End Sub

    ''' <summary>
    ''' Enter in the name jumps to the description and scrolls the value into view. Enter in the
    ''' value turns to page 1, where PageChanging focuses the category combo.
    ''' </summary>
    Private Sub dtvEditData_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dtvEditData.KeyPress

        ' [Enter] als Return in langen Feldern wegnehmen
        If e.KeyChar = Chr(13) Then
            If dtvEditData.SelectedItem Is dtvEditData.Items("dtvtxtDataName") Then
                dtvEditData.Items("dtvtxtDataDescription").SetFocus()
                dtvEditData.EnsureVisible(dtvEditData.Items("dtvtxtDataValue"), False)
                e.Handled = True
            ElseIf dtvEditData.SelectedItem Is dtvEditData.Items("dtvtxtDataValue") Then
                dtvEditData.CurrentPageIndex = 1
                e.Handled = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Page 1 holds the category combo, which needs no keyboard, so the input panel is lowered.
    ''' </summary>
    Private Sub dtvEditData_PageChanging(ByVal sender As Object, ByVal e As Resco.Controls.PageChangeEventArgs) Handles dtvEditData.PageChanging

        If e.NewPageIndex = 1 Then
            sipMain.Enabled = False
            dtvEditData.Items("dtvcbxDataCategory").SetFocus()
        End If

    End Sub


#End Region

#Region " Daten löschen "


    ''' <summary>
    ''' Opens the delete dialog over the list. The list and the first two main-menu items stay
    ''' disabled until MaskDeleteCatAway, and the combo offers every other category, sorted by name,
    ''' as the target for the move button.
    ''' </summary>
    Private Sub MaskDeleteCatShow(ByVal CatID As String)

        Dim dview As DataView

        sipMain.Enabled = False
        ' Alle ausser die Mask deaktivieren
        ladvDetails.Enabled = False
        ' Menu items are addressed by position, so reordering mnuMain changes which entries get
        ' locked.
        mnuMain.MenuItems.Item(0).Enabled = False
        mnuMain.MenuItems.Item(1).Enabled = False

        strDeleteCatID = CatID

        ' dtvcbxDeleteCat auffüllen
        dview = New DataView
        With dview
            .Table = GetCategories()
            ' The filter leaves out only the category being deleted. For ID abc it reads Not ID =
            ' 'abc', and the combo is bound to this view rather than to the table.
            .RowFilter = "Not ID = '" & CatID & "'"
            .Sort = "Name ASC"
        End With

        With CType(dtvDeleteCategory.Items("dtvcbxDeleteCat"), Resco.Controls.ItemComboBox)
            .Clear()
            .DisplayMember = "Name"
            .ValueMember = "ID"
            .DataSource = dview
            .SelectedIndex = 0
        End With

        ' With no other category, the move button is greyed and disabled together with the combo,
        ' leaving the delete-all and cancel buttons.
        If dview.Count = 0 Then
            dtvDeleteCategory.Items("dtvcmdDeleteMove").TextForeColor = Color.LightGray
            dtvDeleteCategory.Items("dtvcmdDeleteMove").Enabled = False
            dtvDeleteCategory.Items("dtvcbxDeleteCat").Enabled = False
        Else
            dtvDeleteCategory.Items("dtvcmdDeleteMove").TextForeColor = Color.Black
            dtvDeleteCategory.Items("dtvcmdDeleteMove").Enabled = True
            dtvDeleteCategory.Items("dtvcbxDeleteCat").Enabled = True
        End If

        OpenNETCF.Windows.Forms.SystemSounds.Exclamation.Play()
        With dtvDeleteCategory
            .Location = New Point(Me.ClientSize.Width / 2 - .Width / 2, Me.ClientSize.Height / 2 - .Height / 2)
            .Visible = True
            .BringToFront()
        End With

    End Sub

    ''' <summary>
    ''' Hides and parks the dialog and re-enables exactly what MaskDeleteCatShow disabled; the input
    ''' panel is left as it is.
    ''' </summary>
    Private Sub MaskDeleteCatAway()

        ' Lösch-Cat verstecken und parken
        With dtvDeleteCategory
            .Visible = False
            .Location = pntPanelPark
        End With

        ' Alles sichtbare enablen
        mnuMain.MenuItems.Item(0).Enabled = True
        mnuMain.MenuItems.Item(1).Enabled = True
        ladvDetails.Enabled = True

    End Sub

    ''' <summary>
    ''' The move button passes True and the combo's selected ID to DeleteCategory; the delete-all
    ''' button passes False and an empty target. On success the list is rebuilt collapsed and the
    ''' dialog closes; on failure it stays open.
    ''' </summary>
    Private Sub dtvDeleteCategory_ItemClick(ByVal sender As Object, ByVal e As Resco.Controls.ItemEventArgs) Handles dtvDeleteCategory.ItemClick

        Dim strButtonName As String

        strButtonName = e.item.Name

        Select Case strButtonName
            Case "dtvcmdDeleteMove"
                Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                If DeleteCategory(strDeleteCatID, True, dtvDeleteCategory.Items("dtvcbxDeleteCat").Value) Then
                    ReadXML()
                    strDeleteCatID = ""
                    MaskDeleteCatAway()
                    Cursor.Current = System.Windows.Forms.Cursors.Default
                Else
                    Cursor.Current = System.Windows.Forms.Cursors.Default
                    MessageBox.Show("The category could not be deleted!!", "myCodes", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                End If
            Case "dtvcmdDeleteAll"
                Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                If DeleteCategory(strDeleteCatID, False, "") Then
                    ReadXML()
                    strDeleteCatID = ""
                    MaskDeleteCatAway()
                    Cursor.Current = System.Windows.Forms.Cursors.Default
                Else
                    Cursor.Current = System.Windows.Forms.Cursors.Default
                    MessageBox.Show("The category could not be deleted!", "myCodes", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                End If
            Case "dtvcmdDeleteCancel"
                MaskDeleteCatAway()
        End Select

    End Sub

#End Region

End Class
