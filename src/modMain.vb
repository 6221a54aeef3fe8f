' Keeps a password-protected store of records grouped into categories. The store is held decrypted
' in dsetData and saved as an XML file whose text columns are encrypted. At startup the list of
' storage folders is filled; IsFirstRun then finds an existing file, or FirstRun builds and saves
' a seeded set. LogIn checks and keeps the password, and LoadXML reads and decrypts the file.
' Every add, edit or delete changes dsetData, commits it with AcceptChanges and rewrites the whole
' file through EncryptDataSet.
Imports OpenNETCF
Module modMain
    Public frmMain As New frmMain
    Private clsUtil As clsUtility
    Private clsCrypto As clsCrypto

    ''' <summary>
    ''' Full path of the data file, set by IsFirstRun when a file is found or by FirstRun when one
    ''' is created; every read and write uses it.
    ''' </summary>
    Private DataPath As String
    Private Const FileName As String = "myCodes.myc"

    Private boolFirstRun As Boolean = False

    ''' <summary>
    ''' Decrypted working set: table 0 holds records (ID, Category, Name, Description, Value), table
    ''' 1 holds categories (ID, Name, Description, Deletable).
    ''' </summary>
    Public dsetData As DataSet
    ''' <summary>
    ''' Encrypted staging set, used only during a file read or write and set to Nothing afterwards.
    ''' </summary>
    Private dsetDataExtern As DataSet
    ''' <summary>
    ''' Password of the open session, set by FirstRun, LogIn or ChangePassword and used by every
    ''' save.
    ''' </summary>
    Private strPassword As String

    ''' <summary>
    ''' Candidate folders for the data file; the PathID passed to FirstRun is an index into this
    ''' array.
    ''' </summary>
    Public strarrStorageSpaces() As String

    Public Sub Main()
        Cursor.Current = Cursors.WaitCursor

        ' Filled before the form runs because IsFirstRun and FirstRun both read this array.
        strarrStorageSpaces = FindStorageSpace()

        Application.Run(frmMain)
    End Sub

    Public Function IsFirstRun() As Boolean
        ' Folders are checked in array order, so when several hold the file the first one wins and
        ' becomes DataPath.
        For Each strSpace As String In strarrStorageSpaces
            If IO.File.Exists(strSpace & "\" & FileName) Then
                DataPath = strSpace & "\" & FileName
                Return False
            End If
        Next
        Return True
    End Function

    Public Function FirstRun(ByVal PathID As Integer, ByVal Password As String, ByVal PasswordRep As String) As Boolean
        Dim drow As DataRow
        ' The password and its repetition must match exactly; a mismatch returns False with
        ' nothing changed.
        If Password = PasswordRep Then
            strPassword = Password
            ' A negative PathID returns False without creating a file, although strPassword has
            ' already been set.
            If PathID >= 0 Then
                DataPath = strarrStorageSpaces(PathID) & "\" & FileName
                ' Start init: Create new DataTable
                dsetData = New DataSet("myCodes")
                With dsetData
                    .Tables.Add("tblContent")
                    ' Columns added by name only are String columns, so values like Deletable are
                    ' stored and compared as text.
                    .Tables(0).Columns.Add("ID")
                    .Tables(0).Columns.Add("Category")
                    .Tables(0).Columns.Add("Name")
                    .Tables(0).Columns.Add("Description")
                    .Tables(0).Columns.Add("Value")

                    .Tables.Add("tblCategory")
                    .Tables(1).Columns.Add("ID")
                    .Tables(1).Columns.Add("Name")
                    .Tables(1).Columns.Add("Description")
                    .Tables(1).Columns.Add("Deletable")

                    .AcceptChanges()
                End With

                ' Each table first gets a DUMMY row with ID "000". GetCategories hides category
                ' "000", the dummy record belongs to category "000", and LogIn test-decrypts the
                ' first category row to check the password.
                Dim drowCat As DataRow = dsetData.Tables(1).NewRow
                With drowCat
                    .Item(0) = "000"
                    .Item(1) = "DUMMY"
                    .Item(2) = "DUMMY"
                    ' Deletable "0" makes DeleteCategory refuse this row, so it stays the first
                    ' category row in the file for LogIn.
                    .Item(3) = "0"
                End With
                dsetData.Tables(1).Rows.Add(drowCat)
                drowCat = dsetData.Tables(1).NewRow
                With drowCat
                    .Item(0) = GetNewGUID()
                    .Item(1) = "Your first category"
                    .Item(2) = "You can put your new records into this category and rename it - or simply delete it and start with your own categories."
                    .Item(3) = "1"
                End With
                dsetData.Tables(1).Rows.Add(drowCat)
                dsetData.AcceptChanges()

                drow = dsetData.Tables(0).NewRow
                With drow
                    .Item(0) = "000"
                    .Item(1) = "000"
                    .Item(2) = "DUMMY"
                    .Item(3) = "DUMMY"
                    .Item(4) = "DUMMY"
                End With
                dsetData.Tables(0).Rows.Add(drow)
                drow = dsetData.Tables(0).NewRow
                With drow
                    .Item(0) = GetNewGUID()
                    ' drowCat now refers to the second category row, so the sample record is filed
                    ' under the real first category rather than the dummy.
                    .Item(1) = drowCat.Item(0)
                    .Item(2) = "Your first record"
                    .Item(3) = "This is a sample record. You can edit or delete it."
                    .Item(4) = "Welcome to myCodes lite!"
                End With
                dsetData.Tables(0).Rows.Add(drow)
                dsetData.AcceptChanges()
                ' End init

                If EncryptDataSet(DataPath, strPassword) Then
                    ' Success
                    dsetData = Nothing
                    ' dsetData was cleared after the save, so LoadXML must run before any data
                    ' function is used.
                    Return True
                Else
                    ' Failured
                    Return False
                End If
            Else
                Return False
            End If
        Else
            ' Password is incorrect, try again
            Return False
        End If
    End Function

    Public Sub LoadXML()
        Cursor.Current = Cursors.WaitCursor
        ' This empty set is replaced at once by DecryptDataSet, which clones the file's schema
        ' into dsetData.
        dsetData = New DataSet("myCodesIntern")
        ' Exceptions from reading or decrypting are not caught here and reach the caller.
        DecryptDataSet(DataPath, strPassword)
        Cursor.Current = Cursors.Default
    End Sub


    Public Function GetCategories() As DataTable
        Dim dview As New DataView
        Dim drow As DataRow
        Dim intRowCount As Integer
        With dview
            .Table = dsetData.Tables(1)
            ' Sorting happens in the view; rows are then copied in that order into a schema-only
            ' Clone, so callers get a detached table and edits to it never reach dsetData.
            .Sort = "Name ASC"
            .RowStateFilter = DataViewRowState.CurrentRows
        End With
        GetCategories = dsetData.Tables(1).Clone
        For intRowCount = 0 To dview.Count - 1
            drow = dview.Item(intRowCount).Row
            ' Skips the "000" dummy category. Example: rows Work, DUMMY, Home come back as Home,
            ' Work.
            If Not drow.Item(0) = "000" Then GetCategories.Rows.Add(drow.ItemArray)
        Next
    End Function

    Public Function GetDataForCategory(ByVal CatID As String) As DataTable
        Dim dview As New DataView
        Dim drow As DataRow
        Dim intRowCount As Integer
        With dview
            .Table = dsetData.Tables(0)
            ' Records of other categories are left out, including the dummy record of category
            ' "000" unless CatID is "000".
            .RowFilter = "Category = '" & CatID & "'"
            .Sort = "Name ASC"
            .RowStateFilter = DataViewRowState.CurrentRows
        End With
        GetDataForCategory = dsetData.Tables(0).Clone
        For intRowCount = 0 To dview.Count - 1
            drow = dview.Item(intRowCount).Row
            GetDataForCategory.Rows.Add(drow.ItemArray)
        Next
    End Function

    Public Function NewEntry(ByVal CatID As String, ByVal Name As String, ByVal Description As String, ByVal Value As String) As Boolean
        ' The new record gets a fresh GUID string as its ID and is listed only under the CatID
        ' given.
        Dim drow = dsetData.Tables(0).NewRow
        With drow
            .Item(0) = GetNewGUID()
            .Item(1) = CatID
            .Item(2) = Name
            .Item(3) = Description
            .Item(4) = Value
        End With
        dsetData.Tables(0).Rows.Add(drow)
        ' AcceptChanges commits in memory before the save, so if the file write fails, False is
        ' returned but the change stays in dsetData.
        dsetData.AcceptChanges()
        If EncryptDataSet(DataPath, strPassword) Then Return True Else Return False
    End Function

    Public Function EditEntry(ByVal ID As String, ByVal CatID As String, ByVal Name As String, ByVal Description As String, ByVal Value As String) As Boolean
        ' The ID must exist: an empty Select result makes drow(0) throw IndexOutOfRangeException.
        ' Only the first match is changed.
        Dim drow() As DataRow = dsetData.Tables(0).Select("ID = '" & ID & "'")
        With drow(0)
            .Item(1) = CatID
            .Item(2) = Name
            .Item(3) = Description
            .Item(4) = Value
        End With
        dsetData.AcceptChanges()
        If EncryptDataSet(DataPath, strPassword) Then Return True Else Return False
    End Function

    Public Function DeleteEntry(ByVal ID As String) As Boolean
        Dim drow() As DataRow = dsetData.Tables(0).Select("ID = '" & ID & "'")
        ' Delete only marks the row; the AcceptChanges that follows removes it from the table
        ' before saving.
        drow(0).Delete()
        dsetData.AcceptChanges()
        If EncryptDataSet(DataPath, strPassword) Then Return True Else Return False
    End Function


    Public Function NewCategory(ByVal Name As String, ByVal Description As String) As Boolean
        Dim drow = dsetData.Tables(1).NewRow
        With drow
            .Item(0) = GetNewGUID()
            .Item(1) = Name
            .Item(2) = Description
            ' Integer 1 is stored as the text "1" in the String column, which marks the category
            ' as deletable.
            .Item(3) = 1
        End With
        dsetData.Tables(1).Rows.Add(drow)
        dsetData.AcceptChanges()
        If EncryptDataSet(DataPath, strPassword) Then Return True Else Return False
    End Function

    Public Function EditCategory(ByVal ID As String, ByVal Name As String, ByVal Description As String) As Boolean
        Dim drow() As DataRow = dsetData.Tables(1).Select("ID = '" & ID & "'")
        With drow(0)
            .Item(1) = Name
            .Item(2) = Description
        End With
        dsetData.AcceptChanges()
        If EncryptDataSet(DataPath, strPassword) Then Return True Else Return False
    End Function

    Public Function DeleteCategory(ByVal ID As String, ByVal Move As Boolean, Optional ByVal MoveTo As String = "") As Boolean
        Dim drowarrDataRows() As DataRow, drowarrCategoryRows() As DataRow
        Dim intCounter, intMaximum As Integer
        ' Moving needs a target, so Move with an empty MoveTo returns False before anything is
        ' looked up.
        If Move And MoveTo = "" Then Return False
        drowarrCategoryRows = dsetData.Tables(1).Select("ID = '" & ID & "'")
        drowarrDataRows = dsetData.Tables(0).Select("Category = '" & ID & "'")
        ' The DUMMY row seeded by FirstRun has Deletable "0" and is refused here. A missing ID
        ' makes drowarrCategoryRows(0) throw.
        If drowarrCategoryRows(0).Item(3) = "0" Then Return False
        ' Example: a category with 3 records and Move False marks the 3 record rows and the
        ' category row deleted; one AcceptChanges removes all 4, and one file write follows. With
        ' Move True the 3 records get MoveTo as their Category instead.
        If Move = True Then     ' Move to the specified category
            intMaximum = drowarrDataRows.Length - 1
            For intCounter = 0 To intMaximum
                drowarrDataRows(intCounter).Item(1) = MoveTo
            Next
        Else                    ' Delete all data rows
            intMaximum = drowarrDataRows.Length - 1
            For intCounter = 0 To intMaximum
                drowarrDataRows(intCounter).Delete()
            Next
        End If
        drowarrCategoryRows(0).Delete()
        dsetData.AcceptChanges()
        If EncryptDataSet(DataPath, strPassword) Then Return True Else Return False
    End Function

    Public Function EncryptDataSet(ByVal Path As String, ByVal Password As String) As Boolean
        ' The function creates an encrypted data set

        Dim drowRow As DataRow

        ' Create a new data set for encryption
        dsetDataExtern = New DataSet("myCodes")
        ' Clone copies only the schema, so the staging set gets the same two tables with no rows.
        dsetDataExtern = dsetData.Clone

        ' Encrypt the entries and put them to the new data set
        For Each drowRow In dsetData.Tables(0).Rows
            ' EncryptDataRow returns a detached row with the text columns encrypted; only its
            ' values are added here, so dsetData itself is unchanged.
            dsetDataExtern.Tables(0).Rows.Add(EncryptDataRow(drowRow, DRowType.DATA, Password).ItemArray)
        Next
        For Each drowRow In dsetData.Tables(1).Rows
            dsetDataExtern.Tables(1).Rows.Add(EncryptDataRow(drowRow, DRowType.CAT, Password).ItemArray)
        Next

        ' The set is ready - ready to write to disk
        dsetDataExtern.AcceptChanges()
        Try
            ' Any write error becomes a False result; on success the file holds the current
            ' contents.
            dsetDataExtern.WriteXml(Path)
            dsetDataExtern = Nothing
        Catch ex As Exception
            dsetDataExtern = Nothing
            Return False
        End Try

        Return True
    End Function

    Private Function DecryptDataSet(ByVal Path As String, ByVal Password As String) As Boolean
        ' The function creates a decrypted data set

        Dim drowRow As DataRow

        ' Open the XML file an load it to the middle data set
        dsetDataExtern = New DataSet("myCodes")
        ' ReadXml is not guarded, so a missing or unreadable file throws to the caller, as do
        ' decryption errors below; ChangePassword relies on that.
        dsetDataExtern.ReadXml(Path)

        ' Create a new table to put decrypted entries into
        dsetData = dsetDataExtern.Clone

        ' Decrypt the entries and put them to the new data set
        For Each drowRow In dsetDataExtern.Tables(0).Rows
            dsetData.Tables(0).Rows.Add(DecryptDataRow(drowRow, DRowType.DATA, Password).ItemArray)
        Next
        For Each drowRow In dsetDataExtern.Tables(1).Rows
            dsetData.Tables(1).Rows.Add(DecryptDataRow(drowRow, DRowType.CAT, Password).ItemArray)
        Next

        dsetData.AcceptChanges()
        dsetDataExtern = Nothing
        ' Returns True whenever it returns at all; failures arrive as exceptions.
        Return True
    End Function

    ''' <summary>
    ''' Selects which table a row belongs to, and so which columns are encrypted.
    ''' </summary>
    Public Enum DRowType
        CAT
        DATA
    End Enum
    ''' <summary>
    ''' Category rows encrypt Name and Description; record rows encrypt Name, Description and Value.
    ''' ID, the Category link and Deletable stay plain, so ID and Category filters and the "000" and
    ''' Deletable checks still work on stored values. Cipher bytes are turned into text through
    ''' Encoding.Default so they fit a String column in the XML.
    ''' </summary>
    Public Function EncryptDataRow(ByVal drow As DataRow, ByVal Type As DRowType, ByVal Password As String) As DataRow
        Dim drowCRow As DataRow
        Dim ReturnValue As Byte()

        Select Case Type
            Case DRowType.CAT
                ' NewRow is never added to the table; it only serves as a holder with the right
                ' columns.
                drowCRow = dsetData.Tables(1).NewRow
                drowCRow.ItemArray = drow.ItemArray
                With drowCRow
                    ReturnValue = clsCrypto.Encrypt(Password, System.Text.Encoding.Default.GetBytes(CStr(.Item(1))))
                    .Item(1) = System.Text.Encoding.Default.GetString(ReturnValue, 0, ReturnValue.Length)
                    ReturnValue = clsCrypto.Encrypt(Password, System.Text.Encoding.Default.GetBytes(CStr(.Item(2))))
                    .Item(2) = System.Text.Encoding.Default.GetString(ReturnValue, 0, ReturnValue.Length)
                End With
            Case DRowType.DATA
                drowCRow = dsetData.Tables(0).NewRow
                drowCRow.ItemArray = drow.ItemArray
                With drowCRow
                    ReturnValue = clsCrypto.Encrypt(Password, System.Text.Encoding.Default.GetBytes(CStr(.Item(2))))
                    .Item(2) = System.Text.Encoding.Default.GetString(ReturnValue, 0, ReturnValue.Length)
                    ReturnValue = clsCrypto.Encrypt(Password, System.Text.Encoding.Default.GetBytes(CStr(.Item(3))))
                    .Item(3) = System.Text.Encoding.Default.GetString(ReturnValue, 0, ReturnValue.Length)
                    ReturnValue = clsCrypto.Encrypt(Password, System.Text.Encoding.Default.GetBytes(CStr(.Item(4))))
                    .Item(4) = System.Text.Encoding.Default.GetString(ReturnValue, 0, ReturnValue.Length)
                End With
        End Select
        Return drowCRow
    End Function

    ''' <summary>
    ''' Mirror of EncryptDataRow: the same columns go back through Encoding.Default to bytes, are
    ''' decrypted and turned into text again.
    ''' </summary>
    Public Function DecryptDataRow(ByVal drow As DataRow, ByVal Type As DRowType, ByVal Password As String) As DataRow
        Dim drowCRow As DataRow
        Dim ReturnValue As Byte()

        Select Case Type
            Case DRowType.CAT
                ' Uses dsetData's current table, which DecryptDataSet has just set to the file's
                ' schema.
                drowCRow = dsetData.Tables(1).NewRow
                drowCRow.ItemArray = drow.ItemArray
                With drowCRow
                    ReturnValue = clsCrypto.Decrypt(Password, System.Text.Encoding.Default.GetBytes(CStr(.Item(1))))
                    .Item(1) = System.Text.Encoding.Default.GetString(ReturnValue, 0, ReturnValue.Length)
                    ReturnValue = clsCrypto.Decrypt(Password, System.Text.Encoding.Default.GetBytes(CStr(.Item(2))))
                    .Item(2) = System.Text.Encoding.Default.GetString(ReturnValue, 0, ReturnValue.Length)
                End With
            Case DRowType.DATA
                drowCRow = dsetData.Tables(0).NewRow
                drowCRow.ItemArray = drow.ItemArray
                With drowCRow
                    ReturnValue = clsCrypto.Decrypt(Password, System.Text.Encoding.Default.GetBytes(CStr(.Item(2))))
                    .Item(2) = System.Text.Encoding.Default.GetString(ReturnValue, 0, ReturnValue.Length)
                    ReturnValue = clsCrypto.Decrypt(Password, System.Text.Encoding.Default.GetBytes(CStr(.Item(3))))
                    .Item(3) = System.Text.Encoding.Default.GetString(ReturnValue, 0, ReturnValue.Length)
                    ReturnValue = clsCrypto.Decrypt(Password, System.Text.Encoding.Default.GetBytes(CStr(.Item(4))))
                    .Item(4) = System.Text.Encoding.Default.GetString(ReturnValue, 0, ReturnValue.Length)
                End With
        End Select
        Return drowCRow
    End Function

    ' Try to log in, maybe extern method
    Public Function LogIn(ByVal Password As String) As Boolean
        Dim dsetIntern As New DataSet

        ' The file is read outside the Try, so a missing file throws rather than returning False.
        dsetIntern.ReadXml(DataPath)

        Try
            ' Test-decrypts the Name of the first category row, which FirstRun writes as the DUMMY
            ' row; the password counts as right when clsCrypto.Decrypt does not throw, and the
            ' result is never compared.
            Dim Value() As Byte = System.Text.Encoding.Default.GetBytes(CType(dsetIntern.Tables(1).Rows(0).Item(1), String).ToCharArray)
            clsCrypto.Decrypt(Password, Value)
            dsetIntern = Nothing
        Catch ex As Exception
            dsetIntern = Nothing
            Return False
        End Try
        ' Only a passing check stores the password for later loads and saves.
        strPassword = Password
        Return True
    End Function

    ' To change the Master Password - maybe extern method
    Public Function ChangePassword(ByVal OldPass As String, ByVal NewPass As String) As Boolean
        ' Keeps a reference to the open set so the Catch can restore it.
        Dim dsetDataPrev As DataSet = dsetData

        Try
            ' Decrypts the file with the old password, which replaces dsetData, then rewrites it
            ' with the new one; strPassword changes only after the write succeeds.
            DecryptDataSet(DataPath, OldPass)
            If Not EncryptDataSet(DataPath, NewPass) Then Return False
            strPassword = NewPass
        Catch ex As Exception
            ' Error when De/Encrypting -> Password wrong or data corrupt. DecryptDataSet has already
            ' replaced dsetData with a partly filled set, so the open vault is put back.
            dsetData = dsetDataPrev
            Return False
        End Try
        Return True
    End Function

    Public Function GetNewGUID() As String
        Dim GUID As GuidEx = New GuidEx
        GUID = GuidEx.NewGuid
        ' Returns the text form of a new OpenNETCF GuidEx, used as the ID of every new record and
        ' category except the "000" dummies.
        GetNewGUID = GUID.ToString
    End Function

    ' Helper function for getting the actual storage path
    Public Function FindStorageSpace() As String()
        Dim dirtest As New System.IO.DirectoryInfo("\")

        Dim arrlValidPaths As New ArrayList
        ' My Documents is always index 0, so it is the first folder IsFirstRun checks.
        arrlValidPaths.Add("\My Documents")

        Dim attr As System.IO.FileAttributes = System.IO.FileAttributes.Temporary Or System.IO.FileAttributes.Directory

        For Each fso As System.IO.FileSystemInfo In dirtest.GetFileSystemInfos
            ' Keeps a root entry only if both the Temporary and Directory flags are set; other
            ' attributes may be present too.
            If (fso.Attributes And attr) = attr Then
                arrlValidPaths.Add(fso.FullName)
            End If
        Next

        ' Copies the ArrayList into a String array of the same size. Example: with one matching
        ' root folder \Card the result is {"\My Documents", "\Card"}, and PathID 1 selects \Card.
        Dim intCount As Integer = arrlValidPaths.Count - 1
        Dim strValidPaths(intCount) As String
        For intCounteri As Integer = 0 To intCount
            strValidPaths(intCounteri) = CStr(arrlValidPaths.Item(intCounteri))
        Next
        Return strValidPaths
    End Function

End Module
