' Imports customer accounts from a comma-separated text file into the accounting system's sales
' ledger. An account whose reference is not found is added, and one whose reference is found is
' edited. fImportcustomerFile first prepares the result grid and creates the country, currency,
' sales and nominal data objects, which are held in form-level fields. It then counts the file's
' lines to size the progress bar and reads the file a second time, one row at a time. Each row is
' split into a 1-based field array, and the column positions come from the text boxes of a
' FrmCustomerStructure instance; each mapped field is checked and copied onto the sales record,
' which is then saved. Results and problems go to SubWriteImport, SubWriteError and
' SubWriteImportError, and the shared data-object fields are set to Nothing at the end, so they
' have to be created again before another import.
Imports System.IO
Imports System.Drawing.Color
Imports System.Runtime.InteropServices
Imports BP.Encrypt


Partial Public Class FrmObteTra
    Inherits System.Windows.Forms.Form

#Region "Masters"

    ''' <summary>
    ''' Runs entirely on the UI thread, because it reads and writes controls directly.
    ''' Preconditions: TxtFileToImport.Text names a readable file, dtImport already has at least
    ''' four columns, and oWS is able to create the data objects. The import is not transactional:
    ''' every row is saved on its own as soon as it has been processed.
    ''' </summary>
    Public Sub fImportcustomerFile()

        Dim varimportKey As Integer
        ' Fields are stored at indexes 1 to 400. Index 0 is never filled, because the counter is
        ' incremented before each store. A row with more than 400 fields raises an index error,
        ' which the outer Catch reports, and that ends the whole import.
        Dim strArrTmp(400) As String
        Dim intCust
        Dim sMsg As String
        Dim iResponse As Integer
        Dim i As Integer

        ' Renames only the first three columns of dtImport. Column index 3 is hidden further down,
        ' so the table must already have at least four columns when this runs.
        dtImport.Columns(0).ColumnName = "Added Or Updated"
        dtImport.Columns(1).ColumnName = "Account Ref"
        dtImport.Columns(2).ColumnName = "Customer Name"

        ' Binds the grid to the table's default view, so rows that the logging helpers add to
        ' dtImport show up in the grid as the import runs.
        DataGridImport.DataSource = dtImport.DefaultView

        ' The guard only checks that the grid has some columns. The width, fill and visibility
        ' settings below then index columns 0 to 3 directly.
        If DataGridImport.Columns.Count > 0 Then

            DataGridImport.Columns(0).Width = 200


            DataGridImport.Columns(1).Width = 100

            ' Column 2 (the customer name) fills whatever width is left after the fixed 200 and
            ' 100 pixel columns.
            DataGridImport.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

            DataGridImport.Columns(2).FillWeight = 100

            DataGridImport.Columns(3).Visible = False
        End If


        Dim txtLine As String
        Dim txtValue As String
        Dim InFile As StreamReader


        Dim frmRequired = New FrmCustomerStructure
        Dim addFlag As Boolean



        Dim iRecords As Integer
        Dim NewVan As Boolean


        Dim FirstHeader As Boolean
        Dim FirstNominal As Boolean
        Dim varLineNo As Integer
        Dim fromStatus As Boolean
        Dim tranStatus As Boolean
        Dim TranNominal As Boolean
        Dim TranStatusBl As Boolean
        Dim i1 As Integer
        Dim varLocalSagebankCode As String
        Dim Customeradded As Integer
        Dim Customerupdated As Integer
        Dim ExclusiveFlag As Boolean
        Dim RecordCount As Integer
        Dim Currentrecord As Integer
        Dim CountryFound As Boolean

        ' The running totals of added and updated accounts. Only successful updates are counted,
        ' and the totals are written as summary lines after the last row.
        Customeradded = 0
        Customerupdated = 0

        RecordCount = 0


        ' addFlag records whether the current row created a new account. It is set on each row
        ' after the account lookup, and it chooses between the "Customer Added" and "Customer
        ' Updated" messages after the save.
        addFlag = True

        Dim NewCustBl As Boolean
        NewCustBl = False
        Dim ExistingBl As Boolean

        ExistingBl = False


        ' Creates the four data objects into form-level fields that other methods of the form may
        ' also use. All four are set to Nothing in the cleanup at the end of this method.
        Try
            oCountryCodeRecord = oWS.CreateObject("CountryCodeRecord")
            oCurrencyCodeData = oWS.CreateObject("CurrencyData")
            oSalesRecord = oWS.CreateObject("salesrecord")
            oNominalRecord = oWS.CreateObject("NominalRecord")
        Catch ex As Exception
            ' In batch mode a failure here is fatal: it is logged, a failure file is written, and
            ' the method returns before the import file is opened. Outside batch mode the failure
            ' is only logged and execution carries on into the file reads below.
            If bBatchInProgress = True Then
                SubWriteImportError("Cannot set data objects - connection to Sage failed", "", "")
                Dim objWriter As System.IO.StreamWriter
                Dim sPath As String = ""
                Dim sLine As String = ""
                ' The file name joins year, month, day, hour, minute and second with no separators
                ' and no zero-padding, so the length of the name varies with the time. The "Logon
                ' Failures" folder under TxtBoxFailedPath.Text must already exist, otherwise the
                ' StreamWriter constructor throws.
                sPath = TxtBoxFailedPath.Text & "\Logon Failures\Unable set data objects - connection to Sage failed " & Year(Date.Today) & Month(Date.Now) & Date.Now.Day & Date.Now.Hour & Date.Now.Minute & Date.Now.Second & ".CSV"
                objWriter = New System.IO.StreamWriter(sPath)
                sLine = "Unable to connect to Sage 50"
                objWriter.WriteLine(sLine)
                ' The second line of the failure file holds the text of oSDO.LastError, written
                ' straight after the fixed first line.
                objWriter.WriteLine(oSDO.LastError.text)
                objWriter.Close()
                objWriter.Dispose()
                objWriter = Nothing

                Exit Sub
            Else
                SubWriteError("Cannot set data objects - connection to Sage failed", varLineNo, "")
            End If

        End Try


        ' The first pass only counts lines so the progress bar can be sized. The reader is opened
        ' with the system default ANSI encoding, and the second pass uses the same encoding.
        InFile = New StreamReader(TxtFileToImport.Text, System.Text.Encoding.Default)


        ' Currentrecord counts every physical line, including heading and blank lines. varLineNo
        ' counts the same way in the second pass, so the progress value tracks the bar's maximum.
        Try
            Do While InFile.EndOfStream = False
                Currentrecord += 1
                txtLine = InFile.ReadLine


            Loop
            InFile.Close()
            InFile.Dispose()
        Catch ex As Exception
            Try
                InFile.Close()
                InFile.Dispose()
            Catch exex As Exception

            End Try


        End Try



        ' An empty file is logged but does not stop the method. The second pass then reads
        ' nothing, so only the summary lines with totals of zero are written.
        If Currentrecord = 0 Then
            SubWriteError("File is empty ", "", "")

        End If


        ' The maximum is the total line count, for example 50 for a file with 2 heading lines and
        ' 48 data lines.
        PrgBar.Maximum = Currentrecord
        PrgBar.Visible = True

        Try
            ' Opens the file again from the start for the real import. varLineNo restarts at 0,
            ' and it becomes the physical line number reported in error messages.
            InFile = New StreamReader(TxtFileToImport.Text, System.Text.Encoding.Default)
            varLineNo = 0
            Dim varHeadingLines As Integer
            varHeadingLines = 0
            ' Heading lines are skipped only when the configured count is numeric and not "0".
            ' Text that is not numeric skips nothing, so the first line is then imported as data.
            If IsNumeric(frmRequired.TxtNoOfHeadingLines.Text) Then
                If frmRequired.TxtNoOfHeadingLines.Text = "0" Then
                Else
                    For varHeadingLines = 1 To frmRequired.TxtNoOfHeadingLines.Text
                        txtLine = InFile.ReadLine
                        varLineNo = varLineNo + 1
                    Next varHeadingLines
                End If
            End If




            ' Each pass of this loop handles one physical line. Every row is looked up, filled and
            ' saved before the next line is read.
            Do While InFile.EndOfStream = False

                varLineNo = varLineNo + 1
                txtLine = ""
                txtValue = ""
                ' Clearing is required because rows can have different widths. Without it, a
                ' 5-field row read after a 10-field row would still find the old values at indexes
                ' 6 to 10, and any mapping that points there would import them.
                Array.Clear(strArrTmp, 0, strArrTmp.Length)
                ' i restarts at 0 so that the first field of the row lands at index 1.
                i = 0
                PrgBar.Value = varLineNo
                PrgBar.Refresh()
                ' DoEvents keeps the window responsive during long files. It also means that
                ' pending UI events can run between rows while oSalesRecord holds a half-filled
                ' record.
                System.Windows.Forms.Application.DoEvents()
                ' Read the File
                txtLine = InFile.ReadLine


                ' Blank lines are skipped without any message, but varLineNo has already counted
                ' them, so reported line numbers still match the file.
                If Len(txtLine) > 0 Then


                    Dim curChar As String

                    If Len(txtLine) > 0 Then
                        ' The line is passed through ParseCommasInQuotes before it is split. The
                        ' loop below then treats every comma that is left as a field separator.
                        txtLine = ParseCommasInQuotes(txtLine)
                    End If


                    ' Splits the line character by character. For example, "C001,Smith Ltd,30"
                    ' gives strArrTmp(1) = "C001", (2) = "Smith Ltd" and (3) = "30", with i ending
                    ' at 3.
                    For i1 = 1 To Len(txtLine)

                        curChar = Mid(txtLine, i1, 1)

                        If curChar = "," Then
                            i = i + 1
                            strArrTmp(i) = txtValue
                            txtValue = ""
                        Else
                            txtValue = txtValue & Mid(txtLine, i1, 1)
                        End If


                    Next
                    ' The text after the last comma is stored as the final field. A line ending in
                    ' a comma therefore gets an empty last field, and i always equals the number
                    ' of fields.
                    i = i + 1
                    strArrTmp(i) = txtValue
                    ' The account reference is trimmed before lookup. Its column mapping has no
                    ' guard, so if that text box is empty or not numeric the index conversion
                    ' throws and the outer Catch ends the import.
                    oSalesRecord.fields.item("Account_ref").value = Trim(strArrTmp(frmRequired.TxtCFSageAccountREf.Text))

                    ' find(False) looks up the reference that was just written. If it is not
                    ' found, a new record is started and the reference is written again after
                    ' AddNew so that the new record carries it.
                    If oSalesRecord.find(False) = False Then


                        addFlag = True
                        oSalesRecord.AddNew()
                        oSalesRecord.fields.item("account_ref").value = Trim(strArrTmp(frmRequired.TxtCFSageAccountREf.Text))
                    Else
                        ' Editing an existing account changes only the fields that pass the checks
                        ' below. Every other field keeps its stored value.
                        addFlag = False
                        oSalesRecord.edit()
                    End If

                    ' The name is written on every row without trimming or a length check, and its
                    ' mapping has no guard, unlike the fields after it.
                    oSalesRecord.Fields.Item("NAME").Value = strArrTmp(frmRequired.TxtCFAccountName.Text)
                    ' Each optional field below uses the same gate. It needs mapping text in the
                    ' structure form, a non-empty value in the mapped column, a value no longer
                    ' than the field limit, and sometimes a format test. A value that fails is
                    ' skipped without a message unless a message is written explicitly, and the
                    ' row is still saved with its other fields.
                    If IsDBNull(frmRequired.TxtCFTermsAgreed.Text) Then
                    Else


                        If frmRequired.TxtCFTermsAgreed.Text = Nothing Then

                        Else

                            If Len(frmRequired.TxtCFTermsAgreed.Text) = 0 Then
                            Else

                                If Len(strArrTmp(frmRequired.TxtCFTermsAgreed.Text)) = 0 Then

                                Else

                                    If Len(strArrTmp(frmRequired.TxtCFTermsAgreed.Text)) > 1 Then
                                    Else

                                        ' The flag is accepted only when the value is exactly "0"
                                        ' or "1". Anything else, such as "Y", leaves the stored
                                        ' flag unchanged.
                                        If strArrTmp(frmRequired.TxtCFTermsAgreed.Text) <> "0" And strArrTmp(frmRequired.TxtCFTermsAgreed.Text) <> "1" Then
                                        Else
                                            oSalesRecord.FIELDS.ITEM("TERMS_AGREED_FLAG").VALUE = CInt(strArrTmp(frmRequired.TxtCFTermsAgreed.Text))
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If

                    If IsDBNull(frmRequired.TxtCFWebsite.Text) Then
                    Else


                        If frmRequired.TxtCFWebsite.Text = Nothing Then

                        Else

                            If Len(frmRequired.TxtCFWebsite.Text) = 0 Then
                            Else

                                If Len(strArrTmp(frmRequired.TxtCFWebsite.Text)) = 0 Then

                                Else

                                    ' The website is limited to 60 characters. A longer value is
                                    ' skipped rather than cut short.
                                    If Len(strArrTmp(frmRequired.TxtCFWebsite.Text)) > 60 Then
                                    Else
                                        oSalesRecord.FIELDS.ITEM("WWW").VALUE = strArrTmp(frmRequired.TxtCFWebsite.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If

                    If IsDBNull(frmRequired.TxtCFSendViaEmail.Text) Then
                    Else


                        If frmRequired.TxtCFSendViaEmail.Text = Nothing Then

                        Else

                            If Len(frmRequired.TxtCFSendViaEmail.Text) = 0 Then
                            Else

                                If Len(strArrTmp(frmRequired.TxtCFSendViaEmail.Text)) = 0 Then

                                Else

                                    If Len(strArrTmp(frmRequired.TxtCFSendViaEmail.Text)) > 1 Then
                                    Else

                                        If strArrTmp(frmRequired.TxtCFSendViaEmail.Text) <> "0" And strArrTmp(frmRequired.TxtCFSendViaEmail.Text) <> "1" Then
                                        Else

                                            oSalesRecord.FIELDS.ITEM("SEND_LETTERS_ELECTRONICALLY").VALUE = CInt(strArrTmp(frmRequired.TxtCFSendViaEmail.Text))
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If

                    If IsDBNull(frmRequired.TxtCFUseDefaultNominalCode.Text) Then
                    Else


                        If frmRequired.TxtCFUseDefaultNominalCode.Text = Nothing Then

                        Else

                            If Len(frmRequired.TxtCFUseDefaultNominalCode.Text) = 0 Then
                            Else

                                If Len(strArrTmp(frmRequired.TxtCFUseDefaultNominalCode.Text)) = 0 Then

                                Else

                                    If Len(strArrTmp(frmRequired.TxtCFUseDefaultNominalCode.Text)) > 1 Then
                                    Else

                                        If strArrTmp(frmRequired.TxtCFUseDefaultNominalCode.Text) <> "0" And strArrTmp(frmRequired.TxtCFUseDefaultNominalCode.Text) <> "1" Then
                                        Else

                                            oSalesRecord.FIELDS.ITEM("OVERRIDE_PRODUCT_NOMINAL").VALUE = CInt(strArrTmp(frmRequired.TxtCFUseDefaultNominalCode.Text))
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If


                    ' Payment terms accept numeric values of up to three characters. For example,
                    ' "30" sets PAYMENT_DUE_DAYS to 30 and TERMS to "30 Days Strictly Net", while
                    ' "1.5" passes IsNumeric, CInt rounds it to 2, and TERMS still shows "1.5".
                    If IsDBNull(frmRequired.TxtCFPaymentDue.Text) Then
                    Else


                        If frmRequired.TxtCFPaymentDue.Text = Nothing Then

                        Else

                            If Len(frmRequired.TxtCFPaymentDue.Text) = 0 Then
                            Else

                                If Len(strArrTmp(frmRequired.TxtCFPaymentDue.Text)) = 0 Then

                                Else

                                    If Len(strArrTmp(frmRequired.TxtCFPaymentDue.Text)) > 3 Then
                                    Else

                                        If IsNumeric(strArrTmp(frmRequired.TxtCFPaymentDue.Text)) = False Then

                                        Else
                                            If strArrTmp(frmRequired.TxtCFPaymentDue.Text) = "0" Then
                                                oSalesRecord.FIELDS.ITEM("PAYMENT_DUE_DAYS").VALUE = 0

                                            Else
                                                oSalesRecord.FIELDS.ITEM("PAYMENT_DUE_DAYS").VALUE = CInt(strArrTmp(frmRequired.TxtCFPaymentDue.Text))

                                            End If


                                            ' TERMS is built from the trimmed source text rather
                                            ' than from the converted number. It is written only
                                            ' when the day value is accepted.
                                            oSalesRecord.fields.item("TERMS").value = Trim(strArrTmp(frmRequired.TxtCFPaymentDue.Text)) & " Days Strictly Net"

                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If

                    If IsDBNull(frmRequired.TxtCFUseDefaultTaxforPurchases.Text) Then
                    Else


                        If frmRequired.TxtCFUseDefaultTaxforPurchases.Text = Nothing Then

                        Else

                            If Len(frmRequired.TxtCFUseDefaultTaxforPurchases.Text) = 0 Then
                            Else

                                If Len(strArrTmp(frmRequired.TxtCFUseDefaultTaxforPurchases.Text)) = 0 Then

                                Else

                                    If Len(strArrTmp(frmRequired.TxtCFUseDefaultTaxforPurchases.Text)) > 1 Then
                                    Else

                                        If strArrTmp(frmRequired.TxtCFUseDefaultTaxforPurchases.Text) <> "0" And strArrTmp(frmRequired.TxtCFUseDefaultTaxforPurchases.Text) <> "1" Then
                                        Else

                                            oSalesRecord.FIELDS.ITEM("OVERRIDE_PRODUCT_TAX").VALUE = CInt(strArrTmp(frmRequired.TxtCFUseDefaultTaxforPurchases.Text))
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If


                    ' The default tax code accepts either a bare number or a "T"-prefixed code of
                    ' up to three characters. For example, "T20", "t20" and "20" all set
                    ' DEF_TAX_CODE to 20, while "T100" is too long and is skipped without a
                    ' message.
                    If IsDBNull(frmRequired.TxtCFDefaultTaxCode.Text) Then
                    Else


                        If frmRequired.TxtCFDefaultTaxCode.Text = Nothing Then

                        Else

                            If Len(frmRequired.TxtCFDefaultTaxCode.Text) = 0 Then
                            Else

                                If Len(strArrTmp(frmRequired.TxtCFDefaultTaxCode.Text)) = 0 Then

                                Else

                                    If Len(strArrTmp(frmRequired.TxtCFDefaultTaxCode.Text)) > 3 Then
                                    Else
                                        If Len(strArrTmp(frmRequired.TxtCFDefaultTaxCode.Text)) > 3 Then
                                        Else
                                            ' This branch handles values that do not start with T
                                            ' or t. Such a value must be numeric and between 0 and
                                            ' 99, otherwise an error is logged; a fraction such as
                                            ' "5.5" is rounded by CInt to 6.
                                            If Mid(strArrTmp(frmRequired.TxtCFDefaultTaxCode.Text), 1, 1).ToUpper() <> "T" Then
                                                If IsNumeric(strArrTmp(frmRequired.TxtCFDefaultTaxCode.Text)) = True Then
                                                    If CDbl(strArrTmp(frmRequired.TxtCFDefaultTaxCode.Text)) < 0 Or CDbl(strArrTmp(frmRequired.TxtCFDefaultTaxCode.Text)) > 99 Then
                                                        ' The third argument passed to SubWriteError is the
                                                        ' configured column number from the structure form,
                                                        ' not the rejected value.
                                                        SubWriteError("Tax code must be valid Sage tax code T0-T99   ", varLineNo, frmRequired.TxtCFDefaultTaxCode.Text)
                                                    Else
                                                        oSalesRecord.fields.item("DEF_TAX_CODE").value = CInt(strArrTmp(frmRequired.TxtCFDefaultTaxCode.Text))

                                                    End If
                                                Else
                                                    SubWriteError("Tax code must be valid Sage tax code T0-T99   ", varLineNo, frmRequired.TxtCFDefaultTaxCode.Text)
                                                End If
                                            Else
                                                ' For T-prefixed values, Mid takes up to three
                                                ' characters after the T. A non-numeric remainder
                                                ' such as "TX" is skipped without an error, unlike
                                                ' the unprefixed branch.
                                                If IsNumeric(Mid(strArrTmp(frmRequired.TxtCFDefaultTaxCode.Text), 2, 3)) = False Then

                                                Else
                                                    oSalesRecord.fields.item("DEF_TAX_CODE").value = CInt(Mid(strArrTmp(frmRequired.TxtCFDefaultTaxCode.Text), 2, 3))

                                                End If

                                            End If
                                        End If

                                    End If


                                End If
                            End If
                        End If

                    End If
                    If IsDBNull(frmRequired.TxtCFDepartment.Text) Then
                    Else


                        If frmRequired.TxtCFDepartment.Text = Nothing Then

                        Else

                            If Len(frmRequired.TxtCFDepartment.Text) = 0 Then
                            Else

                                If Len(strArrTmp(frmRequired.TxtCFDepartment.Text)) = 0 Then

                                Else

                                    ' The department must be numeric and at most three characters
                                    ' long. For example, "12" sets DEPT_NUMBER to 12.
                                    If Len(strArrTmp(frmRequired.TxtCFDepartment.Text)) > 3 Then

                                    Else

                                        If IsNumeric(strArrTmp(frmRequired.TxtCFDepartment.Text)) = False Then
                                        Else
                                            oSalesRecord.FIELDS.ITEM("DEPT_NUMBER").VALUE = CInt(strArrTmp(frmRequired.TxtCFDepartment.Text))

                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If

                    If IsDBNull(frmRequired.TxtCFDefaultNominal.Text) Then
                    Else


                        If frmRequired.TxtCFDefaultNominal.Text = Nothing Then

                        Else

                            If Len(frmRequired.TxtCFDefaultNominal.Text) = 0 Then
                            Else

                                If Len(strArrTmp(frmRequired.TxtCFDefaultNominal.Text)) = 0 Then

                                Else

                                    ' The nominal code may be up to eight characters. It is
                                    ' trimmed and converted with CInt, so "4000" becomes 4000, and
                                    ' the largest accepted value, 99999999, fits in an Integer.
                                    If Len(strArrTmp(frmRequired.TxtCFDefaultNominal.Text)) > 8 Then
                                    Else

                                        If IsNumeric(strArrTmp(frmRequired.TxtCFDefaultNominal.Text)) = False Then
                                        Else
                                            oSalesRecord.FIELDS.ITEM("DEF_NOM_CODE").VALUE = CInt(Trim(strArrTmp(frmRequired.TxtCFDefaultNominal.Text)))
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If


                    If IsDBNull(frmRequired.TxtCFContactName.Text) Then
                    Else


                        If frmRequired.TxtCFContactName.Text = Nothing Then

                        Else

                            If Len(frmRequired.TxtCFContactName.Text) = 0 Then
                            Else

                                If Len(strArrTmp(frmRequired.TxtCFContactName.Text)) = 0 Then

                                Else

                                    ' The contact name is limited to 30 characters. Longer values
                                    ' are dropped rather than truncated, which is also how the
                                    ' phone, fax, trade contact, VAT and analysis fields below
                                    ' behave.
                                    If Len(strArrTmp(frmRequired.TxtCFContactName.Text)) > 30 Then
                                    Else
                                        oSalesRecord.FIELDS.ITEM("CONTACT_NAME").VALUE = strArrTmp(frmRequired.TxtCFContactName.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If


                    ' The five address lines map in order to ADDRESS_1 through ADDRESS_5. They are
                    ' Street1, Street2, Town, County and PostCode, each with a limit of 60
                    ' characters.
                    If IsDBNull(frmRequired.TxtCFStreet1.Text) Then
                    Else


                        If frmRequired.TxtCFStreet1.Text = Nothing Then

                        Else

                            If Len(frmRequired.TxtCFStreet1.Text) = 0 Then
                            Else

                                If Len(strArrTmp(frmRequired.TxtCFStreet1.Text)) = 0 Then

                                Else

                                    If Len(strArrTmp(frmRequired.TxtCFStreet1.Text)) > 60 Then
                                    Else
                                        oSalesRecord.FIELDS.ITEM("ADDRESS_1").VALUE = strArrTmp(frmRequired.TxtCFStreet1.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If

                    If IsDBNull(frmRequired.TxtCFStreet2.Text) Then
                    Else


                        If frmRequired.TxtCFStreet2.Text = Nothing Then

                        Else

                            If Len(frmRequired.TxtCFStreet2.Text) = 0 Then
                            Else

                                If Len(strArrTmp(frmRequired.TxtCFStreet2.Text)) = 0 Then

                                Else

                                    If Len(strArrTmp(frmRequired.TxtCFStreet2.Text)) > 60 Then
                                    Else
                                        oSalesRecord.FIELDS.ITEM("ADDRESS_2").VALUE = strArrTmp(frmRequired.TxtCFStreet2.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If
                    If IsDBNull(frmRequired.TxtCFTown.Text) Then
                    Else


                        If frmRequired.TxtCFTown.Text = Nothing Then

                        Else

                            If Len(frmRequired.TxtCFTown.Text) = 0 Then
                            Else

                                If Len(strArrTmp(frmRequired.TxtCFTown.Text)) = 0 Then

                                Else

                                    If Len(strArrTmp(frmRequired.TxtCFTown.Text)) > 60 Then
                                    Else
                                        oSalesRecord.FIELDS.ITEM("ADDRESS_3").VALUE = strArrTmp(frmRequired.TxtCFTown.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If
                    If IsDBNull(frmRequired.TxtCFCounty.Text) Then
                    Else


                        If frmRequired.TxtCFCounty.Text = Nothing Then

                        Else

                            If Len(frmRequired.TxtCFCounty.Text) = 0 Then
                            Else

                                If Len(strArrTmp(frmRequired.TxtCFCounty.Text)) = 0 Then

                                Else

                                    If Len(strArrTmp(frmRequired.TxtCFCounty.Text)) > 60 Then
                                    Else
                                        oSalesRecord.FIELDS.ITEM("ADDRESS_4").VALUE = strArrTmp(frmRequired.TxtCFCounty.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If
                    If IsDBNull(frmRequired.TxtCFPostCode.Text) Then
                    Else


                        If frmRequired.TxtCFPostCode.Text = Nothing Then

                        Else

                            If Len(frmRequired.TxtCFPostCode.Text) = 0 Then
                            Else

                                If Len(strArrTmp(frmRequired.TxtCFPostCode.Text)) = 0 Then

                                Else

                                    If Len(strArrTmp(frmRequired.TxtCFPostCode.Text)) > 60 Then
                                    Else
                                        oSalesRecord.FIELDS.ITEM("ADDRESS_5").VALUE = strArrTmp(frmRequired.TxtCFPostCode.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' The e-mail field is limited to 255 characters. The block after this one
                    ' writes the same mapped column to E_MAIL under the same checks.
                    If IsDBNull(frmRequired.TxtCFEmail.Text) Then
                    Else


                        If frmRequired.TxtCFEmail.Text = Nothing Then

                        Else

                            If Len(frmRequired.TxtCFEmail.Text) = 0 Then
                            Else

                                If Len(strArrTmp(frmRequired.TxtCFEmail.Text)) = 0 Then

                                Else

                                    If Len(strArrTmp(frmRequired.TxtCFEmail.Text)) > 255 Then
                                    Else
                                        oSalesRecord.FIELDS.ITEM("E_MAIL").VALUE = strArrTmp(frmRequired.TxtCFEmail.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If

                    If IsDBNull(frmRequired.TxtCFEmail.Text) Then
                    Else


                        If frmRequired.TxtCFEmail.Text = Nothing Then

                        Else

                            If Len(frmRequired.TxtCFEmail.Text) = 0 Then
                            Else

                                If Len(strArrTmp(frmRequired.TxtCFEmail.Text)) = 0 Then

                                Else

                                    If Len(strArrTmp(frmRequired.TxtCFEmail.Text)) > 255 Then
                                    Else
                                        oSalesRecord.FIELDS.ITEM("E_MAIL").VALUE = strArrTmp(frmRequired.TxtCFEmail.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' StrSageVersion is compared to "18" as a string, character by character. For
                    ' example, "24" passes and "17" does not, and E_MAIL2 and E_MAIL3 are written
                    ' only when the check passes.
                    If StrSageVersion > "18" Then
                        If IsDBNull(frmRequired.TxtCFEmail2.Text) Then
                        Else


                            If frmRequired.TxtCFEmail2.Text = Nothing Then

                            Else

                                If Len(frmRequired.TxtCFEmail2.Text) = 0 Then
                                Else

                                    If Len(strArrTmp(frmRequired.TxtCFEmail2.Text)) = 0 Then

                                    Else

                                        If Len(strArrTmp(frmRequired.TxtCFEmail2.Text)) > 255 Then
                                        Else
                                            oSalesRecord.FIELDS.ITEM("E_MAIL2").VALUE = strArrTmp(frmRequired.TxtCFEmail2.Text)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    If StrSageVersion > "18" Then
                        If IsDBNull(frmRequired.TxtCFEmail3.Text) Then
                        Else


                            If frmRequired.TxtCFEmail3.Text = Nothing Then

                            Else

                                If Len(frmRequired.TxtCFEmail3.Text) = 0 Then
                                Else

                                    If Len(strArrTmp(frmRequired.TxtCFEmail3.Text)) = 0 Then

                                    Else

                                        If Len(strArrTmp(frmRequired.TxtCFEmail3.Text)) > 255 Then
                                        Else
                                            oSalesRecord.FIELDS.ITEM("E_MAIL3").VALUE = strArrTmp(frmRequired.TxtCFEmail3.Text)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    If IsDBNull(frmRequired.TxtCFPhone1.Text) Then
                    Else


                        If frmRequired.TxtCFPhone1.Text = Nothing Then

                        Else

                            If Len(frmRequired.TxtCFPhone1.Text) = 0 Then
                            Else

                                If Len(strArrTmp(frmRequired.TxtCFPhone1.Text)) = 0 Then

                                Else

                                    If Len(strArrTmp(frmRequired.TxtCFPhone1.Text)) > 30 Then
                                    Else
                                        oSalesRecord.FIELDS.ITEM("TELEPHONE").VALUE = strArrTmp(frmRequired.TxtCFPhone1.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If


                    If IsDBNull(frmRequired.TxtCFPhone2.Text) Then
                    Else


                        If frmRequired.TxtCFPhone2.Text = Nothing Then

                        Else

                            If Len(frmRequired.TxtCFPhone2.Text) = 0 Then
                            Else

                                If Len(strArrTmp(frmRequired.TxtCFPhone2.Text)) = 0 Then

                                Else

                                    If Len(strArrTmp(frmRequired.TxtCFPhone2.Text)) > 30 Then
                                    Else
                                        oSalesRecord.FIELDS.ITEM("TELEPHONE_2").VALUE = strArrTmp(frmRequired.TxtCFPhone2.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If


                    If IsDBNull(frmRequired.TxtCFFax.Text) Then
                    Else


                        If frmRequired.TxtCFFax.Text = Nothing Then

                        Else

                            If Len(frmRequired.TxtCFFax.Text) = 0 Then
                            Else

                                If Len(strArrTmp(frmRequired.TxtCFFax.Text)) = 0 Then

                                Else

                                    If Len(strArrTmp(frmRequired.TxtCFFax.Text)) > 30 Then
                                    Else
                                        oSalesRecord.FIELDS.ITEM("FAX").VALUE = strArrTmp(frmRequired.TxtCFFax.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If

                    If IsDBNull(frmRequired.TxtCFTradeContact.Text) Then
                    Else


                        If frmRequired.TxtCFTradeContact.Text = Nothing Then

                        Else

                            If Len(frmRequired.TxtCFTradeContact.Text) = 0 Then
                            Else

                                If Len(strArrTmp(frmRequired.TxtCFTradeContact.Text)) = 0 Then

                                Else

                                    If Len(strArrTmp(frmRequired.TxtCFTradeContact.Text)) > 30 Then
                                    Else
                                        oSalesRecord.FIELDS.ITEM("TRADE_CONTACT").VALUE = strArrTmp(frmRequired.TxtCFTradeContact.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If



                    If IsDBNull(frmRequired.TxtCFVatREgistration.Text) Then
                    Else


                        If frmRequired.TxtCFVatREgistration.Text = Nothing Then

                        Else

                            If Len(frmRequired.TxtCFVatREgistration.Text) = 0 Then
                            Else

                                If Len(strArrTmp(frmRequired.TxtCFVatREgistration.Text)) = 0 Then

                                Else

                                    If Len(strArrTmp(frmRequired.TxtCFVatREgistration.Text)) > 30 Then
                                    Else
                                        oSalesRecord.FIELDS.ITEM("VAT_REG_NUMBER").VALUE = strArrTmp(frmRequired.TxtCFVatREgistration.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If


                    If IsDBNull(frmRequired.TxtCFAnalysis1.Text) Then
                    Else


                        If frmRequired.TxtCFAnalysis1.Text = Nothing Then

                        Else

                            If Len(frmRequired.TxtCFAnalysis1.Text) = 0 Then
                            Else

                                If Len(strArrTmp(frmRequired.TxtCFAnalysis1.Text)) = 0 Then

                                Else

                                    If Len(strArrTmp(frmRequired.TxtCFAnalysis1.Text)) > 30 Then
                                    Else
                                        oSalesRecord.FIELDS.ITEM("ANALYSIS_1").VALUE = strArrTmp(frmRequired.TxtCFAnalysis1.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If

                    If IsDBNull(frmRequired.TxtCFAnalysis2) Then
                    Else


                        If frmRequired.TxtCFAnalysis2.Text = Nothing Then

                        Else

                            If Len(frmRequired.TxtCFAnalysis2.Text) = 0 Then
                            Else

                                If Len(strArrTmp(frmRequired.TxtCFAnalysis2.Text)) = 0 Then

                                Else

                                    If Len(strArrTmp(frmRequired.TxtCFAnalysis2.Text)) > 30 Then
                                    Else
                                        oSalesRecord.FIELDS.ITEM("ANALYSIS_2").VALUE = strArrTmp(frmRequired.TxtCFAnalysis2.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If

                    If IsDBNull(frmRequired.TxtCFAnalysis3.Text) Then
                    Else


                        If frmRequired.TxtCFAnalysis3.Text = Nothing Then

                        Else

                            If Len(frmRequired.TxtCFAnalysis3.Text) = 0 Then
                            Else

                                If Len(strArrTmp(frmRequired.TxtCFAnalysis3.Text)) = 0 Then

                                Else

                                    If Len(strArrTmp(frmRequired.TxtCFAnalysis3.Text)) > 30 Then
                                    Else
                                        oSalesRecord.FIELDS.ITEM("ANALYSIS_3").VALUE = strArrTmp(frmRequired.TxtCFAnalysis3.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If

                    ' The country value must match a code that already exists in the country
                    ' table. Unlike most fields, both failures here are written to both error
                    ' logs.
                    If IsDBNull(frmRequired.TxtCFCountryCode.Text) Then
                    Else


                        If frmRequired.TxtCFCountryCode.Text = Nothing Then

                        Else

                            If Len(frmRequired.TxtCFCountryCode.Text) = 0 Then
                            Else

                                If Len(strArrTmp(frmRequired.TxtCFCountryCode.Text)) = 0 Then

                                Else

                                    If Len(strArrTmp(frmRequired.TxtCFCountryCode.Text)) > 5 Then
                                        SubWriteError("Country cannot be more than 5 characters ", varLineNo, frmRequired.TxtCFCountryCode.Text)
                                        SubWriteImportError("Country cannot be more than 5 characters ", varLineNo, frmRequired.TxtCFCountryCode.Text)
                                    Else

                                        CountryFound = False

                                        ' Scans from the first country record and stops at the
                                        ' first match. The loop runs from 0 to count, so it makes
                                        ' one step more than count. i is reused as the loop
                                        ' counter, because the row's field count is no longer
                                        ' needed once the split is done.
                                        oCountryCodeRecord.MoveFirst()

                                        For i = 0 To oCountryCodeRecord.count

                                            If Trim(oCountryCodeRecord.Fields.Item("COUNTRY_CODE").Value) = Trim(strArrTmp(frmRequired.TxtCFCountryCode.Text)) Then

                                                CountryFound = True
                                                Exit For
                                            End If
                                            oCountryCodeRecord.movenext()
                                        Next

                                        If CountryFound = False Then
                                            SubWriteError("Country not found in Sage ", varLineNo, frmRequired.TxtCFCountryCode.Text)
                                            SubWriteImportError("Country not found in Sage ", varLineNo, frmRequired.TxtCFCountryCode.Text)
                                        Else

                                            ' The untrimmed source value is stored, even though
                                            ' the match above compared trimmed values.
                                            oSalesRecord.FIELDS.ITEM("COUNTRY_CODE").VALUE = strArrTmp(frmRequired.TxtCFCountryCode.Text)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' This gate only checks the mapping text with IsNullOrEmpty, and then applies
                    ' the same value-length test as the other fields.
                    If String.IsNullOrEmpty(frmRequired.TxtCFCurrencyCode.Text) Then
                    Else


                        If Len(strArrTmp(frmRequired.TxtCFCurrencyCode.Text)) = 0 Then
                        Else

                            ' A currency value longer than five characters is logged only through
                            ' SubWriteError, not through the import error log.
                            If Len(strArrTmp(frmRequired.TxtCFCurrencyCode.Text)) > 5 Then
                                SubWriteError("Currency cannot be more than 5 characters ", varLineNo, frmRequired.TxtCFCurrencyCode.Text)

                            Else
                                ' A numeric value is treated as a 1-based currency position and
                                ' stored minus one. For example, "3" stores 2; "0" and "1" both
                                ' store 0.
                                If IsNumeric(strArrTmp(frmRequired.TxtCFCurrencyCode.Text)) = True Then

                                    Select Case strArrTmp(frmRequired.TxtCFCurrencyCode.Text)

                                        Case "0"
                                            oSalesRecord.Fields.Item("Currency").Value = 0

                                        Case Else

                                            oSalesRecord.Fields.Item("Currency").Value = CDbl(strArrTmp(frmRequired.TxtCFCurrencyCode.Text)) - 1

                                    End Select

                                Else
                                    ' A non-numeric value is looked up by currency CODE, and the
                                    ' 0-based loop position of the match is stored. The
                                    ' country-found flag is reused here as the currency-found
                                    ' flag.
                                    CountryFound = False

                                    oCurrencyCodeData.MoveFirst()

                                    For i = 0 To oCurrencyCodeData.count

                                        If Trim(oCurrencyCodeData.Fields.Item("CODE").Value) = Trim(strArrTmp(frmRequired.TxtCFCurrencyCode.Text)) Then

                                            CountryFound = True
                                            ' For example, a code that matches the third record
                                            ' visited stores 2. That is the same value the numeric
                                            ' input "3" produces above.
                                            oSalesRecord.FIELDS.ITEM("CURRENCY").VALUE = i
                                            Exit For
                                        End If
                                        oCurrencyCodeData.movenext()
                                    Next

                                    If CountryFound = False Then
                                        SubWriteError("Currency not found in Sage ", varLineNo, frmRequired.TxtCFCurrencyCode.Text)

                                    Else


                                    End If

                                End If
                            End If
                        End If

                    End If
                    ' The credit limit may be up to ten characters, and a longer value is logged
                    ' to both error logs. A numeric value is stored as a Double, for example
                    ' "2500.50" becomes 2500.5; a value that is not numeric is skipped without a
                    ' message.
                    If IsDBNull(frmRequired.TxtCFCreditLimit.Text) Then
                    Else


                        If frmRequired.TxtCFCreditLimit.Text = Nothing Then

                        Else

                            If Len(frmRequired.TxtCFCreditLimit.Text) = 0 Then
                            Else

                                If Len(strArrTmp(frmRequired.TxtCFCreditLimit.Text)) = 0 Then

                                Else

                                    If Len(strArrTmp(frmRequired.TxtCFCreditLimit.Text)) > 10 Then
                                        SubWriteError("Credit limit cannot be more than 10 characters ", varLineNo, frmRequired.TxtCFCreditLimit.Text)
                                        SubWriteImportError("Credit limit cannot be more than 10 characters ", varLineNo, frmRequired.TxtCFCreditLimit.Text)
                                    Else

                                        If IsNumeric(strArrTmp(frmRequired.TxtCFCreditLimit.Text)) = False Then
                                        Else
                                            oSalesRecord.fields.item("CREDIT_LIMIT").value = CDbl(strArrTmp(frmRequired.TxtCFCreditLimit.Text))
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If


                    If IsDBNull(frmRequired.TxtCFBankAccountNumber.Text) Then
                    Else


                        If frmRequired.TxtCFBankAccountNumber.Text = Nothing Then

                        Else

                            If Len(frmRequired.TxtCFBankAccountNumber.Text) = 0 Then
                            Else

                                If Len(strArrTmp(frmRequired.TxtCFBankAccountNumber.Text)) = 0 Then

                                Else

                                    If Len(strArrTmp(frmRequired.TxtCFBankAccountNumber.Text)) > 60 Then
                                    Else
                                        oSalesRecord.fields.item("BANK_ACCOUNT_NUMBER").value = strArrTmp(frmRequired.TxtCFBankAccountNumber.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If


                    If IsDBNull(frmRequired.TxtCFBankSortCode.Text) Then
                    Else


                        If frmRequired.TxtCFBankSortCode.Text = Nothing Then

                        Else

                            If Len(frmRequired.TxtCFBankSortCode.Text) = 0 Then
                            Else

                                If Len(strArrTmp(frmRequired.TxtCFBankSortCode.Text)) = 0 Then

                                Else

                                    ' The sort code has a limit of 10 characters, while the other
                                    ' bank fields around it allow 60.
                                    If Len(strArrTmp(frmRequired.TxtCFBankSortCode.Text)) > 10 Then
                                    Else
                                        oSalesRecord.fields.item("BANK_SORT_CODE").value = strArrTmp(frmRequired.TxtCFBankSortCode.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If



                    If IsDBNull(frmRequired.TxtCFBankName.Text) Then
                    Else


                        If frmRequired.TxtCFBankName.Text = Nothing Then

                        Else

                            If Len(frmRequired.TxtCFBankName.Text) = 0 Then
                            Else

                                If Len(strArrTmp(frmRequired.TxtCFBankName.Text)) = 0 Then

                                Else

                                    If Len(strArrTmp(frmRequired.TxtCFBankName.Text)) > 60 Then
                                    Else
                                        oSalesRecord.fields.item("BANK_NAME").value = strArrTmp(frmRequired.TxtCFBankName.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If


                    If IsDBNull(frmRequired.TxtCFBankAccountName.Text) Then
                    Else


                        If frmRequired.TxtCFBankAccountName.Text = Nothing Then

                        Else

                            If Len(frmRequired.TxtCFBankAccountName.Text) = 0 Then
                            Else

                                If Len(strArrTmp(frmRequired.TxtCFBankAccountName.Text)) = 0 Then

                                Else

                                    If Len(strArrTmp(frmRequired.TxtCFBankAccountName.Text)) > 60 Then
                                    Else
                                        oSalesRecord("BANK_ACCOUNT_NAME").value = strArrTmp(frmRequired.TxtCFBankAccountName.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If

                    If IsDBNull(frmRequired.TxtCFBankAddress1.Text) Then
                    Else


                        If frmRequired.TxtCFBankAddress1.Text = Nothing Then

                        Else

                            If Len(frmRequired.TxtCFBankAddress1.Text) = 0 Then
                            Else

                                If Len(strArrTmp(frmRequired.TxtCFBankAddress1.Text)) = 0 Then

                                Else

                                    If Len(strArrTmp(frmRequired.TxtCFBankAddress1.Text)) > 60 Then
                                    Else
                                        oSalesRecord.fields.item("BANK_ADDRESS_1").value = strArrTmp(frmRequired.TxtCFBankAddress1.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If

                    If IsDBNull(frmRequired.TxtCFBankAddress2.Text) Then
                    Else


                        If frmRequired.TxtCFBankAddress2.Text = Nothing Then

                        Else

                            If Len(frmRequired.TxtCFBankAddress2.Text) = 0 Then
                            Else

                                If Len(strArrTmp(frmRequired.TxtCFBankAddress2.Text)) = 0 Then

                                Else

                                    If Len(strArrTmp(frmRequired.TxtCFBankAddress2.Text)) > 60 Then
                                    Else
                                        oSalesRecord.fields.item("BANK_ADDRESS_2").value = strArrTmp(frmRequired.TxtCFBankAddress2.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If


                    If IsDBNull(frmRequired.TxtCFBankAddress3.Text) Then
                    Else


                        If frmRequired.TxtCFBankAddress3.Text = Nothing Then

                        Else

                            If Len(frmRequired.TxtCFBankAddress3.Text) = 0 Then
                            Else

                                If Len(strArrTmp(frmRequired.TxtCFBankAddress3.Text)) = 0 Then

                                Else

                                    If Len(strArrTmp(frmRequired.TxtCFBankAddress3.Text)) > 60 Then
                                    Else
                                        oSalesRecord.fields.item("BANK_ADDRESS_3").value = strArrTmp(frmRequired.TxtCFBankAddress3.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If


                    If IsDBNull(frmRequired.TxtCFBankAddress4.Text) Then
                    Else


                        If frmRequired.TxtCFBankAddress4.Text = Nothing Then

                        Else

                            If Len(frmRequired.TxtCFBankAddress4.Text) = 0 Then
                            Else

                                If Len(strArrTmp(frmRequired.TxtCFBankAddress4.Text)) = 0 Then

                                Else

                                    If Len(strArrTmp(frmRequired.TxtCFBankAddress4.Text)) > 60 Then
                                    Else
                                        oSalesRecord.fields.item("BANK_ADDRESS_4").value = strArrTmp(frmRequired.TxtCFBankAddress4.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If


                    If IsDBNull(frmRequired.TxtCFBankAddress5.Text) Then
                    Else


                        If frmRequired.TxtCFBankAddress5.Text = Nothing Then

                        Else

                            If Len(frmRequired.TxtCFBankAddress5.Text) = 0 Then
                            Else

                                If Len(strArrTmp(frmRequired.TxtCFBankAddress5.Text)) = 0 Then

                                Else

                                    If Len(strArrTmp(frmRequired.TxtCFBankAddress5.Text)) > 60 Then
                                    Else
                                        oSalesRecord.fields.item("BANK_ADDRESS_5").value = strArrTmp(frmRequired.TxtCFBankAddress5.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If


                    If IsDBNull(frmRequired.TxtCFBankAddRef1.Text) Then
                    Else


                        If frmRequired.TxtCFBankAddRef1.Text = Nothing Then

                        Else

                            If Len(frmRequired.TxtCFBankAddRef1.Text) = 0 Then
                            Else

                                If Len(strArrTmp(frmRequired.TxtCFBankAddRef1.Text)) = 0 Then

                                Else

                                    If Len(strArrTmp(frmRequired.TxtCFBankAddRef1.Text)) > 60 Then
                                    Else
                                        oSalesRecord.fields.item("BANK_ADDITIONAL_REF1").value = strArrTmp(frmRequired.TxtCFBankAddRef1.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If

                    If IsDBNull(frmRequired.TxtCFBankAddRef2.Text) Then
                    Else


                        If frmRequired.TxtCFBankAddRef2.Text = Nothing Then

                        Else

                            If Len(frmRequired.TxtCFBankAddRef2.Text) = 0 Then
                            Else

                                If Len(strArrTmp(frmRequired.TxtCFBankAddRef2.Text)) = 0 Then

                                Else

                                    If Len(strArrTmp(frmRequired.TxtCFBankAddRef2.Text)) > 60 Then
                                    Else
                                        oSalesRecord.fields.item("BANK_ADDITIONAL_REF2").value = strArrTmp(frmRequired.TxtCFBankAddRef2.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If

                    If IsDBNull(frmRequired.txtCFBankRef3.Text) Then
                    Else


                        If frmRequired.txtCFBankRef3.Text = Nothing Then

                        Else

                            If Len(frmRequired.txtCFBankRef3.Text) = 0 Then
                            Else

                                If Len(strArrTmp(frmRequired.txtCFBankRef3.Text)) = 0 Then

                                Else

                                    If Len(strArrTmp(frmRequired.txtCFBankRef3.Text)) > 60 Then
                                    Else
                                        oSalesRecord.fields.item("BANK_ADDITIONAL_REF3").value = strArrTmp(frmRequired.txtCFBankRef3.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If


                    If IsDBNull(frmRequired.TxtCFBankRollNumber.Text) Then
                    Else


                        If frmRequired.TxtCFBankRollNumber.Text = Nothing Then

                        Else

                            If Len(frmRequired.TxtCFBankRollNumber.Text) = 0 Then
                            Else

                                If Len(strArrTmp(frmRequired.TxtCFBankRollNumber.Text)) = 0 Then

                                Else

                                    If Len(strArrTmp(frmRequired.TxtCFBankRollNumber.Text)) > 60 Then
                                    Else
                                        oSalesRecord.fields.item("BANK_ROLL_NUMBER").value = strArrTmp(frmRequired.TxtCFBankRollNumber.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If


                    If IsDBNull(frmRequired.TxtCFIBAN.Text) Then
                    Else


                        If frmRequired.TxtCFIBAN.Text = Nothing Then

                        Else

                            If Len(frmRequired.TxtCFIBAN.Text) = 0 Then
                            Else

                                If Len(strArrTmp(frmRequired.TxtCFIBAN.Text)) = 0 Then

                                Else

                                    If Len(strArrTmp(frmRequired.TxtCFIBAN.Text)) > 60 Then
                                    Else
                                        oSalesRecord.fields.item("BANK_IBAN").value = strArrTmp(frmRequired.TxtCFIBAN.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If

                    If IsDBNull(frmRequired.TxtCFBankBicSwift.Text) Then
                    Else


                        If frmRequired.TxtCFBankBicSwift.Text = Nothing Then

                        Else

                            If Len(frmRequired.TxtCFBankBicSwift.Text) = 0 Then
                            Else

                                If Len(strArrTmp(frmRequired.TxtCFBankBicSwift.Text)) = 0 Then

                                Else

                                    If Len(strArrTmp(frmRequired.TxtCFBankBicSwift.Text)) > 60 Then
                                    Else
                                        oSalesRecord.fields.item("BANK_BICSWIFT").value = strArrTmp(frmRequired.TxtCFBankBicSwift.Text)
                                    End If
                                End If
                            End If
                        End If
                    End If

                    ' Saves the row whether or not some of its fields were rejected above. A
                    ' failed save is logged and the loop moves on to the next line instead of
                    ' stopping.
                    Try

                        oSalesRecord.update()
                        ' The message and counter depend on whether AddNew or edit was used for
                        ' this row. Both messages pass the raw account reference and name, without
                        ' trimming.
                        If addFlag = True Then
                            SubWriteImport("Customer Added", strArrTmp(frmRequired.TxtCFSageAccountREf.Text), strArrTmp(frmRequired.TxtCFAccountName.Text))
                            Customeradded = Customeradded + 1
                        Else
                            SubWriteImport("Customer Updated", strArrTmp(frmRequired.TxtCFSageAccountREf.Text), strArrTmp(frmRequired.TxtCFAccountName.Text))
                            Customerupdated = Customerupdated + 1
                        End If
                        ' addFlag goes back to True after a successful save. The next row sets it
                        ' again after its own lookup.
                        addFlag = True
                    Catch ex As Exception
                        SubWriteError("Update Failed " & ex.Message, Str(varLineNo), "")
                        SubWriteImportError("Update Failed " & ex.Message, Str(varLineNo), "")
                        addFlag = False
                    End Try

                End If


                ' Update Progress Bar
                PrgBar.Refresh()
                System.Windows.Forms.Application.DoEvents()
                ' The value is set again after the row is finished. It never goes past the
                ' maximum, because both counts include every physical line.
                PrgBar.Value = varLineNo

            Loop


            ' The summary lines are written only when the loop reaches the end of the file. An
            ' exception from any row jumps past them to the outer Catch.
            SubWriteImport("customers Added  " & Customeradded, "", "")
            SubWriteImport("customers Updated   " & Customerupdated, "", "")
            Try
                InFile.Close()
            Catch ex As Exception

            End Try


        Catch ex As Exception
            ' Close file
            SubWriteImportError(ex.Message, "", "")
            ' Any unhandled error on a row, for example mapping text that cannot be converted to
            ' an index, ends the whole import. Rows saved before it stay in the ledger, and the
            ' totals are not written.
            SubWriteError(ex.Message, "", "")
            InFile.Close()

        End Try

        ' Cleanup runs on both the normal path and the error path. It closes the structure form
        ' instance and hides the progress bar.
        frmRequired.Close()
        PrgBar.Visible = False
        ' The file is closed again inside a Try that swallows errors. Closing a reader that is
        ' already closed does not stop the rest of the cleanup.
        Try
            InFile.Close()
            InFile.Dispose()
        Catch exx As Exception

        End Try
        InFile = Nothing
        ' Sets the data-object fields created at the start to Nothing. Code that runs later must
        ' create them again before using them.
        oCountryCodeRecord = Nothing
        oCurrencyCodeData = Nothing
        oSalesRecord = Nothing

        oNominalRecord = Nothing

        ' Also clears the form-level oHeaderData and oSplitData fields, so every data-object field
        ' this method touches is Nothing when it returns.
        oHeaderData = Nothing
        oSplitData = Nothing
        InFile = Nothing
    End Sub


#End Region

End Class
