' Maps customer data fields to column locations for an import, and keeps that mapping in plain
' text files with one line per field, under the config folder beside the executable. When the form
' is built it makes sure config\CFCFG.CII exists, writing a 48-line default if it is missing, and
' loads it into the text boxes. Save validates the locations, rewrites CFCFG.CII and closes the
' form. Store and Restore write or read a named .FSTR file with the same layout, so any .FSTR file
' is a saved copy of the working mapping. Every writer and reader depends on one fixed line order:
' 46 field locations, then the heading line count, then the default import folder.
Imports System.IO

''' <summary>
''' The form keeps all of its state in its text boxes and declares no fields of its own, so each
''' method reads and writes the controls directly.
''' </summary>
Public Class frmCustomerStructure

    ''' <summary>
    ''' Saves the current mapping under a name the user picks. It validates first, then asks for the
    ''' name, builds the .FSTR path, asks before overwriting, and hands the writing to fStoreTofile.
    ''' </summary>
    Private Sub BtnStoreToFile_Click(sender As Object, e As EventArgs) Handles BtnStoreToFile.Click
        Dim Strerror = ""
        Strerror = fValidateCFFields(Strerror)
        ' Both an empty result and "Found Criteria" count as a pass. Any other text is a
        ' validation message, and it stops the save before the user is asked for a name.
        If Strerror <> "" And Strerror <> "Found Criteria" Then
            MsgBox(Strerror, MsgBoxStyle.OkOnly, "Validate before saving")
            Exit Sub
        Else
            Dim Filename = ""
            Filename = InputBox("Enter a name for this customer file structure")
            ' InputBox returns an empty string both on Cancel and on OK with nothing typed. In VB
            ' an empty string compares equal to Nothing, so both cases leave here silently.
            If Filename = Nothing Then
                Exit Sub
            End If
            ' Because blank input has already left above, this message only appears for a name
            ' made of spaces only; for example "   " trims to "".
            If Trim(Filename) = "" Then
                MsgBox("Must enter a name for the customer file structure", MsgBoxStyle.OkOnly, "Save Customer File Structure")
                Exit Sub
            End If
            Dim Fullpath = ""

            ' The name is trimmed before it goes into the path. For example, with the executable
            ' in C:\App and the name " Acme ", the path is C:\App\config\Acme.FSTR.
            Fullpath = System.IO.Path.GetDirectoryName(Application.ExecutablePath) & _
               "\config\" & Trim(Filename) & ".FSTR"
            If FrmObteTra.FileExists(Fullpath) Then
                ' Answering No leaves the existing file untouched. Answering Yes lets the
                ' StreamWriter in fStoreTofile truncate and rewrite it.
                If MsgBox("A file with that name already exists - Overwrite file?", MsgBoxStyle.YesNo, "Save Critiera") = vbNo Then Exit Sub
            End If
            ' The True/False result is not used here; on failure the only feedback is the message
            ' fStoreTofile shows itself.
            fStoreTofile(Filename, Fullpath)
        End If
    End Sub
    ''' <summary>
    ''' Writes every text box as one line, in a fixed order that must match the order in which
    ''' fLoadfields reads lines back. That order is 46 locations, then TxtNoOfHeadingLines, then
    ''' TxtDefaultLocation, which makes 48 lines and also matches the default file the constructor
    ''' builds. The file written is always FullPathIn. The function returns True after the writer is
    ''' closed, or False after showing an error, and BtnSFSave relies on that result to decide
    ''' whether to close the form.
    ''' </summary>
    Private Function fStoreTofile(ByVal FilenameIn As String, ByVal FullPathIn As String)
        Dim Filename = FilenameIn
        Dim FullPath = FullPathIn
        Dim objWriter As System.IO.StreamWriter = Nothing

        Dim strvalue As String
        Dim strnewvalue As String
        Try
            ' The StreamWriter creates the file or overwrites it. If the config folder is missing
            ' or the file cannot be opened, the exception lands in the Catch below, a message is
            ' shown and False is returned.
            objWriter = New System.IO.StreamWriter(FullPath)

            ' Each block below resets strnewvalue before reading the next text box, so one field's
            ' value can never carry into the next line. Reordering or inserting a block changes
            ' which line each later field lands on, so fLoadfields and the constructor's default
            ' must change with it.
            strnewvalue = ""
            If Not IsDBNull(TxtCFSageAccountREf.Text) Then
                strnewvalue = TxtCFSageAccountREf.Text
            End If
            objWriter.WriteLine(strnewvalue)

            strnewvalue = ""
            If Not IsDBNull(TxtCFAccountName.Text) Then
                strnewvalue = TxtCFAccountName.Text
            End If
            objWriter.WriteLine(strnewvalue)

            strnewvalue = ""
            If Not IsDBNull(TxtCFStreet1.Text) Then
                strnewvalue = TxtCFStreet1.Text
            End If
            objWriter.WriteLine(strnewvalue)

            strnewvalue = ""
            If Not IsDBNull(TxtCFStreet2.Text) Then
                strnewvalue = TxtCFStreet2.Text
            End If
            objWriter.WriteLine(strnewvalue)

            strnewvalue = ""
            If Not IsDBNull(TxtCFTown.Text) Then
                strnewvalue = TxtCFTown.Text
            End If
            objWriter.WriteLine(strnewvalue)

            strnewvalue = ""
            If Not IsDBNull(TxtCFCounty.Text) Then
                strnewvalue = TxtCFCounty.Text
            End If
            objWriter.WriteLine(strnewvalue)

            strnewvalue = ""
            If Not IsDBNull(TxtCFPostCode.Text) Then
                strnewvalue = TxtCFPostCode.Text
            End If
            objWriter.WriteLine(strnewvalue)


            strnewvalue = ""
            If Not IsDBNull(TxtCFCountryCode.Text) Then
                strnewvalue = TxtCFCountryCode.Text
            End If
            objWriter.WriteLine(strnewvalue)


            strnewvalue = ""
            If Not IsDBNull(TxtCFVatREgistration.Text) Then
                strnewvalue = TxtCFVatREgistration.Text
            End If
            objWriter.WriteLine(strnewvalue)

            strnewvalue = ""
            If Not IsDBNull(TxtCFContactName.Text) Then
                strnewvalue = TxtCFContactName.Text
            End If
            objWriter.WriteLine(strnewvalue)

            strnewvalue = ""
            If Not IsDBNull(TxtCFTradeContact.Text) Then
                strnewvalue = TxtCFTradeContact.Text
            End If
            objWriter.WriteLine(strnewvalue)


            strnewvalue = ""
            If Not IsDBNull(TxtCFPhone1.Text) Then
                strnewvalue = TxtCFPhone1.Text
            End If
            objWriter.WriteLine(strnewvalue)


            strnewvalue = ""
            If Not IsDBNull(TxtCFPhone2.Text) Then
                strnewvalue = TxtCFPhone2.Text
            End If
            objWriter.WriteLine(strnewvalue)


            strnewvalue = ""
            If Not IsDBNull(TxtCFFax.Text) Then
                strnewvalue = TxtCFFax.Text
            End If
            objWriter.WriteLine(strnewvalue)


            strnewvalue = ""
            If Not IsDBNull(TxtCFWebsite.Text) Then
                strnewvalue = TxtCFWebsite.Text
            End If
            objWriter.WriteLine(strnewvalue)


            strnewvalue = ""
            If Not IsDBNull(TxtCFEmail.Text) Then
                strnewvalue = TxtCFEmail.Text
            End If
            objWriter.WriteLine(strnewvalue)

            strnewvalue = ""
            If Not IsDBNull(TxtCFEmail2.Text) Then
                strnewvalue = TxtCFEmail2.Text
            End If
            objWriter.WriteLine(strnewvalue)

            strnewvalue = ""
            If Not IsDBNull(TxtCFEmail3.Text) Then
                strnewvalue = TxtCFEmail3.Text
            End If
            objWriter.WriteLine(strnewvalue)

            strnewvalue = ""
            If Not IsDBNull(TxtCFSendViaEmail.Text) Then
                strnewvalue = TxtCFSendViaEmail.Text
            End If
            objWriter.WriteLine(strnewvalue)

            strnewvalue = ""
            If Not IsDBNull(TxtCFAnalysis1.Text) Then
                strnewvalue = TxtCFAnalysis1.Text
            End If
            objWriter.WriteLine(strnewvalue)

            strnewvalue = ""
            If Not IsDBNull(TxtCFAnalysis2.Text) Then
                strnewvalue = TxtCFAnalysis2.Text
            End If
            objWriter.WriteLine(strnewvalue)

            strnewvalue = ""
            If Not IsDBNull(TxtCFAnalysis3.Text) Then
                strnewvalue = TxtCFAnalysis3.Text
            End If
            objWriter.WriteLine(strnewvalue)


            strnewvalue = ""
            If Not IsDBNull(TxtCFDefaultNominal.Text) Then
                strnewvalue = TxtCFDefaultNominal.Text
            End If
            objWriter.WriteLine(strnewvalue)


            strnewvalue = ""
            If Not IsDBNull(TxtCFUseDefaultNominalCode.Text) Then
                strnewvalue = TxtCFUseDefaultNominalCode.Text
            End If
            objWriter.WriteLine(strnewvalue)


            strnewvalue = ""
            If Not IsDBNull(TxtCFDefaultTaxCode.Text) Then
                strnewvalue = TxtCFDefaultTaxCode.Text
            End If
            objWriter.WriteLine(strnewvalue)

            strnewvalue = ""
            If Not IsDBNull(TxtCFUseDefaultTaxforPurchases.Text) Then
                strnewvalue = TxtCFUseDefaultTaxforPurchases.Text
            End If
            objWriter.WriteLine(strnewvalue)

            strnewvalue = ""
            If Not IsDBNull(TxtCFDepartment.Text) Then
                strnewvalue = TxtCFDepartment.Text
            End If
            objWriter.WriteLine(strnewvalue)


            strnewvalue = ""
            If Not IsDBNull(TxtCFCurrencyCode.Text) Then
                strnewvalue = TxtCFCurrencyCode.Text
            End If
            objWriter.WriteLine(strnewvalue)

            strnewvalue = ""
            If Not IsDBNull(TxtCFCreditLimit.Text) Then
                strnewvalue = TxtCFCreditLimit.Text
            End If
            objWriter.WriteLine(strnewvalue)

            strnewvalue = ""
            If Not IsDBNull(TxtCFPaymentDue.Text) Then
                strnewvalue = TxtCFPaymentDue.Text
            End If
            objWriter.WriteLine(strnewvalue)

            strnewvalue = ""
            If Not IsDBNull(TxtCFTermsAgreed.Text) Then
                strnewvalue = TxtCFTermsAgreed.Text
            End If
            objWriter.WriteLine(strnewvalue)

            strnewvalue = ""
            If Not IsDBNull(TxtCFBankAccountNumber.Text) Then
                strnewvalue = TxtCFBankAccountNumber.Text
            End If
            objWriter.WriteLine(strnewvalue)

            strnewvalue = ""
            If Not IsDBNull(TxtCFBankName.Text) Then
                strnewvalue = TxtCFBankName.Text
            End If
            objWriter.WriteLine(strnewvalue)

            strnewvalue = ""
            If Not IsDBNull(TxtCFBankAccountName.Text) Then
                strnewvalue = TxtCFBankAccountName.Text
            End If
            objWriter.WriteLine(strnewvalue)

            strnewvalue = ""
            If Not IsDBNull(TxtCFBankSortCode.Text) Then
                strnewvalue = TxtCFBankSortCode.Text
            End If
            objWriter.WriteLine(strnewvalue)

            strnewvalue = ""
            If Not IsDBNull(TxtCFBankRollNumber.Text) Then
                strnewvalue = TxtCFBankRollNumber.Text
            End If
            objWriter.WriteLine(strnewvalue)

            strnewvalue = ""
            If Not IsDBNull(TxtCFBankAddress1.Text) Then
                strnewvalue = TxtCFBankAddress1.Text
            End If
            objWriter.WriteLine(strnewvalue)

            strnewvalue = ""
            If Not IsDBNull(TxtCFBankAddress2.Text) Then
                strnewvalue = TxtCFBankAddress2.Text
            End If
            objWriter.WriteLine(strnewvalue)

            strnewvalue = ""
            If Not IsDBNull(TxtCFBankAddress3.Text) Then
                strnewvalue = TxtCFBankAddress3.Text
            End If
            objWriter.WriteLine(strnewvalue)

            strnewvalue = ""
            If Not IsDBNull(TxtCFBankAddress4.Text) Then
                strnewvalue = TxtCFBankAddress4.Text
            End If
            objWriter.WriteLine(strnewvalue)

            strnewvalue = ""
            If Not IsDBNull(TxtCFBankAddress5.Text) Then
                strnewvalue = TxtCFBankAddress5.Text
            End If
            objWriter.WriteLine(strnewvalue)

            strnewvalue = ""
            If Not IsDBNull(TxtCFBankBicSwift.Text) Then
                strnewvalue = TxtCFBankBicSwift.Text
            End If
            objWriter.WriteLine(strnewvalue)

            strnewvalue = ""
            If Not IsDBNull(TxtCFIBAN.Text) Then
                strnewvalue = TxtCFIBAN.Text
            End If
            objWriter.WriteLine(strnewvalue)

            strnewvalue = ""
            If Not IsDBNull(TxtCFBankAddRef1.Text) Then
                strnewvalue = TxtCFBankAddRef1.Text
            End If
            objWriter.WriteLine(strnewvalue)

            strnewvalue = ""
            If Not IsDBNull(TxtCFBankAddRef2.Text) Then
                strnewvalue = TxtCFBankAddRef2.Text
            End If
            objWriter.WriteLine(strnewvalue)

            strnewvalue = ""
            If Not IsDBNull(txtCFBankRef3.Text) Then
                strnewvalue = txtCFBankRef3.Text
            End If
            objWriter.WriteLine(strnewvalue)


            ' These last two lines come after the 46 locations. In the constructor's default file
            ' they hold "0" and an empty folder.
            strnewvalue = ""
            If Not IsDBNull(TxtNoOfHeadingLines.Text) Then
                strnewvalue = TxtNoOfHeadingLines.Text
            End If
            objWriter.WriteLine(strnewvalue)

            strnewvalue = ""
            If Not IsDBNull(TxtDefaultLocation.Text) Then
                strnewvalue = TxtDefaultLocation.Text
            End If
            objWriter.WriteLine(strnewvalue)

            ' StreamWriter buffers its output; Close flushes the lines and releases the file.
            ' Until then the file on disk may be incomplete, and it cannot be reopened for
            ' writing.
            objWriter.Close()
            Return True


        Catch ex As Exception
            ' The writer is handed to FrmObteTra.CloseWriter on any failure. objWriter is still
            ' Nothing here if the StreamWriter constructor itself threw.
            FrmObteTra.CloseWriter(objWriter)
            strvalue = ""
            strvalue = ex.Message
            ' The message shows the target path, not ex.Message, which is kept only in strvalue.
            MsgBox("Unable to update settings " & FullPath, MsgBoxStyle.OkOnly, "Update settings")
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Returns an empty string when the mapping is acceptable, otherwise the first problem found.
    ''' Checks run in this order: the heading line count, then each field location (numeric, and
    ''' inside the tally array), then a scan for columns claimed by more than one field. The
    ''' incoming argument is overwritten with an empty string before any check, so callers' values
    ''' never affect the result.
    ''' </summary>
    Private Function fValidateCFFields(ByVal strerror)
        Dim i As Integer
        ' VB array bounds are inclusive, so loopcount has slots 0 to 400. Each slot tallies how
        ' many fields claim that column number.
        Dim loopcount(400) As String
        Dim intresult As Integer
        Dim strvalue As String
        Dim strheadingtext As String
        ' Slots 1 to 400 start at zero, which is the range the duplicate scan at the end reads.
        For i = 1 To 400
            loopcount(i) = 0
        Next i
        strerror = ""
        ' The heading line count is the only value that may not be blank. It must be non-empty and
        ' IsNumeric; for example "2" passes, while "" or "two" returns a message at once.
        If IsDBNull(TxtNoOfHeadingLines.Text) Then
            strerror = "Must specify number of heading lines"
            Return strerror
        End If
        If TxtNoOfHeadingLines.Text = "" Then
            strerror = "No of heading lines must be numeric"
            Return strerror
        End If
        ' IsNumeric also accepts values such as "2.5" or " 3 ", so the count is not forced to be a
        ' whole number.
        If Not IsNumeric(TxtNoOfHeadingLines.Text) Then
            strerror = "No of heading lines must be numeric"
            Return strerror
        End If
        ' The Try covers only the field-location checks, so a location outside the tally array, or
        ' one too large to convert, becomes a message instead of an unhandled exception.
        Try
        ' Every field block below follows the same template: a blank location is skipped, a
        ' non-numeric one returns its own message, and a numeric one is converted with CInt and
        ' counted in loopcount. For example, "7" adds one to slot 7. CInt rounds halves to even,
        ' so "7.5" counts against 8 and "6.5" against 6.
        If TxtCFAccountName.Text <> "" And Not IsDBNull(TxtCFAccountName.Text) Then
            If Not IsNumeric(TxtCFAccountName.Text) Then
                strerror = "Account Name location must either be blank or numeric"
                Return strerror
            End If
            loopcount(CInt(TxtCFAccountName.Text)) = loopcount(CInt(TxtCFAccountName.Text)) + 1
        End If
        ' Fields are checked in a different order from the save order, so when several fields are
        ' invalid, the one reported first follows this sequence.
        If TxtCFAnalysis1.Text <> "" And Not IsDBNull(TxtCFAnalysis1.Text) Then
            If Not IsNumeric(TxtCFAnalysis1.Text) Then
                strerror = "Analysis 1 location must either be blank or numeric"
                Return strerror
            End If
            loopcount(CInt(TxtCFAnalysis1.Text)) = loopcount(CInt(TxtCFAnalysis1.Text)) + 1
        End If
        If TxtCFAnalysis2.Text <> "" And Not IsDBNull(TxtCFAnalysis2.Text) Then
            If Not IsNumeric(TxtCFAnalysis2.Text) Then
                strerror = "Analysis 2 location must either be blank or numeric"
                Return strerror
            End If
            loopcount(CInt(TxtCFAnalysis2.Text)) = loopcount(CInt(TxtCFAnalysis2.Text)) + 1
        End If

        If TxtCFAnalysis3.Text <> "" And Not IsDBNull(TxtCFAnalysis3.Text) Then
            If Not IsNumeric(TxtCFAnalysis3.Text) Then
                strerror = "Analysis 3 location must either be blank or numeric"
                Return strerror
            End If
            loopcount(CInt(TxtCFAnalysis3.Text)) = loopcount(CInt(TxtCFAnalysis3.Text)) + 1
        End If

        If TxtCFBankAccountNumber.Text <> "" And Not IsDBNull(TxtCFBankAccountNumber.Text) Then
            If Not IsNumeric(TxtCFBankAccountNumber.Text) Then
                strerror = "Bank Account Number location must either be blank or numeric"
                Return strerror
            End If
            loopcount(CInt(TxtCFBankAccountNumber.Text)) = loopcount(CInt(TxtCFBankAccountNumber.Text)) + 1
        End If

        If TxtCFBankAddRef1.Text <> "" And Not IsDBNull(TxtCFBankAddRef1.Text) Then
            If Not IsNumeric(TxtCFBankAddRef1.Text) Then
                strerror = "Bank additional ref 1 location must either be blank or numeric"
                Return strerror
            End If
            loopcount(CInt(TxtCFBankAddRef1.Text)) = loopcount(CInt(TxtCFBankAddRef1.Text)) + 1
        End If


        If TxtCFBankAddRef2.Text <> "" And Not IsDBNull(TxtCFBankAddRef2.Text) Then
            If Not IsNumeric(TxtCFBankAddRef2.Text) Then
                strerror = "Bank additional ref 2 location must either be blank or numeric"
                Return strerror
            End If
            loopcount(CInt(TxtCFBankAddRef2.Text)) = loopcount(CInt(TxtCFBankAddRef2.Text)) + 1
        End If

        If txtCFBankRef3.Text <> "" And Not IsDBNull(txtCFBankRef3.Text) Then
            If Not IsNumeric(txtCFBankRef3.Text) Then
                strerror = "Bank additional ref 3 location must either be blank or numeric"
                Return strerror
            End If
            loopcount(CInt(txtCFBankRef3.Text)) = loopcount(CInt(txtCFBankRef3.Text)) + 1
        End If


        If TxtCFBankAddress1.Text <> "" And Not IsDBNull(TxtCFBankAddress1.Text) Then
            If Not IsNumeric(TxtCFBankAddress1.Text) Then
                strerror = "Bank address 1  location must either be blank or numeric"
                Return strerror
            End If
            loopcount(CInt(TxtCFBankAddress1.Text)) = loopcount(CInt(TxtCFBankAddress1.Text)) + 1
        End If

        If TxtCFBankAddress2.Text <> "" And Not IsDBNull(TxtCFBankAddress2.Text) Then
            If Not IsNumeric(TxtCFBankAddress2.Text) Then
                strerror = "Bank address 2  location must either be blank or numeric"
                Return strerror
            End If
            loopcount(CInt(TxtCFBankAddress2.Text)) = loopcount(CInt(TxtCFBankAddress2.Text)) + 1
        End If
        If TxtCFBankAddress3.Text <> "" And Not IsDBNull(TxtCFBankAddress3.Text) Then
            If Not IsNumeric(TxtCFBankAddress3.Text) Then
                strerror = "Bank address  3 location must either be blank or numeric"
                Return strerror
            End If
            loopcount(CInt(TxtCFBankAddress3.Text)) = loopcount(CInt(TxtCFBankAddress3.Text)) + 1
        End If

        If TxtCFBankAddress4.Text <> "" And Not IsDBNull(TxtCFBankAddress4.Text) Then
            If Not IsNumeric(TxtCFBankAddress4.Text) Then
                strerror = "Bank address 4  location must either be blank or numeric"
                Return strerror
            End If
            loopcount(CInt(TxtCFBankAddress4.Text)) = loopcount(CInt(TxtCFBankAddress4.Text)) + 1
        End If

        If TxtCFBankAddress5.Text <> "" And Not IsDBNull(TxtCFBankAddress5.Text) Then
            If Not IsNumeric(TxtCFBankAddress5.Text) Then
                strerror = "Bank address 5 location must either be blank or numeric"
                Return strerror
            End If
            loopcount(CInt(TxtCFBankAddress5.Text)) = loopcount(CInt(TxtCFBankAddress5.Text)) + 1
        End If

        If TxtCFBankBicSwift.Text <> "" And Not IsDBNull(TxtCFBankBicSwift.Text) Then
            If Not IsNumeric(TxtCFBankBicSwift.Text) Then
                strerror = "Bank BIC Swift location must either be blank or numeric"
                Return strerror
            End If
            loopcount(CInt(TxtCFBankBicSwift.Text)) = loopcount(CInt(TxtCFBankBicSwift.Text)) + 1
        End If

        If TxtCFBankName.Text <> "" And Not IsDBNull(TxtCFBankName.Text) Then
            If Not IsNumeric(TxtCFBankName.Text) Then
                strerror = "Bank name location must either be blank or numeric"
                Return strerror
            End If
            loopcount(CInt(TxtCFBankName.Text)) = loopcount(CInt(TxtCFBankName.Text)) + 1
        End If

        If TxtCFBankAccountName.Text <> "" And Not IsDBNull(TxtCFBankAccountName.Text) Then
            If Not IsNumeric(TxtCFBankAccountName.Text) Then
                strerror = "Bank account name location must either be blank or numeric"
                Return strerror
            End If
            loopcount(CInt(TxtCFBankAccountName.Text)) = loopcount(CInt(TxtCFBankAccountName.Text)) + 1
        End If

        If TxtCFBankRollNumber.Text <> "" And Not IsDBNull(TxtCFBankRollNumber.Text) Then
            If Not IsNumeric(TxtCFBankRollNumber.Text) Then
                strerror = "Bank roll number location must either be blank or numeric"
                Return strerror
            End If
            loopcount(CInt(TxtCFBankRollNumber.Text)) = loopcount(CInt(TxtCFBankRollNumber.Text)) + 1
        End If

        If TxtCFBankSortCode.Text <> "" And Not IsDBNull(TxtCFBankSortCode.Text) Then
            If Not IsNumeric(TxtCFBankSortCode.Text) Then
                strerror = "Bank sort code location must either be blank or numeric"
                Return strerror
            End If
            loopcount(CInt(TxtCFBankSortCode.Text)) = loopcount(CInt(TxtCFBankSortCode.Text)) + 1
        End If

        If TxtCFContactName.Text <> "" And Not IsDBNull(TxtCFContactName.Text) Then
            If Not IsNumeric(TxtCFContactName.Text) Then
                strerror = "Contact Name location must either be blank or numeric"
                Return strerror
            End If
            loopcount(CInt(TxtCFContactName.Text)) = loopcount(CInt(TxtCFContactName.Text)) + 1
        End If

        If TxtCFCountryCode.Text <> "" And Not IsDBNull(TxtCFCountryCode.Text) Then
            If Not IsNumeric(TxtCFCountryCode.Text) Then
                strerror = "Country Code location must either be blank or numeric"
                Return strerror
            End If
            loopcount(CInt(TxtCFCountryCode.Text)) = loopcount(CInt(TxtCFCountryCode.Text)) + 1
        End If

        If TxtCFCounty.Text <> "" And Not IsDBNull(TxtCFCounty.Text) Then
            If Not IsNumeric(TxtCFCounty.Text) Then
                strerror = "County location must either be blank or numeric"
                Return strerror
            End If
            loopcount(CInt(TxtCFCounty.Text)) = loopcount(CInt(TxtCFCounty.Text)) + 1
        End If

        If TxtCFCurrencyCode.Text <> "" And Not IsDBNull(TxtCFCurrencyCode.Text) Then
            If Not IsNumeric(TxtCFCurrencyCode.Text) Then
                strerror = "Currency Code - location must either be blank or numeric"
                Return strerror
            End If
            loopcount(CInt(TxtCFCurrencyCode.Text)) = loopcount(CInt(TxtCFCurrencyCode.Text)) + 1
        End If

        If TxtCFCreditLimit.Text <> "" And Not IsDBNull(TxtCFCreditLimit.Text) Then
            If Not IsNumeric(TxtCFCreditLimit.Text) Then
                strerror = "Credit Limit - location must either be blank or numeric"
                Return strerror
            End If
            loopcount(CInt(TxtCFCreditLimit.Text)) = loopcount(CInt(TxtCFCreditLimit.Text)) + 1
        End If

        If TxtCFDepartment.Text <> "" And Not IsDBNull(TxtCFDepartment.Text) Then
            If Not IsNumeric(TxtCFDepartment.Text) Then
                strerror = "Department - location must either be blank or numeric"
                Return strerror
            End If
            loopcount(CInt(TxtCFDepartment.Text)) = loopcount(CInt(TxtCFDepartment.Text)) + 1
        End If

        If TxtCFDefaultNominal.Text <> "" And Not IsDBNull(TxtCFDefaultNominal.Text) Then
            If Not IsNumeric(TxtCFDefaultNominal.Text) Then
                strerror = "Default Nominal - location must either be blank or numeric"
                Return strerror
            End If
            loopcount(CInt(TxtCFDefaultNominal.Text)) = loopcount(CInt(TxtCFDefaultNominal.Text)) + 1
        End If

        If TxtCFDefaultTaxCode.Text <> "" And Not IsDBNull(TxtCFDefaultTaxCode.Text) Then
            If Not IsNumeric(TxtCFDefaultTaxCode.Text) Then
                strerror = "Default tax Code - location must either be blank or numeric"
                Return strerror
            End If
            loopcount(CInt(TxtCFDefaultTaxCode.Text)) = loopcount(CInt(TxtCFDefaultTaxCode.Text)) + 1
        End If

        If TxtCFEmail.Text <> "" And Not IsDBNull(TxtCFEmail.Text) Then
            If Not IsNumeric(TxtCFEmail.Text) Then
                strerror = "Email location must either be blank or numeric"
                Return strerror
            End If
            loopcount(CInt(TxtCFEmail.Text)) = loopcount(CInt(TxtCFEmail.Text)) + 1
        End If

        If TxtCFEmail2.Text <> "" And Not IsDBNull(TxtCFEmail2.Text) Then
            If Not IsNumeric(TxtCFEmail2.Text) Then
                strerror = "Email 2 location must either be blank or numeric"
                Return strerror
            End If
            loopcount(CInt(TxtCFEmail2.Text)) = loopcount(CInt(TxtCFEmail2.Text)) + 1
        End If

        If TxtCFEmail3.Text <> "" And Not IsDBNull(TxtCFEmail3.Text) Then
            If Not IsNumeric(TxtCFEmail3.Text) Then
                strerror = "Email 3 location must either be blank or numeric"
                Return strerror
            End If
            loopcount(CInt(TxtCFEmail3.Text)) = loopcount(CInt(TxtCFEmail3.Text)) + 1
        End If

        If TxtCFFax.Text <> "" And Not IsDBNull(TxtCFFax.Text) Then
            If Not IsNumeric(TxtCFFax.Text) Then
                strerror = "Fax location must either be blank or numeric"
                Return strerror
            End If
            loopcount(CInt(TxtCFFax.Text)) = loopcount(CInt(TxtCFFax.Text)) + 1
        End If

        If TxtCFIBAN.Text <> "" And Not IsDBNull(TxtCFIBAN.Text) Then
            If Not IsNumeric(TxtCFIBAN.Text) Then
                strerror = "Bank IBAN location must either be blank or numeric"
                Return strerror
            End If
            loopcount(CInt(TxtCFIBAN.Text)) = loopcount(CInt(TxtCFIBAN.Text)) + 1
        End If


        If TxtCFPaymentDue.Text <> "" And Not IsDBNull(TxtCFPaymentDue.Text) Then
            If Not IsNumeric(TxtCFPaymentDue.Text) Then
                strerror = "Payment Due location must either be blank or numeric"
                Return strerror
            End If
            loopcount(CInt(TxtCFPaymentDue.Text)) = loopcount(CInt(TxtCFPaymentDue.Text)) + 1
        End If

        If TxtCFPhone1.Text <> "" And Not IsDBNull(TxtCFPhone1.Text) Then
            If Not IsNumeric(TxtCFPhone1.Text) Then
                strerror = "Phone 1 location must either be blank or numeric"
                Return strerror
            End If
            loopcount(CInt(TxtCFPhone1.Text)) = loopcount(CInt(TxtCFPhone1.Text)) + 1
        End If

        If TxtCFPhone2.Text <> "" And Not IsDBNull(TxtCFPhone2.Text) Then
            If Not IsNumeric(TxtCFPhone2.Text) Then
                strerror = "Phone 2 location must either be blank or numeric"
                Return strerror
            End If
            loopcount(CInt(TxtCFPhone2.Text)) = loopcount(CInt(TxtCFPhone2.Text)) + 1
        End If

        If TxtCFPostCode.Text <> "" And Not IsDBNull(TxtCFPostCode.Text) Then
            If Not IsNumeric(TxtCFPostCode.Text) Then
                strerror = "PostCode location must either be blank or numeric"
                Return strerror
            End If
            loopcount(CInt(TxtCFPostCode.Text)) = loopcount(CInt(TxtCFPostCode.Text)) + 1
        End If

        If TxtCFSageAccountREf.Text <> "" And Not IsDBNull(TxtCFSageAccountREf.Text) Then
            If Not IsNumeric(TxtCFSageAccountREf.Text) Then
                strerror = "Sage account ref  location must either be blank or numeric"
                Return strerror
            End If
            loopcount(CInt(TxtCFSageAccountREf.Text)) = loopcount(CInt(TxtCFSageAccountREf.Text)) + 1
        End If

        If TxtCFSendViaEmail.Text <> "" And Not IsDBNull(TxtCFSendViaEmail.Text) Then
            If Not IsNumeric(TxtCFSendViaEmail.Text) Then
                strerror = "Send Remittances by email location must either be blank or numeric"
                Return strerror
            End If
            loopcount(CInt(TxtCFSendViaEmail.Text)) = loopcount(CInt(TxtCFSendViaEmail.Text)) + 1
        End If


        If TxtCFStreet1.Text <> "" And Not IsDBNull(TxtCFStreet1.Text) Then
            If Not IsNumeric(TxtCFStreet1.Text) Then
                strerror = "Street 1 location must either be blank or numeric"
                Return strerror
            End If
            loopcount(CInt(TxtCFStreet1.Text)) = loopcount(CInt(TxtCFStreet1.Text)) + 1
        End If

        If TxtCFStreet2.Text <> "" And Not IsDBNull(TxtCFStreet2.Text) Then
            If Not IsNumeric(TxtCFStreet2.Text) Then
                strerror = "Street 2 location must either be blank or numeric"
                Return strerror
            End If
            loopcount(CInt(TxtCFStreet2.Text)) = loopcount(CInt(TxtCFStreet2.Text)) + 1
        End If


        If TxtCFTermsAgreed.Text <> "" And Not IsDBNull(TxtCFTermsAgreed.Text) Then
            If Not IsNumeric(TxtCFTermsAgreed.Text) Then
                strerror = "Terms agreed location must either be blank or numeric"
                Return strerror
            End If
            loopcount(CInt(TxtCFTermsAgreed.Text)) = loopcount(CInt(TxtCFTermsAgreed.Text)) + 1
        End If

        If TxtCFTown.Text <> "" And Not IsDBNull(TxtCFTown.Text) Then
            If Not IsNumeric(TxtCFTown.Text) Then
                strerror = "town location must either be blank or numeric"
                Return strerror
            End If
            loopcount(CInt(TxtCFTown.Text)) = loopcount(CInt(TxtCFTown.Text)) + 1
        End If


        If TxtCFTradeContact.Text <> "" And Not IsDBNull(TxtCFTradeContact.Text) Then
            If Not IsNumeric(TxtCFTradeContact.Text) Then
                strerror = "Trade Contact location must either be blank or numeric"
                Return strerror
            End If
            loopcount(CInt(TxtCFTradeContact.Text)) = loopcount(CInt(TxtCFTradeContact.Text)) + 1
        End If

        If TxtCFUseDefaultTaxforPurchases.Text <> "" And Not IsDBNull(TxtCFUseDefaultTaxforPurchases.Text) Then
            If Not IsNumeric(TxtCFUseDefaultTaxforPurchases.Text) Then
                strerror = "Use default tax must either be blank or numeric"
                Return strerror
            End If
            loopcount(CInt(TxtCFUseDefaultTaxforPurchases.Text)) = loopcount(CInt(TxtCFUseDefaultTaxforPurchases.Text)) + 1
        End If

        If TxtCFUseDefaultNominalCode.Text <> "" And Not IsDBNull(TxtCFUseDefaultNominalCode.Text) Then
            If Not IsNumeric(TxtCFUseDefaultNominalCode.Text) Then
                strerror = "Use default nominal code must either be blank or numeric"
                Return strerror
            End If
            loopcount(CInt(TxtCFUseDefaultNominalCode.Text)) = loopcount(CInt(TxtCFUseDefaultNominalCode.Text)) + 1
        End If


        If TxtCFVatREgistration.Text <> "" And Not IsDBNull(TxtCFVatREgistration.Text) Then
            If Not IsNumeric(TxtCFVatREgistration.Text) Then
                strerror = "VAT Registration location must either be blank or numeric"
                Return strerror
            End If
            loopcount(CInt(TxtCFVatREgistration.Text)) = loopcount(CInt(TxtCFVatREgistration.Text)) + 1
        End If

        If TxtCFWebsite.Text <> "" And Not IsDBNull(TxtCFWebsite.Text) Then
            If Not IsNumeric(TxtCFWebsite.Text) Then
                strerror = "Website location must either be blank or numeric"
                Return strerror
            End If
            loopcount(CInt(TxtCFWebsite.Text)) = loopcount(CInt(TxtCFWebsite.Text)) + 1
        End If
        Catch ex As IndexOutOfRangeException
            strerror = "Column locations must be between 0 and 400"
            Return strerror
        Catch ex As OverflowException
            strerror = "Column locations must be between 0 and 400"
            Return strerror
        End Try

        ' Only columns 1 to 400 are scanned, and only the first clash is reported. For example, if
        ' Street 1 and Town are both "5", slot 5 holds 2 and the result is "5 has been assigned to
        ' more than one field".
        For i = 1 To 400
            If loopcount(i) > 1 Then
                strerror = CStr(i) & " has been assigned to more than one field"
                Exit For
            End If
        Next i

        ' An empty string here means every check passed.
        Return strerror
    End Function
    ''' <summary>
    ''' Replaces the text boxes with the contents of a .FSTR file the user selects. The loaded
    ''' values are not validated here; that only happens on a later Save or Store.
    ''' </summary>
    Private Sub BtnRestoreFromFile_Click(sender As Object, e As EventArgs) Handles BtnRestoreFromFile.Click
        ' No leaves the current text boxes as they are.
        If MsgBox("This will clear your current customer file structure.  Continue?", vbYesNo, "Load Customer File Structure") = vbNo Then Exit Sub
        Dim Strpath As String
        Strpath = ""
        Strpath = System.IO.Path.GetDirectoryName(Application.ExecutablePath)
        ' The dialog belongs to FrmObteTra, so its file name, title, folder and filter are set
        ' here each time it is used.
        FrmObteTra.OpenImportFile.FileName = "*.FSTR"
        FrmObteTra.OpenImportFile.Title = "Please Select a File"
        ' The dialog opens in the config folder beside the executable, which is where
        ' BtnStoreToFile_Click writes .FSTR files.
        FrmObteTra.OpenImportFile.InitialDirectory() = Strpath & "\config\"
        FrmObteTra.OpenImportFile.Filter() = "Criteria files (*.FSTR)|*.FSTR"
        If FrmObteTra.OpenImportFile.ShowDialog = Windows.Forms.DialogResult.OK Then

            Dim str_filepath As String
            str_filepath = FrmObteTra.OpenImportFile.FileName.ToString()
            ' This line is reached only on OK; Cancel leaves the form unchanged.
            fLoadfields(str_filepath)

        End If
    End Sub

    Private Sub GrpSupplierCIS_Enter(sender As Object, e As EventArgs)
    End Sub
    ''' <summary>
    ''' DirectoryInfo.Exists is True only when the path names an existing directory. A path to a
    ''' file, or to a missing folder, gives False.
    ''' </summary>
    Function FolderExists(ByVal FolderPath As String) As Boolean
        Dim DirInfo As System.IO.DirectoryInfo
        DirInfo = New System.IO.DirectoryInfo(FolderPath)
        Return DirInfo.Exists
    End Function
    ''' <summary>
    ''' Writes the working mapping to config\CFCFG.CII, the file the constructor loads each time the
    ''' form opens, and closes the form only when the write succeeds.
    ''' </summary>
    Private Sub BtnSFSave_Click(sender As Object, e As EventArgs) Handles BtnCFSave.Click

        Dim objWriter As System.IO.StreamWriter

        Dim strvalue As String
        Dim strnewvalue As String

        Dim Strerror = ""
        ' Validation runs before the folder check, and its result takes priority over the
        ' missing-folder message added below.
        Strerror = fValidateCFFields(Strerror)
        ' Directory.Exists accepts a folder path with or without a trailing backslash, and returns
        ' False for a blank one. A field validation error takes priority, so the missing folder is
        ' reported only when the fields pass.
        If Not System.IO.Directory.Exists(TxtDefaultLocation.Text) Then
            If Strerror = "" Then
                Strerror = "Default folder does not exist"
            End If
        End If
        ' The same pass rule as BtnStoreToFile_Click applies: an empty result and "Found Criteria"
        ' both allow the save.
        If Strerror <> "" And Strerror <> "Found Criteria" Then
            MsgBox(Strerror, MsgBoxStyle.OkOnly, "Validate before saving")
            Exit Sub
        Else
            Dim fullpath = ""

            fullpath = ""
            ' The file name is fixed and is shared with the constructor, so a change here must be
            ' made there as well.
            fullpath = System.IO.Path.GetDirectoryName(Application.ExecutablePath) & _
               "\config\CFCFG.CII"

            ' An empty name is passed because fullpath is already complete. A False result keeps
            ' the form open so the user can correct the problem and try again.
            If fStoreTofile("", fullpath) Then
                Me.Close()
            End If
        End If
    End Sub
    Private Sub frmCustomerStructure_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    End Sub
    ''' <summary>
    ''' Fills the text boxes from a file, reading lines in exactly the order fStoreTofile writes
    ''' them: 46 locations, then the heading line count, then the default folder.
    ''' </summary>
    Private Sub fLoadfields(Strpathin)
        Dim FullPath = ""
        FullPath = Strpathin
        ' An empty or Nothing path stops here with a message, before any file is opened.
        If FullPath = Nothing Then
            MsgBox("Must supply a valid path", MsgBoxStyle.OkOnly, "Load structure")
            Exit Sub
        End If
        Dim reader As System.IO.StreamReader

        reader = New System.IO.StreamReader(FullPath)

        ' ReadLine returns Nothing once the end of the file is reached, and a TextBox shows
        ' Nothing as empty text. A file with fewer than 48 lines therefore leaves the remaining
        ' boxes blank instead of raising an error.
        TxtCFSageAccountREf.Text = reader.ReadLine
        TxtCFAccountName.Text = reader.ReadLine
        TxtCFStreet1.Text = reader.ReadLine
        TxtCFStreet2.Text = reader.ReadLine
        TxtCFTown.Text = reader.ReadLine
        TxtCFCounty.Text = reader.ReadLine
        TxtCFPostCode.Text = reader.ReadLine
        TxtCFCountryCode.Text = reader.ReadLine
        TxtCFVatREgistration.Text = reader.ReadLine
        TxtCFContactName.Text = reader.ReadLine
        TxtCFTradeContact.Text = reader.ReadLine
        TxtCFPhone1.Text = reader.ReadLine
        TxtCFPhone2.Text = reader.ReadLine
        TxtCFFax.Text = reader.ReadLine
        TxtCFWebsite.Text = reader.ReadLine
        TxtCFEmail.Text = reader.ReadLine
        TxtCFEmail2.Text = reader.ReadLine
        TxtCFEmail3.Text = reader.ReadLine
        TxtCFSendViaEmail.Text = reader.ReadLine
        TxtCFAnalysis1.Text = reader.ReadLine
        TxtCFAnalysis2.Text = reader.ReadLine
        TxtCFAnalysis3.Text = reader.ReadLine
        TxtCFDefaultNominal.Text = reader.ReadLine
        TxtCFUseDefaultNominalCode.Text = reader.ReadLine

        TxtCFDefaultTaxCode.Text = reader.ReadLine

        TxtCFUseDefaultTaxforPurchases.Text = reader.ReadLine
        TxtCFDepartment.Text = reader.ReadLine
        TxtCFCurrencyCode.Text = reader.ReadLine
        TxtCFCreditLimit.Text = reader.ReadLine
        TxtCFPaymentDue.Text = reader.ReadLine
        TxtCFTermsAgreed.Text = reader.ReadLine
        TxtCFBankAccountNumber.Text = reader.ReadLine
        TxtCFBankName.Text = reader.ReadLine
        TxtCFBankAccountName.Text = reader.ReadLine
        TxtCFBankSortCode.Text = reader.ReadLine
        TxtCFBankRollNumber.Text = reader.ReadLine
        TxtCFBankAddress1.Text = reader.ReadLine
        TxtCFBankAddress2.Text = reader.ReadLine
        TxtCFBankAddress3.Text = reader.ReadLine
        TxtCFBankAddress4.Text = reader.ReadLine
        TxtCFBankAddress5.Text = reader.ReadLine
        TxtCFBankBicSwift.Text = reader.ReadLine
        TxtCFIBAN.Text = reader.ReadLine
        TxtCFBankAddRef1.Text = reader.ReadLine
        TxtCFBankAddRef2.Text = reader.ReadLine
        txtCFBankRef3.Text = reader.ReadLine

        TxtNoOfHeadingLines.Text = reader.ReadLine
        TxtDefaultLocation.Text = reader.ReadLine
        ' If the saved folder does not exist, the location falls back to the user's Desktop so
        ' that the folder check in BtnSFSave_Click can still pass. For example, the constructor's
        ' default file has a blank folder line, so a fresh configuration opens with the Desktop as
        ' its folder.
        If (IO.Directory.Exists(TxtDefaultLocation.Text) = True) Then
        Else

            TxtDefaultLocation.Text = My.Computer.FileSystem.SpecialDirectories.Desktop

        End If

        ' Closing the reader releases the file so that Save can rewrite the same file later while
        ' the form is still open.
        reader.Close()
        reader = Nothing
    End Sub
    Private Sub txtCFBankName_TextChanged(sender As Object, e As EventArgs) Handles TxtCFBankName.TextChanged

    End Sub
    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles TxtNoOfHeadingLines.TextChanged

    End Sub
    ''' <summary>
    ''' Lets the user pick the default import folder, starting from the My Computer root. Only OK
    ''' changes TxtDefaultLocation; Cancel keeps the current value.
    ''' </summary>
    Private Sub BtnBrowseForFile_Click(sender As Object, e As EventArgs) Handles BtnBrowseForFile.Click
        Dim FD As New FolderBrowserDialog
        FD.Description = "Select the default import folder"
        FD.RootFolder = Environment.SpecialFolder.MyComputer
        Dim result As DialogResult = FD.ShowDialog()

        If result = Windows.Forms.DialogResult.OK Then
            TxtDefaultLocation.Text = FD.SelectedPath
        End If
    End Sub
    Private Sub FolderBrowserDialog1_HelpRequest(sender As Object, e As EventArgs) Handles FolderBrowserDialog1.HelpRequest

    End Sub
    ''' <summary>
    ''' Closes the form without writing anything, so any edits since the last Save are lost. The
    ''' next time the form opens it reloads CFCFG.CII.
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
    Private Sub TextBox5_TextChanged(sender As Object, e As EventArgs) Handles TxtCFDefaultNominal.TextChanged

    End Sub
    Private Sub Label57_Click(sender As Object, e As EventArgs) Handles Label57.Click

    End Sub
    ''' <summary>
    ''' InitializeComponent must run first, because fLoadfields at the end of this constructor
    ''' writes into the controls it creates.
    ''' </summary>
    Sub New()


        ' This call is required by the designer.
        InitializeComponent()


        ' Add any initialization after the InitializeComponent() call.
        Dim Strfilepath As String
        Strfilepath = ""
        Strfilepath = System.IO.Path.GetDirectoryName(Application.ExecutablePath) & _
            "\config\CFCFG.CII"
        ' An existing CFCFG.CII is loaded as it is. Otherwise the file is created through
        ' FrmObteTra.MakeFile and then filled with a default layout.
        If FrmObteTra.FileExists(Strfilepath) Then
        Else
            FrmObteTra.MakeFile(Strfilepath)

            Try
                Dim objWriter As System.IO.StreamWriter

                ' The default has 48 lines: 46 blank locations, "0" for the heading line count,
                ' and an empty default folder. The "0" lets the file pass the numeric heading-line
                ' check the first time the user saves.
                objWriter = New System.IO.StreamWriter(Strfilepath)
                Dim i As Integer
                For i = 1 To 46 ' Blank column positions; the heading line count and default folder follow
                    objWriter.WriteLine("")
                Next i
                objWriter.WriteLine("0")
                objWriter.WriteLine("")
                objWriter.Close()
            Catch ex As Exception
                MsgBox("Unable to update settings " & Strfilepath, MsgBoxStyle.OkOnly, " Update Settings")
            End Try
        End If
        ' The text boxes are filled whichever branch ran above, so the form always opens showing
        ' the contents of CFCFG.CII.
        fLoadfields(Strfilepath)
    End Sub

    ''' <summary>
    ''' Gives the five listed buttons a hover border and background. CType assumes every handled
    ''' sender is a Button, which holds for each control named in Handles.
    ''' </summary>
    Private Sub Btn_MouseEnter(sender As Object, e As EventArgs) Handles BtnSFCancel.MouseEnter, BtnStoreToFile.MouseEnter, BtnRestoreFromFile.MouseEnter, BtnCFSave.MouseEnter, BtnBrowseForFile.MouseEnter
        Dim button As System.Windows.Forms.Button
        button = CType(sender, Button)
        button.FlatAppearance.BorderColor = Color.Olive
        button.BackColor = Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(223, Byte), Integer), CType(CType(216, Byte), Integer))
    End Sub
    ''' <summary>
    ''' Puts the border and background back when the pointer leaves. It must list the same buttons
    ''' as Btn_MouseEnter, or a button would keep its hover look.
    ''' </summary>
    Private Sub Btn_MouseLeave(sender As Object, e As EventArgs) Handles BtnSFCancel.MouseLeave, BtnStoreToFile.MouseLeave, BtnRestoreFromFile.MouseLeave, BtnCFSave.MouseLeave, BtnBrowseForFile.MouseLeave
        Dim button As System.Windows.Forms.Button
        button = CType(sender, Button)
        button.FlatAppearance.BorderColor = Color.Black
        button.BackColor = Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
    End Sub
End Class
