' Edits two mapping lists and a small settings file. The call-mapping grid pairs a stock code with
' a type and a code or description, and the scheme grid holds one row per scheme code. Load builds
' three in-memory DataTables, connects through FrmObteTra, fills the stock-code drop-downs, reads
' PACFG.CII for the heading-line count and default folder, then reads the two XML files in that
' folder into the tables and copies the tables into the grids. StrWhereAt stays "Load" while the
' grids are filled, so the cell handlers that look up descriptions and add scheme rows stay idle.
' Saving validates the form, writes PACFG.CII, rewrites both XML files from the grid contents, and
' has FrmObteTra reload its own copy.
Imports System.IO
Imports System.Xml

Public Class frmJalmeTor
    ''' <summary>
    ''' Late-bound objects. oWS is copied from FrmObteTra.oWS in the Load handler once the
    ''' connection succeeds, and each StockRecord is created from it. oStockRecord holds whichever
    ''' record object SubBuildProducts or the CellEnter handler created last.
    ''' </summary>
    Public oStockRecord, oWS, oSDO As Object
    ''' <summary>
    ''' Set to "Load" in fLoadUpJalmeTor and fsetupJalmeTor, and cleared at the end of fsetupJalmeTor.
    ''' </summary>
    Public StrWhereAt As String = "" 'signpost if loading up (so Not to overwrite existing info)
    ''' <summary>
    ''' Two string columns, StockCode and Description, filled by SubBuildProducts from non-deleted
    ''' stock records. Only column 0 is read back, to fill the stock-code drop-downs in both grids.
    ''' </summary>
    Public dtProducts As DataTable
    ''' <summary>
    ''' Scratch holder, reused for each column as it is built in the Load handler.
    ''' </summary>
    Public colProducts As DataColumn
    ''' <summary>
    ''' Scratch holder for the row currently being added in SubBuildProducts.
    ''' </summary>
    Public rowProducts As DataRow
    ''' <summary>
    ''' Five string columns whose positions 0 to 4 match the cells of DataGridViewSagenCallMapping
    ''' and the child order of each tblProductNcall element. Those positions must stay in step,
    ''' because loading and copying address them by index.
    ''' </summary>
    Public dtnCallMapping As DataTable
    Public colnCallMapping As DataColumn
    Public rownCallMapping As DataRow

    ''' <summary>
    ''' Four string columns matching cells 0 to 3 of DataGridViewSchemeSageMapping. Rows come from
    ''' nSchemeSageMapping.xml or are appended by the CellValidated handler.
    ''' </summary>
    Public dtSchemeSageMapping As DataTable
    Public colSchemeSageMapping As DataColumn
    Public rowSchemeSageMapping As DataRow

    Private Sub DataGridView2_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridViewSchemeSageMapping.CellContentClick

    End Sub

    ''' <summary>
    ''' Closes without writing anything; grid and settings edits are lost.
    ''' </summary>
    Private Sub BtnTFCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPACancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Lets the user pick a settings file from the config folder beside the executable and passes
    ''' its path to fLoadfields. Only the two settings text boxes are reloaded; the mapping grids
    ''' are not read again here.
    ''' </summary>
    Private Sub BtnRestoreFromFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnRestoreFromFile.Click
        'Prompt for file
        If MsgBox("This will clear your current list.  Continue?", MsgBoxStyle.YesNo, "Load mapping") = MsgBoxResult.No Then
            Exit Sub
        End If
        Dim strpathin, instring As String
        Dim sr As System.IO.StreamReader
        strpathin = ""
        strpathin = System.IO.Path.GetDirectoryName(Application.ExecutablePath)
        ' Seeds the file-name box with the wildcard so the dialog opens filtered to settings
        ' files.
        FrmObteTra.OpenImportFile.FileName = "*.FSTR"
        FrmObteTra.OpenImportFile.Title = "Please Select a File"
        FrmObteTra.OpenImportFile.InitialDirectory = strpathin & "\config\"
        FrmObteTra.OpenImportFile.Filter = "Settings files (*.FSTR)|*.FSTR|Criteria files (*.MAP)|*.MAP"
        If FrmObteTra.OpenImportFile.ShowDialog = DialogResult.OK Then
            strpathin = FrmObteTra.OpenImportFile.FileName.ToString

            fLoadfields(strpathin)
        End If
    End Sub
    ''' <summary>
    ''' Reads the first line into the heading-lines box and the second into the default-location
    ''' box, the same order fStoreTofile writes them. Any further lines are ignored. Example: a file
    ''' holding "2" and then a folder that no longer exists leaves the box showing the user's
    ''' desktop path.
    ''' </summary>
    Public Sub fLoadfields(ByVal Strpathin)

        Dim FILE_NAME As String = Strpathin

        Dim sr As System.IO.StreamReader
        ' Strpathin is untyped, so this is a late-bound comparison; an empty path is rejected
        ' before any file is opened.
        If FILE_NAME = "" Then
            MsgBox("Must supply a valid path", MsgBoxStyle.OkOnly, "Load mappings")
            Exit Sub
        End If
        ' A missing or locked file throws here, and this method has no handler, so the exception
        ' goes to the caller.
        sr = New System.IO.StreamReader(FILE_NAME)
        'Heading
        Me.TxtNoOfHeadingLines.Text = sr.ReadLine
        Me.TxtDefaultLocation.Text = sr.ReadLine
        'check this directory exists
        If System.IO.Directory.Exists(Me.TxtDefaultLocation.Text) = True Then
        Else
            Me.TxtDefaultLocation.Text = My.Computer.FileSystem.SpecialDirectories.Desktop
        End If
        sr.Close()
        sr = Nothing
    End Sub

    ''' <summary>
    ''' Saves the two settings fields under a user-chosen name. The validation result "Found
    ''' Criteria" is treated like success.
    ''' </summary>
    Private Sub BtnStoreToFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnStoreToFile.Click
        Dim strerror, instring As String
        strerror = ""
        strerror = fValidateJalmeTorFields(strerror)
        If strerror <> "" And strerror <> "Found Criteria" Then
            MsgBox(strerror, MsgBoxStyle.OkOnly, "Validate before saving")
            Exit Sub

        End If

        instring = InputBox("Enter a name for this direct debit file structure")
        ' InputBox returns an empty string on Cancel, and VB compares a string equal to Nothing
        ' when it is empty, so both Cancel and an empty entry leave here silently. Whitespace-only
        ' input gets past this check and is caught by the Trim test below.
        If instring = Nothing Then
            Exit Sub
        End If
        If Trim(instring) = "" Then
            MsgBox("Must enter a name for the settings", MsgBoxStyle.OkOnly, "Jalmetor")
        Else
            'did they enter a different filename?
            Dim Strpathout As String = ""
            ' Example: entering " Weekly " gives the executable's folder followed by
            ' \config\Weekly.FSTR.
            Strpathout = System.IO.Path.GetDirectoryName(Application.ExecutablePath) & "\config\" & Trim(instring) & ".FSTR"

            If FrmObteTra.FileExists(Strpathout) = True Then
                If MsgBox("A file with that name already exists - Overwrite file?", MsgBoxStyle.YesNo, "Save Critiera") = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If

            fStoreTofile(instring, Strpathout)

        End If
    End Sub
    ''' <summary>
    ''' Writes the heading-line count and then the default location, one per line, matching the
    ''' order fLoadfields reads. On any error it closes the writer through FrmObteTra.CloseWriter
    ''' and shows a message, and callers carry on either way because nothing is returned.
    ''' </summary>
    Private Function fStoreTofile(ByVal FilenameIn As String, ByVal FullPathIn As String)
        Dim sFilename As String = FilenameIn
        'dialog returns full path to file
        Dim strPathout As String = FullPathIn
        Dim strMsg As String
        Dim swex As System.IO.StreamWriter = Nothing

        Try
            ' The StreamWriter creates the file or truncates an existing one, so older content is
            ' replaced.
            swex = New System.IO.StreamWriter(strPathout)
            'headings
            Dim instring As String
            instring = ""
            instring = ""
            If IsDBNull(Me.TxtNoOfHeadingLines.Text) = False Then
                instring = Me.TxtNoOfHeadingLines.Text
            End If
            swex.WriteLine(instring)

            instring = ""

            If IsDBNull(Me.TxtDefaultLocation.Text) = False Then
                instring = Me.TxtDefaultLocation.Text
            End If
            swex.WriteLine(instring)


            swex.Close()
        Catch ex As Exception
            FrmObteTra.CloseWriter(swex)
            strMsg = ""
            strMsg = ex.Message
            MsgBox("Unable to update settings " & strPathout, MsgBoxStyle.OkOnly, "Update settings")
        End Try
    End Function
    ''' <summary>
    ''' Returns an empty string when the form passes, otherwise the first failing message. The
    ''' heading-line count must be present and numeric, and exactly one call-mapping row must have
    ''' "Calls Patched" in column 3. Any runtime error in between jumps to errorhand and its
    ''' description becomes the result.
    ''' </summary>
    Private Function fValidateJalmeTorFields(ByVal strerror)
        Dim errstr(500) As String
        On Error GoTo errorhand
        Dim x As Integer
        For x = 1 To 500
            errstr(x) = 0
        Next

        strerror = ""
        If IsDBNull(Me.TxtNoOfHeadingLines.Text) = True Then
            strerror = "Must specify number of heading lines"
            Return strerror
        End If
        If Me.TxtNoOfHeadingLines.Text = "" Then
            strerror = "No of heading lines must be numeric"
            Return strerror
        End If
        If IsNumeric(Me.TxtNoOfHeadingLines.Text) = False Then
            strerror = "No of heading lines must be numeric"
            Return strerror
        End If

        For x = 1 To 500
            If errstr(x) > 1 Then
                strerror = CStr(x) & " has been assigned to more than one field"
                Return strerror
            End If
        Next
        'Check Calls patched have been assigned once
        Dim intPatchedIndex As Integer
        intPatchedIndex = 0
        ' The count runs over every grid row, including the blank new row, whose empty column 3
        ' never matches. Example: two rows typed "Calls Patched" give a count of 2 and the "more
        ' than once" message; none gives the "must be selected" message.
        For k As Integer = 0 To Me.DataGridViewSagenCallMapping.Rows.Count - 1
            If Me.DataGridViewSagenCallMapping.Rows(k).Cells(3).Value = "Calls Patched" Then
                intPatchedIndex = intPatchedIndex + 1
            End If
        Next
        If intPatchedIndex > 1 Then
            strerror = "Calls patched has been assigned more than once"
            Return strerror
        End If
        If intPatchedIndex = 0 Then
            strerror = "Calls patched nust be selected"
            Return strerror

        End If
        Return strerror

' Reached through On Error, for example when a cell value cannot be compared as a string; the
' error text is returned as the validation message.
errorhand:
        strerror = Err.Description
        Return strerror
    End Function

    ''' <summary>
    ''' The order matters. The tables must exist before SubBuildProducts and fLoadUpJalmeTor use
    ''' them, fLoadfields must set the default folder before fLoadUpJalmeTor reads it, and
    ''' fsetupJalmeTor copies the tables only after they are filled.
    ''' </summary>
    Private Sub frmJalmeTor_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Load combo boxes from sage connection
        'populate boxes with sahe option codes lists
        'Load criteria from PACFG.CII
        Dim strpath As String = ""

        dtProducts = New DataTable
        colProducts = New DataColumn()
        With colProducts
            .Caption = "StockCode"
            .ColumnName = "StockCode"
            .DataType = System.Type.GetType("System.String")
        End With
        dtProducts.Columns.Add(colProducts)
        colProducts.Dispose()
        colProducts = Nothing
        colProducts = New DataColumn()
        With colProducts
            .Caption = "Description"
            .ColumnName = "Description"
            .DataType = System.Type.GetType("System.String")
        End With
        dtProducts.Columns.Add(colProducts)
        colProducts.Dispose()

        'Call mapping table
        dtnCallMapping = New DataTable
        colnCallMapping = New DataColumn()
        With colnCallMapping
            .Caption = "AutoCode"
            .ColumnName = "AutoCode"
            .DataType = System.Type.GetType("System.String")
        End With
        dtnCallMapping.Columns.Add(colnCallMapping)
        colnCallMapping.Dispose()
        colnCallMapping = Nothing

        colnCallMapping = New DataColumn()
        With colnCallMapping
            .Caption = "SageProductCode"
            .ColumnName = "SageProductCode"
            .DataType = System.Type.GetType("System.String")
        End With
        dtnCallMapping.Columns.Add(colnCallMapping)
        colnCallMapping.Dispose()
        colnCallMapping = Nothing

        colnCallMapping = New DataColumn()
        With colnCallMapping
            .Caption = "Description"
            .ColumnName = "Description"
            .DataType = System.Type.GetType("System.String")
        End With
        dtnCallMapping.Columns.Add(colnCallMapping)
        colnCallMapping.Dispose()

        colnCallMapping = New DataColumn()
        With colnCallMapping
            .Caption = "nCallType"
            .ColumnName = "nCallType"
            .DataType = System.Type.GetType("System.String")
        End With
        dtnCallMapping.Columns.Add(colnCallMapping)
        colnCallMapping.Dispose()

        colnCallMapping = New DataColumn()
        With colnCallMapping
            .Caption = "nCallCodeOrDescription"
            .ColumnName = "nCallCodeOrDescription"
            .DataType = System.Type.GetType("System.String")
        End With
        dtnCallMapping.Columns.Add(colnCallMapping)
        colnCallMapping.Dispose()

        'Call scheme and Sage Mapping table

        dtSchemeSageMapping = New DataTable
        colSchemeSageMapping = New DataColumn()
        With colSchemeSageMapping
            .Caption = "AutoCode"
            .ColumnName = "AutoCode"
            .DataType = System.Type.GetType("System.String")
        End With
        dtSchemeSageMapping.Columns.Add(colSchemeSageMapping)
        colSchemeSageMapping.Dispose()
        colSchemeSageMapping = Nothing

        colSchemeSageMapping = New DataColumn()
        With colSchemeSageMapping
            .Caption = "Scheme"
            .ColumnName = "Scheme"
            .DataType = System.Type.GetType("System.String")
        End With
        dtSchemeSageMapping.Columns.Add(colSchemeSageMapping)
        colSchemeSageMapping.Dispose()
        colSchemeSageMapping = Nothing


        colSchemeSageMapping = New DataColumn()
        With colSchemeSageMapping
            .Caption = "SchemeSageCode"
            .ColumnName = "SchemeSageCode"
            .DataType = System.Type.GetType("System.String")
        End With
        dtSchemeSageMapping.Columns.Add(colSchemeSageMapping)
        colSchemeSageMapping.Dispose()

        colSchemeSageMapping = New DataColumn()
        With colSchemeSageMapping
            .Caption = "CallsAnsweredCode"
            .ColumnName = "CallsAnsweredCode"
            .DataType = System.Type.GetType("System.String")
        End With
        dtSchemeSageMapping.Columns.Add(colSchemeSageMapping)
        colSchemeSageMapping.Dispose()

        ' Success is read from FrmObteTra.bConnectedToSage. When it is false, no products are
        ' listed and PACFG.CII is not read, but the XML load below still runs with whatever folder
        ' the box already holds.
        FrmObteTra.SubConnectToSage50("JalmeTor")
        If FrmObteTra.bConnectedToSage = True Then
            oWS = FrmObteTra.oWS

            SubBuildProducts()
            strpath = ""
            strpath = System.IO.Path.GetDirectoryName(Application.ExecutablePath) & "\config\PACFG.CII"


            ' PACFG.CII is the same file BtnTFSave writes, so the folder saved last time is
            ' restored before the XML files are read from it.
            If FrmObteTra.FileExists(strpath) Then fLoadfields(strpath)
        End If
        fLoadUpJalmeTor()
        fsetupJalmeTor()

    End Sub
    ''' <summary>
    ''' Rebuilds dtProducts and both stock-code combo columns. The table is cleared first, so
    ''' repeated calls replace rather than append. When not connected, the table is left empty and
    ''' the combo items are not touched.
    ''' </summary>
    Public Sub SubBuildProducts()

        Dim strHoldText As String = ""
        On Error GoTo errorhand
        dtProducts.Clear()
        If FrmObteTra.bConnectedToSage = False Then
            Exit Sub
        End If
        oStockRecord = oWS.createobject("StockRecord")
        ' The count check keeps movefirst from running on an empty record set. The loop then
        ' handles the current record first and stops when movenext returns false after the last
        ' one.
        If oStockRecord.count > 0 Then
            oStockRecord.movefirst
            Do
                ' Only records whose Deleted_flag is 0 are listed, in the order the record set
                ' returns them.
                If oStockRecord.FIELDS.ITEM("Deleted_flag").value = 0 Then

                    rowProducts = dtProducts.NewRow
                    rowProducts(0) = oStockRecord.fields.item("Stock_code").value
                    rowProducts(1) = oStockRecord.fields.item("Description").value
                    dtProducts.Rows.Add(rowProducts)
                End If

            Loop Until Not (oStockRecord.movenext)
        End If
        oStockRecord = Nothing

        With Me.DataGridViewSagenCallMapping
            ' Both grids get the same code list. This is the stock-code column of the call-mapping
            ' grid, and its items are cleared first so codes are not listed twice.
            Dim dgcsageProductCode As DataGridViewComboBoxColumn = Me.SageProductCode
            dgcsageProductCode.Items.Clear()
            For i As Integer = 0 To dtProducts.Rows.Count - 1
                strHoldText = dtProducts.Rows(i).Item(0).ToString()
                dgcsageProductCode.Items.Add(strHoldText)
            Next
            dgcsageProductCode = Nothing
        End With


        'now do call used mapping

        With Me.DataGridViewSchemeSageMapping
            ' The scheme grid's drop-down of codes gets the same list as the call-mapping grid.
            Dim dgcScheme As DataGridViewComboBoxColumn = Me.CallsAnsweredSageCode
            dgcScheme.Items.Clear()
            For i As Integer = 0 To dtProducts.Rows.Count - 1
                strHoldText = dtProducts.Rows(i).Item(0).ToString()
                dgcScheme.Items.Add(strHoldText)
            Next
            dgcScheme = Nothing
        End With

        Exit Sub
' Any failure while reading records shows its description; the table and combos may then be only
' partly filled.
errorhand:
        MsgBox(Err.Description, , "Error building temporary file")

    End Sub
    ''' <summary>
    ''' Reads both mapping XML files from the chosen folder into the tables. StrWhereAt stays "Load"
    ''' until fsetupJalmeTor finishes filling the grids.
    ''' </summary>
    Public Sub fLoadUpJalmeTor()
        ' Clearing both tables first makes a repeat load replace the rows instead of adding to
        ' them.
        StrWhereAt = "Load"
        Dim objdoc, objdoc1 As XmlDataDocument
        objdoc = New XmlDataDocument
        objdoc1 = New XmlDataDocument
        dtnCallMapping.Clear()
        dtSchemeSageMapping.Clear()
        Dim objxmlnode, objxmlnode1 As XmlNodeList
        If FrmObteTra.FolderExists(Trim(Me.TxtDefaultLocation.Text)) Then
            ' With OpenOrCreate, a missing mapping file is created empty. An empty file then fails
            ' to load, and the outer Catch leaves the table empty without a message.
            Dim fsoptions As New FileStream(Trim(Me.TxtDefaultLocation.Text) & "\nCallMapping.xml", FileMode.OpenOrCreate, FileAccess.Read)
            Dim lcntr As Integer
            Try
                objdoc.Load(fsoptions)

                objxmlnode = objdoc.GetElementsByTagName("tblProductNcall")
                For lcntr = 0 To objxmlnode.Count - 1
                    Try
                        ' Children are read by position, not by tag name, in the order
                        ' SubSavetoXML writes them. An element with no children throws here, and
                        ' one with fewer than five throws before the row is added, so in both
                        ' cases the inner Catch skips just that element.
                        objxmlnode(lcntr).ChildNodes.Item(0).InnerText.Trim()
                        rownCallMapping = dtnCallMapping.NewRow
                        rownCallMapping(0) = objxmlnode(lcntr).ChildNodes.Item(0).InnerText.Trim
                        rownCallMapping(1) = objxmlnode(lcntr).ChildNodes.Item(1).InnerText.Trim
                        rownCallMapping(2) = objxmlnode(lcntr).ChildNodes.Item(2).InnerText.Trim
                        rownCallMapping(3) = objxmlnode(lcntr).ChildNodes.Item(3).InnerText.Trim
                        rownCallMapping(4) = objxmlnode(lcntr).ChildNodes.Item(4).InnerText.Trim
                        dtnCallMapping.Rows.Add(rownCallMapping)

                    Catch ex As Exception
                    End Try
                Next lcntr


            Catch ex As Exception

            End Try
            Try
                Me.DataGridViewSagenCallMapping.Refresh()
            Catch ex As Exception

            End Try
            fsoptions.Close()
            fsoptions = Nothing

            ' Same scheme as the first file, with four positional children per tblNcallProduct
            ' element. Unlike the first file, a load failure here is reported to the user.
            Dim fsoptions1 As New FileStream(Trim(Me.TxtDefaultLocation.Text) & "\nSchemeSageMapping.xml", FileMode.OpenOrCreate, FileAccess.Read)
            Try
                objdoc1.Load(fsoptions1)

                objxmlnode1 = objdoc1.GetElementsByTagName("tblNcallProduct")

                For lcntr = 0 To objxmlnode1.Count - 1
                    Try
                        objxmlnode1(lcntr).ChildNodes.Item(0).InnerText.Trim()
                        rowSchemeSageMapping = dtSchemeSageMapping.NewRow
                        rowSchemeSageMapping(0) = objxmlnode1(lcntr).ChildNodes.Item(0).InnerText.Trim
                        rowSchemeSageMapping(1) = objxmlnode1(lcntr).ChildNodes.Item(1).InnerText.Trim
                        rowSchemeSageMapping(2) = objxmlnode1(lcntr).ChildNodes.Item(2).InnerText.Trim
                        rowSchemeSageMapping(3) = objxmlnode1(lcntr).ChildNodes.Item(3).InnerText.Trim
                        dtSchemeSageMapping.Rows.Add(rowSchemeSageMapping)

                    Catch ex As Exception
                    End Try
                Next lcntr
            Catch ex As Exception
                MsgBox(ex.Message & "  Failed to read calls answered settings", MsgBoxStyle.OkCancel, "Load")
            End Try

            Try
                Me.DataGridViewSagenCallMapping.Refresh()
            Catch ex As Exception

            End Try
            fsoptions1.Close()
            fsoptions1 = Nothing
        End If
        objdoc = Nothing
        objxmlnode = Nothing
        objdoc = Nothing
        objxmlnode = Nothing

    End Sub
    ''' <summary>
    ''' Copies each table row into a newly added grid row with the same index, so the grids are
    ''' expected to start empty. Each cell has its own Try, so a value that cannot be set leaves
    ''' only that cell blank. StrWhereAt is "Load" throughout, which keeps the CellEnter and
    ''' CellValidated handlers from looking up descriptions or adding scheme rows.
    ''' </summary>
    Public Sub fsetupJalmeTor()
        'load grid
        Dim strhold As String = ""
        StrWhereAt = "Load"
        If dtnCallMapping.Rows.Count > 0 Then
            For intRows As Integer = 0 To dtnCallMapping.Rows.Count - 1
                Me.DataGridViewSagenCallMapping.Rows.Add()
                Try
                    Me.DataGridViewSagenCallMapping.Rows(intRows).Cells(0).Value = dtnCallMapping.Rows(intRows).Item(0)
                Catch ex As Exception

                End Try
                Try
                    Me.DataGridViewSagenCallMapping.Rows(intRows).Cells(1).Value = dtnCallMapping.Rows(intRows).Item(1)
                Catch ex As Exception

                End Try
                Try
                    Me.DataGridViewSagenCallMapping.Rows(intRows).Cells(2).Value = dtnCallMapping.Rows(intRows).Item(2)
                Catch ex As Exception

                End Try
                Try
                    Me.DataGridViewSagenCallMapping.Rows(intRows).Cells(3).Value = dtnCallMapping.Rows(intRows).Item(3)
                Catch ex As Exception

                End Try
                Try
                    Me.DataGridViewSagenCallMapping.Rows(intRows).Cells(4).Value = dtnCallMapping.Rows(intRows).Item(4)
                Catch ex As Exception

                End Try

            Next intRows

        End If
        If dtSchemeSageMapping.Rows.Count > 0 Then
            For intRows As Integer = 0 To dtSchemeSageMapping.Rows.Count - 1
                Me.DataGridViewSchemeSageMapping.Rows.Add()
                Try
                    Me.DataGridViewSchemeSageMapping.Rows(intRows).Cells(0).Value = dtSchemeSageMapping.Rows(intRows).Item(0)
                Catch ex As Exception

                End Try
                Try
                    Me.DataGridViewSchemeSageMapping.Rows(intRows).Cells(1).Value = dtSchemeSageMapping.Rows(intRows).Item(1)
                Catch ex As Exception

                End Try
                Try
                    Me.DataGridViewSchemeSageMapping.Rows(intRows).Cells(2).Value = dtSchemeSageMapping.Rows(intRows).Item(2)
                Catch ex As Exception

                End Try
                Try
                    Me.DataGridViewSchemeSageMapping.Rows(intRows).Cells(3).Value = dtSchemeSageMapping.Rows(intRows).Item(3)
                Catch ex As Exception

                End Try

            Next intRows

        End If
        ' Clearing the signpost turns the cell handlers back on for user edits.
        StrWhereAt = ""
    End Sub

    ''' <summary>
    ''' Validates the form, checks the default folder, writes PACFG.CII and both XML files, then has
    ''' FrmObteTra reload before this form closes.
    ''' </summary>
    Private Sub BtnTFSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnPASave.Click
        Dim strerror, instring As String
        strerror = ""
        strerror = fValidateJalmeTorFields(strerror)

        ' If() returns the first value unless it is Nothing. Example: "C:\Maps" becomes
        ' "C:\Maps\", and GetDirectoryName turns that back into "C:\Maps". When GetDirectoryName
        ' gives Nothing, the raw text is checked instead.
        If FrmObteTra.FolderExists(If(System.IO.Path.GetDirectoryName(Me.TxtDefaultLocation.Text & "\"), Me.TxtDefaultLocation.Text)) = False Then
            ' The folder message is used only when validation passed, so a validation message
            ' takes precedence.
            If strerror = "" Then
                strerror = "Default folder does not exist"
            End If
        End If

        If strerror <> "" And strerror <> "Found Criteria" Then
            MsgBox(strerror, MsgBoxStyle.OkOnly, "Validate before saving")
            Exit Sub

        End If

        Dim Strpathout As String = ""
        Strpathout = System.IO.Path.GetDirectoryName(Application.ExecutablePath) & "\config\PACFG.CII"

        ' The empty first argument is only the display name; the path decides which file is
        ' written.
        fStoreTofile("", Strpathout)
        SubSavetoXML()
        ' The XML files are written before FrmObteTra reloads, so it reads the mappings just saved
        ' from the folder handed over here.
        FrmObteTra.jalmetorTxtDefaultLocation = Me.TxtDefaultLocation.Text
        FrmObteTra.fLoadUpJalmeTor()
        Me.Close()

        StrWhereAt = ""
    End Sub
    ''' <summary>
    ''' Overwrites both mapping files in the chosen folder on every save. The tag names must stay
    ''' tblProductNcall and tblNcallProduct, because fLoadUpJalmeTor looks rows up by those names.
    ''' </summary>
    Public Sub SubSavetoXML()
        ' The grid contents, not the DataTables, are what is saved, so rows added or edited in the
        ' grids are written even if the tables differ. The element order inside each row must
        ' match the positional reads in fLoadUpJalmeTor.
        Dim xwPA As New XmlTextWriter(Trim(Me.TxtDefaultLocation.Text) & "\nCallMapping.xml", System.Text.Encoding.UTF8)
        xwPA.WriteStartDocument(True)
        xwPA.Formatting = Formatting.Indented
        xwPA.Indentation = 2
        xwPA.WriteStartElement("nCallMapping")
        ' The loop covers every grid row except the editable blank last row. WriteString
        ' writes nothing for an empty or Nothing cell, so such cells become empty elements.
        If Me.DataGridViewSagenCallMapping.Rows.Count > 0 Then
            For k = 0 To Me.DataGridViewSagenCallMapping.Rows.Count - 1
                If Me.DataGridViewSagenCallMapping.Rows(k).IsNewRow Then Continue For
                xwPA.WriteStartElement("tblProductNcall")
                xwPA.WriteStartElement("Autocode")
                xwPA.WriteString(Me.DataGridViewSagenCallMapping.Rows(k).Cells(0).Value)
                xwPA.WriteEndElement()
                xwPA.WriteStartElement("StockCode")
                xwPA.WriteString(Me.DataGridViewSagenCallMapping.Rows(k).Cells(1).Value)
                xwPA.WriteEndElement()
                xwPA.WriteStartElement("Description")
                xwPA.WriteString(Me.DataGridViewSagenCallMapping.Rows(k).Cells(2).Value)
                xwPA.WriteEndElement()
                xwPA.WriteStartElement("Type")
                xwPA.WriteString(Me.DataGridViewSagenCallMapping.Rows(k).Cells(3).Value)
                xwPA.WriteEndElement()
                xwPA.WriteStartElement("Ncall")
                xwPA.WriteString(Me.DataGridViewSagenCallMapping.Rows(k).Cells(4).Value)
                xwPA.WriteEndElement()
                xwPA.WriteEndElement()
            Next
        End If
        xwPA.WriteEndDocument()
        xwPA.Close()

        ' The second file holds one tblNcallProduct element per scheme grid row, with its four
        ' children in the order the loader reads them by position.
        Dim xwPA1 As New XmlTextWriter(Trim(Me.TxtDefaultLocation.Text) & "\nSchemeSageMapping.xml", System.Text.Encoding.UTF8)
        xwPA1.WriteStartDocument(True)
        xwPA1.Formatting = Formatting.Indented
        xwPA1.Indentation = 2
        xwPA1.WriteStartElement("nSchemeSageMapping")
        If Me.DataGridViewSchemeSageMapping.Rows.Count > 0 Then
            For k = 0 To Me.DataGridViewSchemeSageMapping.Rows.Count - 1
                xwPA1.WriteStartElement("tblNcallProduct")
                xwPA1.WriteStartElement("AutoNumber")
                xwPA1.WriteString(Me.DataGridViewSchemeSageMapping.Rows(k).Cells(0).Value)
                xwPA1.WriteEndElement()

                xwPA1.WriteStartElement("Ncall")
                xwPA1.WriteString(Me.DataGridViewSchemeSageMapping.Rows(k).Cells(1).Value)
                xwPA1.WriteEndElement()
                xwPA1.WriteStartElement("SageCode")
                xwPA1.WriteString(Me.DataGridViewSchemeSageMapping.Rows(k).Cells(2).Value)
                xwPA1.WriteEndElement()
                xwPA1.WriteStartElement("CallsAnswered")
                xwPA1.WriteString(Me.DataGridViewSchemeSageMapping.Rows(k).Cells(3).Value)
                xwPA1.WriteEndElement()

                xwPA1.WriteEndElement()
            Next
        End If
        xwPA1.WriteEndDocument()
        xwPA1.Close()

        xwPA = Nothing
        xwPA1 = Nothing
    End Sub

    Private Sub TxtDefaultLocation_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtDefaultLocation.TextChanged

    End Sub

    Private Sub Label40_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label40.Click

    End Sub

    ''' <summary>
    ''' When the user enters the Description cell, the stock code in column 1 is looked up with
    ''' find, and on a match its description is written into column 2. Nothing happens while
    ''' loading, and any failure is ignored silently, for example when oWS was never set because no
    ''' connection was made.
    ''' </summary>
    Private Sub DataGridViewSagenCallMapping_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridViewSagenCallMapping.CellEnter
        Dim bfound As Boolean = False
        If e.ColumnIndex = 2 Then
            Try
                If StrWhereAt = "Load" Then
                    'Do nothing
                Else
                    oStockRecord = oWS.createobject("StockRecord")
                    oStockRecord.fields.item("STOCK_CODE").value = Me.DataGridViewSagenCallMapping.Rows(e.RowIndex).Cells(1).Value
                    'Did we find it?
                    If oStockRecord.find(False) = True Then
                        Me.DataGridViewSagenCallMapping.Rows(e.RowIndex).Cells(2).Value = oStockRecord.fields.item("DESCRIPTION").value
                    End If

                End If
            Catch ex As Exception

            End Try
        End If


    End Sub

    Private Sub DataGridViewSagenCallMapping_CellLeave(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridViewSagenCallMapping.CellLeave

    End Sub

    ''' <summary>
    ''' After the code in column 4 is validated on a row typed "Scheme", the scheme grid gets a row
    ''' for that code unless one already exists. Example: a row of type Scheme with code S12 and
    ''' stock code X1 adds 9999, S12, X1 and an empty calls-answered code when no scheme row holds
    ''' S12. The row goes into both dtSchemeSageMapping and the grid, but only the grid is saved.
    ''' </summary>
    Private Sub DataGridViewSagenCallMapping_CellValidated(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridViewSagenCallMapping.CellValidated
        'Is this row a scheme?
        Dim bfound As Boolean = False
        'same row
        If e.ColumnIndex = 4 Then
            Try
                If StrWhereAt = "Load" Then
                    'Do nothing
                Else
                    If Me.DataGridViewSagenCallMapping.Rows(e.RowIndex).Cells(3).Value = "Scheme" Then

                        bfound = False
                        ' Matching is only on scheme grid column 1, so editing the stock code of
                        ' an existing scheme does not update its row.
                        For i As Integer = 0 To Me.DataGridViewSchemeSageMapping.Rows.Count - 1
                            If Me.DataGridViewSchemeSageMapping.Rows(i).Cells(1).Value = Me.DataGridViewSagenCallMapping.Rows(e.RowIndex).Cells(4).Value Then
                                bfound = True
                            End If
                        Next
                        If bfound = False Then
                            'Add something To this row
                            rowSchemeSageMapping = dtSchemeSageMapping.NewRow
                            rowSchemeSageMapping(0) = "9999"
                            rowSchemeSageMapping(1) = Me.DataGridViewSagenCallMapping.Rows(e.RowIndex).Cells(4).Value
                            rowSchemeSageMapping(2) = Me.DataGridViewSagenCallMapping.Rows(e.RowIndex).Cells(1).Value
                            rowSchemeSageMapping(3) = ""
                            dtSchemeSageMapping.Rows.Add(rowSchemeSageMapping)
                            Me.DataGridViewSchemeSageMapping.Rows.Add()
                            Me.DataGridViewSchemeSageMapping.Rows(Me.DataGridViewSchemeSageMapping.Rows.Count - 1).Cells(0).Value = "9999"
                            Me.DataGridViewSchemeSageMapping.Rows(Me.DataGridViewSchemeSageMapping.Rows.Count - 1).Cells(1).Value = Me.DataGridViewSagenCallMapping.Rows(e.RowIndex).Cells(4).Value
                            Me.DataGridViewSchemeSageMapping.Rows(Me.DataGridViewSchemeSageMapping.Rows.Count - 1).Cells(2).Value = Me.DataGridViewSagenCallMapping.Rows(e.RowIndex).Cells(1).Value
                            Me.DataGridViewSchemeSageMapping.Rows(Me.DataGridViewSchemeSageMapping.Rows.Count - 1).Cells(3).Value = ""
                            Me.DataGridViewSchemeSageMapping.Refresh()
                        End If
                    End If
                End If
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.OkOnly, "")
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Handling DataError with an empty body stops the grid's default error dialog, for example
    ''' when a loaded stock code is not among the combo items.
    ''' </summary>
    Private Sub DataGridViewSagenCallMapping_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles DataGridViewSagenCallMapping.DataError
        Try

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Same suppression for the scheme grid.
    ''' </summary>
    Private Sub DataGridViewSchemeSageMapping_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles DataGridViewSchemeSageMapping.DataError
        Try

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' When the find box loses focus, every call-mapping row is reset to white. Rows whose stock
    ''' code (column 1) or code (column 4) match the text as a VB Like pattern are then shown
    ''' yellow, case-insensitively through UCase. Example: "AB*" highlights a row whose code is
    ''' "abc1". Blank text only clears the highlights, and each cell test has its own Try, so a
    ''' value that fails does not stop the scan.
    ''' </summary>
    Private Sub txtFind_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFind.Leave
        For Each Row As DataGridViewRow In DataGridViewSagenCallMapping.Rows
            Row.DefaultCellStyle.BackColor = Color.White
        Next
        If UCase(Trim(Me.txtFind.Text)) <> "" Then
            For Each row As DataGridViewRow In DataGridViewSagenCallMapping.Rows
                Try
                    If UCase(row.Cells(1).Value) Like UCase(Me.txtFind.Text) Then
                        row.DefaultCellStyle.BackColor = Color.Yellow
                    End If
                Catch ex As Exception

                End Try

                Try
                    If UCase(row.Cells(4).Value) Like UCase(Me.txtFind.Text) Then
                        row.DefaultCellStyle.BackColor = Color.Yellow
                    End If
                Catch ex As Exception

                End Try


            Next
        End If
    End Sub

End Class
