' Validates a supplier import file against the column layout on a supplier structure form and
' against lookups in the Sage data objects, reporting problems across all fields and lines instead
' of stopping at the first one reported. The file is read twice: one pass counts lines to size the
' progress bar, and a second pass skips the configured heading lines, splits each remaining line
' on commas into a 1-based Fields array and runs a fixed sequence of per-field checks. Each check
' takes its column number from a structure-form textbox, treats an unmapped column or an empty
' cell as absent, and reports length, format, range or lookup failures through SubWriteError with
' the line number and column. Account ref, account name and tax code are required, and the
' supplier found by account ref feeds the later currency check, so that block must stay ahead of
' the currency block. Afterwards the shared record objects are released and the summary label
' reports pass or fail from the row count of dtValidation.
Imports System.IO
Partial Public Class FrmObteTra
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Needs a working oWS connection, a file path in TxtFileToImport and column positions on the
    ''' supplier structure form. The routine only reports problems and does not write suppliers, so
    ''' it can run again on the same file. Failures are handed to SubWriteError per row and per
    ''' field, and the final verdict is read back from dtValidation.
    ''' </summary>
    Sub fvalidatesupplierfile()
        ' Line counter over the whole file. In the first pass it becomes the progress bar maximum.
        ' In the second pass it counts heading lines as well, so the record number passed to each
        ' error matches the physical line in the file.
        Dim a As Integer
        Dim oreadfile As System.IO.StreamReader
        Dim rowread As String
        Dim fieldscount As Integer
        ' Holds the split cells of one line at indices 1 to 400, with index 0 left unused, because
        ' column numbers on the structure form are 1-based. A line with more than 400 cells would
        ' index past the end, raise an exception and end validation through the outer Catch.
        Dim Fields(400) As String
        Dim tmpstring As String
        Dim i As Integer
        Dim bAllowTxTAmountsToBeZero As Boolean
        Dim bAllowBlankTxDates As Boolean
        Dim blnFound As Boolean
        Dim tmp1field As String
        ' A fresh instance of the structure form is created and never shown, so every column
        ' number read below comes from that form's own initialisation and not from any copy the
        ' user may have open.
        Dim FrmSupplierStructure As New frmSupplierStructure
        ' Set together with blnCurrencyUsed only when the account ref matches an existing
        ' supplier. Both must be True before the currency block compares the file's currency with
        ' the one stored on that supplier.
        Dim blnCurrencyIsUsed As Boolean = False
        ' Holds the stored CURRENCY value of the matched supplier as text. The non-numeric
        ' currency path compares it against the loop position of the matching currency record.
        Dim strRecureLink As String = ""
        Dim blnCurrencyUsed As Boolean = False
        ' Stored currency number of the matched supplier. The numeric currency path uses it to
        ' read the stored currency record and compare it by code.
        Dim intCurrencyNumber As Integer = 0
        bAllowTxTAmountsToBeZero = False
        bAllowBlankTxDates = False

        Try
            ' Creates the shared record objects the lookups depend on: the country list, the
            ' currency list, the nominal record for Find, the purchase record used to look up the
            ' supplier, and header data reached through the supplier's Link. These must exist
            ' before the second file pass starts.
            oCountryCodeRecord = oWS.CreateObject("CountryCodeRecord")
            oCurrencyCodeData = oWS.CreateObject("CurrencyData")
            oNominalRecord = oWS.CreateObject("NominalRecord")
            oPurchaseRecord = oWS.createobject("PurchaseRecord")
            oHeaderData = oWS.createobject("HeaderData")
        Catch exCreate As Exception
            ' In batch mode a failed setup is logged and the routine returns at once, with no file
            ' pass. Interactively the error is reported and execution continues into the file
            ' pass.
            If bBatchInProgress = True Then
                SubWriteImportError("Cannot set data objects - connection to Sage failed", "", "")
                Dim strFilename As String = ""
                Dim strRecord As String = ""
                ' The log file goes in a "Logon Failures" subfolder of the failed-files path. Its
                ' name joins the year, month, day, hour, minute and second as unpadded numbers, so
                ' repeated failures in different seconds produce separate files.
                strFilename = TxtBoxFailedPath.Text & "\Logon Failures\" & "Unable set data objects - connection to Sage failed " & Year(Date.Today) & Month(Date.Now) & Date.Now.Day & Date.Now.Hour & Date.Now.Minute & Date.Now.Second & ".CSV"
                Dim oWriteerr As New StreamWriter(strFilename)
                strRecord = "Unable to connect to Sage 50"
                oWriteerr.WriteLine(strRecord)
                ' Writes the connection's own last error text after the fixed message, so the log
                ' shows why the data objects could not be created.
                oWriteerr.WriteLine(oSDO.LastError.text)
                oWriteerr.Close()
                oWriteerr.Dispose()
                oWriteerr = Nothing
                Exit Sub
            Else
                SubWriteError("Cannot set data objects - connection to Sage failed", a, "")
            End If
        End Try
        
        Try
            ' First pass reads every line only to count them. Both passes open the file with the
            ' same Encoding.Default, so they see the same number of lines.
            oreadfile = New System.IO.StreamReader(TxtFileToImport.Text, System.Text.Encoding.Default)
            Do While Not oreadfile.EndOfStream
                a = a + 1
                oreadfile.ReadLine()
            Loop
            ' Setting the maximum to the full line count keeps every later PrgBar.Value assignment
            ' in range, because the second pass never counts more lines than the file holds.
            PrgBar.Maximum = a
            Try
                ' The close sits in its own empty Catch, so a failure to close does not abandon
                ' validation before it starts.
                oreadfile.Close()
            Catch ex As Exception
            End Try

            oreadfile = Nothing
            ' The file is reopened instead of rewound, so the second pass starts again from the
            ' first line. The counter is reset just after.
            oreadfile = New System.IO.StreamReader(TxtFileToImport.Text, System.Text.Encoding.Default)
            a = 0
            fieldscount = 0
            ' Heading lines are skipped only when the heading-count text is numeric and not "0".
            ' With 2 heading lines, for example, the first data line is reported as record 3. A
            ' non-numeric value skips nothing, so the first line is validated as data.
            If IsNumeric(FrmSupplierStructure.TxtNoOfHeadingLines.Text) Then
                If FrmSupplierStructure.TxtNoOfHeadingLines.Text <> "0" Then
                    For fieldscount = 1 To FrmSupplierStructure.TxtNoOfHeadingLines.Text
                        ' Each skipped heading line still advances the counter, which keeps error
                        ' record numbers aligned with physical lines.
                        rowread = oreadfile.ReadLine
                        a = a + 1
                    Next
                End If
            End If

            ' Main pass: every remaining line counts as a record, whether or not it holds any
            ' data.
            Do While Not oreadfile.EndOfStream
                a = a + 1
                rowread = ""
                tmpstring = ""
                ' The cell count, the partial cell and the whole Fields array are reset per line,
                ' so a short line cannot inherit cells from a longer line before it. A mapped
                ' column beyond this line's cell count reads as empty.
                fieldscount = 0
                Array.Clear(Fields, 0, Fields.Length)

                ' Str puts a leading space before positive numbers, so the label reads "Validating
                ' Record  5". DoEvents then lets the label and the form repaint while the loop
                ' runs.
                LblSummary.Text = "Summary : Validating Record " & Str(a)
                Application.DoEvents()
                rowread = oreadfile.ReadLine
                ' Empty lines skip every check but still advance the counter and the progress bar,
                ' so the record numbers of later lines keep matching the file.
                If Len(rowread) > 0 Then
                    If Len(rowread) > 0 Then
                        ' The line passes through ParseCommasInQuotes before splitting, so the
                        ' split below acts only on the commas that call leaves in the text.
                        rowread = ParseCommasInQuotes(rowread)
                    End If

                    ' Splits by walking the line one character at a time. Each comma closes the
                    ' current cell into the next Fields slot, and any other character is appended
                    ' to the open cell. No quote handling is done here.
                    For i = 1 To Len(rowread)

                        If Mid(rowread, i, 1) = "," Then
                            fieldscount = fieldscount + 1
                            Fields(fieldscount) = tmpstring
                            tmpstring = ""
                        Else
                            tmpstring = tmpstring & Mid(rowread, i, 1)
                        End If
                    Next
                    'now check last field
                    fieldscount = fieldscount + 1
                    ' The text after the last comma is stored as the final cell. For example
                    ' "ABC,,Smith" yields Fields(1)="ABC", Fields(2)="" and Fields(3)="Smith", and
                    ' a line with no commas yields one cell in Fields(1).
                    Fields(fieldscount) = tmpstring

                    ' Supplier and currency state is cleared for each line, so the currency check
                    ' on this row never uses the supplier found on the row before.
                    strRecureLink = ""
                    blnCurrencyIsUsed = False
                    blnCurrencyUsed = False
                    If a > 99 Then
                        a = a
                    End If
                    ' Account ref is required. An unmapped column is an error on every line, and
                    ' the textbox text is then used as the column index into Fields.
                    If IsDBNull(FrmSupplierStructure.TxtSFSageAccountREf.Text) = True Then
                        SubWriteError("Must specify location of account ref in file", a)
                    Else
                        If FrmSupplierStructure.TxtSFSageAccountREf.Text = vbNullString Then
                            SubWriteError("Must specify location of account ref in file", a)
                        Else
                            If FrmSupplierStructure.TxtSFSageAccountREf.Text.Length = 0 Then
                                SubWriteError("Must specify location of account ref in file", a)
                            Else
                                'make sure account ref exists
                                If Len(Fields(FrmSupplierStructure.TxtSFSageAccountREf.Text)) = 0 Then
                                    ' The cell is tested before trimming, so only a truly empty
                                    ' cell is reported here. A cell of spaces passes this test and
                                    ' trims to an empty value below.
                                    SubWriteError("Account Ref not supplied", a, FrmSupplierStructure.TxtSFSageAccountREf.Text)
                                Else
                                    'Check to 8 charactsers
                                    If Len(Trim(Fields(FrmSupplierStructure.TxtSFSageAccountREf.Text))) > 8 Then
                                        ' Length is measured after Trim, so "  ABC12345  " counts
                                        ' as 8 and passes, while "ABC123456" at 9 characters
                                        ' fails.
                                        SubWriteError("Account Ref cannot be larger than 8 characters", a, FrmSupplierStructure.TxtSFSageAccountREf.Text)

                                    Else
                                        ' Every character of the trimmed ref is tested against
                                        ' each character in the rejected set, and each match is
                                        ' reported separately without leaving the loop. For
                                        ' example "A**B" produces two "*" errors, and "A B"
                                        ' produces one space error.
                                        For i = 1 To Len(Trim(Fields(FrmSupplierStructure.TxtSFSageAccountREf.Text)))

                                            If Mid(Trim(Fields(FrmSupplierStructure.TxtSFSageAccountREf.Text)), i, 1) = " " Then
                                                SubWriteError("Account Ref cannot contain a space", a, FrmSupplierStructure.TxtSFSageAccountREf.Text)

                                            End If
                                            If Mid(Trim(Fields(FrmSupplierStructure.TxtSFSageAccountREf.Text)), i, 1) = "*" Then
                                                SubWriteError("Account Ref cannot contain a *", a, FrmSupplierStructure.TxtSFSageAccountREf.Text)
                                            End If
                                            If Mid(Trim(Fields(FrmSupplierStructure.TxtSFSageAccountREf.Text)), i, 1) = "^" Then
                                                SubWriteError("Account Ref cannot contain a ^", a, FrmSupplierStructure.TxtSFSageAccountREf.Text)
                                            End If
                                            If Mid(Trim(Fields(FrmSupplierStructure.TxtSFSageAccountREf.Text)), i, 1) = "£" Then
                                                SubWriteError("Account Ref cannot contain a £", a, FrmSupplierStructure.TxtSFSageAccountREf.Text)
                                            End If
                                            If Mid(Trim(Fields(FrmSupplierStructure.TxtSFSageAccountREf.Text)), i, 1) = "+" Then
                                                SubWriteError("Account Ref cannot contain a +", a, FrmSupplierStructure.TxtSFSageAccountREf.Text)
                                            End If
                                            If Mid(Trim(Fields(FrmSupplierStructure.TxtSFSageAccountREf.Text)), i, 1) = "@" Then
                                                SubWriteError("Account Ref cannot contain a @", a, FrmSupplierStructure.TxtSFSageAccountREf.Text)
                                            End If
                                            If Mid(Trim(Fields(FrmSupplierStructure.TxtSFSageAccountREf.Text)), i, 1) = "," Then
                                                SubWriteError("Account Ref cannot contain a comma", a, FrmSupplierStructure.TxtSFSageAccountREf.Text)
                                            End If
                                            If Mid(Trim(Fields(FrmSupplierStructure.TxtSFSageAccountREf.Text)), i, 1) = "\" Then
                                                SubWriteError("Account Ref cannot contain a \ ", a, FrmSupplierStructure.TxtSFSageAccountREf.Text)
                                            End If
                                            If Mid(Trim(Fields(FrmSupplierStructure.TxtSFSageAccountREf.Text)), i, 1) = "|" Then
                                                SubWriteError("Account Ref cannot contain a |", a, FrmSupplierStructure.TxtSFSageAccountREf.Text)
                                            End If
                                            If Mid(Trim(Fields(FrmSupplierStructure.TxtSFSageAccountREf.Text)), i, 1) = ";" Then
                                                SubWriteError("Account Ref cannot contain a ; ", a, FrmSupplierStructure.TxtSFSageAccountREf.Text)
                                            End If
                                            If Mid(Trim(Fields(FrmSupplierStructure.TxtSFSageAccountREf.Text)), i, 1) = ":" Then
                                                SubWriteError("Account Ref cannot contain a : ", a, FrmSupplierStructure.TxtSFSageAccountREf.Text)
                                            End If
                                            If Mid(Trim(Fields(FrmSupplierStructure.TxtSFSageAccountREf.Text)), i, 1) = "~" Then
                                                SubWriteError("Account Ref cannot contain a ~ ", a, FrmSupplierStructure.TxtSFSageAccountREf.Text)
                                            End If
                                            If Mid(Trim(Fields(FrmSupplierStructure.TxtSFSageAccountREf.Text)), i, 1) = "{" Then
                                                SubWriteError("Account Ref cannot contain a {", a, FrmSupplierStructure.TxtSFSageAccountREf.Text)
                                            End If
                                            If Mid(Trim(Fields(FrmSupplierStructure.TxtSFSageAccountREf.Text)), i, 1) = "}" Then
                                                SubWriteError("Account Ref cannot contain a } ", a, FrmSupplierStructure.TxtSFSageAccountREf.Text)
                                            End If
                                            If Mid(Trim(Fields(FrmSupplierStructure.TxtSFSageAccountREf.Text)), i, 1) = "[" Then
                                                SubWriteError("Account Ref cannot contain a [ ", a, FrmSupplierStructure.TxtSFSageAccountREf.Text)
                                            End If
                                            If Mid(Trim(Fields(FrmSupplierStructure.TxtSFSageAccountREf.Text)), i, 1) = "]" Then
                                                SubWriteError("Account Ref cannot contain a ] ", a, FrmSupplierStructure.TxtSFSageAccountREf.Text)
                                            End If
                                        Next
                                        ' The supplier lookup runs whenever the ref is no longer
                                        ' than 8 characters, even if character errors were
                                        ' reported above. A match switches on the currency-change
                                        ' check further down.
                                        oPurchaseRecord.Fields.Item("ACCOUNT_REF").Value = Trim(Fields(FrmSupplierStructure.TxtSFSageAccountREf.Text))
                                        ' Find(False) returns True when a supplier with this ref
                                        ' already exists. When no supplier matches, the row is
                                        ' treated as new and both currency flags stay False.
                                        If oPurchaseRecord.Find(False) = True Then

                                            blnCurrencyIsUsed = True
                                            strRecureLink = oPurchaseRecord.fields.item("CURRENCY").value


                                            'shows main is using currency 
                                        intCurrencyNumber = oPurchaseRecord.fields.item("CURRENCY").value

                                            ' Linked header data is taken from the supplier
                                            ' record. Because the body of a Do ... Loop While runs
                                            ' before MoveNext is tested, reaching this point sets
                                            ' blnCurrencyUsed. MoveNext then walks the linked rows
                                            ' until it returns False.
                                            oHeaderData = oPurchaseRecord.Link
                                            oHeaderData.MoveFirst()
                                            Do
                                                blnCurrencyUsed = True
                                            Loop While oHeaderData.movenext
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    'Checks for accounts
                    If IsDBNull(FrmSupplierStructure.TxtSFAccountName.Text) = True Then
                        ' Account name is the second required field, with the same three-step test
                        ' on its structure textbox as account ref. Any form of "not mapped"
                        ' reports on every line.
                        SubWriteError("Must specify location of account name in file", a)
                    Else
                        If FrmSupplierStructure.TxtSFAccountName.Text = vbNullString Then
                            SubWriteError("Must specify location of account name in file", a)
                        Else
                            If FrmSupplierStructure.TxtSFAccountName.Text.Length = 0 Then
                                SubWriteError("Must specify location of account name     in file", a)
                            Else
                                'make sure account name exists
                                If Len(Fields(FrmSupplierStructure.TxtSFAccountName.Text)) = 0 Then
                                    ' The name cell must not be empty. Unlike account ref it is
                                    ' not trimmed, so a cell of spaces counts as supplied.
                                    SubWriteError("Account name not supplied", a, FrmSupplierStructure.TxtSFAccountName.Text)
                                Else
                                    'Check to 40 charactsers
                                    If Len(Fields(FrmSupplierStructure.TxtSFAccountName.Text)) > 40 Then
                                        ' The limit is on the raw length including spaces. A
                                        ' 41-character name is rejected and a 40-character name
                                        ' passes.
                                        SubWriteError("Account name cannot be larger than 40 characters", a, FrmSupplierStructure.TxtSFAccountName.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If


                    If IsDBNull(FrmSupplierStructure.TxtSFContactName.Text) = True Then
                    Else
                        ' Contact name is optional: an unmapped column or an empty cell is silent.
                        ' Only a value longer than 30 characters is reported, so a 31-character
                        ' contact fails.
                        If FrmSupplierStructure.TxtSFContactName.Text = vbNullString Then
                        Else
                            If FrmSupplierStructure.TxtSFContactName.Text.Length = 0 Then
                            Else
                                'make sure field is supplied
                                If Len(Fields(FrmSupplierStructure.TxtSFContactName.Text)) = 0 Then
                                Else
                                    'Check to 30 charactsers
                                    If Len(Fields(FrmSupplierStructure.TxtSFContactName.Text)) > 30 Then
                                        ' The configured column number goes in the third argument
                                        ' so the error can point to the cell, as it does in every
                                        ' per-field check below.
                                        SubWriteError("Contact name cannot be more than 30 characters ", a, FrmSupplierStructure.TxtSFContactName.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If

                    'Street 1
                    If IsDBNull(FrmSupplierStructure.TxtSFStreet1.Text) = True Then
                    Else
                        ' Street 1 is optional and is silent when unmapped or blank. The only rule
                        ' is a 60-character maximum, checked untrimmed, so leading or trailing
                        ' spaces count toward the limit.
                        If FrmSupplierStructure.TxtSFStreet1.Text = vbNullString Then
                        Else
                            If FrmSupplierStructure.TxtSFStreet1.Text.Length = 0 Then
                            Else
                                'make sure field is supplied
                                If Len(Fields(FrmSupplierStructure.TxtSFStreet1.Text)) = 0 Then
                                Else
                                    'Check to 60 charactsers
                                    If Len(Fields(FrmSupplierStructure.TxtSFStreet1.Text)) > 60 Then
                                        SubWriteError("Street 1 cannot be more than 60 characters ", a, FrmSupplierStructure.TxtSFStreet1.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If

                    'Street 2
                    If IsDBNull(FrmSupplierStructure.TxtSFStreet2.Text) = True Then
                    Else
                        ' Street 2 follows the same optional 60-character rule as Street 1,
                        ' measured on the raw cell.
                        If FrmSupplierStructure.TxtSFStreet2.Text = vbNullString Then
                        Else
                            If FrmSupplierStructure.TxtSFStreet2.Text.Length = 0 Then
                            Else
                                'make sure field is supplied
                                If Len(Fields(FrmSupplierStructure.TxtSFStreet2.Text)) = 0 Then
                                Else
                                    'Check to 60 charactsers
                                    If Len(Fields(FrmSupplierStructure.TxtSFStreet2.Text)) > 60 Then
                                        SubWriteError("Street 2 cannot be more than 60 characters ", a, FrmSupplierStructure.TxtSFStreet2.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If


                    'Town
                    If IsDBNull(FrmSupplierStructure.TxtSFTown.Text) = True Then
                    Else
                        ' Town is optional, with a 60-character maximum on the untrimmed cell.
                        If FrmSupplierStructure.TxtSFTown.Text = vbNullString Then
                        Else
                            If FrmSupplierStructure.TxtSFTown.Text.Length = 0 Then
                            Else
                                'make sure field is supplied
                                If Len(Fields(FrmSupplierStructure.TxtSFTown.Text)) = 0 Then
                                Else
                                    'Check to 60 charactsers
                                    If Len(Fields(FrmSupplierStructure.TxtSFTown.Text)) > 60 Then
                                        SubWriteError("Town cannot be more than 60 characters ", a, FrmSupplierStructure.TxtSFTown.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If


                    'County
                    If IsDBNull(FrmSupplierStructure.TxtSFCounty.Text) = True Then
                    Else
                        ' County is optional, with the same 60-character maximum.
                        If FrmSupplierStructure.TxtSFCounty.Text = vbNullString Then
                        Else
                            If FrmSupplierStructure.TxtSFCounty.Text.Length = 0 Then
                            Else
                                'make sure field is supplied
                                If Len(Fields(FrmSupplierStructure.TxtSFCounty.Text)) = 0 Then
                                Else
                                    'Check to 60 charactsers
                                    If Len(Fields(FrmSupplierStructure.TxtSFCounty.Text)) > 60 Then
                                        SubWriteError("County cannot be more than 60 characters ", a, FrmSupplierStructure.TxtSFCounty.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If


                    'Postcode
                    If IsDBNull(FrmSupplierStructure.TxtSFPostCode.Text) = True Then
                    Else
                        ' Postcode is optional, and only its length is checked: any text up to 60
                        ' characters passes, with no format test.
                        If FrmSupplierStructure.TxtSFPostCode.Text = vbNullString Then
                        Else
                            If FrmSupplierStructure.TxtSFPostCode.Text.Length = 0 Then
                            Else
                                'make sure field is supplied
                                If Len(Fields(FrmSupplierStructure.TxtSFPostCode.Text)) = 0 Then
                                Else
                                    'Check to 60 charactsers
                                    If Len(Fields(FrmSupplierStructure.TxtSFPostCode.Text)) > 60 Then
                                        SubWriteError("PostCode cannot be more than 60 characters ", a, FrmSupplierStructure.TxtSFPostCode.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If


                    'Email
                    If IsDBNull(FrmSupplierStructure.TxtSFEmail.Text) = True Then
                    Else
                        ' Email is optional, and only a length above 255 characters is reported.
                        ' The address format itself is not checked.
                        If FrmSupplierStructure.TxtSFEmail.Text = vbNullString Then
                        Else
                            If FrmSupplierStructure.TxtSFEmail.Text.Length = 0 Then
                            Else
                                'make sure field is supplied
                                If Len(Fields(FrmSupplierStructure.TxtSFEmail.Text)) = 0 Then
                                Else
                                    'Check to 255 charactsers
                                    If Len(Fields(FrmSupplierStructure.TxtSFEmail.Text)) > 255 Then
                                        SubWriteError("Email cannot be more than 255 characters ", a, FrmSupplierStructure.TxtSFEmail.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If


                    'Email2
                    If IsDBNull(FrmSupplierStructure.TxtSFEmail2.Text) = True Then
                    Else
                        ' Email 2 is optional, but a supplied value also requires StrSageVersion
                        ' to convert to a number of at least 19. For example "18" reports that the
                        ' field does not exist, and "19" moves on to the 255-character check. A
                        ' non-numeric version string makes CInt throw, which ends validation
                        ' through the outer Catch.
                        If FrmSupplierStructure.TxtSFEmail2.Text = vbNullString Then
                        Else
                            If FrmSupplierStructure.TxtSFEmail2.Text.Length = 0 Then
                            Else
                                'make sure field is supplied
                                If Len(Fields(FrmSupplierStructure.TxtSFEmail2.Text)) = 0 Then
                                Else
                                    'may be database not upgraded
                                    If CInt(StrSageVersion) < 19 Then
                                        SubWriteError("Email 2 Field does not exist in Sage 50  " & StrSageVersion, a, FrmSupplierStructure.TxtSFEmail2.Text)
                                    Else
                                        'Check to 255 charactsers
                                        If Len(Fields(FrmSupplierStructure.TxtSFEmail2.Text)) > 255 Then
                                            SubWriteError("Email  2 cannot be more than 255 characters ", a, FrmSupplierStructure.TxtSFEmail2.Text)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If

                    'Email3
                    If IsDBNull(FrmSupplierStructure.TxtSFEmail3.Text) = True Then
                    Else
                        ' Email 3 applies the same version gate and 255-character limit as Email
                        ' 2, so on a version below 19 every row that supplies it is reported.
                        If FrmSupplierStructure.TxtSFEmail3.Text = vbNullString Then
                        Else
                            If FrmSupplierStructure.TxtSFEmail3.Text.Length = 0 Then
                            Else
                                'make sure field is supplied
                                If Len(Fields(FrmSupplierStructure.TxtSFEmail3.Text)) = 0 Then
                                Else
                                    'may be database not upgraded
                                    If CInt(StrSageVersion) < 19 Then
                                        SubWriteError("Email 3 Field does not exist in Sage 50  " & StrSageVersion, a, FrmSupplierStructure.TxtSFEmail3.Text)
                                    Else
                                        'Check to 255 charactsers
                                        If Len(Fields(FrmSupplierStructure.TxtSFEmail3.Text)) > 255 Then
                                            SubWriteError("Email 3 cannot be more than 255 characters ", a, FrmSupplierStructure.TxtSFEmail3.Text)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    'Phone 1
                    If IsDBNull(FrmSupplierStructure.TxtSFPhone1.Text) = True Then
                    Else
                        ' Phone is optional, with a maximum of 30 characters. Digits are not
                        ' enforced, so any text up to that length passes.
                        If FrmSupplierStructure.TxtSFPhone1.Text = vbNullString Then
                        Else
                            If FrmSupplierStructure.TxtSFPhone1.Text.Length = 0 Then
                            Else
                                'make sure field is supplied
                                If Len(Fields(FrmSupplierStructure.TxtSFPhone1.Text)) = 0 Then
                                Else
                                    'Check to 30 charactsers
                                    If Len(Fields(FrmSupplierStructure.TxtSFPhone1.Text)) > 30 Then
                                        SubWriteError("Phone cannot be more than 30 characters ", a, FrmSupplierStructure.TxtSFPhone1.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If

                    'Phone 2
                    If IsDBNull(FrmSupplierStructure.TxtSFPhone2.Text) = True Then
                    Else
                        ' Phone 2 is optional, with the same 30-character limit.
                        If FrmSupplierStructure.TxtSFPhone2.Text = vbNullString Then
                        Else
                            If FrmSupplierStructure.TxtSFPhone2.Text.Length = 0 Then
                            Else
                                'make sure field is supplied
                                If Len(Fields(FrmSupplierStructure.TxtSFPhone2.Text)) = 0 Then
                                Else
                                    'Check to 30 charactsers
                                    If Len(Fields(FrmSupplierStructure.TxtSFPhone2.Text)) > 30 Then
                                        SubWriteError("Phone 2 cannot be more than 30 characters ", a, FrmSupplierStructure.TxtSFPhone2.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If

                    'Fax
                    If IsDBNull(FrmSupplierStructure.TxtSFFax.Text) = True Then
                    Else
                        ' Fax is optional, with the same 30-character limit.
                        If FrmSupplierStructure.TxtSFFax.Text = vbNullString Then
                        Else
                            If FrmSupplierStructure.TxtSFFax.Text.Length = 0 Then
                            Else
                                'make sure field is supplied
                                If Len(Fields(FrmSupplierStructure.TxtSFFax.Text)) = 0 Then
                                Else
                                    'Check to 30 charactsers
                                    If Len(Fields(FrmSupplierStructure.TxtSFFax.Text)) > 30 Then
                                        SubWriteError("Fax cannot be more than 30 characters ", a, FrmSupplierStructure.TxtSFFax.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If

                    'trade contact
                    If IsDBNull(FrmSupplierStructure.TxtSFTradeContact.Text) = True Then
                    Else
                        ' Trade contact is optional, with a 30-character limit on the raw cell.
                        If FrmSupplierStructure.TxtSFTradeContact.Text = vbNullString Then
                        Else
                            If FrmSupplierStructure.TxtSFTradeContact.Text.Length = 0 Then
                            Else
                                'make sure field is supplied
                                If Len(Fields(FrmSupplierStructure.TxtSFTradeContact.Text)) = 0 Then
                                Else
                                    'Check to 30 charactsers
                                    If Len(Fields(FrmSupplierStructure.TxtSFTradeContact.Text)) > 30 Then
                                        SubWriteError("Trade Contact cannot be more than 30 characters ", a, FrmSupplierStructure.TxtSFTradeContact.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If

                    'vat registration
                    If IsDBNull(FrmSupplierStructure.TxtSFVatREgistration.Text) = True Then
                    Else
                        ' VAT registration is optional and only its length is checked, with a
                        ' 30-character maximum and no format test.
                        If FrmSupplierStructure.TxtSFVatREgistration.Text = vbNullString Then
                        Else
                            If FrmSupplierStructure.TxtSFVatREgistration.Text.Length = 0 Then
                            Else
                                'make sure field is supplied
                                If Len(Fields(FrmSupplierStructure.TxtSFVatREgistration.Text)) = 0 Then
                                Else
                                    'Check to 30 charactsers
                                    If Len(Fields(FrmSupplierStructure.TxtSFVatREgistration.Text)) > 30 Then
                                        SubWriteError("Vat Registration cannot be more than 30 characters ", a, FrmSupplierStructure.TxtSFVatREgistration.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If
                    'Analysis 1
                    If IsDBNull(FrmSupplierStructure.TxtSFAnalysis1.Text) = True Then
                    Else
                        ' Analysis 1 is optional, with a 30-character maximum.
                        If FrmSupplierStructure.TxtSFAnalysis1.Text = vbNullString Then
                        Else
                            If FrmSupplierStructure.TxtSFAnalysis1.Text.Length = 0 Then
                            Else
                                'make sure field is supplied
                                If Len(Fields(FrmSupplierStructure.TxtSFAnalysis1.Text)) = 0 Then
                                Else
                                    'Check to 30 charactsers
                                    If Len(Fields(FrmSupplierStructure.TxtSFAnalysis1.Text)) > 30 Then
                                        SubWriteError("Analysis1 cannot be more than 30 characters ", a, FrmSupplierStructure.TxtSFAnalysis1.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If
                    'Analysis 2
                    If IsDBNull(FrmSupplierStructure.TxtSFAnalysis2) = True Then
                    Else
                        ' Analysis 2 is optional, with a 30-character maximum.
                        If FrmSupplierStructure.TxtSFAnalysis2.Text = vbNullString Then
                        Else
                            If FrmSupplierStructure.TxtSFAnalysis2.Text.Length = 0 Then
                            Else
                                'make sure field is supplied
                                If Len(Fields(FrmSupplierStructure.TxtSFAnalysis2.Text)) = 0 Then
                                Else
                                    'Check to 30 charactsers
                                    If Len(Fields(FrmSupplierStructure.TxtSFAnalysis2.Text)) > 30 Then
                                        SubWriteError("Analysis2 cannot be more than 30 characters ", a, FrmSupplierStructure.TxtSFAnalysis2.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If
                    'Analysis 3
                    If IsDBNull(FrmSupplierStructure.TxtSFAnalysis3.Text) = True Then
                    Else
                        ' Analysis 3 is optional, with a 30-character maximum.
                        If FrmSupplierStructure.TxtSFAnalysis3.Text = vbNullString Then
                        Else
                            If FrmSupplierStructure.TxtSFAnalysis3.Text.Length = 0 Then
                            Else
                                'make sure field is supplied
                                If Len(Fields(FrmSupplierStructure.TxtSFAnalysis3.Text)) = 0 Then
                                Else
                                    'Check to 30 charactsers
                                    If Len(Fields(FrmSupplierStructure.TxtSFAnalysis3.Text)) > 30 Then
                                        SubWriteError("Analysis3 cannot be more than 30 characters ", a, FrmSupplierStructure.TxtSFAnalysis3.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If

                    'trading terms agreed
                    If IsDBNull(FrmSupplierStructure.TxtSFTermsAgreed.Text) = True Then
                    Else
                        ' Terms agreed is an optional flag. A supplied cell must be exactly "0" or
                        ' "1", and anything else is reported with the same message.
                        If FrmSupplierStructure.TxtSFTermsAgreed.Text = vbNullString Then
                        Else
                            If FrmSupplierStructure.TxtSFTermsAgreed.Text.Length = 0 Then
                            Else
                                'make sure field is supplied
                                If Len(Fields(FrmSupplierStructure.TxtSFTermsAgreed.Text)) = 0 Then
                                Else
                                    'Check to 1 charactsers only
                                    If Len(Fields(FrmSupplierStructure.TxtSFTermsAgreed.Text)) > 1 Then
                                        ' The length test runs first, so "10" or "yes" fails here,
                                        ' and a single character other than 0 or 1, such as "Y",
                                        ' fails in the next test.
                                        SubWriteError("Terms agreed must be 0 or 1  ", a, FrmSupplierStructure.TxtSFTermsAgreed.Text)
                                    Else
                                        'check data is 0 or 1
                                        If Fields(FrmSupplierStructure.TxtSFTermsAgreed.Text) = "0" Or Fields(FrmSupplierStructure.TxtSFTermsAgreed.Text) = "1" Then
                                        Else
                                            SubWriteError("Terms agreed must be 0 or 1  ", a, FrmSupplierStructure.TxtSFTermsAgreed.Text)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    'Send Remittances by email, 0 or 1
                    If IsDBNull(FrmSupplierStructure.TxtSFSendRemittances.Text) = True Then
                    Else
                        ' Send remittances by email is an optional 0/1 flag, checked in two steps
                        ' as for terms agreed: longer than one character fails first, then any
                        ' single character other than "0" or "1" fails.
                        If FrmSupplierStructure.TxtSFSendRemittances.Text = vbNullString Then
                        Else
                            If FrmSupplierStructure.TxtSFSendRemittances.Text.Length = 0 Then
                            Else
                                'make sure field is supplied
                                If Len(Fields(FrmSupplierStructure.TxtSFSendRemittances.Text)) = 0 Then
                                Else
                                    'Check to 1 charactsers only
                                    If Len(Fields(FrmSupplierStructure.TxtSFSendRemittances.Text)) > 1 Then
                                        SubWriteError("Send Remittances by email must be 0 or 1  ", a, FrmSupplierStructure.TxtSFSendRemittances.Text)
                                    Else
                                        'check data is 0 or 1
                                        If Fields(FrmSupplierStructure.TxtSFSendRemittances.Text) = "0" Or Fields(FrmSupplierStructure.TxtSFSendRemittances.Text) = "1" Then
                                        Else
                                            SubWriteError("Send Remittances by email must be 0 or 1  ", a, FrmSupplierStructure.TxtSFSendRemittances.Text)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If

                    'Use Default Nominal Code
                    ' 0 or 1
                    If IsDBNull(FrmSupplierStructure.TxtSFUseDefaultNominalCode.Text) = True Then
                    Else
                        ' Use default nominal code is an optional 0/1 flag, using the same
                        ' length-then-value test as the flags above.
                        If FrmSupplierStructure.TxtSFUseDefaultNominalCode.Text = vbNullString Then
                        Else
                            If FrmSupplierStructure.TxtSFUseDefaultNominalCode.Text.Length = 0 Then
                            Else
                                'make sure field is supplied
                                If Len(Fields(FrmSupplierStructure.TxtSFUseDefaultNominalCode.Text)) = 0 Then
                                Else
                                    'Check to 1 charactsers only
                                    If Len(Fields(FrmSupplierStructure.TxtSFUseDefaultNominalCode.Text)) > 1 Then
                                        SubWriteError("Use default nominal code must be 0 or 1  ", a, FrmSupplierStructure.TxtSFUseDefaultNominalCode.Text)
                                    Else
                                        'check data is 0 or 1
                                        If Fields(FrmSupplierStructure.TxtSFUseDefaultNominalCode.Text) = "0" Or Fields(FrmSupplierStructure.TxtSFUseDefaultNominalCode.Text) = "1" Then
                                        Else
                                            SubWriteError("Use default nominal must be 0 or 1  ", a, FrmSupplierStructure.TxtSFUseDefaultNominalCode.Text)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If

                    'Use Default Tax for Purchases
                    ' 0 or 1
                    If IsDBNull(FrmSupplierStructure.TxtSFUseDefaultTaxforPurchases.Text) = True Then
                    Else
                        ' Use default tax for purchases is an optional 0/1 flag, using the same
                        ' two-step test.
                        If FrmSupplierStructure.TxtSFUseDefaultTaxforPurchases.Text = vbNullString Then
                        Else
                            If FrmSupplierStructure.TxtSFUseDefaultTaxforPurchases.Text.Length = 0 Then
                            Else
                                'make sure field is supplied
                                If Len(Fields(FrmSupplierStructure.TxtSFUseDefaultTaxforPurchases.Text)) = 0 Then
                                Else
                                    'Check to 1 charactsers only
                                    If Len(Fields(FrmSupplierStructure.TxtSFUseDefaultTaxforPurchases.Text)) > 1 Then
                                        SubWriteError("Use default tax for purchases must be 0 or 1  ", a, FrmSupplierStructure.TxtSFUseDefaultTaxforPurchases.Text)
                                    Else
                                        'check data is 0 or 1
                                        If Fields(FrmSupplierStructure.TxtSFUseDefaultTaxforPurchases.Text) = "0" Or Fields(FrmSupplierStructure.TxtSFUseDefaultTaxforPurchases.Text) = "1" Then
                                        Else
                                            SubWriteError("Use default tax for purchases must be 0 or 1  ", a, FrmSupplierStructure.TxtSFUseDefaultTaxforPurchases.Text)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    'Payment Due Days
                    'maybe blank
                    'Validate
                    If IsDBNull(FrmSupplierStructure.TxtSFPaymentDue.Text) = True Then
                    Else
                        ' Payment due days is optional. When supplied it must be at most 3
                        ' characters, numeric and from 0 to 999, and the checks run in that order.
                        If FrmSupplierStructure.TxtSFPaymentDue.Text = vbNullString Then
                        Else
                            If FrmSupplierStructure.TxtSFPaymentDue.Text.Length = 0 Then
                            Else
                                'make sure field is not blank
                                If Len(Fields(FrmSupplierStructure.TxtSFPaymentDue.Text)) = 0 Then
                                Else
                                    'Check to 3 charactsers only
                                    If Len(Fields(FrmSupplierStructure.TxtSFPaymentDue.Text)) > 3 Then
                                        ' Length is tested before numeric form, so "1000" is
                                        ' rejected here as out of range, even though it is
                                        ' numeric.
                                        SubWriteError("Payment due days must between 0 and 999 ", a, FrmSupplierStructure.TxtSFPaymentDue.Text)
                                    Else
                                        ' Only a numeric cell reaches CInt below. For example "3x"
                                        ' is reported as non-numeric instead of raising a
                                        ' conversion error.
                                        If Not IsNumeric(Fields(FrmSupplierStructure.TxtSFPaymentDue.Text)) Then
                                            SubWriteError("Payment due days must be numeric   ", a, FrmSupplierStructure.TxtSFPaymentDue.Text)
                                        Else

                                            ' After the length limit this range test mainly
                                            ' catches negatives. "-5" is two characters and
                                            ' numeric, but converts below 0 and is reported.
                                            If CInt(Fields(FrmSupplierStructure.TxtSFPaymentDue.Text)) > 999 Or CInt(Fields(FrmSupplierStructure.TxtSFPaymentDue.Text)) < 0 Then
                                                SubWriteError("Payment due days must between 0 and 999   ", a, FrmSupplierStructure.TxtSFPaymentDue.Text)
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If

                    'country
                    If IsDBNull(FrmSupplierStructure.TxtSFCountryCode.Text) = True Then
                    Else
                        ' Country code is optional. When supplied it must be at most 5 characters
                        ' and must match a code in the country list.
                        If FrmSupplierStructure.TxtSFCountryCode.Text = vbNullString Then
                        Else
                            If FrmSupplierStructure.TxtSFCountryCode.Text.Length = 0 Then
                            Else
                                'make sure field is supplied
                                If Len(Fields(FrmSupplierStructure.TxtSFCountryCode.Text)) = 0 Then
                                Else
                                    'Check to 5 charactsers
                                    If Len(Fields(FrmSupplierStructure.TxtSFCountryCode.Text)) > 5 Then
                                        SubWriteError("Country cannot be more than 5 characters ", a, FrmSupplierStructure.TxtSFCountryCode.Text)
                                    Else
                                        blnFound = False
                                        ' Linear search from the first country record. Both sides
                                        ' are trimmed before comparing, and the search stops at
                                        ' the first match. When it runs out without a match,
                                        ' blnFound stays False and the row is reported.
                                        oCountryCodeRecord.MoveFirst()
                                        For i = 0 To oCountryCodeRecord.count
                                            If Trim(oCountryCodeRecord.Fields.Item("COUNTRY_CODE").Value) = Trim(Fields(FrmSupplierStructure.TxtSFCountryCode.Text)) Then
                                                blnFound = True
                                                Exit For
                                            End If
                                            ' The next record is moved to only after a failed
                                            ' comparison, so on a match the record cursor is left
                                            ' on the matching country.
                                            oCountryCodeRecord.movenext()
                                        Next
                                        If blnFound = False Then
                                            SubWriteError("Country not found in Sage ", a, FrmSupplierStructure.TxtSFCountryCode.Text)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If

                    'default_nominal LEDGER_CODE
                    If IsDBNull(FrmSupplierStructure.TxtSFDefaultNominal.Text) = True Then
                    Else
                        ' Default nominal is optional. When supplied it must be at most 8
                        ' characters, numeric, and present in the nominal ledger.
                        If FrmSupplierStructure.TxtSFDefaultNominal.Text = vbNullString Then
                        Else
                            If FrmSupplierStructure.TxtSFDefaultNominal.Text.Length = 0 Then
                            Else

                                'make sure field is supplied
                                If Len(Fields(FrmSupplierStructure.TxtSFDefaultNominal.Text)) = 0 Then
                                Else
                                    'Check to 8 charactsers only
                                    If Len(Fields(FrmSupplierStructure.TxtSFDefaultNominal.Text)) > 8 Then
                                        SubWriteError("Nominal code cannot be more than 8 characters ", a, FrmSupplierStructure.TxtSFDefaultNominal.Text)
                                    Else
                                        'must be numeric
                                        If Not IsNumeric(Fields(FrmSupplierStructure.TxtSFDefaultNominal.Text)) Then
                                            SubWriteError("Nominal code must be numeric ", a, FrmSupplierStructure.TxtSFDefaultNominal.Text)
                                        Else
                                            blnFound = False
                                            'check with nominal record
                                            oNominalRecord.Fields.Item("ACCOUNT_REF").Value = Trim(Fields(FrmSupplierStructure.TxtSFDefaultNominal.Text))
                                            blnFound = oNominalRecord.Find(False)

                                            If blnFound = False Then
                                                SubWriteError("Nominal code not found in Sage ", a, FrmSupplierStructure.TxtSFDefaultNominal.Text)
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If

                    'DEPARTMENT_CODE
                    'if not null
                    If IsDBNull(FrmSupplierStructure.TxtSFDepartment.Text) = True Then
                    Else
                        ' Department is optional and uses the same length, numeric and range rules
                        ' as payment due days. An over-long value and a value outside the range
                        ' report the same message.
                        If FrmSupplierStructure.TxtSFDepartment.Text = vbNullString Then
                        Else
                            If FrmSupplierStructure.TxtSFDepartment.Text.Length = 0 Then
                            Else

                                'make sure field is not blank
                                If Len(Fields(FrmSupplierStructure.TxtSFDepartment.Text)) = 0 Then
                                Else
                                    'Check to 3 characters only
                                    If Len(Fields(FrmSupplierStructure.TxtSFDepartment.Text)) > 3 Then
                                        SubWriteError("Department out of range, 0-999 only  ", a, FrmSupplierStructure.TxtSFDepartment.Text)
                                    Else
                                        'must be numeric
                                        If Not IsNumeric(Fields(FrmSupplierStructure.TxtSFDepartment.Text)) Then
                                            SubWriteError("Department must numeric ", a, FrmSupplierStructure.TxtSFDepartment.Text)
                                        Else
                                            ' This follows the payment due rule: at most three
                                            ' characters, numeric, and from 0 to 999 after
                                            ' conversion.
                                            If CInt(Fields(FrmSupplierStructure.TxtSFDepartment.Text)) > 999 Or CInt(Fields(FrmSupplierStructure.TxtSFDepartment.Text)) < 0 Then
                                                SubWriteError("Department out of range, 0-999 only  ", a, FrmSupplierStructure.TxtSFDepartment.Text)
                                            End If

                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If


                    'tax code T0-T99
                    If IsDBNull(FrmSupplierStructure.TxtSFDefaultTaxCode.Text) = True Then
                        SubWriteError("Must specify location of tax code  in file   ", a)
                    Else
                        ' Tax code is the third required field. An unmapped column is an error on
                        ' every line, and an empty cell is reported separately below.
                        If FrmSupplierStructure.TxtSFDefaultTaxCode.Text = vbNullString Then
                            SubWriteError("Must specify location of tax code in file   ", a)
                        Else
                            If FrmSupplierStructure.TxtSFDefaultTaxCode.Text.Length = 0 Then
                                SubWriteError("Must specify location of tax code in file   ", a)
                            Else
                                'make sure tax in field 
                                If Len(Fields(FrmSupplierStructure.TxtSFDefaultTaxCode.Text)) = 0 Then
                                    SubWriteError("Tax code Ref not supplied   ", a, FrmSupplierStructure.TxtSFDefaultTaxCode.Text)
                                Else
                                    'Check to 4 charactsers
                                    If Len(Fields(FrmSupplierStructure.TxtSFDefaultTaxCode.Text)) > 4 Then
                                        ' Codes longer than 4 characters fail before any format
                                        ' test, so "T100" (4 characters) reaches the range check
                                        ' while "T1000" stops here.
                                        SubWriteError("Tax code cannot be larger than 4 characters   ", a, FrmSupplierStructure.TxtSFDefaultTaxCode.Text)
                                    Else
                                        ' Accepted codes look either like "T" followed by a number
                                        ' or like a bare number, each from 0 to 99, and the
                                        ' leading T may be upper or lower case. For example "5",
                                        ' "T1", "t20" and "T99" pass, while "X1", "T100" and "TX"
                                        ' are reported.
                                        If Mid(Fields(FrmSupplierStructure.TxtSFDefaultTaxCode.Text), 1, 1).ToUpper <> "T" Then
                                            If IsNumeric(Fields(FrmSupplierStructure.TxtSFDefaultTaxCode.Text)) Then
                                                If CDbl(Fields(FrmSupplierStructure.TxtSFDefaultTaxCode.Text)) < 0 Or CDbl(Fields(FrmSupplierStructure.TxtSFDefaultTaxCode.Text)) > 99 Then
                                                    SubWriteError("Tax code must be valid Sage tax code T0-T99   ", a, FrmSupplierStructure.TxtSFDefaultTaxCode.Text)
                                                End If
                                            Else
                                                SubWriteError("Tax code must be valid Sage tax code T0-T99   ", a, FrmSupplierStructure.TxtSFDefaultTaxCode.Text)
                                            End If
                                        Else
                                            ' Up to three characters after the T are taken as the
                                            ' number. OrElse stops at the first failing test, so
                                            ' CDbl never sees a non-numeric remainder such as the
                                            ' "X" in "TX".
                                            If Not IsNumeric(Mid(Fields(FrmSupplierStructure.TxtSFDefaultTaxCode.Text), 2, 3)) OrElse CDbl(Mid(Fields(FrmSupplierStructure.TxtSFDefaultTaxCode.Text), 2, 3)) < 0 OrElse CDbl(Mid(Fields(FrmSupplierStructure.TxtSFDefaultTaxCode.Text), 2, 3)) > 99 Then
                                                SubWriteError("Tax code must be a valid Sage tax code T0-T99   ", a, FrmSupplierStructure.TxtSFDefaultTaxCode.Text)
                                            Else
                                                ' On success the numeric part is kept in tmp1field.
                                                ' For example "T20" leaves "20".
                                                tmp1field = Mid(Fields(FrmSupplierStructure.TxtSFDefaultTaxCode.Text), 2, 3)
                                            End If

                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If

                    ' CURRENCY
                    If IsDBNull(FrmSupplierStructure.TxtSFCurrencyCode.Text) = True Then
                    Else
                        ' Currency is optional. A numeric cell is treated as a currency record
                        ' number, and any other cell is treated as a currency code of up to 5
                        ' characters.
                        If FrmSupplierStructure.TxtSFCurrencyCode.Text = vbNullString Then
                        Else
                            If FrmSupplierStructure.TxtSFCurrencyCode.Text.Length = 0 Then
                            Else
                                'make sure field is supplied
                                If Len(Fields(FrmSupplierStructure.TxtSFCurrencyCode.Text)) = 0 Then
                                Else


                                    If IsNumeric(Fields(FrmSupplierStructure.TxtSFCurrencyCode.Text)) Then
                                        Select Case Fields(FrmSupplierStructure.TxtSFCurrencyCode.Text)
                                            ' "0" is accepted without any lookup or
                                            ' currency-change check. Every other number must be
                                            ' below the currency count, so with a count of 20 the
                                            ' values "5" and "19" are read and "20" or "25" is
                                            ' reported as not found.
                                            Case "0"
                                            Case Else
                                                If Fields(FrmSupplierStructure.TxtSFCurrencyCode.Text) < oCurrencyCodeData.Count Then
                                                    oCurrencyCodeData.Read(Fields(FrmSupplierStructure.TxtSFCurrencyCode.Text))
                                                    ' For an existing supplier, the code of the
                                                    ' requested record is compared with the code of the
                                                    ' record at its stored currency number plus one. For
                                                    ' example a stored currency of 1 is compared against
                                                    ' record 2, and differing codes are reported as a
                                                    ' currency change the existing transactions do not
                                                    ' allow.
                                                    If blnCurrencyIsUsed = True And blnCurrencyUsed = True Then
                                                        Dim strCurrency As String = ""
                                                        Dim intCurrency As String = ""
                                                        intCurrency = oCurrencyCodeData.Fields.Item("Code").Value
                                                        oCurrencyCodeData.Read(intCurrencyNumber + 1)
                                                        strCurrency = oCurrencyCodeData.Fields.Item("Code").Value
                                                        If strCurrency <> intCurrency Then
                                                            SubWriteError("Cannot Change Currency - Transactions in Sage ", a, FrmSupplierStructure.TxtSFCurrencyCode.Text)
                                                        End If

                                                    End If
                                                Else
                                                    'invalid currency
                                                    SubWriteError("Currency not found in Sage ", a, FrmSupplierStructure.TxtSFCurrencyCode.Text)
                                                End If

                                        End Select
                                    Else
                                        'currency now char 5
                                        'Check to 5 charactsers
                                        If Len(Fields(FrmSupplierStructure.TxtSFCurrencyCode.Text)) > 5 Then
                                            SubWriteError("Currency cannot be more than 5 characters ", a, FrmSupplierStructure.TxtSFCurrencyCode.Text)
                                        Else
                                            blnFound = False
                                            ' Code path: the currency list is scanned from the
                                            ' first record, comparing trimmed codes. On a match
                                            ' for an existing supplier, the zero-based loop
                                            ' position is compared with the stored CURRENCY text,
                                            ' and a difference is reported as a forbidden currency
                                            ' change.
                                            oCurrencyCodeData.MoveFirst()
                                            For i = 0 To oCurrencyCodeData.count
                                                If Trim(oCurrencyCodeData.Fields.Item("CODE").Value) = Trim(Fields(FrmSupplierStructure.TxtSFCurrencyCode.Text)) Then
                                                    If blnCurrencyIsUsed = True And blnCurrencyUsed = True Then
                                                        If strRecureLink <> i Then
                                                            SubWriteError("Cannot Change Currency - Transactions in Sage ", a, FrmSupplierStructure.TxtSFCurrencyCode.Text)
                                                        End If
                                                    End If

                                                    blnFound = True
                                                    Exit For
                                                End If
                                                oCurrencyCodeData.movenext()
                                            Next
                                            ' Only a code missing from the whole list is reported
                                            ' here. A matching code has already passed or been
                                            ' reported inside the loop.
                                            If blnFound = False Then
                                                SubWriteError("Currency not found in Sage ", a, FrmSupplierStructure.TxtSFCurrencyCode.Text)
                                            Else

                                            End If
                                        End If

                                    End If

                                End If
                            End If
                        End If
                    End If


                    'credit_limit
                    If IsDBNull(FrmSupplierStructure.TxtSFCreditLimit.Text) = True Then
                    Else
                        ' Credit limit is optional. A supplied cell must be at most 10 characters
                        ' and numeric, and no sign or range rule applies, so a negative value
                        ' passes.
                        If FrmSupplierStructure.TxtSFCreditLimit.Text = vbNullString Then
                        Else
                            If FrmSupplierStructure.TxtSFCreditLimit.Text.Length = 0 Then
                            Else
                                'make sure field is supplied
                                If Len(Fields(FrmSupplierStructure.TxtSFCreditLimit.Text)) = 0 Then
                                Else
                                    'Check to 10 charactsers
                                    If Len(Fields(FrmSupplierStructure.TxtSFCreditLimit.Text)) > 10 Then
                                        SubWriteError("Credit limit cannot be more than 10 characters ", a, FrmSupplierStructure.TxtSFCreditLimit.Text)
                                    Else
                                        ' The numeric test runs only after the length test, so
                                        ' "12345678901" fails on length alone, while "12,000"
                                        ' fails here only if IsNumeric rejects it under the
                                        ' current culture.
                                        If Not IsNumeric(Fields(FrmSupplierStructure.TxtSFCreditLimit.Text)) Then
                                            SubWriteError("Credit limit must be numeric ", a, FrmSupplierStructure.TxtSFCreditLimit.Text)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If


                    'account_number
                    If IsDBNull(FrmSupplierStructure.TxtSFBankAccountNumber.Text) = True Then
                    Else
                        ' Bank account number is optional, with a 60-character maximum and no
                        ' digit or format check.
                        If FrmSupplierStructure.TxtSFBankAccountNumber.Text = vbNullString Then
                        Else
                            If FrmSupplierStructure.TxtSFBankAccountNumber.Text.Length = 0 Then
                            Else
                                'make sure field is supplied
                                If Len(Fields(FrmSupplierStructure.TxtSFBankAccountNumber.Text)) = 0 Then
                                Else
                                    'Check to 60 charactsers
                                    If Len(Fields(FrmSupplierStructure.TxtSFBankAccountNumber.Text)) > 60 Then
                                        SubWriteError("Bank Account Number cannot be more than 60 characters ", a, FrmSupplierStructure.TxtSFBankAccountNumber.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If


                    'bank_sort_code
                    If IsDBNull(FrmSupplierStructure.TxtSFBankSortCode.Text) = True Then
                    Else
                        ' Bank sort code is optional, with a 10-character maximum. Separators such
                        ' as dashes are not checked and count toward the limit.
                        If FrmSupplierStructure.TxtSFBankSortCode.Text = vbNullString Then
                        Else
                            If FrmSupplierStructure.TxtSFBankSortCode.Text.Length = 0 Then
                            Else
                                'make sure field is supplied
                                If Len(Fields(FrmSupplierStructure.TxtSFBankSortCode.Text)) = 0 Then
                                Else
                                    'Check to 10 charactsers
                                    If Len(Fields(FrmSupplierStructure.TxtSFBankSortCode.Text)) > 10 Then
                                        SubWriteError("Bank Sort Code cannot be more than 10 characters ", a, FrmSupplierStructure.TxtSFBankSortCode.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If


                    'bank_name
                    If IsDBNull(FrmSupplierStructure.TxtSFBankName.Text) = True Then
                    Else
                        ' Bank name is optional, with a 60-character maximum.
                        If FrmSupplierStructure.TxtSFBankName.Text = vbNullString Then
                        Else
                            If FrmSupplierStructure.TxtSFBankName.Text.Length = 0 Then
                            Else
                                'make sure field is supplied
                                If Len(Fields(FrmSupplierStructure.TxtSFBankName.Text)) = 0 Then
                                Else
                                    'Check to 60 charactsers
                                    If Len(Fields(FrmSupplierStructure.TxtSFBankName.Text)) > 60 Then
                                        SubWriteError("Bank Account Name cannot be more than 60 characters ", a, FrmSupplierStructure.TxtSFBankName.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If


                    'bank_address_1
                    If IsDBNull(FrmSupplierStructure.TxtSFBankAddress1.Text) = True Then
                    Else
                        If FrmSupplierStructure.TxtSFBankAddress1.Text = vbNullString Then
                        Else
                            If FrmSupplierStructure.TxtSFBankAddress1.Text.Length = 0 Then
                            Else
                                'make sure field is supplied
                                If Len(Fields(FrmSupplierStructure.TxtSFBankAddress1.Text)) = 0 Then
                                Else
                                    'Check to 60 charactsers
                                    If Len(Fields(FrmSupplierStructure.TxtSFBankAddress1.Text)) > 60 Then
                                        SubWriteError("BankAddress1 cannot be more than 60 characters ", a, FrmSupplierStructure.TxtSFBankAddress1.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If

                    'bank_address_2

                    If IsDBNull(FrmSupplierStructure.TxtSFBankAddress2.Text) = True Then
                    Else
                        If FrmSupplierStructure.TxtSFBankAddress2.Text = vbNullString Then
                        Else
                            If FrmSupplierStructure.TxtSFBankAddress2.Text.Length = 0 Then
                            Else
                                'make sure field is supplied
                                If Len(Fields(FrmSupplierStructure.TxtSFBankAddress2.Text)) = 0 Then
                                Else
                                    'Check to 60 charactsers
                                    If Len(Fields(FrmSupplierStructure.TxtSFBankAddress2.Text)) > 60 Then
                                        SubWriteError("BankAddress2 cannot be more than 60 characters ", a, FrmSupplierStructure.TxtSFBankAddress2.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If

                    'bank_address_3
                    If IsDBNull(FrmSupplierStructure.TxtSFBankAddress3.Text) = True Then
                    Else
                        If FrmSupplierStructure.TxtSFBankAddress3.Text = vbNullString Then
                        Else
                            If FrmSupplierStructure.TxtSFBankAddress3.Text.Length = 0 Then
                            Else
                                'make sure field is supplied
                                If Len(Fields(FrmSupplierStructure.TxtSFBankAddress3.Text)) = 0 Then
                                Else
                                    'Check to 60 charactsers
                                    If Len(Fields(FrmSupplierStructure.TxtSFBankAddress3.Text)) > 60 Then
                                        SubWriteError("BankAddress3 cannot be more than 60 characters ", a, FrmSupplierStructure.TxtSFBankAddress3.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If
                    'bank_address_4
                    If IsDBNull(FrmSupplierStructure.TxtSFBankAddress4.Text) = True Then
                    Else
                        If FrmSupplierStructure.TxtSFBankAddress4.Text = vbNullString Then
                        Else
                            If FrmSupplierStructure.TxtSFBankAddress4.Text.Length = 0 Then
                            Else
                                'make sure field is supplied
                                If Len(Fields(FrmSupplierStructure.TxtSFBankAddress4.Text)) = 0 Then
                                Else
                                    'Check to 60 charactsers
                                    If Len(Fields(FrmSupplierStructure.TxtSFBankAddress4.Text)) > 60 Then
                                        SubWriteError("BankAddress4 cannot be more than 60 characters ", a, FrmSupplierStructure.TxtSFBankAddress4.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If
                    'bank_address_5
                    If IsDBNull(FrmSupplierStructure.TxtSFBankAddress5.Text) = True Then
                    Else
                        If FrmSupplierStructure.TxtSFBankAddress5.Text = vbNullString Then
                        Else
                            If FrmSupplierStructure.TxtSFBankAddress5.Text.Length = 0 Then
                            Else
                                'make sure field is supplied
                                If Len(Fields(FrmSupplierStructure.TxtSFBankAddress5.Text)) = 0 Then
                                Else
                                    'Check to 60 charactsers
                                    If Len(Fields(FrmSupplierStructure.TxtSFBankAddress5.Text)) > 60 Then
                                        SubWriteError("BankAddress5 cannot be more than 60 characters ", a, FrmSupplierStructure.TxtSFBankAddress5.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If

                    'bank ref
                    If IsDBNull(FrmSupplierStructure.TxtSFBankAddRef1.Text) = True Then
                    Else
                        ' First bank reference is optional, with a 60-character maximum.
                        If FrmSupplierStructure.TxtSFBankAddRef1.Text = vbNullString Then
                        Else
                            If FrmSupplierStructure.TxtSFBankAddRef1.Text.Length = 0 Then
                            Else
                                'make sure field is supplied
                                If Len(Fields(FrmSupplierStructure.TxtSFBankAddRef1.Text)) = 0 Then
                                Else
                                    'Check to 60 charactsers
                                    If Len(Fields(FrmSupplierStructure.TxtSFBankAddRef1.Text)) > 60 Then
                                        SubWriteError("BankAddref1 cannot be more than 60 characters ", a, FrmSupplierStructure.TxtSFBankAddRef1.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If


                    ' Second bank reference is optional, with the same 60-character maximum.
                    If IsDBNull(FrmSupplierStructure.TxtSFBankAddRef2.Text) = True Then
                    Else
                        If FrmSupplierStructure.TxtSFBankAddRef2.Text = vbNullString Then
                        Else
                            If FrmSupplierStructure.TxtSFBankAddRef2.Text.Length = 0 Then
                            Else
                                'make sure field is supplied
                                If Len(Fields(FrmSupplierStructure.TxtSFBankAddRef2.Text)) = 0 Then
                                Else
                                    'Check to 60 charactsers
                                    If Len(Fields(FrmSupplierStructure.TxtSFBankAddRef2.Text)) > 60 Then
                                        SubWriteError("BankAddref2 cannot be more than 60 characters ", a, FrmSupplierStructure.TxtSFBankAddRef2.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If


                    ' Third bank reference is optional, with the same 60-character maximum, read
                    ' from its own structure textbox.
                    If IsDBNull(FrmSupplierStructure.txtSFBankRef3.Text) = True Then
                    Else
                        If FrmSupplierStructure.txtSFBankRef3.Text = vbNullString Then
                        Else
                            If FrmSupplierStructure.txtSFBankRef3.Text.Length = 0 Then
                            Else
                                'make sure field is supplied
                                If Len(Fields(FrmSupplierStructure.txtSFBankRef3.Text)) = 0 Then
                                Else
                                    'Check to 60 charactsers
                                    If Len(Fields(FrmSupplierStructure.txtSFBankRef3.Text)) > 60 Then
                                        SubWriteError("BankAddref3 cannot be more than 60 characters ", a, FrmSupplierStructure.txtSFBankRef3.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If

                    'now other fields added

                    'roll number
                    If IsDBNull(FrmSupplierStructure.TxtSFBankRollNumber.Text) = True Then
                    Else
                        ' Bank roll number is optional, with a 60-character maximum.
                        If FrmSupplierStructure.TxtSFBankRollNumber.Text = vbNullString Then
                        Else
                            If FrmSupplierStructure.TxtSFBankRollNumber.Text.Length = 0 Then
                            Else
                                'make sure field is supplied
                                If Len(Fields(FrmSupplierStructure.TxtSFBankRollNumber.Text)) = 0 Then
                                Else
                                    'Check to 60 charactsers
                                    If Len(Fields(FrmSupplierStructure.TxtSFBankRollNumber.Text)) > 60 Then
                                        SubWriteError("BankRollNumber cannot be more than 60 characters ", a, FrmSupplierStructure.TxtSFBankRollNumber.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If

                    'iban
                    If IsDBNull(FrmSupplierStructure.TxtSFIBAN.Text) = True Then
                    Else
                        ' IBAN is optional, and only its length is checked: up to 60 characters,
                        ' with no checksum or country-format validation.
                        If FrmSupplierStructure.TxtSFIBAN.Text = vbNullString Then
                        Else
                            If FrmSupplierStructure.TxtSFIBAN.Text.Length = 0 Then
                            Else
                                'make sure field is supplied
                                If Len(Fields(FrmSupplierStructure.TxtSFIBAN.Text)) = 0 Then
                                Else
                                    'Check to 60 charactsers
                                    If Len(Fields(FrmSupplierStructure.TxtSFIBAN.Text)) > 60 Then
                                        SubWriteError("IBAN cannot be more than 60 characters ", a, FrmSupplierStructure.TxtSFIBAN.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If


                    'bic_swift
                    If IsDBNull(FrmSupplierStructure.TxtSFBankBicSwift.Text) = True Then
                    Else
                        ' BIC/SWIFT is optional, and only its 60-character maximum is checked.
                        If FrmSupplierStructure.TxtSFBankBicSwift.Text = vbNullString Then
                        Else
                            If FrmSupplierStructure.TxtSFBankBicSwift.Text.Length = 0 Then
                            Else
                                'make sure field is supplied
                                If Len(Fields(FrmSupplierStructure.TxtSFBankBicSwift.Text)) = 0 Then
                                Else
                                    'Check to 60 charactsers
                                    If Len(Fields(FrmSupplierStructure.TxtSFBankBicSwift.Text)) > 60 Then
                                        SubWriteError("SwiftBIC cannot be more than 60 characters ", a, FrmSupplierStructure.TxtSFBankBicSwift.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If
                    'end of extra fields

                End If
                ' Progress follows the line counter, which counts heading and blank lines too, so
                ' it reaches the maximum set in the first pass exactly when the last line is read.
                PrgBar.Value = a
                PrgBar.Refresh()
                Application.DoEvents()
            Loop
            ' Normal end of the second pass. The reader is closed with any close error swallowed,
            ' so that error cannot be reported as a validation failure.
            Try
                oreadfile.Close()
            Catch ex As Exception
            End Try
        Catch ex As Exception
            ' Any exception from opening, reading, splitting or converting ends the whole pass
            ' here. Only its message is reported, with no record number, and the cleanup below
            ' still runs.
            SubWriteError(ex.Message)
        End Try

        ' Cleanup runs on success and after an exception alike. The progress bar is hidden and the
        ' unseen structure form instance is closed.
        PrgBar.Visible = False
        FrmSupplierStructure.Close()

        Try
            ' Closing again is harmless after a normal finish. The empty Catch also absorbs the
            ' case where the reader was never opened.
            oreadfile.Close()
        Catch ex As Exception
        End Try
        oreadfile = Nothing
        ' The shared record object references are cleared so the next validation or import starts
        ' by creating its own objects, as the setup block at the top does.
        oCountryCodeRecord = Nothing
        oCurrencyCodeData = Nothing
        oPurchaseRecord = Nothing
        oSalesRecord = Nothing
        oHeaderData = Nothing
        oNominalRecord = Nothing
        oHeaderData = Nothing
        oSplitData = Nothing
        ' The verdict depends only on whether dtValidation holds any rows when the pass ends, so
        ' rows left in it from an earlier run would also count as failure here.
        If dtValidation.Rows.Count > 0 Then
            LblSummary.Text = "Summary : Validation failed"
        Else
            LblSummary.Text = "Summary : No Validation errors found"
        End If
        Exit Sub
    End Sub
End Class
