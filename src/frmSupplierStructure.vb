''' <summary>
''' Lets the user map supplier record fields to numbered column positions in an import file, check
''' that mapping, and keep it on disk as a plain text file of 48 lines with one text box value per
''' line. The constructor makes sure a default mapping file, config\SFCFG.CII beside the executable,
''' exists and then loads it into the form through fLoadfields. Saving as the default and storing
''' under a chosen name both run fValidateSFFields first and then fStoreTofile, which writes the
''' lines in exactly the order fLoadfields reads them back. Named mappings use the .FSTR extension
''' in the same config folder. The restore button reloads a named mapping and overwrites every value
''' on the form.
''' </summary>
Public Class frmSupplierStructure


    Private Sub BtnStoreToFile_Click(sender As Object, e As EventArgs) Handles BtnStoreToFile.Click

        'Store the existing fields structure to file

        Dim FReader As System.IO.StreamReader
        Dim Strerror As String = ""

        ' Validation runs before the user is asked for a name, so a mapping rejected by
        ' fValidateSFFields is not written to a named file.
        Strerror = ""
        Strerror = fValidateSFFields(Strerror)
        ' An empty result means the mapping passed, and the text Found Criteria is also treated as
        ' a pass. Any other text is an error message, which is shown before the method stops.
        If Strerror <> "" And Strerror <> "Found Criteria" Then
            MsgBox(Strerror, MsgBoxStyle.OkOnly, "Validate before saving")
            Exit Sub
        End If

        Dim ReturnValue As String
        ReturnValue = InputBox("Enter a name for this supplier file structure")
        ' InputBox returns an empty string both when the user cancels and when they press OK with
        ' nothing typed. VB string comparison treats vbNullString as equal to an empty string, so
        ' either case leaves silently.
        If ReturnValue = vbNullString Then
            Exit Sub
        End If

        ' Only names made wholly of spaces reach this check. For example, "   " trims to "" and is
        ' rejected with a message instead of producing a file named only .FSTR.
        If Trim(ReturnValue) = "" Then
            MsgBox("Must enter a name for the supplier file structure", MsgBoxStyle.OkOnly, "Save Supplier File Structure")
            Exit Sub
        End If

        Dim CriteriaFileName As String = ""
        ' The trimmed name becomes the file name in the config folder next to the executable. For
        ' example, a name of " Standard " gives the path config\Standard.FSTR under the program
        ' folder.
        CriteriaFileName = System.IO.Path.GetDirectoryName(Application.ExecutablePath) & "\config\" & Trim(ReturnValue) & ".FSTR"


        ' An existing structure of the same name is replaced only after the user answers Yes.
        ' Answering No leaves the old file untouched and nothing is written.
        If FrmObteTra.FileExists(CriteriaFileName) Then
            Dim VarAnswer As MsgBoxResult
            VarAnswer = MsgBox("A file with that name already exists - Overwrite file?", MsgBoxStyle.YesNo, "Save Critiera")
            If VarAnswer = MsgBoxResult.No Then Exit Sub
        End If


        ' The form stays open after a named copy is stored, whether or not the write succeeds. A
        ' failure has already been reported inside fStoreTofile.
        Call fStoreTofile(ReturnValue, CriteriaFileName)
    End Sub


    ''' <summary>
    ''' Writes the current form values to the given path as 48 lines: the 46 field column positions,
    ''' then the number of heading lines, then the default import folder. Lines are identified only
    ''' by position, so the order must match fLoadfields and the blank default written by New.
    ''' Inserting or moving a line would shift every later value when existing files are read.
    ''' Returns True on success, or False after reporting any exception, so callers can decide
    ''' whether to carry on.
    ''' </summary>
    Private Function fStoreTofile(ByVal FilenameIn As String, ByVal FullPathIn As String) As Object
        Dim TmpStr, strerror As String
        Dim Strpath As String
        Dim FWriter As System.IO.StreamWriter = Nothing
        Strpath = FullPathIn
        Try
            ' Constructing a StreamWriter on a path creates the file or truncates an existing one.
            ' The previous contents are therefore lost from this point, even if a later write
            ' fails.
            FWriter = New System.IO.StreamWriter(Strpath)

            TmpStr = ""
            ' Each block resets TmpStr first so that no value carries over from the previous
            ' field. The text box value is written as is, blanks included, which keeps one line
            ' per field even when a field is not mapped.
            If Not IsDBNull(TxtSFSageAccountREf.Text) Then TmpStr = TxtSFSageAccountREf.Text
            FWriter.WriteLine(TmpStr)

            TmpStr = ""
            If Not IsDBNull(TxtSFAccountName.Text) Then TmpStr = TxtSFAccountName.Text
            FWriter.WriteLine(TmpStr)

            TmpStr = ""
            If Not IsDBNull(TxtSFStreet1.Text) Then TmpStr = TxtSFStreet1.Text
            FWriter.WriteLine(TmpStr)

            TmpStr = ""
            If Not IsDBNull(TxtSFStreet2.Text) Then TmpStr = TxtSFStreet2.Text
            FWriter.WriteLine(TmpStr)

            TmpStr = ""
            If Not IsDBNull(TxtSFTown.Text) Then TmpStr = TxtSFTown.Text
            FWriter.WriteLine(TmpStr)

            TmpStr = ""
            If Not IsDBNull(TxtSFCounty.Text) Then TmpStr = TxtSFCounty.Text
            FWriter.WriteLine(TmpStr)

            TmpStr = ""
            If Not IsDBNull(TxtSFPostCode.Text) Then TmpStr = TxtSFPostCode.Text
            FWriter.WriteLine(TmpStr)

            TmpStr = ""
            If Not IsDBNull(TxtSFCountryCode.Text) Then TmpStr = TxtSFCountryCode.Text
            FWriter.WriteLine(TmpStr)

            TmpStr = ""
            If Not IsDBNull(TxtSFVatREgistration.Text) Then TmpStr = TxtSFVatREgistration.Text
            FWriter.WriteLine(TmpStr)

            TmpStr = ""
            If Not IsDBNull(TxtSFContactName.Text) Then TmpStr = TxtSFContactName.Text
            FWriter.WriteLine(TmpStr)


            TmpStr = ""
            If Not IsDBNull(TxtSFTradeContact.Text) Then TmpStr = TxtSFTradeContact.Text
            FWriter.WriteLine(TmpStr)

            TmpStr = ""
            If Not IsDBNull(TxtSFPhone1.Text) Then TmpStr = TxtSFPhone1.Text
            FWriter.WriteLine(TmpStr)

            TmpStr = ""
            If Not IsDBNull(TxtSFPhone2.Text) Then TmpStr = TxtSFPhone2.Text
            FWriter.WriteLine(TmpStr)

            TmpStr = ""
            If Not IsDBNull(TxtSFFax.Text) Then TmpStr = TxtSFFax.Text
            FWriter.WriteLine(TmpStr)

            TmpStr = ""
            If Not IsDBNull(TxtSFWebsite.Text) Then TmpStr = TxtSFWebsite.Text
            FWriter.WriteLine(TmpStr)

            TmpStr = ""
            If Not IsDBNull(TxtSFEmail.Text) Then TmpStr = TxtSFEmail.Text
            FWriter.WriteLine(TmpStr)

            TmpStr = ""
            If Not IsDBNull(TxtSFEmail2.Text) Then TmpStr = TxtSFEmail2.Text
            FWriter.WriteLine(TmpStr)

            TmpStr = ""
            If Not IsDBNull(TxtSFEmail3.Text) Then TmpStr = TxtSFEmail3.Text
            FWriter.WriteLine(TmpStr)

            TmpStr = ""
            If Not IsDBNull(TxtSFSendRemittances.Text) Then TmpStr = TxtSFSendRemittances.Text
            FWriter.WriteLine(TmpStr)

            TmpStr = ""
            If Not IsDBNull(TxtSFAnalysis1.Text) Then TmpStr = TxtSFAnalysis1.Text
            FWriter.WriteLine(TmpStr)

            TmpStr = ""
            If Not IsDBNull(TxtSFAnalysis2.Text) Then TmpStr = TxtSFAnalysis2.Text
            FWriter.WriteLine(TmpStr)

            TmpStr = ""
            If Not IsDBNull(TxtSFAnalysis3.Text) Then TmpStr = TxtSFAnalysis3.Text
            FWriter.WriteLine(TmpStr)


            TmpStr = ""
            If Not IsDBNull(TxtSFDefaultNominal.Text) Then TmpStr = TxtSFDefaultNominal.Text
            FWriter.WriteLine(TmpStr)

            TmpStr = ""
            If Not IsDBNull(TxtSFUseDefaultNominalCode.Text) Then TmpStr = TxtSFUseDefaultNominalCode.Text
            FWriter.WriteLine(TmpStr)

            TmpStr = ""
            If Not IsDBNull(TxtSFDefaultTaxCode.Text) Then TmpStr = TxtSFDefaultTaxCode.Text
            FWriter.WriteLine(TmpStr)

            TmpStr = ""
            If Not IsDBNull(TxtSFUseDefaultTaxforPurchases.Text) Then TmpStr = TxtSFUseDefaultTaxforPurchases.Text
            FWriter.WriteLine(TmpStr)

            TmpStr = ""
            If Not IsDBNull(TxtSFDepartment.Text) Then TmpStr = TxtSFDepartment.Text
            FWriter.WriteLine(TmpStr)

            TmpStr = ""
            If Not IsDBNull(TxtSFCurrencyCode.Text) Then TmpStr = TxtSFCurrencyCode.Text
            FWriter.WriteLine(TmpStr)

            TmpStr = ""
            If Not IsDBNull(TxtSFCreditLimit.Text) Then TmpStr = TxtSFCreditLimit.Text
            FWriter.WriteLine(TmpStr)

            TmpStr = ""
            If Not IsDBNull(TxtSFPaymentDue.Text) Then TmpStr = TxtSFPaymentDue.Text
            FWriter.WriteLine(TmpStr)

            TmpStr = ""
            If Not IsDBNull(TxtSFTermsAgreed.Text) Then TmpStr = TxtSFTermsAgreed.Text
            FWriter.WriteLine(TmpStr)


            TmpStr = ""
            If Not IsDBNull(TxtSFBankAccountNumber.Text) Then TmpStr = TxtSFBankAccountNumber.Text
            FWriter.WriteLine(TmpStr)

            TmpStr = ""
            If Not IsDBNull(TxtSFBankName.Text) Then TmpStr = TxtSFBankName.Text
            FWriter.WriteLine(TmpStr)

            TmpStr = ""
            If Not IsDBNull(TxtSFBankAccountName.Text) Then TmpStr = TxtSFBankAccountName.Text
            FWriter.WriteLine(TmpStr)

            TmpStr = ""
            If Not IsDBNull(TxtSFBankSortCode.Text) Then TmpStr = TxtSFBankSortCode.Text
            FWriter.WriteLine(TmpStr)

            TmpStr = ""
            If Not IsDBNull(TxtSFBankRollNumber.Text) Then TmpStr = TxtSFBankRollNumber.Text
            FWriter.WriteLine(TmpStr)

            TmpStr = ""
            If Not IsDBNull(TxtSFBankAddress1.Text) Then TmpStr = TxtSFBankAddress1.Text
            FWriter.WriteLine(TmpStr)

            TmpStr = ""
            If Not IsDBNull(TxtSFBankAddress2.Text) Then TmpStr = TxtSFBankAddress2.Text
            FWriter.WriteLine(TmpStr)

            TmpStr = ""
            If Not IsDBNull(TxtSFBankAddress3.Text) Then TmpStr = TxtSFBankAddress3.Text
            FWriter.WriteLine(TmpStr)

            TmpStr = ""
            If Not IsDBNull(TxtSFBankAddress4.Text) Then TmpStr = TxtSFBankAddress4.Text
            FWriter.WriteLine(TmpStr)

            TmpStr = ""
            If Not IsDBNull(TxtSFBankAddress5.Text) Then TmpStr = TxtSFBankAddress5.Text
            FWriter.WriteLine(TmpStr)

            TmpStr = ""
            If Not IsDBNull(TxtSFBankBicSwift.Text) Then TmpStr = TxtSFBankBicSwift.Text
            FWriter.WriteLine(TmpStr)

            TmpStr = ""
            If Not IsDBNull(TxtSFIBAN.Text) Then TmpStr = TxtSFIBAN.Text
            FWriter.WriteLine(TmpStr)

            TmpStr = ""
            If Not IsDBNull(TxtSFBankAddRef1.Text) Then TmpStr = TxtSFBankAddRef1.Text
            FWriter.WriteLine(TmpStr)

            TmpStr = ""
            If Not IsDBNull(TxtSFBankAddRef2.Text) Then TmpStr = TxtSFBankAddRef2.Text
            FWriter.WriteLine(TmpStr)

            TmpStr = ""
            If Not IsDBNull(txtSFBankRef3.Text) Then TmpStr = txtSFBankRef3.Text
            FWriter.WriteLine(TmpStr)

            TmpStr = ""
            ' The heading line count follows the 46 column positions. It is the only value that
            ' fValidateSFFields requires to be filled in.
            If Not IsDBNull(TxtNoOfHeadingLines.Text) Then TmpStr = TxtNoOfHeadingLines.Text
            FWriter.WriteLine(TmpStr)

            TmpStr = ""
            ' The default import folder is stored last, as a path and not a column number. When
            ' the file is read back, fLoadfields swaps it for the desktop folder if the folder no
            ' longer exists.
            If Not IsDBNull(TxtDefaultLocation.Text) Then TmpStr = TxtDefaultLocation.Text
            FWriter.WriteLine(TmpStr)

            ' Closing flushes the buffered text to disk. True is returned only after the whole
            ' file has been written and closed.
            FWriter.Close()
            Return True
        Catch ex As Exception
            ' The writer is passed to FrmObteTra.CloseWriter before the error is reported. FWriter
            ' is still Nothing here if opening the file was the step that failed.
            FrmObteTra.CloseWriter(FWriter)
            strerror = ""
            strerror = ex.Message
            MsgBox("Unable to update settings " & Strpath, MsgBoxStyle.OkOnly, "Update settings")
            ' Returning False makes BtnSFSave keep the form open, so the user can correct the
            ' problem and save again.
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Checks that the heading line count is numeric and that every filled field is a column number
    ''' from 0 to 400, after CInt rounding, that no other field uses. It counts how many fields
    ''' claim each column in NewArray, then scans those counts. The function returns an empty string
    ''' when the mapping passes, or otherwise a message for the first problem it finds. With several
    ''' errors, only one is reported per save attempt.
    ''' </summary>
    Private Function fValidateSFFields(ByVal strerror As Object) As Object
        ' NewArray has indexes 0 to 400 and holds one count per column. Because it is typed
        ' String, the counts are kept as text and turned back into numbers by VB's loose
        ' arithmetic and comparison.
        Dim NewArray(400) As String
        Dim CountVar As Integer

        ' Index 0 is left unset and the final scan also starts at 1, so a field mapped to column 0
        ' is not reported as a duplicate.
        For CountVar = 1 To 400
            NewArray(CountVar) = 0
        Next

        Try
        ' The argument passed in is discarded, so the result depends only on the current text
        ' boxes.
        strerror = ""
        If IsDBNull(TxtNoOfHeadingLines.Text) Then
            strerror = "Must specify number of heading lines"
            Return strerror
        End If

        ' A blank heading count is rejected with the numeric message, so 0 has to be typed when
        ' the import file has no heading rows.
        If TxtNoOfHeadingLines.Text = "" Then
            strerror = "No of heading lines must be numeric"
            Return strerror
        End If

        ' IsNumeric accepts decimal text such as 2.5, which passes here; only text that cannot be
        ' read as a number stops the save.
        If Not IsNumeric(TxtNoOfHeadingLines.Text) Then
            strerror = "No of heading lines must be numeric"
            Return strerror
        End If
        '----------------------
        If TxtSFAccountName.Text <> "" And Not IsDBNull(TxtSFAccountName.Text) Then
            ' A blank field is treated as unmapped and skipped. A filled field must be numeric,
            ' and its column counter is then incremented so clashes can be found once every field
            ' has been seen.
            If Not IsNumeric(TxtSFAccountName.Text) Then
                strerror = "Account Name location must either be blank or numeric"
                Return strerror
            Else
                ' CInt rounds to the nearest whole number, with halves going to the even
                ' neighbour. So 3.4 counts against column 3 and 2.5 against column 2. A value of
                ' 401 or -1 throws IndexOutOfRangeException, and a value too large for an Integer
                ' throws OverflowException; both are caught at the end of the function.
                NewArray(CInt(TxtSFAccountName.Text)) = NewArray(CInt(TxtSFAccountName.Text)) + 1
            End If
        End If
        '----------------------

        If TxtSFAnalysis1.Text <> "" And Not IsDBNull(TxtSFAnalysis1.Text) Then
            ' Fields are checked in this sequence, not in the order they are stored in the file.
            ' When several fields are invalid, the first failing field in this sequence is the one
            ' reported.
            If Not IsNumeric(TxtSFAnalysis1.Text) Then
                strerror = "Analysis 1 location must either be blank or numeric"
                Return strerror
            Else
                NewArray(CInt(TxtSFAnalysis1.Text)) = NewArray(CInt(TxtSFAnalysis1.Text)) + 1
            End If
        End If
        '--------------------------
        If TxtSFAnalysis2.Text <> "" And Not IsDBNull(TxtSFAnalysis2.Text) Then
            If Not IsNumeric(TxtSFAnalysis2.Text) Then
                strerror = "Analysis 2 location must either be blank or numeric"
                Return strerror
            Else
                NewArray(CInt(TxtSFAnalysis2.Text)) = NewArray(CInt(TxtSFAnalysis2.Text)) + 1
            End If
        End If
        '-------------------------
        If TxtSFAnalysis3.Text <> "" And Not IsDBNull(TxtSFAnalysis3.Text) Then
            If Not IsNumeric(TxtSFAnalysis3.Text) Then
                strerror = "Analysis 3 location must either be blank or numeric"
                Return strerror
            Else
                NewArray(CInt(TxtSFAnalysis3.Text)) = NewArray(CInt(TxtSFAnalysis3.Text)) + 1
            End If
        End If
        '------------------------
        If TxtSFBankAccountNumber.Text <> "" And Not IsDBNull(TxtSFBankAccountNumber.Text) Then
            If Not IsNumeric(TxtSFBankAccountNumber.Text) Then
                strerror = "Bank Account Number location must either be blank or numeric"
                Return strerror
            Else
                NewArray(CInt(TxtSFBankAccountNumber.Text)) = NewArray(CInt(TxtSFBankAccountNumber.Text)) + 1
            End If
        End If
        '------------------------
        If TxtSFBankAccountName.Text <> "" And Not IsDBNull(TxtSFBankAccountName.Text) Then
            If Not IsNumeric(TxtSFBankAccountName.Text) Then
                strerror = "Bank Account Name location must either be blank or numeric"
                Return strerror
            Else
                NewArray(CInt(TxtSFBankAccountName.Text)) = NewArray(CInt(TxtSFBankAccountName.Text)) + 1
            End If
        End If
        '-----------------------
        If TxtSFBankAddRef1.Text <> "" And Not IsDBNull(TxtSFBankAddRef1.Text) Then
            If Not IsNumeric(TxtSFBankAddRef1.Text) Then
                strerror = "Bank additional ref 1 location must either be blank or numeric"
                Return strerror
            Else
                NewArray(CInt(TxtSFBankAddRef1.Text)) = NewArray(CInt(TxtSFBankAddRef1.Text)) + 1
            End If
        End If
        '--------------------
        If TxtSFBankAddRef2.Text <> "" And Not IsDBNull(TxtSFBankAddRef2.Text) Then
            If Not IsNumeric(TxtSFBankAddRef2.Text) Then
                strerror = "Bank additional ref 2 location must either be blank or numeric"
                Return strerror
            Else
                NewArray(CInt(TxtSFBankAddRef2.Text)) = NewArray(CInt(TxtSFBankAddRef2.Text)) + 1
            End If
        End If
        '-------------------------
        If txtSFBankRef3.Text <> "" And Not IsDBNull(txtSFBankRef3.Text) Then
            If Not IsNumeric(txtSFBankRef3.Text) Then
                strerror = "Bank additional ref 3 location must either be blank or numeric"
                Return strerror
            Else
                NewArray(CInt(txtSFBankRef3.Text)) = NewArray(CInt(txtSFBankRef3.Text)) + 1
            End If
        End If
        '-----------------
        If TxtSFBankAddress1.Text <> "" And Not IsDBNull(TxtSFBankAddress1.Text) Then
            If Not IsNumeric(TxtSFBankAddress1.Text) Then
                strerror = "Bank address 1  location must either be blank or numeric"
                Return strerror
            Else
                NewArray(CInt(TxtSFBankAddress1.Text)) = NewArray(CInt(TxtSFBankAddress1.Text)) + 1
            End If
        End If
        '-----------------
        If TxtSFBankAddress2.Text <> "" And Not IsDBNull(TxtSFBankAddress2.Text) Then
            If Not IsNumeric(TxtSFBankAddress2.Text) Then
                strerror = "Bank address 2  location must either be blank or numeric"
                Return strerror
            Else
                NewArray(CInt(TxtSFBankAddress2.Text)) = NewArray(CInt(TxtSFBankAddress2.Text)) + 1
            End If
        End If
        '------------------
        If TxtSFBankAddress3.Text <> "" And Not IsDBNull(TxtSFBankAddress3.Text) Then
            If Not IsNumeric(TxtSFBankAddress3.Text) Then
                strerror = "Bank address  3 location must either be blank or numeric"
                Return strerror
            Else
                NewArray(CInt(TxtSFBankAddress3.Text)) = NewArray(CInt(TxtSFBankAddress3.Text)) + 1
            End If
        End If
        '-----------------------------
        If TxtSFBankAddress4.Text <> "" And Not IsDBNull(TxtSFBankAddress4.Text) Then
            If Not IsNumeric(TxtSFBankAddress4.Text) Then
                strerror = "Bank address 4  location must either be blank or numeric"
                Return strerror
            Else
                NewArray(CInt(TxtSFBankAddress4.Text)) = NewArray(CInt(TxtSFBankAddress4.Text)) + 1
            End If
        End If
        '---------------------------
        If TxtSFBankAddress5.Text <> "" And Not IsDBNull(TxtSFBankAddress5.Text) Then
            If Not IsNumeric(TxtSFBankAddress5.Text) Then
                strerror = "Bank address 5 location must either be blank or numeric"
                Return strerror
            Else
                NewArray(CInt(TxtSFBankAddress5.Text)) = NewArray(CInt(TxtSFBankAddress5.Text)) + 1
            End If
        End If
        '---------------------
        If TxtSFBankBicSwift.Text <> "" And Not IsDBNull(TxtSFBankBicSwift.Text) Then
            If Not IsNumeric(TxtSFBankBicSwift.Text) Then
                strerror = "Bank BIC Swift location must either be blank or numeric"
                Return strerror
            Else
                NewArray(CInt(TxtSFBankBicSwift.Text)) = NewArray(CInt(TxtSFBankBicSwift.Text)) + 1
            End If
        End If
        '-------------------------
        If TxtSFBankName.Text <> "" And Not IsDBNull(TxtSFBankName.Text) Then
            If Not IsNumeric(TxtSFBankName.Text) Then
                strerror = "Bank name location must either be blank or numeric"
                Return strerror
            Else
                NewArray(CInt(TxtSFBankName.Text)) = NewArray(CInt(TxtSFBankName.Text)) + 1
            End If
        End If
        '-------------------------
        If TxtSFBankRollNumber.Text <> "" And Not IsDBNull(TxtSFBankRollNumber.Text) Then
            If Not IsNumeric(TxtSFBankRollNumber.Text) Then
                strerror = "Bank additional ref 3 location must either be blank or numeric"
                Return strerror
            Else
                NewArray(CInt(TxtSFBankRollNumber.Text)) = NewArray(CInt(TxtSFBankRollNumber.Text)) + 1
            End If
        End If
        '-----------------------------
        If TxtSFBankSortCode.Text <> "" And Not IsDBNull(TxtSFBankSortCode.Text) Then
            If Not IsNumeric(TxtSFBankSortCode.Text) Then
                strerror = "Bank additional ref 3 location must either be blank or numeric"
                Return strerror
            Else
                NewArray(CInt(TxtSFBankSortCode.Text)) = NewArray(CInt(TxtSFBankSortCode.Text)) + 1
            End If
        End If
        '--------------------
        If TxtSFContactName.Text <> "" And Not IsDBNull(TxtSFContactName.Text) Then
            If Not IsNumeric(TxtSFContactName.Text) Then
                strerror = "Contact Name location must either be blank or numeric"
                Return strerror
            Else
                NewArray(CInt(TxtSFContactName.Text)) = NewArray(CInt(TxtSFContactName.Text)) + 1
            End If
        End If
        '--------------------
        If TxtSFCountryCode.Text <> "" And Not IsDBNull(TxtSFCountryCode.Text) Then
            If Not IsNumeric(TxtSFCountryCode.Text) Then
                strerror = "Country Code location must either be blank or numeric"
                Return strerror
            Else
                NewArray(CInt(TxtSFCountryCode.Text)) = NewArray(CInt(TxtSFCountryCode.Text)) + 1
            End If
        End If
        '--------------------
        If TxtSFCounty.Text <> "" And Not IsDBNull(TxtSFCounty.Text) Then
            If Not IsNumeric(TxtSFCounty.Text) Then
                strerror = "Country Code location must either be blank or numeric"
                Return strerror
            Else
                NewArray(CInt(TxtSFCounty.Text)) = NewArray(CInt(TxtSFCounty.Text)) + 1
            End If
        End If
        '-----------------------
        If TxtSFCurrencyCode.Text <> "" And Not IsDBNull(TxtSFCurrencyCode.Text) Then
            If Not IsNumeric(TxtSFCurrencyCode.Text) Then
                strerror = "Currency Code - location must either be blank or numeric"
                Return strerror
            Else
                NewArray(CInt(TxtSFCurrencyCode.Text)) = NewArray(CInt(TxtSFCurrencyCode.Text)) + 1
            End If
        End If
        '----------------------
        If TxtSFCreditLimit.Text <> "" And Not IsDBNull(TxtSFCreditLimit.Text) Then
            If Not IsNumeric(TxtSFCreditLimit.Text) Then
                strerror = "Credit Limit - location must either be blank or numeric"
                Return strerror
            Else
                NewArray(CInt(TxtSFCreditLimit.Text)) = NewArray(CInt(TxtSFCreditLimit.Text)) + 1
            End If
        End If
        '----------------
        If TxtSFDepartment.Text <> "" And Not IsDBNull(TxtSFDepartment.Text) Then
            If Not IsNumeric(TxtSFDepartment.Text) Then
                strerror = "Department - location must either be blank or numeric"
                Return strerror
            Else
                NewArray(CInt(TxtSFDepartment.Text)) = NewArray(CInt(TxtSFDepartment.Text)) + 1
            End If
        End If
        '----------------
        If TxtSFDefaultNominal.Text <> "" And Not IsDBNull(TxtSFDefaultNominal.Text) Then
            If Not IsNumeric(TxtSFDefaultNominal.Text) Then
                strerror = "Default Nominal - location must either be blank or numeric"
                Return strerror
            Else
                NewArray(CInt(TxtSFDefaultNominal.Text)) = NewArray(CInt(TxtSFDefaultNominal.Text)) + 1
            End If
        End If
        '-----------------
        If TxtSFDefaultTaxCode.Text <> "" And Not IsDBNull(TxtSFDefaultTaxCode.Text) Then
            If Not IsNumeric(TxtSFDefaultTaxCode.Text) Then
                strerror = "Default tax Code - location must either be blank or numeric"
                Return strerror
            Else
                NewArray(CInt(TxtSFDefaultTaxCode.Text)) = NewArray(CInt(TxtSFDefaultTaxCode.Text)) + 1
            End If
        End If
        '-----------------
        If TxtSFEmail.Text <> "" And Not IsDBNull(TxtSFEmail.Text) Then
            If Not IsNumeric(TxtSFEmail.Text) Then
                strerror = "Email location must either be blank or numeric"
                Return strerror
            Else
                NewArray(CInt(TxtSFEmail.Text)) = NewArray(CInt(TxtSFEmail.Text)) + 1
            End If
        End If
        '-----------------
        If TxtSFEmail2.Text <> "" And Not IsDBNull(TxtSFEmail2.Text) Then
            If Not IsNumeric(TxtSFEmail2.Text) Then
                strerror = "Email 2 location must either be blank or numeric"
                Return strerror
            Else
                NewArray(CInt(TxtSFEmail2.Text)) = NewArray(CInt(TxtSFEmail2.Text)) + 1
            End If
        End If
        '----------------
        If TxtSFEmail3.Text <> "" And Not IsDBNull(TxtSFEmail3.Text) Then
            If Not IsNumeric(TxtSFEmail3.Text) Then
                strerror = "Email 3 location must either be blank or numeric"
                Return strerror
            Else
                NewArray(CInt(TxtSFEmail3.Text)) = NewArray(CInt(TxtSFEmail3.Text)) + 1
            End If
        End If
        '--------------------
        If TxtSFFax.Text <> "" And Not IsDBNull(TxtSFFax.Text) Then
            If Not IsNumeric(TxtSFFax.Text) Then
                strerror = "Fax location must either be blank or numeric"
                Return strerror
            Else
                NewArray(CInt(TxtSFFax.Text)) = NewArray(CInt(TxtSFFax.Text)) + 1
            End If
        End If
        '----------------
        If TxtSFIBAN.Text <> "" And Not IsDBNull(TxtSFIBAN.Text) Then
            If Not IsNumeric(TxtSFIBAN.Text) Then
                strerror = "Bank IBAN location must either be blank or numeric"
                Return strerror
            Else
                NewArray(CInt(TxtSFIBAN.Text)) = NewArray(CInt(TxtSFIBAN.Text)) + 1
            End If
        End If
        '----------------
        If TxtSFPaymentDue.Text <> "" And Not IsDBNull(TxtSFPaymentDue.Text) Then
            If Not IsNumeric(TxtSFPaymentDue.Text) Then
                strerror = "Payment Due location must either be blank or numeric"
                Return strerror
            Else
                NewArray(CInt(TxtSFPaymentDue.Text)) = NewArray(CInt(TxtSFPaymentDue.Text)) + 1
            End If
        End If
        '----------------
        If TxtSFPhone1.Text <> "" And Not IsDBNull(TxtSFPhone1.Text) Then
            If Not IsNumeric(TxtSFPhone1.Text) Then
                strerror = "Phone 1 location must either be blank or numeric"
                Return strerror
            Else
                NewArray(CInt(TxtSFPhone1.Text)) = NewArray(CInt(TxtSFPhone1.Text)) + 1
            End If
        End If
        '----------------
        If TxtSFPhone2.Text <> "" And Not IsDBNull(TxtSFPhone2.Text) Then
            If Not IsNumeric(TxtSFPhone2.Text) Then
                strerror = "Phone 2 location must either be blank or numeric"
                Return strerror
            Else
                NewArray(CInt(TxtSFPhone2.Text)) = NewArray(CInt(TxtSFPhone2.Text)) + 1
            End If
        End If
        '----------------
        If TxtSFPostCode.Text <> "" And Not IsDBNull(TxtSFPostCode.Text) Then
            If Not IsNumeric(TxtSFPostCode.Text) Then
                strerror = "PostCode location must either be blank or numeric"
                Return strerror
            Else
                NewArray(CInt(TxtSFPostCode.Text)) = NewArray(CInt(TxtSFPostCode.Text)) + 1
            End If
        End If
        '----------------
        If TxtSFSageAccountREf.Text <> "" And Not IsDBNull(TxtSFSageAccountREf.Text) Then
            If Not IsNumeric(TxtSFSageAccountREf.Text) Then
                strerror = "Sage account ref  location must either be blank or numeric"
                Return strerror
            Else
                NewArray(CInt(TxtSFSageAccountREf.Text)) = NewArray(CInt(TxtSFSageAccountREf.Text)) + 1
            End If
        End If

        '----------------
        If TxtSFSendRemittances.Text <> "" And Not IsDBNull(TxtSFSendRemittances.Text) Then
            If Not IsNumeric(TxtSFSendRemittances.Text) Then
                strerror = "Send Remittances by email location must either be blank or numeric"
                Return strerror
            Else
                NewArray(CInt(TxtSFSendRemittances.Text)) = NewArray(CInt(TxtSFSendRemittances.Text)) + 1
            End If
        End If
        '----------------
        If TxtSFStreet1.Text <> "" And Not IsDBNull(TxtSFStreet1.Text) Then
            If Not IsNumeric(TxtSFStreet1.Text) Then
                strerror = "Street 1 location must either be blank or numeric"
                Return strerror
            Else
                NewArray(CInt(TxtSFStreet1.Text)) = NewArray(CInt(TxtSFStreet1.Text)) + 1
            End If
        End If
        '----------------
        If TxtSFStreet2.Text <> "" And Not IsDBNull(TxtSFStreet2.Text) Then
            If Not IsNumeric(TxtSFStreet2.Text) Then
                strerror = "Street 2 location must either be blank or numeric"
                Return strerror
            Else
                NewArray(CInt(TxtSFStreet2.Text)) = NewArray(CInt(TxtSFStreet2.Text)) + 1
            End If
        End If
        '----------------
        If TxtSFTermsAgreed.Text <> "" And Not IsDBNull(TxtSFTermsAgreed.Text) Then
            If Not IsNumeric(TxtSFTermsAgreed.Text) Then
                strerror = "Terms agreed location must either be blank or numeric"
                Return strerror
            Else
                NewArray(CInt(TxtSFTermsAgreed.Text)) = NewArray(CInt(TxtSFTermsAgreed.Text)) + 1
            End If
        End If
        '----------------
        If TxtSFTown.Text <> "" And Not IsDBNull(TxtSFTown.Text) Then
            If Not IsNumeric(TxtSFTown.Text) Then
                strerror = "town location must either be blank or numeric"
                Return strerror
            Else
                NewArray(CInt(TxtSFTown.Text)) = NewArray(CInt(TxtSFTown.Text)) + 1
            End If
        End If
        '----------------
        If TxtSFTradeContact.Text <> "" And Not IsDBNull(TxtSFTradeContact.Text) Then
            If Not IsNumeric(TxtSFTradeContact.Text) Then
                strerror = "Trade Contact location must either be blank or numeric"
                Return strerror
            Else
                NewArray(CInt(TxtSFTradeContact.Text)) = NewArray(CInt(TxtSFTradeContact.Text)) + 1
            End If
        End If

        ' The two Use default fields are validated exactly like column positions. They must be
        ' blank or numeric, and they share the same column counter as every other field.
        If TxtSFUseDefaultTaxforPurchases.Text <> "" And Not IsDBNull(TxtSFUseDefaultTaxforPurchases.Text) Then
            If Not IsNumeric(TxtSFUseDefaultTaxforPurchases.Text) Then
                strerror = "Use default tax must either be blank or numeric"
                Return strerror
            Else
                NewArray(CInt(TxtSFUseDefaultTaxforPurchases.Text)) = NewArray(CInt(TxtSFUseDefaultTaxforPurchases.Text)) + 1
            End If
        End If

        If TxtSFUseDefaultNominalCode.Text <> "" And Not IsDBNull(TxtSFUseDefaultNominalCode.Text) Then
            If Not IsNumeric(TxtSFUseDefaultNominalCode.Text) Then
                strerror = "Use default nominal code must either be blank or numeric"
                Return strerror
            Else
                NewArray(CInt(TxtSFUseDefaultNominalCode.Text)) = NewArray(CInt(TxtSFUseDefaultNominalCode.Text)) + 1
            End If
        End If

        '----------------
        If TxtSFVatREgistration.Text <> "" And Not IsDBNull(TxtSFVatREgistration.Text) Then
            If Not IsNumeric(TxtSFVatREgistration.Text) Then
                strerror = "VAT Registration location must either be blank or numeric"
                Return strerror
            Else
                NewArray(CInt(TxtSFVatREgistration.Text)) = NewArray(CInt(TxtSFVatREgistration.Text)) + 1
            End If
        End If
        '----------------
        If TxtSFWebsite.Text <> "" And Not IsDBNull(TxtSFWebsite.Text) Then
            If Not IsNumeric(TxtSFWebsite.Text) Then
                strerror = "Website location must either be blank or numeric"
                Return strerror
            Else
                NewArray(CInt(TxtSFWebsite.Text)) = NewArray(CInt(TxtSFWebsite.Text)) + 1
            End If
        End If

        Dim Countvar2 As Integer
        ' Only counts above 1 are errors, and the scan runs upward, so the lowest shared column is
        ' the one reported. For example, Street 1 = 3 and Town = 3 raise the count for column 3 to
        ' 2, and the function returns "3 has been assigned to more than one field".
        For Countvar2 = 1 To 400
            If NewArray(Countvar2) > 1 Then
                strerror = Countvar2 & " has been assigned to more than one field"
                Return strerror
            End If
        Next
        Catch ex As IndexOutOfRangeException
            ' An out-of-range index from any of the counting blocks above lands here. The message
            ' therefore cannot name the field that caused it.
            strerror = "Column locations must not be negative or above 400"
            Return strerror
        Catch ex As OverflowException
            ' CInt throws OverflowException for numeric text beyond the Integer range, such as
            ' 99999999999. That case gets the same range message as an out-of-range column.
            strerror = "Column locations must not be negative or above 400"
            Return strerror
        End Try

        ' Reached only when every check has passed, with strerror still the empty string set at
        ' the start.
        Return strerror
    End Function

    ''' <summary>
    ''' Replaces all form values with those from a chosen .FSTR file, once the user confirms. The
    ''' loaded mapping is not validated until the next save or store.
    ''' </summary>
    Private Sub BtnRestoreFromFile_Click(sender As Object, e As EventArgs) Handles BtnRestoreFromFile.Click
        'Load in the required file structure from a file
        Dim ReturnValue As MsgBoxResult
        Dim FullPath As String

        ReturnValue = MsgBox("This will clear your current supplier file structure.  Continue?", MsgBoxStyle.YesNo, "Load Supplier File Structure")
        If ReturnValue = MsgBoxResult.No Then Exit Sub

        FullPath = ""
        FullPath = System.IO.Path.GetDirectoryName(Application.ExecutablePath)
        ' The open dialog belongs to FrmObteTra, so its file name, title, starting folder and
        ' filter are all set here instead of relying on what they held before.
        FrmObteTra.OpenImportFile.FileName = "*.FSTR"
        FrmObteTra.OpenImportFile.Title = "Please Select a File"
        ' The dialog starts in the config folder beside the executable, where BtnStoreToFile
        ' writes its .FSTR files.
        FrmObteTra.OpenImportFile.InitialDirectory = FullPath + "\config\"
        FrmObteTra.OpenImportFile.Filter = "Criteria files (*.FSTR)|*.FSTR"
        ' Cancelling the dialog leaves the current values in place, even though the user already
        ' agreed to clear them.
        If FrmObteTra.OpenImportFile.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Call fLoadfields(FrmObteTra.OpenImportFile.FileName.ToString)
        End If
    End Sub

    Private Sub GrpSupplierCIS_Enter(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Returns False for Nothing or an empty path without touching the file system. Otherwise it
    ''' reports whether a directory, not a file, exists at that path.
    ''' </summary>
    Public Function FolderExists(ByVal FolderPath As String) As Boolean
        If String.IsNullOrEmpty(FolderPath) Then Return False
        Dim fldr As New System.IO.DirectoryInfo(FolderPath)
        Return fldr.Exists
    End Function

    ''' <summary>
    ''' Saves the current mapping as the default SFCFG.CII, which New loads every time the form
    ''' opens.
    ''' </summary>
    Private Sub BtnSFSave_Click(sender As Object, e As EventArgs) Handles BtnSFSave.Click
        'save structure as the default
        Dim FWriter As System.IO.StreamWriter
        Dim Strpath As String
        Dim Strerror As String = ""

        Strerror = ""
        ' Validation runs first, so its message takes priority over the folder check below when
        ' both fail.
        Strerror = fValidateSFFields(Strerror)

        ' Appending a backslash and then taking the directory name turns C:\Imports into
        ' C:\Imports\ and back into C:\Imports. When GetDirectoryName returns Nothing, the If
        ' operator falls back to the raw text. An empty entry fails in either case, because
        ' FolderExists rejects empty paths.
        If Not FolderExists(If(System.IO.Path.GetDirectoryName(TxtDefaultLocation.Text & "\"), TxtDefaultLocation.Text)) Then
            If Strerror = "" Then
                Strerror = "Default folder does not exist"
            End If
        End If
        If Strerror <> "" And Strerror <> "Found Criteria" Then
            MsgBox(Strerror, MsgBoxStyle.OkOnly, "Validate before saving")
            Exit Sub
        End If

        Strpath = ""
        ' The default mapping always goes to this fixed name. Because the StreamWriter truncates
        ' the file, the previous default is replaced without asking, unlike named structures.
        Strpath = System.IO.Path.GetDirectoryName(Application.ExecutablePath) & "\config\SFCFG.CII"


        If Not fStoreTofile("", Strpath) Then Exit Sub
        ' The form closes only after fStoreTofile has written the file.
        Me.Close()

    End Sub

    Private Sub frmSupplierStructure_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Fills the form from a mapping file, reading one line per text box in the fixed order
    ''' fStoreTofile writes. A file produced by either save path or by New therefore loads back into
    ''' the same fields. Strpathin has no declared type, so it arrives as Object and is converted to
    ''' String here.
    ''' </summary>
    Private Sub fLoadfields(Strpathin)
        Dim Strpath As String = Strpathin
        Dim SFReader As System.IO.StreamReader
        ' An empty path is refused with a message before any file is opened.
        If Strpath = "" Then
            MsgBox("Must supply a valid path", MsgBoxStyle.OkOnly, "Load structure")
            Exit Sub
        End If

        SFReader = New System.IO.StreamReader(Strpath)

        ' StreamReader.ReadLine returns Nothing once the file runs out. A shorter file therefore
        ' leaves the remaining text boxes empty instead of failing.
        TxtSFSageAccountREf.Text = SFReader.ReadLine()
        TxtSFAccountName.Text = SFReader.ReadLine()
        TxtSFStreet1.Text = SFReader.ReadLine()
        TxtSFStreet2.Text = SFReader.ReadLine()
        TxtSFTown.Text = SFReader.ReadLine()
        TxtSFCounty.Text = SFReader.ReadLine()
        TxtSFPostCode.Text = SFReader.ReadLine()
        TxtSFCountryCode.Text = SFReader.ReadLine()
        TxtSFVatREgistration.Text = SFReader.ReadLine()
        TxtSFContactName.Text = SFReader.ReadLine()
        TxtSFTradeContact.Text = SFReader.ReadLine()
        TxtSFPhone1.Text = SFReader.ReadLine()
        TxtSFPhone2.Text = SFReader.ReadLine()
        TxtSFFax.Text = SFReader.ReadLine()
        TxtSFWebsite.Text = SFReader.ReadLine()
        TxtSFEmail.Text = SFReader.ReadLine()
        TxtSFEmail2.Text = SFReader.ReadLine()
        TxtSFEmail3.Text = SFReader.ReadLine()
        TxtSFSendRemittances.Text = SFReader.ReadLine()
        TxtSFAnalysis1.Text = SFReader.ReadLine()
        TxtSFAnalysis2.Text = SFReader.ReadLine()
        TxtSFAnalysis3.Text = SFReader.ReadLine()
        TxtSFDefaultNominal.Text = SFReader.ReadLine()
        TxtSFUseDefaultNominalCode.Text = SFReader.ReadLine()
        TxtSFDefaultTaxCode.Text = SFReader.ReadLine()
        TxtSFUseDefaultTaxforPurchases.Text = SFReader.ReadLine()
        TxtSFDepartment.Text = SFReader.ReadLine()
        TxtSFCurrencyCode.Text = SFReader.ReadLine()
        TxtSFCreditLimit.Text = SFReader.ReadLine()
        TxtSFPaymentDue.Text = SFReader.ReadLine()
        TxtSFTermsAgreed.Text = SFReader.ReadLine()
        TxtSFBankAccountNumber.Text = SFReader.ReadLine()
        TxtSFBankName.Text = SFReader.ReadLine()
        TxtSFBankAccountName.Text = SFReader.ReadLine()
        TxtSFBankSortCode.Text = SFReader.ReadLine()
        TxtSFBankRollNumber.Text = SFReader.ReadLine()
        TxtSFBankAddress1.Text = SFReader.ReadLine()
        TxtSFBankAddress2.Text = SFReader.ReadLine()
        TxtSFBankAddress3.Text = SFReader.ReadLine()
        TxtSFBankAddress4.Text = SFReader.ReadLine()
        TxtSFBankAddress5.Text = SFReader.ReadLine()
        TxtSFBankBicSwift.Text = SFReader.ReadLine()
        TxtSFIBAN.Text = SFReader.ReadLine()
        TxtSFBankAddRef1.Text = SFReader.ReadLine()
        TxtSFBankAddRef2.Text = SFReader.ReadLine()
        txtSFBankRef3.Text = SFReader.ReadLine()
        ' The heading count comes after all 46 column positions, matching its place in
        ' fStoreTofile.
        TxtNoOfHeadingLines.Text = SFReader.ReadLine()
        TxtDefaultLocation.Text = SFReader.ReadLine()
        ' Directory.Exists is False for an empty or missing path. So the blank location in a
        ' freshly created default file, or a folder that has since been removed, is replaced by
        ' the user's desktop folder.
        If Not System.IO.Directory.Exists(TxtDefaultLocation.Text) Then

            TxtDefaultLocation.Text = My.Computer.FileSystem.SpecialDirectories.Desktop
        End If
        ' Closing the reader releases the file, so a later save can overwrite it while the form is
        ' still open.
        SFReader.Close()
        SFReader = Nothing
    End Sub
    Private Sub TxtSFBankName_TextChanged(sender As Object, e As EventArgs) Handles TxtSFBankName.TextChanged

    End Sub

    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles TxtNoOfHeadingLines.TextChanged

    End Sub

    ''' <summary>
    ''' Lets the user pick the default import folder. Only an OK result changes the text box, and
    ''' the chosen folder is checked for existence again when BtnSFSave runs.
    ''' </summary>
    Private Sub BtnBrowseForFile_Click(sender As Object, e As EventArgs) Handles BtnBrowseForFile.Click
        Dim FolderBrowse As New FolderBrowserDialog
        Dim result As DialogResult
        ' Show the FolderBrowserDialog.
        FolderBrowse.Description = "Select the default impot folder"
        FolderBrowse.RootFolder = Environment.SpecialFolder.MyComputer
        result = FolderBrowse.ShowDialog
        If (result = DialogResult.OK) Then
            TxtDefaultLocation.Text = FolderBrowse.SelectedPath
        End If

    End Sub

    Private Sub FolderBrowserDialog1_HelpRequest(sender As Object, e As EventArgs) Handles FolderBrowserDialog1.HelpRequest

    End Sub

    ''' <summary>
    ''' Closes without writing. Edits that were not already stored are dropped, and SFCFG.CII keeps
    ''' its last saved contents.
    ''' </summary>
    Private Sub BtnSFCancel_Click(sender As Object, e As EventArgs) Handles BtnSFCancel.Click
        Me.Close()
    End Sub

    Private Sub TxtDefaultLocation_TextChanged(sender As Object, e As EventArgs) Handles TxtDefaultLocation.TextChanged

    End Sub

    Private Sub Label41_Click(sender As Object, e As EventArgs) Handles Label41.Click

    End Sub

    Private Sub Label38_Click(sender As Object, e As EventArgs) Handles Label38.Click

    End Sub

    Private Sub TextBox5_TextChanged(sender As Object, e As EventArgs) Handles TxtSFDefaultNominal.TextChanged

    End Sub

    Private Sub Label57_Click(sender As Object, e As EventArgs) Handles Label57.Click

    End Sub

    ''' <summary>
    ''' Builds the form and loads the default mapping. InitializeComponent must run first, because
    ''' fLoadfields writes straight into the text boxes that it creates.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        ' check to see if configuration file exists
        Dim strpath As String = ""
        Dim FReader As System.IO.StreamReader
        Dim FWriter As System.IO.StreamWriter
        ' The default mapping lives at a fixed path in the config folder beside the executable,
        ' the same path that BtnSFSave writes.
        strpath = System.IO.Path.GetDirectoryName(Application.ExecutablePath) & "\config\SFCFG.CII"

        ' An existing file is used as is. Only a missing file leads to a blank default being
        ' created.
        If FrmObteTra.FileExists(strpath) Then

        Else
            'Create the file
            FrmObteTra.MakeFile(strpath)
            Try
                FWriter = New System.IO.StreamWriter(strpath)
                ' Writes a blank default in the same 48-line layout that fStoreTofile uses: 46
                ' empty column positions, 0 for the heading line count and an empty default
                ' folder. When loaded, the empty folder is replaced by the desktop path.
                For Countvar As Integer = 1 To 46
                    FWriter.WriteLine("")
                Next
                FWriter.WriteLine("0")
                FWriter.WriteLine("")
                FWriter.Close()
            Catch ex As Exception
                ' A failure here is reported, but construction continues and fLoadfields is still
                ' called with the same path.
                MsgBox("Unable to update settings " & strpath, MsgBoxStyle.OkOnly, " Update Settings")
            End Try

        End If

        'Add any initialization after the InitializeComponent() call.
        Call fLoadfields(strpath)

    End Sub

    ''' <summary>
    ''' Shared hover handler for the five action buttons, changing the border and background colours
    ''' of the button under the pointer. Btn_MouseLeave must list the same buttons so that every
    ''' highlighted button is restored.
    ''' </summary>
    Private Sub Btn_MouseEnter(sender As Object, e As EventArgs) Handles BtnRestoreFromFile.MouseEnter, BtnStoreToFile.MouseEnter, BtnSFSave.MouseEnter, BtnSFCancel.MouseEnter, BtnBrowseForFile.MouseEnter

        ' The cast assumes every event source in the Handles list is a Button. Adding a control of
        ' another type to that list would make this line throw.
        Dim btn As Button = sender
        btn.FlatAppearance.BorderColor = Color.Olive
        btn.BackColor = Color.FromArgb(191, 223, 216)

    End Sub

    ''' <summary>
    ''' Restores the resting border and background colours after Btn_MouseEnter, for the same five
    ''' buttons.
    ''' </summary>
    Private Sub Btn_MouseLeave(sender As Object, e As EventArgs) Handles BtnRestoreFromFile.MouseLeave, BtnStoreToFile.MouseLeave, BtnSFSave.MouseLeave, BtnSFCancel.MouseLeave, BtnBrowseForFile.MouseLeave

        Dim btn As Button = sender
        btn.FlatAppearance.BorderColor = Color.Black
        btn.BackColor = Color.FromArgb(249, 249, 249)

    End Sub

End Class
