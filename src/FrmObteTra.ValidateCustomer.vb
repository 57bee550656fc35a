' Validates a comma-separated customer import file line by line, checking each row against a
' column mapping and against live Sage records. Each problem is reported through SubWriteError
' with its file row number and mapped column. The method first creates the country, currency,
' nominal, sales and header data objects through oWS. It then counts the file's lines to size the
' progress bar, reopens the file, skips the configured heading lines and splits each remaining
' line into a 1-based field array. Column positions come from the text boxes of a newly created
' frmCustomerStructure. The final summary depends only on whether dtValidation holds rows once the
' scan ends.
Imports System.IO
Imports System.Text

Partial Public Class FrmObteTra
    Inherits Form

    ''' <summary>
    ''' The file named in TxtFileToImport is opened three times: twice to count its lines and once
    ''' to validate them. A failed check does not stop the scan, so every data line is checked and
    ''' all its problems are logged. An exception escaping any check, however, ends the loop through
    ''' the outer Catch.
    ''' </summary>
    Sub fValidateCustomerFile()
        Dim fileH As StreamReader
        ' intX counts lines. During validation it holds the 1-based physical line number of the
        ' line just read, heading lines included, and it is passed to SubWriteError as the row.
        Dim intX As Integer
        ' Fields are stored from index 1, so element 0 stays empty and a line can hold at most 400
        ' fields. A 401st field raises an exception that ends the whole validation through the
        ' outer Catch.
        Dim strImportfromcustFileRow(400) As String
        Dim strImportFromCustFileLine As String
        ' Collects the characters of the current field until the next comma or the end of the
        ' line.
        Dim field As String
        ' After splitting, this holds the number of fields in the current line, which is the comma
        ' count plus one. It is also the loop variable for skipping heading lines.
        Dim lngDataRowIndex As Integer
        Dim booAllOk As Boolean
        Dim booVatFound As Boolean
        Dim booCountryFound As Boolean
        ' Receives the part after a leading T in the tax code. It is assigned only in the T
        ' branch, so for other rows it keeps the value from an earlier row.
        Dim strVatCode As String

        ' The column number of every customer field is read from the text boxes of this new
        ' instance. The instance is not shown here and is closed once validation ends. A mapping
        ' box left empty means that field is not validated.
        Dim frmCusValF As New frmCustomerStructure

        booAllOk = False
        booVatFound = False
        ' Set when the current row's account reference is found by the sales record lookup. It is
        ' reset at the start of each data row.
        Dim BooFirstTransactionExists As Boolean = False
        ' Holds the CURRENCY value of the existing account. The currency checks use it to decide
        ' whether the file asks for a different currency.
        Dim strCurrency As String = ""
        ' Set only when the found account has a non-zero count of linked header records. Only then
        ' are currency changes reported.
        Dim booTransactionExists As Boolean = False
        ' REM 26/02/2013 TEMPORARY FIX - NO EFFECT ON 2010 TEMPLATE
        Try  ' REM Temporary
            ' All five objects are created before the file is touched. The sales, nominal, country
            ' and currency objects serve the lookups below, and oHeaderData is replaced by the
            ' account's Link during the account check.
            oCountryCodeRecord = oWS.CreateObject("CountryCodeRecord")
            oCurrencyCodeData = oWS.CreateObject("CurrencyData")
            oNominalRecord = oWS.createobject("NominalRecord")
            oSalesRecord = oWS.createobject("SalesRecord")
            oHeaderData = oWS.createobject("HeaderData")
        Catch ex As Exception
            ' In batch mode, a creation failure is written both to the import error log and to a
            ' separate CSV under the failed-files path. The method then leaves without opening the
            ' import file.
            If bBatchInProgress = True Then
                SubWriteImportError("Cannot set data objects - connection to Sage failed", "", "")
                Dim strFailedFileName As String = ""
                Dim strStringToWrite As String = ""
                Dim swFailedFile As StreamWriter
                ' Year, month, day, hour, minute and second are appended as unpadded numbers with
                ' no separators. The Logon Failures folder under TxtBoxFailedPath must already
                ' exist, or the StreamWriter constructor throws from inside this Catch.
                strFailedFileName = TxtBoxFailedPath.Text & "\Logon Failures\Unable set data objects - connection to Sage failed " & Year(Date.Today) & Month(System.DateTime.Now) & System.DateTime.Now.Day & System.DateTime.Now.Hour & System.DateTime.Now.Minute & System.DateTime.Now.Second & ".CSV"
                swFailedFile = New StreamWriter(strFailedFileName)
                ' Close is in Finally so the failure file is released even if reading LastError
                ' throws.
                Try
                    strStringToWrite = "Unable to connect to Sage 50"
                    swFailedFile.WriteLine(strStringToWrite)
                    ' The text of oSDO.LastError follows the fixed first line, giving two lines in
                    ' the failure file.
                    swFailedFile.WriteLine(oSDO.LastError.text)
                Finally
                    swFailedFile.Close()
                End Try
                swFailedFile.Dispose()
                swFailedFile = Nothing
                ' Jumps straight to the end of the method. The progress bar, summary label and
                ' mapping form are left as they were.
                GoTo GetOutOfHere1
            Else
                ' Outside a batch the failure is only logged, with row 0 because no line has been
                ' counted yet, and the method goes on to read the file.
                SubWriteError("Cannot set data objects - connection to Sage failed", intX, "")
            End If
        End Try
        Try
            ' The same encoding is used for all three opens, so every pass decodes the lines
            ' identically.
            fileH = New StreamReader(TxtFileToImport.Text, System.Text.Encoding.Default)
            ' The first pass only counts lines, for the progress bar range.
            Do While (fileH.EndOfStream <> True)
                intX += 1
                fileH.ReadLine()
            Loop
            ' Sets the range from the first count; it is set again after the second pass with the
            ' same value.
            PrgBar.Maximum = intX
            ' REM 28/02/2013 ADD CAUSING ERROR ON FILE TO RETURN STOPS PROCESS
            Try
                ' An error while closing the counting reader is swallowed so that it cannot stop
                ' the validation pass.
                fileH.Close()
            Catch ex As Exception

            End Try
            fileH = Nothing

            ' The second counting pass gives the same total as the first. Making the bar visible
            ' before it means the bar shows while the file is reread.
            fileH = New StreamReader(TxtFileToImport.Text, System.Text.Encoding.Default)
            intX = 0
            lngDataRowIndex = 0
            PrgBar.Visible = True
            Do While (fileH.EndOfStream <> True)
                intX += 1
                fileH.ReadLine()
            Loop
            fileH.Close()
            fileH = Nothing

            ' DoEvents lets the form repaint the newly visible progress bar before its range is
            ' set.
            Application.DoEvents()
            ' The maximum counts every line, heading and blank lines included, while Value rises
            ' once per line after the headings, so Value cannot pass Maximum. With 1 heading line
            ' and 10 lines in all, Value stops at 9.
            PrgBar.Maximum = intX
            PrgBar.Minimum = 0
            PrgBar.Value = 0

            ' The third open is the validation pass. intX restarts at 0 so that row numbers match
            ' physical lines from the top of the file.
            fileH = New StreamReader(TxtFileToImport.Text, System.Text.Encoding.Default)
            intX = 0

            ' REM CODE TO READ THROUGH NO OF HEADING LINES
            If IsNumeric(frmCusValF.TxtNoOfHeadingLines.Text) = True Then

                ' Heading lines are read and discarded but still counted, so after 2 heading lines
                ' the first data line is reported as row 3. A blank, non-numeric or 0 setting
                ' skips nothing and treats the first line as data.
                If frmCusValF.TxtNoOfHeadingLines.Text <> "0" Then
                    ' CInt rounds a fractional setting to the nearest even whole number on a tie,
                    ' so 1.5 skips 2 lines and 2.5 also skips 2.
                    For lngDataRowIndex = 1 To CInt(frmCusValF.TxtNoOfHeadingLines.Text)
                        strImportFromCustFileLine = fileH.ReadLine()       ' get next line of data (row of data)
                        intX += 1
                    Next
                End If
            End If
            ' REM END

            Do While (fileH.EndOfStream <> True)
                ' intX advances before the read so that it names the line about to be validated.
                intX += 1
                strImportFromCustFileLine = ""
                field = ""
                lngDataRowIndex = 0
                ' Clearing sets every slot to Nothing, and Len(Nothing) is 0 in VB. A mapped
                ' column beyond the end of a short line therefore reads as empty, not as a value
                ' left over from the previous line.
                Array.Clear(strImportfromcustFileRow, 0, strImportfromcustFileRow.Length)
                LblSummary.Text = "Summary : Validating Record " & Str(intX)
                ' Updating the label and pumping messages for each line keeps the form responsive
                ' on long files.
                Application.DoEvents()

                strImportFromCustFileLine = fileH.ReadLine()       ' get next line of data (row of data)
                ' A blank line skips every check but still advances the row count and the progress
                ' bar.
                If Len(strImportFromCustFileLine) > 0 Then ' check that the line is not blank

                    ' REM DEAL WITH COMMAS IN QUOTES HERE
                    If Len(strImportFromCustFileLine) > 0 Then
                        ' The split below treats every comma as a separator, so after this call no
                        ' comma may remain that belongs inside a quoted value.
                        strImportFromCustFileLine = ParseCommasInQuotes(strImportFromCustFileLine)
                    End If
                    ' REM END
                    For intPos = 1 To Len(strImportFromCustFileLine)
                        ' Example: the line A,B,,C gives fields 1 to 4 as A, B, an empty string
                        ' and C.
                        If Mid(strImportFromCustFileLine, intPos, 1) = "," Then
                            lngDataRowIndex += 1
                            ' The index is raised before storing, so the first field lands at 1
                            ' and column numbers in the mapping are 1-based.
                            strImportfromcustFileRow(lngDataRowIndex) = field
                            field = ""
                        Else
                            field = field & Mid(strImportFromCustFileLine, intPos, 1)
                        End If
                    Next
                    ' The last field has no comma after it, so it is stored here. A trailing comma
                    ' therefore yields one extra empty field: A,B, gives three fields, the third
                    ' empty.
                    lngDataRowIndex += 1             ' REM Added extra increment of rowindex to deal with trailing commas
                    strImportfromcustFileRow(lngDataRowIndex) = field                 ' REM Get last fiels before carraige return
                    ' The account's currency and the two flags are cleared for each data row, so
                    ' the currency check cannot use the previous account's state.
                    strCurrency = ""
                    BooFirstTransactionExists = False
                    booTransactionExists = False

                    ' Account Ref
                    ' ****** Mandatory field *****
                    If IsDBNull(frmCusValF.TxtCFSageAccountREf.Text) = True Then
                        ' The account reference is mandatory: an unmapped column or an empty value
                        ' is an error. The mapping text is used directly as the array index and
                        ' converted implicitly, so it must hold a column number.
                        SubWriteError("Must specify location of account ref in file", intX, "")
                    ElseIf frmCusValF.TxtCFSageAccountREf.Text = Nothing Then
                        ' Comparing a string to Nothing with = is also true for an empty string,
                        ' so an empty mapping box is reported here.
                        SubWriteError("Must specify location of account ref in file", intX, "")
                    ElseIf Len(frmCusValF.TxtCFSageAccountREf.Text) = 0 Then
                        SubWriteError("Must specify location of account ref in file", intX, "")
                    ElseIf Len(strImportfromcustFileRow(frmCusValF.TxtCFSageAccountREf.Text)) = 0 Then
                        ' The mapping is present but this row's column is empty.
                        SubWriteError("Account Ref not supplied", intX, frmCusValF.TxtCFSageAccountREf.Text)
                    ElseIf Len(Trim(strImportfromcustFileRow(frmCusValF.TxtCFSageAccountREf.Text))) > 8 Then
                        ' Length is measured after Trim, so surrounding spaces don't count toward
                        ' the 8 characters; " ABC12345 " passes.
                        SubWriteError("Account Ref cannot be larger than 8 characters", intX, frmCusValF.TxtCFSageAccountREf.Text)
                    Else
                        ' Each character of the trimmed reference is tested against the forbidden
                        ' list, and one error is logged per offending character. A*B* therefore
                        ' produces two errors.
                        For intChar = 1 To Len(Trim(strImportfromcustFileRow(frmCusValF.TxtCFSageAccountREf.Text)))
                            If Mid(Trim(strImportfromcustFileRow(frmCusValF.TxtCFSageAccountREf.Text)), intChar, 1) = "*" Then
                                SubWriteError("Account Ref cannot contain a *", intX, frmCusValF.TxtCFSageAccountREf.Text)
                            End If
                            If Mid(Trim(strImportfromcustFileRow(frmCusValF.TxtCFSageAccountREf.Text)), intChar, 1) = "^" Then
                                SubWriteError("Account Ref cannot contain a ^", intX, frmCusValF.TxtCFSageAccountREf.Text)
                            End If
                            If Mid(Trim(strImportfromcustFileRow(frmCusValF.TxtCFSageAccountREf.Text)), intChar, 1) = "£" Then
                                SubWriteError("Account Ref cannot contain a £", intX, frmCusValF.TxtCFSageAccountREf.Text)
                            End If
                            If Mid(Trim(strImportfromcustFileRow(frmCusValF.TxtCFSageAccountREf.Text)), intChar, 1) = "+" Then
                                SubWriteError("Account Ref cannot contain a +", intX, frmCusValF.TxtCFSageAccountREf.Text)
                            End If
                            If Mid(Trim(strImportfromcustFileRow(frmCusValF.TxtCFSageAccountREf.Text)), intChar, 1) = "@" Then
                                SubWriteError("Account Ref cannot contain a @", intX, frmCusValF.TxtCFSageAccountREf.Text)
                            End If
                            If Mid(Trim(strImportfromcustFileRow(frmCusValF.TxtCFSageAccountREf.Text)), intChar, 1) = "," Then
                                SubWriteError("Account Ref cannot contain a comma", intX, frmCusValF.TxtCFSageAccountREf.Text)
                            End If
                            If Mid(Trim(strImportfromcustFileRow(frmCusValF.TxtCFSageAccountREf.Text)), intChar, 1) = "\" Then
                                SubWriteError("Account Ref cannot contain a \ ", intX, frmCusValF.TxtCFSageAccountREf.Text)
                            End If
                            If Mid(Trim(strImportfromcustFileRow(frmCusValF.TxtCFSageAccountREf.Text)), intChar, 1) = "|" Then
                                SubWriteError("Account Ref cannot contain a |", intX, frmCusValF.TxtCFSageAccountREf.Text)
                            End If
                            If Mid(Trim(strImportfromcustFileRow(frmCusValF.TxtCFSageAccountREf.Text)), intChar, 1) = ";" Then
                                SubWriteError("Account Ref cannot contain a ; ", intX, frmCusValF.TxtCFSageAccountREf.Text)
                            End If
                            If Mid(Trim(strImportfromcustFileRow(frmCusValF.TxtCFSageAccountREf.Text)), intChar, 1) = ":" Then
                                SubWriteError("Account Ref cannot contain a : ", intX, frmCusValF.TxtCFSageAccountREf.Text)
                            End If
                            If Mid(Trim(strImportfromcustFileRow(frmCusValF.TxtCFSageAccountREf.Text)), intChar, 1) = "~" Then
                                SubWriteError("Account Ref cannot contain a ~ ", intX, frmCusValF.TxtCFSageAccountREf.Text)
                            End If
                            If Mid(Trim(strImportfromcustFileRow(frmCusValF.TxtCFSageAccountREf.Text)), intChar, 1) = "{" Then
                                SubWriteError("Account Ref cannot contain a {", intX, frmCusValF.TxtCFSageAccountREf.Text)
                            End If
                            If Mid(Trim(strImportfromcustFileRow(frmCusValF.TxtCFSageAccountREf.Text)), intChar, 1) = "}" Then
                                SubWriteError("Account Ref cannot contain a } ", intX, frmCusValF.TxtCFSageAccountREf.Text)
                            End If
                            If Mid(Trim(strImportfromcustFileRow(frmCusValF.TxtCFSageAccountREf.Text)), intChar, 1) = "[" Then
                                SubWriteError("Account Ref cannot contain a [ ", intX, frmCusValF.TxtCFSageAccountREf.Text)
                            End If
                            If Mid(Trim(strImportfromcustFileRow(frmCusValF.TxtCFSageAccountREf.Text)), intChar, 1) = "]" Then
                                SubWriteError("Account Ref cannot contain a ] ", intX, frmCusValF.TxtCFSageAccountREf.Text)
                            End If
                            ' This lookup is inside the character loop, so it repeats once per
                            ' character with the same key and ends with the same flags as a single
                            ' lookup. A True from Find(False) marks the account as existing and
                            ' captures its CURRENCY for the currency checks further down.
                            oSalesRecord.Fields.Item("ACCOUNT_REF").Value = Trim(strImportfromcustFileRow(frmCusValF.TxtCFSageAccountREf.Text))
                            ' REM 09/02/2015 NEED TO GET CURRENCY DETAIL
                            If oSalesRecord.Find(False) = True Then
                                BooFirstTransactionExists = True
                                strCurrency = oSalesRecord.fields.item("CURRENCY").value
                                ' Link replaces oHeaderData with the records linked to the found
                                ' account; a Count above zero sets booTransactionExists.
                                oHeaderData = oSalesRecord.Link
                                If oHeaderData.Count > 0 Then
                                    booTransactionExists = True
                                End If
                            End If
                        Next
                        ' REM 09/02/2015 END
                    End If

                    ' Account Name
                    ' ******* Mandatory field *****

                    If IsDBNull(frmCusValF.TxtCFAccountName.Text) = True Then
                        ' The account name is also mandatory. Its 60-character limit counts the
                        ' value untrimmed, spaces included.
                        SubWriteError("Must specify location of account name in file", intX, "")
                    ElseIf frmCusValF.TxtCFAccountName.Text = Nothing Then
                        SubWriteError("Must specify location of account name in file", intX, "")
                    ElseIf Len(frmCusValF.TxtCFAccountName.Text) = 0 Then
                        ' REM Mandatory field
                        SubWriteError("Must specify location of account name     in file", intX, "")
                    ElseIf Len(strImportfromcustFileRow(frmCusValF.TxtCFAccountName.Text)) = 0 Then
                        ' Raised when the column is mapped but this row leaves it empty.
                        SubWriteError("Account name not supplied", intX, frmCusValF.TxtCFAccountName.Text)
                    ElseIf Len(strImportfromcustFileRow(frmCusValF.TxtCFAccountName.Text)) > 60 Then
                        SubWriteError("Account name cannot be larger than 60 characters", intX, frmCusValF.TxtCFAccountName.Text)
                    Else
                    End If

                    ' Contact
                    If IsDBNull(frmCusValF.TxtCFContactName.Text) = True Then
                    ElseIf frmCusValF.TxtCFContactName.Text = Nothing Then
                    ElseIf Len(frmCusValF.TxtCFContactName.Text) = 0 Then
                    ElseIf Len(strImportfromcustFileRow(frmCusValF.TxtCFContactName.Text)) = 0 Then
                    ElseIf Len(strImportfromcustFileRow(frmCusValF.TxtCFContactName.Text)) > 30 Then
                        ' The contact field is optional, like most fields below. An unmapped
                        ' column or an empty value is skipped, and only a supplied value is
                        ' checked, here against 30 characters.
                        SubWriteError("Contact name cannot be more than 30 characters ", intX, frmCusValF.TxtCFContactName.Text)
                    Else
                    End If

                    ' ADDRESS LINES 1-5

                    ' Address Line 1
                    If IsDBNull(frmCusValF.TxtCFStreet1.Text) = True Then
                    ElseIf frmCusValF.TxtCFStreet1.Text = Nothing Then
                    ElseIf Len(strImportfromcustFileRow(frmCusValF.TxtCFStreet1.Text)) > 60 Then
                        ' The address lines have no branch for an empty value. An empty value has
                        ' length 0, so it passes the 60-character test without an error.
                        SubWriteError("Street 1 cannot be more than 60 characters ", intX, frmCusValF.TxtCFStreet1.Text)
                    End If
                    ' Address Line 2
                    If IsDBNull(frmCusValF.TxtCFStreet2.Text) = True Then
                    ElseIf frmCusValF.TxtCFStreet2.Text = Nothing Then
                    ElseIf Len(strImportfromcustFileRow(frmCusValF.TxtCFStreet2.Text)) > 60 Then
                        ' The same 60-character rule applies to each of the five address columns,
                        ' counted without trimming.
                        SubWriteError("Street 2 cannot be more than 60 characters ", intX, frmCusValF.TxtCFStreet2.Text)
                    End If
                    ' Address Line 3

                    If IsDBNull(frmCusValF.TxtCFTown.Text) = True Then
                    ElseIf frmCusValF.TxtCFTown.Text = Nothing Then
                    ElseIf Len(strImportfromcustFileRow(frmCusValF.TxtCFTown.Text)) > 60 Then
                        SubWriteError("Town cannot be more than 60 characters ", intX, frmCusValF.TxtCFTown.Text)
                    End If
                    ' Address Line 4

                    If IsDBNull(frmCusValF.TxtCFCounty.Text) = True Then
                    ElseIf frmCusValF.TxtCFCounty.Text = Nothing Then
                    ElseIf Len(strImportfromcustFileRow(frmCusValF.TxtCFCounty.Text)) > 60 Then
                        SubWriteError("County cannot be more than 60 characters ", intX, frmCusValF.TxtCFCounty.Text)
                    End If
                    ' Address Line 5

                    If IsDBNull(frmCusValF.TxtCFPostCode.Text) = True Then
                    ElseIf frmCusValF.TxtCFPostCode.Text = Nothing Then
                    ElseIf Len(strImportfromcustFileRow(frmCusValF.TxtCFPostCode.Text)) > 60 Then
                        SubWriteError("Postcode cannot be more than 60 characters ", intX, frmCusValF.TxtCFPostCode.Text)
                    End If

                    ' Email
                    If IsDBNull(frmCusValF.TxtCFEmail.Text) = True Then
                    ElseIf frmCusValF.TxtCFEmail.Text = Nothing Then
                    ElseIf Len(frmCusValF.TxtCFEmail.Text) = 0 Then
                    ElseIf Len(strImportfromcustFileRow(frmCusValF.TxtCFEmail.Text)) = 0 Then
                    ElseIf Len(strImportfromcustFileRow(frmCusValF.TxtCFEmail.Text)) > 255 Then
                        SubWriteError("Email cannot be more than 255 characters ", intX, frmCusValF.TxtCFEmail.Text)
                    Else
                    End If

                    ' Email 2
                    If IsDBNull(frmCusValF.TxtCFEmail2.Text) = True Then
                    ElseIf frmCusValF.TxtCFEmail2.Text = Nothing Then
                    ElseIf Len(frmCusValF.TxtCFEmail2.Text) = 0 Then
                    ElseIf Len(strImportfromcustFileRow(frmCusValF.TxtCFEmail2.Text)) = 0 Then
                    ElseIf CInt(StrSageVersion) < 19 Then
                        ' Email 2 and Email 3 are rejected when a value is supplied and
                        ' StrSageVersion converts to a number below 19. The version test comes
                        ' before the length test, so under an older version only the version error
                        ' is logged. StrSageVersion must be numeric, or CInt throws and ends
                        ' validation.
                        SubWriteError("Email 3 Field does not exist in Sage 50 " & StrSageVersion, intX, frmCusValF.TxtCFEmail2.Text)
                    ElseIf Len(strImportfromcustFileRow(frmCusValF.TxtCFEmail2.Text)) > 255 Then
                        SubWriteError("Email 2 cannot be more than 255 characters ", intX, frmCusValF.TxtCFEmail2.Text)
                    Else
                    End If

                    ' Email 3
                    If IsDBNull(frmCusValF.TxtCFEmail3.Text) = True Then
                    ElseIf frmCusValF.TxtCFEmail3.Text = Nothing Then
                    ElseIf Len(frmCusValF.TxtCFEmail3.Text) = 0 Then
                    ElseIf Len(strImportfromcustFileRow(frmCusValF.TxtCFEmail3.Text)) = 0 Then
                    ElseIf CInt(StrSageVersion) < 19 Then
                        ' Same version gate as Email 2: a supplied value under a version below 19
                        ' is reported, and the length is tested only from 19 on.
                        SubWriteError("Email 3 Field does not exist in Sage 50 " & StrSageVersion, intX, frmCusValF.TxtCFEmail3.Text)
                    ElseIf Len(strImportfromcustFileRow(frmCusValF.TxtCFEmail3.Text)) > 255 Then
                        ' Email fields allow up to 255 characters, far more than the other contact
                        ' fields.
                        SubWriteError("Email 3 cannot be more than 255 characters ", intX, frmCusValF.TxtCFEmail3.Text)
                    Else

                    End If

                    ' ******** REM END OF EMAIL 3 OPTION FROM SAGE VERSION 19 ONLY

                    ' Phone
                    If IsDBNull(frmCusValF.TxtCFPhone1.Text) = True Then
                    ElseIf frmCusValF.TxtCFPhone1.Text = Nothing Then
                    ElseIf Len(frmCusValF.TxtCFPhone1.Text) = 0 Then
                    ElseIf Len(strImportfromcustFileRow(frmCusValF.TxtCFPhone1.Text)) = 0 Then
                    ElseIf Len(strImportfromcustFileRow(frmCusValF.TxtCFPhone1.Text)) > 30 Then
                        ' Phone, phone 2, fax, trade contact, VAT registration and the three
                        ' analysis fields all share a 30-character limit, counted without
                        ' trimming.
                        SubWriteError("Phone cannot be more than 30 characters ", intX, frmCusValF.TxtCFPhone1.Text)
                    Else
                    End If

                    ' Phone2
                    If IsDBNull(frmCusValF.TxtCFPhone2.Text) = True Then
                    ElseIf frmCusValF.TxtCFPhone2.Text = Nothing Then
                    ElseIf Len(frmCusValF.TxtCFPhone2.Text) = 0 Then
                    ElseIf Len(strImportfromcustFileRow(frmCusValF.TxtCFPhone2.Text)) = 0 Then
                    ElseIf Len(strImportfromcustFileRow(frmCusValF.TxtCFPhone2.Text)) > 30 Then
                        ' Same 30-character rule as the first phone number.
                        SubWriteError("Phone 2 cannot be more than 30 characters ", intX, frmCusValF.TxtCFPhone2.Text)
                    Else
                    End If

                    ' Fax
                    If IsDBNull(frmCusValF.TxtCFFax.Text) = True Then
                    ElseIf frmCusValF.TxtCFFax.Text = Nothing Then
                    ElseIf Len(frmCusValF.TxtCFFax.Text) = 0 Then
                    ElseIf Len(strImportfromcustFileRow(frmCusValF.TxtCFFax.Text)) = 0 Then
                    ElseIf Len(strImportfromcustFileRow(frmCusValF.TxtCFFax.Text)) > 30 Then
                        SubWriteError("fax cannot be more than 30 characters ", intX, frmCusValF.TxtCFFax.Text)
                    Else

                    End If
                    'TradeContact
                    If IsDBNull(frmCusValF.TxtCFTradeContact.Text) = True Then
                    ElseIf frmCusValF.TxtCFTradeContact.Text = Nothing Then
                    ElseIf Len(frmCusValF.TxtCFTradeContact.Text) = 0 Then
                    ElseIf Len(strImportfromcustFileRow(frmCusValF.TxtCFTradeContact.Text)) = 0 Then
                    ElseIf Len(strImportfromcustFileRow(frmCusValF.TxtCFTradeContact.Text)) > 30 Then
                        ' Trade contact follows the 30-character rule; an empty value is skipped.
                        SubWriteError("TradeContact cannot be more than 30 characters ", intX, frmCusValF.TxtCFTradeContact.Text)
                    Else
                    End If

                    ' VatRegistration
                    If IsDBNull(frmCusValF.TxtCFVatREgistration.Text) = True Then
                    ElseIf frmCusValF.TxtCFVatREgistration.Text = Nothing Then
                    ElseIf Len(frmCusValF.TxtCFVatREgistration.Text) = 0 Then
                    ElseIf Len(strImportfromcustFileRow(frmCusValF.TxtCFVatREgistration.Text)) = 0 Then
                    ElseIf Len(strImportfromcustFileRow(frmCusValF.TxtCFVatREgistration.Text)) > 30 Then
                        ' Only the length of the VAT registration is checked, not its format.
                        SubWriteError("VatRegistration cannot be more than 30 characters ", intX, frmCusValF.TxtCFVatREgistration.Text)
                    Else
                    End If

                    ' Analysis 1
                    If IsDBNull(frmCusValF.TxtCFAnalysis1.Text) = True Then
                    ElseIf frmCusValF.TxtCFAnalysis1.Text = Nothing Then
                    ElseIf Len(frmCusValF.TxtCFAnalysis1.Text) = 0 Then
                    ElseIf Len(strImportfromcustFileRow(frmCusValF.TxtCFAnalysis1.Text)) = 0 Then
                    ElseIf Len(strImportfromcustFileRow(frmCusValF.TxtCFAnalysis1.Text)) > 30 Then
                        ' Each analysis field is checked on its own against 30 characters, so one
                        ' row can log up to three such errors.
                        SubWriteError("Analysis1 cannot be more than 30 characters ", intX, frmCusValF.TxtCFAnalysis1.Text)
                    Else
                    End If
                    ' Analysis 2
                    If IsDBNull(frmCusValF.TxtCFAnalysis2) = True Then
                    ElseIf frmCusValF.TxtCFAnalysis2.Text = Nothing Then
                    ElseIf Len(frmCusValF.TxtCFAnalysis2.Text) = 0 Then
                    ElseIf Len(strImportfromcustFileRow(frmCusValF.TxtCFAnalysis2.Text)) = 0 Then
                    ElseIf Len(strImportfromcustFileRow(frmCusValF.TxtCFAnalysis2.Text)) > 30 Then
                        SubWriteError("Analysis2 cannot be more than 30 characters ", intX, frmCusValF.TxtCFAnalysis2.Text)
                    Else
                    End If
                    ' Analysis 3
                    If IsDBNull(frmCusValF.TxtCFAnalysis3.Text) = True Then
                    ElseIf frmCusValF.TxtCFAnalysis3.Text = Nothing Then
                    ElseIf Len(frmCusValF.TxtCFAnalysis3.Text) = 0 Then
                    ElseIf Len(strImportfromcustFileRow(frmCusValF.TxtCFAnalysis3.Text)) = 0 Then
                    ElseIf Len(strImportfromcustFileRow(frmCusValF.TxtCFAnalysis3.Text)) > 30 Then
                        SubWriteError("Analysis3 cannot be more than 30 characters ", intX, frmCusValF.TxtCFAnalysis3.Text)
                    Else
                    End If

                    ' Terms Agreed
                    If IsDBNull(frmCusValF.TxtCFTermsAgreed.Text) = True Then
                    ElseIf frmCusValF.TxtCFTermsAgreed.Text = Nothing Then
                    ElseIf Len(frmCusValF.TxtCFTermsAgreed.Text) = 0 Then
                    ElseIf Len(strImportfromcustFileRow(frmCusValF.TxtCFTermsAgreed.Text)) = 0 Then
                    ElseIf Len(strImportfromcustFileRow(frmCusValF.TxtCFTermsAgreed.Text)) > 1 Then
                        ' A flag must be exactly one character. A longer value such as 10 fails
                        ' here, and a single other character such as Y fails in the Else branch
                        ' below.
                        SubWriteError("Terms agreed must be 0 or 1  ", intX, frmCusValF.TxtCFTermsAgreed.Text)
                    ElseIf strImportfromcustFileRow(frmCusValF.TxtCFTermsAgreed.Text) = "0" Or strImportfromcustFileRow(frmCusValF.TxtCFTermsAgreed.Text) = "1" Then
                    Else
                        ' Reached by a one-character value that is neither 0 nor 1.
                        SubWriteError("Terms agreed must be 0 or 1  ", intX, frmCusValF.TxtCFTermsAgreed.Text)
                    End If

                    ' Send Remittances by email 
                    If IsDBNull(frmCusValF.TxtCFSendViaEmail.Text) = True Then
                    ElseIf frmCusValF.TxtCFSendViaEmail.Text = Nothing Then
                    ElseIf Len(frmCusValF.TxtCFSendViaEmail.Text) = 0 Then
                    ElseIf Len(strImportfromcustFileRow(frmCusValF.TxtCFSendViaEmail.Text)) = 0 Then
                    ElseIf Len(strImportfromcustFileRow(frmCusValF.TxtCFSendViaEmail.Text)) > 1 Then
                        ' Same one-character 0 or 1 rule as terms agreed.
                        SubWriteError("Send Remittances by email must be 0 or 1  ", intX, frmCusValF.TxtCFSendViaEmail.Text)
                    ElseIf strImportfromcustFileRow(frmCusValF.TxtCFSendViaEmail.Text) = "0" Or strImportfromcustFileRow(frmCusValF.TxtCFSendViaEmail.Text) = "1" Then
                    Else
                        ' A single character other than 0 or 1, such as T, ends here.
                        SubWriteError("Send Remittances by email must be 0 or 1  ", intX, frmCusValF.TxtCFSendViaEmail.Text)
                    End If

                    ' Use Default Nominal Code 
                    If IsDBNull(frmCusValF.TxtCFUseDefaultNominalCode.Text) = True Then
                    ElseIf frmCusValF.TxtCFUseDefaultNominalCode.Text = Nothing Then
                    ElseIf Len(frmCusValF.TxtCFUseDefaultNominalCode.Text) = 0 Then
                    ElseIf Len(strImportfromcustFileRow(frmCusValF.TxtCFUseDefaultNominalCode.Text)) = 0 Then
                    ElseIf Len(strImportfromcustFileRow(frmCusValF.TxtCFUseDefaultNominalCode.Text)) > 1 Then
                        ' Same 0 or 1 rule. The two messages differ slightly in wording but report
                        ' the same condition.
                        SubWriteError("Use default nominal code must be 0 or 1  ", intX, frmCusValF.TxtCFUseDefaultNominalCode.Text)
                    ElseIf strImportfromcustFileRow(frmCusValF.TxtCFUseDefaultNominalCode.Text) = "0" Or strImportfromcustFileRow(frmCusValF.TxtCFUseDefaultNominalCode.Text) = "1" Then
                    Else
                        SubWriteError("Use default nominal must be 0 or 1  ", intX, frmCusValF.TxtCFUseDefaultNominalCode.Text)
                    End If

                    ' Use Default Tax for Purchases 
                    If IsDBNull(frmCusValF.TxtCFUseDefaultTaxforPurchases.Text) = True Then
                    ElseIf frmCusValF.TxtCFUseDefaultTaxforPurchases.Text = Nothing Then
                    ElseIf Len(frmCusValF.TxtCFUseDefaultTaxforPurchases.Text) = 0 Then
                    ElseIf Len(strImportfromcustFileRow(frmCusValF.TxtCFUseDefaultTaxforPurchases.Text)) = 0 Then
                    ElseIf Len(strImportfromcustFileRow(frmCusValF.TxtCFUseDefaultTaxforPurchases.Text)) > 1 Then
                        ' Same 0 or 1 rule for the default purchase tax flag.
                        SubWriteError("Use default tax for purchases must be 0 or 1  ", intX, frmCusValF.TxtCFUseDefaultTaxforPurchases.Text)
                    ElseIf strImportfromcustFileRow(frmCusValF.TxtCFUseDefaultTaxforPurchases.Text) = "0" Or strImportfromcustFileRow(frmCusValF.TxtCFUseDefaultTaxforPurchases.Text) = "1" Then
                    Else
                        SubWriteError("Use default tax for purchases must be 0 or 1  ", intX, frmCusValF.TxtCFUseDefaultTaxforPurchases.Text)
                    End If

                    ' Payment Due Days 
                    If IsDBNull(frmCusValF.TxtCFPaymentDue.Text) = True Then
                    ElseIf frmCusValF.TxtCFPaymentDue.Text = Nothing Then
                    ElseIf Len(frmCusValF.TxtCFPaymentDue.Text) = 0 Then
                    ElseIf Len(strImportfromcustFileRow(frmCusValF.TxtCFPaymentDue.Text)) = 0 Then
                    ElseIf Len(strImportfromcustFileRow(frmCusValF.TxtCFPaymentDue.Text)) > 3 Then
                        ' Payment due days must be at most 3 characters, numeric, and from 0 to
                        ' 999. The length cap already keeps whole numbers under 1000. The value -5
                        ' passes the length and numeric tests and fails the range test, while 1.5
                        ' passes all three because CInt rounds it to 2.
                        SubWriteError("Payment due days must between 0 and 999 ", intX, frmCusValF.TxtCFPaymentDue.Text)
                    ElseIf Not IsNumeric(strImportfromcustFileRow(frmCusValF.TxtCFPaymentDue.Text)) Then
                        ' IsNumeric accepts signs, decimals and exponent forms, so 1e2 passes here
                        ' and converts to 100 below.
                        SubWriteError("Payment due days must be numeric   ", intX, frmCusValF.TxtCFPaymentDue.Text)
                    ElseIf CInt(strImportfromcustFileRow(frmCusValF.TxtCFPaymentDue.Text)) > 999 Or CInt(strImportfromcustFileRow(frmCusValF.TxtCFPaymentDue.Text)) < 0 Then
                        SubWriteError("Payment due days must between 0 and 999   ", intX, frmCusValF.TxtCFPaymentDue.Text)
                    Else
                    End If


                    ' Country Code
                    If IsDBNull(frmCusValF.TxtCFCountryCode.Text) = True Then
                    ElseIf frmCusValF.TxtCFCountryCode.Text = Nothing Then
                    ElseIf Len(frmCusValF.TxtCFCountryCode.Text) = 0 Then
                    ElseIf Len(strImportfromcustFileRow(frmCusValF.TxtCFCountryCode.Text)) = 0 Then
                    ElseIf Len(strImportfromcustFileRow(frmCusValF.TxtCFCountryCode.Text)) > 5 Then
                        ' A country code may have at most 5 characters. It must then match a
                        ' COUNTRY_CODE record, with both sides trimmed before comparing.
                        SubWriteError("Country cannot be more than 5 characters ", intX, frmCusValF.TxtCFCountryCode.Text)
                    Else
                        ' booCountryFound is reset here and reused below as the found flag for the
                        ' nominal and currency lookups.
                        booCountryFound = False
                        oCountryCodeRecord.MoveFirst
                        ' The loop runs from 0 to Count inclusive, starting at the first record
                        ' after MoveFirst. It leaves on the first match and otherwise steps
                        ' forward with movenext.
                        For intCounter = 0 To CInt(oCountryCodeRecord.count)
                            If Trim(oCountryCodeRecord.Fields.Item("COUNTRY_CODE").Value) = Trim(strImportfromcustFileRow(frmCusValF.TxtCFCountryCode.Text)) Then
                                booCountryFound = True
                                Exit For
                            Else
                                oCountryCodeRecord.movenext()
                            End If
                        Next intCounter
                        ' Reached when no record in the walk matched the trimmed code.
                        If booCountryFound = False Then
                            SubWriteError("Country not found in Sage ", intX, frmCusValF.TxtCFCountryCode.Text)
                        End If
                    End If
                    ' Default nominal code
                    If IsDBNull(frmCusValF.TxtCFDefaultNominal.Text) = True Then
                    ElseIf frmCusValF.TxtCFDefaultNominal.Text = Nothing Then
                    ElseIf Len(frmCusValF.TxtCFDefaultNominal.Text) = 0 Then
                    ElseIf Len(strImportfromcustFileRow(frmCusValF.TxtCFDefaultNominal.Text)) = 0 Then
                    ElseIf Len(strImportfromcustFileRow(frmCusValF.TxtCFDefaultNominal.Text)) > 8 Then
                        ' The default nominal code must be at most 8 characters and numeric, and
                        ' it must then exist as a nominal ACCOUNT_REF in Sage.
                        SubWriteError("Nominal code cannot be more than 8 characters ", intX, frmCusValF.TxtCFDefaultNominal.Text)
                    ElseIf Not IsNumeric(strImportfromcustFileRow(frmCusValF.TxtCFDefaultNominal.Text)) Then
                        SubWriteError("Nominal code must be numeric ", intX, frmCusValF.TxtCFDefaultNominal.Text)
                    Else
                        ' The reused flag is cleared before the lookup, although Find's result
                        ' then overwrites it directly.
                        booCountryFound = False
                        oNominalRecord.Fields.Item("ACCOUNT_REF").Value = Trim(strImportfromcustFileRow(frmCusValF.TxtCFDefaultNominal.Text))

                        ' Find reports whether a nominal record with the trimmed reference exists.
                        booCountryFound = oNominalRecord.Find(False)
                        If booCountryFound = False Then
                            SubWriteError("Nominal code not found in Sage ", intX, frmCusValF.TxtCFDefaultNominal.Text)
                        End If
                    End If

                    ' Department
                    If IsDBNull(frmCusValF.TxtCFDepartment.Text) = True Then
                    ElseIf frmCusValF.TxtCFDepartment.Text = Nothing Then
                    ElseIf Len(frmCusValF.TxtCFDepartment.Text) = 0 Then
                    ElseIf Len(strImportfromcustFileRow(frmCusValF.TxtCFDepartment.Text)) = 0 Then
                    ElseIf Len(strImportfromcustFileRow(frmCusValF.TxtCFDepartment.Text)) > 3 Then
                        ' A department must be at most 3 characters, numeric, and from 0 to 999.
                        ' The value -1 passes the length and numeric tests and is caught by the
                        ' range test.
                        SubWriteError("Department out of range, 0-999 only  ", intX, frmCusValF.TxtCFDepartment.Text)
                    ElseIf Not IsNumeric(strImportfromcustFileRow(frmCusValF.TxtCFDepartment.Text)) Then
                        SubWriteError("Department must be numeric ", intX, frmCusValF.TxtCFDepartment.Text)
                    ElseIf CInt(strImportfromcustFileRow(frmCusValF.TxtCFDepartment.Text)) > 999 Or CInt(strImportfromcustFileRow(frmCusValF.TxtCFDepartment.Text)) < 0 Then
                        SubWriteError("Department out of range, 0-999 only  ", intX, frmCusValF.TxtCFDepartment.Text)
                    Else
                    End If

                    ' Default Tax Code
                    If IsDBNull(frmCusValF.TxtCFDefaultTaxCode.Text) = True Then
                    ElseIf frmCusValF.TxtCFDefaultTaxCode.Text = Nothing Then
                    ElseIf Len(frmCusValF.TxtCFDefaultTaxCode.Text) = 0 Then
                        SubWriteError("Must specify location of tax code in file   ", intX, "")
                    ElseIf Len(strImportfromcustFileRow(frmCusValF.TxtCFDefaultTaxCode.Text)) = 0 Then
                        ' Once the tax code column is mapped, an empty value is an error for every
                        ' row, unlike the other optional fields.
                        SubWriteError("Tax Code Ref not supplied   ", intX, frmCusValF.TxtCFDefaultTaxCode.Text)
                    ElseIf Len(strImportfromcustFileRow(frmCusValF.TxtCFDefaultTaxCode.Text)) > 4 Then
                        ' The 4-character cap fits T99 or 99, and it means the Mid(…, 2, 3) below
                        ' always takes the whole remainder after T.
                        SubWriteError("Tax Code cannot be larger than 4 characters   ", intX, frmCusValF.TxtCFDefaultTaxCode.Text)
                    Else
                        ' Two forms are accepted: a plain number from 0 to 99, or "T" or "t"
                        ' followed by a numeric rest. For the T form the rest must be a number
                        ' from 0 to 99. strVatCode keeps that rest, e.g. "T20" gives "20".
                        If Mid(strImportfromcustFileRow(frmCusValF.TxtCFDefaultTaxCode.Text), 1, 1).ToUpper <> "T" Then
                            ' In the plain numeric form, any number from 0 to 99 is accepted,
                            ' decimals included, such as 20 or 2.5, and strVatCode is left
                            ' untouched.
                            If IsNumeric(strImportfromcustFileRow(frmCusValF.TxtCFDefaultTaxCode.Text)) Then
                                If CDbl(strImportfromcustFileRow(frmCusValF.TxtCFDefaultTaxCode.Text)) < 0 Or CDbl(strImportfromcustFileRow(frmCusValF.TxtCFDefaultTaxCode.Text)) > 99 Then
                                    SubWriteError("Tax code must be valid Sage tax code T0-T99   ", intX, frmCusValF.TxtCFDefaultTaxCode.Text)
                                End If
                            Else
                                ' Text that neither starts with T nor is numeric, such as V1, is
                                ' rejected here.
                                SubWriteError("Tax code must be valid Sage tax code T0-T99   ", intX, frmCusValF.TxtCFDefaultTaxCode.Text)
                            End If

                        ElseIf Not IsNumeric(Mid(strImportfromcustFileRow(frmCusValF.TxtCFDefaultTaxCode.Text), 2, 3)) OrElse CDbl(Mid(strImportfromcustFileRow(frmCusValF.TxtCFDefaultTaxCode.Text), 2, 3)) < 0 OrElse CDbl(Mid(strImportfromcustFileRow(frmCusValF.TxtCFDefaultTaxCode.Text), 2, 3)) > 99 Then

                            ' A bare T leaves an empty remainder, which is not numeric, so it is
                            ' rejected. OrElse stops before CDbl whenever the remainder is not
                            ' numeric, so CDbl only sees numeric text.
                            SubWriteError("Tax Code must be a valid Sage tax code T0-T99   ", intX, frmCusValF.TxtCFDefaultTaxCode.Text)
                        Else
                            strVatCode = Mid(strImportfromcustFileRow(frmCusValF.TxtCFDefaultTaxCode.Text), 2, 3)
                        End If
                    End If
                    'Currency Code

                    If IsDBNull(frmCusValF.TxtCFCurrencyCode.Text) = True Then
                    ElseIf frmCusValF.TxtCFCurrencyCode.Text = Nothing Then
                    ElseIf Len(frmCusValF.TxtCFCurrencyCode.Text) = 0 Then
                    ElseIf Len(strImportfromcustFileRow(frmCusValF.TxtCFCurrencyCode.Text)) = 0 Then
                    ElseIf IsNumeric(strImportfromcustFileRow(frmCusValF.TxtCFCurrencyCode.Text)) = True Then
                        ' A numeric currency value is treated as a record number in the currency
                        ' data, not as a currency code.
                        Dim strValue As String = strImportfromcustFileRow(frmCusValF.TxtCFCurrencyCode.Text)
                        Select Case strValue
                            ' The value 0 is accepted without reading any record and without the
                            ' currency-change check, even when the account has transactions.
                            Case "0"

                            ' The string is compared numerically with Count under late binding.
                            ' With 5 currency records, values 1 to 4 come here, and 5 or more fall
                            ' to Case Else.
                            Case Is < oCurrencyCodeData.Count

                                ' Positions oCurrencyCodeData on the record numbered by the file
                                ' value, so its Code can be compared with the account's current
                                ' currency.
                                oCurrencyCodeData.Read(strImportfromcustFileRow(frmCusValF.TxtCFCurrencyCode.Text))
                                ' The change check runs only for an account that exists and has
                                ' linked records; a new account may take any currency.
                                If BooFirstTransactionExists And booTransactionExists Then
                                    Dim strSagecurrency As String = ""
                                    Dim strLoadedcurrency As String = ""
                                    strLoadedcurrency = oCurrencyCodeData.Fields.Item("Code").Value
                                    ' The account's stored currency is read at record strCurrency
                                    ' + 1, one above its value, while the file value is read as
                                    ' given. An account with currency 2 and a file value of 3
                                    ' compare the same record and pass, but a file value of 4 is
                                    ' reported.
                                    oCurrencyCodeData.Read(CDbl(strCurrency) + 1)
                                    strSagecurrency = oCurrencyCodeData.Fields.Item("Code").Value
                                    If strSagecurrency <> strLoadedcurrency Then
                                        ' Logged when the two records hold different codes.
                                        SubWriteError("Cannot Change Currency - Transactions in Sage ", intX, frmCusValF.TxtCFCurrencyCode.Text)
                                    End If
                                End If
                            Case Else
                                ' A value equal to or above the record count has no matching
                                ' record.
                                SubWriteError("Currency not found in Sage ", intX, frmCusValF.TxtCFCurrencyCode.Text)
                        End Select
                    ElseIf Len(strImportfromcustFileRow(frmCusValF.TxtCFCurrencyCode.Text)) > 5 Then
                        ' A non-numeric currency value is treated as a code of at most 5
                        ' characters.
                        SubWriteError("currency cannot be more than 5 characters ", intX, frmCusValF.TxtCFCurrencyCode.Text)
                    Else
                        ' The reused found flag is cleared before the walk through the currency
                        ' records.
                        booCountryFound = False
                        oCurrencyCodeData.MoveFirst

                        ' Walks the records from the first, comparing trimmed CODE values. The
                        ' loop counter is the record's 0-based position in the walk, and that
                        ' position is what gets compared with the account's stored currency.
                        For intcurrCounter = 0 To CInt(oCurrencyCodeData.count)
                            If Trim(oCurrencyCodeData.Fields.Item("CODE").Value) = Trim(strImportfromcustFileRow(frmCusValF.TxtCFCurrencyCode.Text)) Then

                                If BooFirstTransactionExists And booTransactionExists Then

                                    ' strCurrency is a string and intcurrCounter an integer, so
                                    ' they are compared as numbers. For an account with currency 1
                                    ' and transactions, a code found at position 1 passes, while a
                                    ' code found at position 2 is reported.
                                    If strCurrency <> intcurrCounter Then
                                        SubWriteError("Cannot Change Currency - Transactions in Sage ", intX, frmCusValF.TxtCFCurrencyCode.Text)
                                    End If

                                End If

                                ' A matched code is marked found even after a change error, so
                                ' "not found" is not logged as well.
                                booCountryFound = True

                                Exit For
                            Else
                                ' Steps to the next record only when this one did not match, so a
                                ' match leaves the cursor on that record.
                                oCurrencyCodeData.movenext()
                            End If
                        Next intcurrCounter


                        ' Reported when no record in the walk had a matching code.
                        If booCountryFound = False Then
                            SubWriteError("Currency not found in Sage ", intX, frmCusValF.TxtCFCurrencyCode.Text)
                        Else
                        End If
                    End If

                    ' Credit Limit
                    If IsDBNull(frmCusValF.TxtCFCreditLimit.Text) = True Then
                    ElseIf frmCusValF.TxtCFCreditLimit.Text = Nothing Then
                    ElseIf Len(frmCusValF.TxtCFCreditLimit.Text) = 0 Then
                    ElseIf Len(strImportfromcustFileRow(frmCusValF.TxtCFCreditLimit.Text)) = 0 Then
                    ElseIf Len(strImportfromcustFileRow(frmCusValF.TxtCFCreditLimit.Text)) > 10 Then
                        ' The credit limit may have at most 10 characters, counting any sign or
                        ' decimal point, and must be numeric. No range is enforced, so a negative
                        ' value passes.
                        SubWriteError("Credit limit cannot be more than 10 characters ", intX, frmCusValF.TxtCFCreditLimit.Text)
                    ElseIf Not IsNumeric(strImportfromcustFileRow(frmCusValF.TxtCFCreditLimit.Text)) Then
                        SubWriteError("Credit limit must be numeric ", intX, frmCusValF.TxtCFCreditLimit.Text)
                    Else

                    End If

                    ' Bank Account Number
                    If IsDBNull(frmCusValF.TxtCFBankAccountNumber.Text) = True Then
                    ElseIf frmCusValF.TxtCFBankAccountNumber.Text = Nothing Then
                    ElseIf Len(frmCusValF.TxtCFBankAccountNumber.Text) = 0 Then
                    ElseIf Len(strImportfromcustFileRow(frmCusValF.TxtCFBankAccountNumber.Text)) = 0 Then
                    ElseIf Len(strImportfromcustFileRow(frmCusValF.TxtCFBankAccountNumber.Text)) > 60 Then
                        ' Bank fields allow 60 characters, except the sort code, which allows 10.
                        SubWriteError("Bank Account Number cannot be more than 60 characters ", intX, frmCusValF.TxtCFBankAccountNumber.Text)
                    Else
                    End If

                    ' Bank Sort Code
                    If IsDBNull(frmCusValF.TxtCFBankSortCode.Text) = True Then
                    ElseIf frmCusValF.TxtCFBankSortCode.Text = Nothing Then
                    ElseIf Len(frmCusValF.TxtCFBankSortCode.Text) = 0 Then
                    ElseIf Len(strImportfromcustFileRow(frmCusValF.TxtCFBankSortCode.Text)) = 0 Then
                    ElseIf Len(strImportfromcustFileRow(frmCusValF.TxtCFBankSortCode.Text)) > 10 Then
                        ' The sort code is checked for length only, so any characters, such as
                        ' dashes, pass.
                        SubWriteError("Bank Sort Code cannot be more than 10 characters ", intX, frmCusValF.TxtCFBankSortCode.Text)
                    Else
                    End If
                    ' Bank Account Name
                    If IsDBNull(frmCusValF.TxtCFBankName.Text) = True Then
                    ElseIf frmCusValF.TxtCFBankName.Text = Nothing Then
                    ElseIf Len(frmCusValF.TxtCFBankName.Text) = 0 Then
                    ElseIf Len(strImportfromcustFileRow(frmCusValF.TxtCFBankName.Text)) = 0 Then
                    ElseIf Len(strImportfromcustFileRow(frmCusValF.TxtCFBankName.Text)) > 60 Then
                        ' Bank account name uses the 60-character limit, counted untrimmed.
                        SubWriteError("Bank Account Name cannot be more than 60 characters ", intX, frmCusValF.TxtCFBankName.Text)
                    Else
                    End If

                    ' Bank Address 1
                    If IsDBNull(frmCusValF.TxtCFBankAddress1.Text) = True Then
                    ElseIf frmCusValF.TxtCFBankAddress1.Text = Nothing Then
                    ElseIf Len(frmCusValF.TxtCFBankAddress1.Text) = 0 Then
                    ElseIf Len(strImportfromcustFileRow(frmCusValF.TxtCFBankAddress1.Text)) = 0 Then
                    ElseIf Len(strImportfromcustFileRow(frmCusValF.TxtCFBankAddress1.Text)) > 60 Then
                        SubWriteError("BankAddress1 cannot be more than 60 characters ", intX, frmCusValF.TxtCFBankAddress1.Text)
                    Else
                    End If

                    ' Bank Address 2
                    If IsDBNull(frmCusValF.TxtCFBankAddress2.Text) = True Then
                    ElseIf frmCusValF.TxtCFBankAddress2.Text = Nothing Then
                    ElseIf Len(frmCusValF.TxtCFBankAddress2.Text) = 0 Then
                    ElseIf Len(strImportfromcustFileRow(frmCusValF.TxtCFBankAddress2.Text)) = 0 Then
                    ElseIf Len(strImportfromcustFileRow(frmCusValF.TxtCFBankAddress2.Text)) > 60 Then
                        SubWriteError("BankAddress2 cannot be more than 60 characters ", intX, frmCusValF.TxtCFBankAddress2.Text)
                    Else
                    End If

                    ' Bank Address 3
                    If IsDBNull(frmCusValF.TxtCFBankAddress3.Text) = True Then

                    ElseIf frmCusValF.TxtCFBankAddress3.Text = Nothing Then

                    ElseIf Len(frmCusValF.TxtCFBankAddress3.Text) = 0 Then

                    ElseIf Len(Trim(strImportfromcustFileRow(frmCusValF.TxtCFBankAddress3.Text))) = 0 Then

                    ElseIf Len(Trim(strImportfromcustFileRow(frmCusValF.TxtCFBankAddress3.Text))) > 60 Then
                        ' Bank address 3 trims for both the empty test and the length test, so a
                        ' value of spaces only is skipped and padding doesn't count toward 60.
                        SubWriteError("BankAddress3 cannot be more than 60 characters ", intX, frmCusValF.TxtCFBankAddress3.Text)
                    End If

                    ' Bank Address 4
                    If IsDBNull(frmCusValF.TxtCFBankAddress4.Text) = True Then

                    ElseIf frmCusValF.TxtCFBankAddress4.Text = Nothing Then

                    ElseIf Len(frmCusValF.TxtCFBankAddress4.Text) = 0 Then

                    ElseIf Len(strImportfromcustFileRow(frmCusValF.TxtCFBankAddress4.Text)) = 0 Then

                    ElseIf Len(Trim(strImportfromcustFileRow(frmCusValF.TxtCFBankAddress4.Text))) > 60 Then
                        ' Bank address 4 tests emptiness without trimming, so a value of spaces
                        ' only goes on to the trimmed length test and passes.
                        SubWriteError("BankAddress4 cannot be more than 60 characters ", intX, frmCusValF.TxtCFBankAddress4.Text)
                    End If

                    ' Bank Address 5
                    If IsDBNull(frmCusValF.TxtCFBankAddress5.Text) = True Then
                    ElseIf frmCusValF.TxtCFBankAddress5.Text = Nothing Then
                    ElseIf Len(frmCusValF.TxtCFBankAddress5.Text) = 0 Then
                    ElseIf Len(Trim(strImportfromcustFileRow(frmCusValF.TxtCFBankAddress5.Text))) = 0 Then
                    ElseIf Len(Trim(strImportfromcustFileRow(frmCusValF.TxtCFBankAddress5.Text))) > 60 Then
                        ' Bank address 5 trims for both tests, like bank address 3.
                        SubWriteError("BankAddress5 cannot be more than 60 characters ", intX, frmCusValF.TxtCFBankAddress5.Text)
                    End If
                    ' Bank Address Ref 1
                    If IsDBNull(frmCusValF.TxtCFBankAddRef1.Text) = True Then
                    ElseIf frmCusValF.TxtCFBankAddRef1.Text = Nothing Then
                    ElseIf Len(frmCusValF.TxtCFBankAddRef1.Text) = 0 Then
                    ElseIf Len(Trim(strImportfromcustFileRow(frmCusValF.TxtCFBankAddRef1.Text))) = 0 Then
                    ElseIf Len(strImportfromcustFileRow(frmCusValF.TxtCFBankAddRef1.Text)) > 60 Then
                        ' From here the empty test trims, so spaces alone are skipped, but the
                        ' length test counts the untrimmed value, padding included.
                        SubWriteError("BankAddref1 cannot be more than 60 characters ", intX, frmCusValF.TxtCFBankAddRef1.Text)
                    Else
                    End If

                    ' Payment Ref 2
                    If IsDBNull(frmCusValF.TxtCFBankAddRef2.Text) = True Then
                    ElseIf frmCusValF.TxtCFBankAddRef2.Text = Nothing Then
                    ElseIf Len(frmCusValF.TxtCFBankAddRef2.Text) = 0 Then
                    ElseIf Len(Trim(strImportfromcustFileRow(frmCusValF.TxtCFBankAddRef2.Text))) = 0 Then
                    ElseIf Len(strImportfromcustFileRow(frmCusValF.TxtCFBankAddRef2.Text)) > 60 Then
                        ' Same mixed trimming as the first bank reference.
                        SubWriteError("BankAddref2 cannot be more than 60 characters ", intX, frmCusValF.TxtCFBankAddRef2.Text)
                    End If

                    ' Bank Address Ref 3
                    If IsDBNull(frmCusValF.txtCFBankRef3.Text) = True Then
                    ElseIf frmCusValF.txtCFBankRef3.Text = Nothing Then
                    ElseIf Len(frmCusValF.txtCFBankRef3.Text) = 0 Then
                    ElseIf Len(Trim(strImportfromcustFileRow(frmCusValF.txtCFBankRef3.Text))) = 0 Then
                    ElseIf Len(strImportfromcustFileRow(frmCusValF.txtCFBankRef3.Text)) > 60 Then
                        ' The mapping box here is txtCFBankRef3; the rule is the same as for the
                        ' other references.
                        SubWriteError("BankAddref3 cannot be more than 60 characters ", intX, frmCusValF.txtCFBankRef3.Text)
                    End If

                    ' Bank Account Roll Number
                    If IsDBNull(frmCusValF.TxtCFBankRollNumber.Text) = True Then
                    ElseIf frmCusValF.TxtCFBankRollNumber.Text = Nothing Then
                    ElseIf Len(frmCusValF.TxtCFBankRollNumber.Text) = 0 Then
                    ElseIf Len(Trim(strImportfromcustFileRow(frmCusValF.TxtCFBankRollNumber.Text))) = 0 Then
                    ElseIf Len(strImportfromcustFileRow(frmCusValF.TxtCFBankRollNumber.Text)) > 60 Then
                        ' The roll number uses the same 60-character limit with the untrimmed
                        ' length.
                        SubWriteError("BankRollNumber cannot be more than 60 characters ", intX, frmCusValF.TxtCFBankRollNumber.Text)
                    End If

                    ' IBAN Number
                    If IsDBNull(frmCusValF.TxtCFIBAN.Text) = True Then
                    ElseIf frmCusValF.TxtCFIBAN.Text = Nothing Then
                    ElseIf Len(frmCusValF.TxtCFIBAN.Text) = 0 Then
                    ElseIf Len(Trim(strImportfromcustFileRow(frmCusValF.TxtCFIBAN.Text))) = 0 Then
                    ElseIf Len(strImportfromcustFileRow(frmCusValF.TxtCFIBAN.Text)) > 60 Then
                        ' The IBAN is checked for length only, not for its structure.
                        SubWriteError("IBAN cannot be more than 60 characters ", intX, frmCusValF.TxtCFIBAN.Text)
                    End If
                    ' SwiftBic Code
                    If IsDBNull(frmCusValF.TxtCFBankBicSwift.Text) = True Then
                    ElseIf frmCusValF.TxtCFBankBicSwift.Text = Nothing Then
                    ElseIf Len(frmCusValF.TxtCFBankBicSwift.Text) = 0 Then
                    ElseIf Len(Trim(strImportfromcustFileRow(frmCusValF.TxtCFBankBicSwift.Text))) = 0 Then
                    ElseIf Len(strImportfromcustFileRow(frmCusValF.TxtCFBankBicSwift.Text)) > 60 Then
                        ' Like the IBAN, the SWIFT/BIC field is checked only for length.
                        SubWriteError("SwiftBIC cannot be more than 60 characters ", intX, frmCusValF.TxtCFBankBicSwift.Text)
                    Else
                    End If

                End If
                ' Advanced once per line read after the headings, blank lines included, which
                ' keeps it within the Maximum set from the full count.
                PrgBar.Value = PrgBar.Value + 1
                PrgBar.Refresh()
                Application.DoEvents()
            Loop

        Catch ex As Exception
            ' An exception from any check ends the whole loop, so later rows are not validated.
            ' Its message is logged with no row number.
            SubWriteError(ex.Message, "", "")
        Finally
            'Sage 50 doesn't seem to like the file being left open and causes stops
            Try
                ' The close is guarded because fileH is Nothing if the reader could not be opened,
                ' and that second failure must not replace the logged error.
                fileH.Close()
            Catch ex As Exception

            End Try
        End Try

        ' Runs after both normal and exception paths, but not after the batch-mode jump to
        ' GetOutOfHere1.
        PrgBar.Visible = False
        ' Closes the mapping form created at the start; its column numbers are no longer needed.
        frmCusValF.Close()
        Try
            ' The reader was already closed in Finally. The Try absorbs any exception from closing
            ' it again or from a Nothing reader.
            fileH.Close()
        Catch ex As Exception

        End Try
        fileH = Nothing
        ' The shared data objects are released, so the next run starts by creating them again.
        ' oSplitData is cleared too, although this method does not create it.
        oCountryCodeRecord = Nothing
        oCurrencyCodeData = Nothing
        oSalesRecord = Nothing
        oNominalRecord = Nothing
        oHeaderData = Nothing
        oSplitData = Nothing
        ' The outcome depends only on dtValidation's row count. This method does not clear that
        ' table, so rows present before it ran also produce the failed summary.
        If dtValidation.Rows.Count > 0 Then
            LblSummary.Text = "Summary : Validation failed"
        Else
            LblSummary.Text = "Summary : No Validation errors found"
        End If

' Target of the batch-mode jump after a failed object creation. Everything in between is skipped,
' including the progress bar, closing the mapping form and setting the summary.
GetOutOfHere1:

    End Sub

End Class
