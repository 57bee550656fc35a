' Runs unattended import passes over per-type drop folders. Each file is validated, imported when
' valid, and moved under a timestamp prefix into the same-named subfolder of the success or failed
' root, and failed files get a .TXT log of validation rows.
' OriginalBFImportRoutinesfStartBatchUpload waits on BatchStopPressed while pumping messages, then
' calls fStartBatchUpload for one pass over supplier, customer, audit transaction, sales order,
' purchase order, invoice, direct debit and NCALL files, in that order. Each type runs only when
' its bRegisteredFor flag is set. Per-file input travels through TxtFileToImport, the type check
' boxes and shared fields such as bConnectedToSage, bvAlidatedok and dtValidation.
Imports System.IO
Imports TalteVioEncryptions.FileEncryptions
Imports TalteVioEncryptions.LiteralEncryptions
Partial Public Class FrmObteTra


    ''' <summary>
    ''' Countdown driver for the batch. Each outer round logs a countdown line, then sits in the
    ''' inner loop until BatchStopPressed turns True, calling Wait for the configured interval when
    ''' allowed and otherwise sleeping and pumping messages. Only then is fStartBatchUpload called.
    ''' The outer loop tests the same flag, so a flag still True after that pass ends the method
    ''' after the one call.
    ''' </summary>
    Private Sub OriginalBFImportRoutinesfStartBatchUpload()
        Dim LOGfile1 As System.IO.StreamWriter

        'move supplier files first
        Do
            ' Date.Today prints as a date alone and TimeOfDay as a time alone. The VB
            ' Date-to-string conversion drops a midnight time and a default date part, so the line
            ' reads date, colon, time in the machine's culture format.
            ListBoxBatchResults.Items.Add("Batch Processing Counting down " & Date.Today & ":" & TimeOfDay)
            ' Lets the list box repaint the countdown line before the inner loop starts blocking
            ' in Wait.
            Application.DoEvents()
            Do
                'Do Nothing wait until time is right
                If IsNumeric(TxtBoxInterval.Text) Then
                    ' TxtBoxInterval is read as minutes: CDec("5") * 1000 * 60 gives 300000
                    ' milliseconds, and a fractional entry such as 0.5 gives 30000. IsNumeric
                    ' guards CDec, so a blank or non-numeric box skips the wait instead of
                    ' throwing. While bTimerRunning is True the wait is skipped as well, and the
                    ' loop only sleeps and pumps messages.
                    If bTimerRunning = False Then Call Wait(CDec(TxtBoxInterval.Text) * 1000 * 60)
                End If
                ' The short sleep plus DoEvents lets BatchStopPressed be changed by the form
                ' between checks without pinning a CPU core, whatever the interval box holds.
                Threading.Thread.Sleep(150)
                Application.DoEvents()
            Loop Until BatchStopPressed = True
            ' One full pass over the registered folders; the per-file flow, counters and moves all
            ' live in fStartBatchUpload.
            Call fStartBatchUpload()
        Loop Until BatchStopPressed = True
        LOGfile1 = Nothing
        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' One batch pass: makes sure every folder exists, then validates and imports each file of
    ''' each type folder and moves it to the success or failed folder. Called by the batch timer's
    ''' Tick and by OriginalBFImportRoutinesfStartBatchUpload.
    ''' </summary>
    Sub fStartBatchUpload()
        ' Source and destination of the current move, shared by all eight type loops.
        ' strCopyToPath is also the base of the error log name, so whatever value it holds when a
        ' log is created decides where that log goes.
        Dim strCopyFromPath As String
        Dim strCopyToPath As String
        ' Every assignment below is strCopyToPath with .TXT appended, so a log is named after the
        ' failed file's destination.
        Dim strLogFilePath As String
        ' One writer variable is reused for every failed file's log. Each use opens a new
        ' StreamWriter, which creates the file or overwrites one of the same name, and closes it
        ' after the last validation row.
        Dim LOGfile1 As System.IO.StreamWriter
        Dim strLOGfile As String = ""
        ' Each file type gets a DirectoryInfo for its import subfolder, the FileInfo array listed
        ' from it and a loop variable. The customer loop declares its loop variable inline instead
        ' of using one from this block.
        Dim dirSUPPLIERinfo As DirectoryInfo
        Dim dirSUPPLIERinfoArray As FileInfo()
        Dim dirSupplierfiles As FileInfo
        Dim dirCUSTOMERinfo As DirectoryInfo
        Dim dirCUSTOMERinfoArray As FileInfo()
        Dim dirTRANSINFOinfo As DirectoryInfo
        Dim dirTRANSINFOarray As FileInfo()
        Dim dirTRANSfiles As FileInfo
        Dim dirSALESORDERinfo As DirectoryInfo
        Dim dirSALESORDERinfoarray As FileInfo()
        Dim dirSALESORDERfiles As FileInfo
        Dim dirPURCHASEORDERinfo As DirectoryInfo
        Dim dirPURCHASEORDERinfoarray As FileInfo()
        Dim dirPURCHASEORDERfiles As FileInfo
        Dim dirINVOICESinfoinfo As DirectoryInfo
        Dim dirINVOICESinfoarray As FileInfo()
        Dim dirINVOICEfiles As FileInfo
        Dim dirDIRECTDEBITinfo As DirectoryInfo
        Dim dirDIRECTDEBITinfoarray As FileInfo()
        Dim dirDIRECTDEBITfiles As FileInfo
        Dim dirNCALLinfo As DirectoryInfo
        Dim dirNCALLinfoarray As FileInfo()
        Dim dirNCALLfiles As FileInfo
            ' Logged before any folder work, so the start time shows in the list box even if a
            ' later step throws.
            ListBoxBatchResults.Items.Add("Batch Processing Starting " & Date.Today & ":" & TimeOfDay)
            ' Pumps messages so the start line is drawn before the long run of folder checks and
            ' imports on this thread.
            Application.DoEvents()

            ' Logon Failures under the failed root collects the notes written when a validation
            ' connection cannot be opened. Creating it here, ahead of any file, lets those
            ' StreamWriter calls find their folder. These folder checks run unconditionally on
            ' each pass, so a folder deleted between passes is recreated.
            If Not FolderExists(TxtBoxFailedPath.Text & "\Logon Failures") Then MakeFolder(TxtBoxFailedPath.Text & "\Logon Failures")
            ' Failed subfolders reuse the type folder names of the import and success roots, so
            ' one text box such as TxtBoxSupplierFolder names the folder in all three places;
            ' renaming it in one box moves all three.
            If Not FolderExists(TxtBoxFailedPath.Text & "\" & TxtBoxSupplierFolder.Text) Then MakeFolder(TxtBoxFailedPath.Text & "\" & TxtBoxSupplierFolder.Text)
            If Not FolderExists(TxtBoxFailedPath.Text & "\" & TxtBoxTransactionFolder.Text) Then MakeFolder(TxtBoxFailedPath.Text & "\" & TxtBoxTransactionFolder.Text)
            If Not FolderExists(TxtBoxFailedPath.Text & "\" & TxtBoxCustomerFolder.Text) Then MakeFolder(TxtBoxFailedPath.Text & "\" & TxtBoxCustomerFolder.Text)
            If Not FolderExists(TxtBoxFailedPath.Text & "\" & TxtBoxSalesOrderFolder.Text) Then MakeFolder(TxtBoxFailedPath.Text & "\" & TxtBoxSalesOrderFolder.Text)
            If Not FolderExists(TxtBoxFailedPath.Text & "\" & TxtBoxPurchaseOrderFolder.Text) Then MakeFolder(TxtBoxFailedPath.Text & "\" & TxtBoxPurchaseOrderFolder.Text)
            If Not FolderExists(TxtBoxFailedPath.Text & "\" & TxtBoxInvoiceFolder.Text) Then MakeFolder(TxtBoxFailedPath.Text & "\" & TxtBoxInvoiceFolder.Text)
            If Not FolderExists(TxtBoxFailedPath.Text & "\" & TxtBoxDirectDebitFolder.Text) Then MakeFolder(TxtBoxFailedPath.Text & "\" & TxtBoxDirectDebitFolder.Text)
            If Not FolderExists(TxtBoxFailedPath.Text & "\" & TxtBoxNCALLFolder.Text) Then MakeFolder(TxtBoxFailedPath.Text & "\" & TxtBoxNCALLFolder.Text)

            ' Import subfolders have to exist before the GetFiles calls below, which throw
            ' DirectoryNotFoundException for a missing folder. A freshly made empty folder simply
            ' lists no files.
            If Not FolderExists(TxtBoxImportPath.Text & "\" & TxtBoxSupplierFolder.Text) Then MakeFolder(TxtBoxImportPath.Text & "\" & TxtBoxSupplierFolder.Text)
            If Not FolderExists(TxtBoxImportPath.Text & "\" & TxtBoxTransactionFolder.Text) Then MakeFolder(TxtBoxImportPath.Text & "\" & TxtBoxTransactionFolder.Text)
            If Not FolderExists(TxtBoxImportPath.Text & "\" & TxtBoxSupplierFolder.Text) Then MakeFolder(TxtBoxImportPath.Text & "\" & TxtBoxSupplierFolder.Text)
            If Not FolderExists(TxtBoxImportPath.Text & "\" & TxtBoxCustomerFolder.Text) Then MakeFolder(TxtBoxImportPath.Text & "\" & TxtBoxCustomerFolder.Text)
            If Not FolderExists(TxtBoxImportPath.Text & "\" & TxtBoxSalesOrderFolder.Text) Then MakeFolder(TxtBoxImportPath.Text & "\" & TxtBoxSalesOrderFolder.Text)
            If Not FolderExists(TxtBoxImportPath.Text & "\" & TxtBoxPurchaseOrderFolder.Text) Then MakeFolder(TxtBoxImportPath.Text & "\" & TxtBoxPurchaseOrderFolder.Text)
            If Not FolderExists(TxtBoxImportPath.Text & "\" & TxtBoxInvoiceFolder.Text) Then MakeFolder(TxtBoxImportPath.Text & "\" & TxtBoxInvoiceFolder.Text)
            If Not FolderExists(TxtBoxImportPath.Text & "\" & TxtBoxDirectDebitFolder.Text) Then MakeFolder(TxtBoxImportPath.Text & "\" & TxtBoxDirectDebitFolder.Text)
            If Not FolderExists(TxtBoxImportPath.Text & "\" & TxtBoxNCALLFolder.Text) Then MakeFolder(TxtBoxImportPath.Text & "\" & TxtBoxNCALLFolder.Text)

            ' Success subfolders have to exist before File.Move, which throws when the destination
            ' directory is missing. Logon Failures has no success counterpart.
            If Not FolderExists(TxtBoxSuccessPath.Text & "\" & TxtBoxSupplierFolder.Text) Then MakeFolder(TxtBoxSuccessPath.Text & "\" & TxtBoxSupplierFolder.Text)
            If Not FolderExists(TxtBoxSuccessPath.Text & "\" & TxtBoxTransactionFolder.Text) Then MakeFolder(TxtBoxSuccessPath.Text & "\" & TxtBoxTransactionFolder.Text)
            If Not FolderExists(TxtBoxSuccessPath.Text & "\" & TxtBoxCustomerFolder.Text) Then MakeFolder(TxtBoxSuccessPath.Text & "\" & TxtBoxCustomerFolder.Text)
            If Not FolderExists(TxtBoxSuccessPath.Text & "\" & TxtBoxSalesOrderFolder.Text) Then MakeFolder(TxtBoxSuccessPath.Text & "\" & TxtBoxSalesOrderFolder.Text)
            If Not FolderExists(TxtBoxSuccessPath.Text & "\" & TxtBoxPurchaseOrderFolder.Text) Then MakeFolder(TxtBoxSuccessPath.Text & "\" & TxtBoxPurchaseOrderFolder.Text)
            If Not FolderExists(TxtBoxSuccessPath.Text & "\" & TxtBoxInvoiceFolder.Text) Then MakeFolder(TxtBoxSuccessPath.Text & "\" & TxtBoxInvoiceFolder.Text)
            If Not FolderExists(TxtBoxSuccessPath.Text & "\" & TxtBoxDirectDebitFolder.Text) Then MakeFolder(TxtBoxSuccessPath.Text & "\" & TxtBoxDirectDebitFolder.Text)
            If Not FolderExists(TxtBoxSuccessPath.Text & "\" & TxtBoxNCALLFolder.Text) Then MakeFolder(TxtBoxSuccessPath.Text & "\" & TxtBoxNCALLFolder.Text)

            ' Paths are built from the current text box values, so edits made on the form between
            ' passes take effect on the next pass.
            dirSUPPLIERinfo = New IO.DirectoryInfo(TxtBoxImportPath.Text & "\" & TxtBoxSupplierFolder.Text)
            ' GetFiles takes a snapshot of the folder's files (not subfolders) at this moment, in
            ' no guaranteed order. Files dropped in after this line wait for the next pass. The
            ' listing runs even when the type is not registered.
            dirSUPPLIERinfoArray = dirSUPPLIERinfo.GetFiles()
            ' When bRegisteredForSupplier is False, supplier files stay untouched in the import
            ' folder and no counter changes for them.
            If bRegisteredForSupplier = True Then
                ListBoxBatchResults.Items.Add("Getting List of Supplier Files " & Date.Today & ":" & TimeOfDay)
                For Each dirSupplierfiles In dirSUPPLIERinfoArray
                    ' TxtFileToImport carries the full path of the file in hand. The validate and
                    ' import routines take no arguments, so per-file input reaches them through
                    ' shared state such as this box, and the move below reads its source path back
                    ' from it.
                    TxtFileToImport.Text = TxtBoxImportPath.Text & "\" & TxtBoxSupplierFolder.Text & "\" & dirSupplierfiles.Name
                    ' Of the eight type boxes set here, only the supplier box ends up ticked,
                    ' marking the file's type in form state before validation and import run.
                    ChkBoxDirectDebit.Checked = False
                    ChkBoxNCALL.Checked = False
                    ChkBoxSupplier.Checked = True
                    ChKBoxInvoice.Checked = False
                    ChkBoxCustomer.Checked = False
                    ChkBoxSalesOrder.Checked = False
                    ChkBoxPurchaseOrder.Checked = False
                    ChKBoxTransimport.Checked = False
                    ListBoxBatchResults.Items.Add("Processing supplier file " & TxtFileToImport.Text)
                    ' Validation and import each open their own connection through
                    ' SubConnectToSage50, with SubDisconnectFromSage50 called between them.
                    ' bConnectedToSage is read right after each connect call to decide whether
                    ' that stage runs.
                    Call SubConnectToSage50("Batch supplier Validate")
                    ' config file must be setup to point to correct supplier import selection - special characters and new suppliers 
                    If bConnectedToSage = True Then
                        ' Runs only on a successful connection. Whether it ran or not, the branch
                        ' further down is chosen from bvAlidatedok.
                        Call fvalidatefile()
                    Else
                        ' A failed connection is recorded as a two-line note in Logon Failures: a
                        ' fixed heading, then the text of oSDO.LastError. The file itself is not
                        ' moved here; what happens to it is left to the bvAlidatedok branch below.
                        Dim sCSVFilename As String = ""
                        Dim sCSVTitles As String = ""
                        ' The note's name runs year, month, day, hour, minute and second together
                        ' without padding or separators, unlike the day-first prefix used for
                        ' moved files. Month 1 day 12 and month 11 day 2 both give 112 after the
                        ' year. StreamWriter overwrites a file of the same name.
                        sCSVFilename = TxtBoxFailedPath.Text & "\Logon Failures\Connection to Sage failed " & Year(Date.Today) & Month(Date.Now) & Date.Now.Day & Date.Now.Hour & Date.Now.Minute & Date.Now.Second & ".CSV"
                        Dim CSVfile1 As New System.IO.StreamWriter((sCSVFilename))
                        sCSVTitles = "Unable to connect to Sage 50"
                        CSVfile1.WriteLine(sCSVTitles)
                        ' Writes the text of oSDO.LastError as it stands right after the connect
                        ' attempt returned.
                        CSVfile1.WriteLine((oSDO.LastError.text))
                        ' Close already disposes a StreamWriter, so the note is complete on disk
                        ' once Close returns.
                        CSVfile1.Close()
                        CSVfile1.Dispose()
                        CSVfile1 = Nothing
                    End If
                    ' The validation connection is dropped before import starts. This call also
                    ' runs after a failed connect.
                    Call SubDisconnectFromSage50()
                    ' Valid files go on to import; the Else branch counts the file as failed,
                    ' moves it to the failed folder and writes its log.
                    If bvAlidatedok = True Then
                        ' A fresh connection is opened for the import itself. If it fails, neither
                        ' branch moves the file, so it stays in the import folder, is counted only
                        ' as processed, and is picked up again by the next pass.
                        Call SubConnectToSage50("Batch supplier import")
                        If bConnectedToSage = True Then
                            ' fImportSupplierFile takes its input from the same shared state as
                            ' validation; the success count rises as soon as it returns.
                            Call fImportSupplierFile()
                            NoOfFilesSuccessful += 1
                            Call SubDisconnectFromSage50()
                            strCopyFromPath = TxtFileToImport.Text
                            ' Moved names are day, month, year, hour, minute and second run
                            ' together without padding, then the original name. For day 7 of month
                            ' 4 the prefix starts 74, then the four-digit year, then 953 for
                            ' 09:05:03. The prefix length varies, so day 1 month 12 and day 11
                            ' month 2 both start 112.
                            strCopyToPath = TxtBoxSuccessPath.Text & "\" & TxtBoxSupplierFolder.Text & "\" & Date.Today.Day & Date.Today.Month & Date.Today.Year & Date.Now.Hour & Date.Now.Minute & Date.Now.Second & dirSupplierfiles.Name
                            ' The move is tried only when the source is still at its import path;
                            ' the imported line further down is logged either way.
                            If System.IO.File.Exists(strCopyFromPath) Then
                                Try
                                    ' File.Move throws when a file of the target name already
                                    ' exists or the source is locked. With the per-second prefix,
                                    ' names from different seconds differ, so a clash needs the
                                    ' same original name within the same second.
                                    IO.File.Move(strCopyFromPath, strCopyToPath)
                                    ListBoxBatchResults.Items.Add("Supplier file moved " & strCopyToPath)
                                Catch ex As Exception
                                    ListBoxBatchResults.Items.Add("Supplier file move failed " & ex.Message)
                                    Do While System.IO.File.Exists(strCopyToPath)
                                        strCopyToPath = TxtBoxSuccessPath.Text & "\" & TxtBoxSupplierFolder.Text & "\" & Date.Today.Day & Date.Today.Month & Date.Today.Year & Date.Now.Hour & Date.Now.Minute & Date.Now.Second & dirSupplierfiles.Name
                                        ListBoxBatchResults.Items.Add("Supplier file moved " & strCopyToPath)
                                    Loop
                                End Try
                            End If
                            ListBoxBatchResults.Items.Add("Supplier file Imported " & TxtFileToImport.Text)
                        End If
                        ' Runs whether or not the import connection opened.
                        Call SubDisconnectFromSage50()
                    Else
                        ' Failed validation: the message is logged first, then the file is
                        ' counted, moved to the failed supplier folder and logged. For suppliers
                        ' the log is written even when the source was already gone.
                        ListBoxBatchResults.Items.Add("Supplier file failed validation " & TxtFileToImport.Text)
                        NoOfFilesFailed += 1
                        strCopyFromPath = TxtFileToImport.Text
                        ' Same prefix scheme as the success name, built under the failed root,
                        ' with Date.Now.Year in place of Date.Today.Year; the two differ only if
                        ' the year turns between the reads.
                        strCopyToPath = TxtBoxFailedPath.Text & "\" & TxtBoxSupplierFolder.Text & "\" & Date.Today.Day & Date.Today.Month & Date.Now.Year & Date.Now.Hour & Date.Now.Minute & Date.Now.Second & dirSupplierfiles.Name
                        If System.IO.File.Exists(strCopyFromPath) Then
                            Try
                                IO.File.Move(strCopyFromPath, strCopyToPath)
                            Catch ex As Exception
                                Do While System.IO.File.Exists(strCopyToPath)
                                    strCopyToPath = TxtBoxFailedPath.Text & "\" & TxtBoxSupplierFolder.Text & "\" & Date.Today.Day & Date.Today.Month & Date.Today.Year & Date.Now.Hour & Date.Now.Minute & Date.Now.Second & dirSupplierfiles.Name
                                Loop
                            End Try

                        End If
                        'Now export the validation  to a failed file
                        strLogFilePath = strCopyToPath & ".TXT"
                        ' The log goes beside the failed file with .TXT appended, so orders.csv
                        ' moved as <prefix>orders.csv gets <prefix>orders.csv.TXT. Because the
                        ' name comes from strCopyToPath, the log lands in the failed supplier
                        ' folder even when the move threw.
                        LOGfile1 = New System.IO.StreamWriter((strLogFilePath))
                        ' The first line names the original file, without the timestamp prefix.
                        strLOGfile = "Error log for " & dirSupplierfiles.Name
                        LOGfile1.WriteLine(strLOGfile)
                        ' Each row of dtValidation becomes one comma-joined line of its first
                        ' three columns; a row of 12, Account, Missing gives 12,Account,Missing.
                        ' Values are written unquoted, so a comma inside a message adds a field,
                        ' and a row with fewer than three columns makes the indexer throw.
                        For Each rowValidation As DataRow In dtValidation.Rows
                            strLOGfile = ""
                            strLOGfile = rowValidation(0)
                            strLOGfile = strLOGfile & "," & rowValidation(1)
                            strLOGfile = strLOGfile & "," & rowValidation(2)
                            LOGfile1.WriteLine(strLOGfile)
                        Next
                        ' Closing flushes the log; the same writer variable is reassigned for the
                        ' next failed file.
                        LOGfile1.Close()
                    End If
                    ' Processed counts each file the loop reaches, including one left in place by
                    ' a failed import connection, so processed can exceed successful plus failed.
                    NoOfFilesProcessed += 1
                    ' The counters are only added to in this method, so the labels show running
                    ' totals across passes. They are refreshed after each file rather than once
                    ' per type.
                    lblNumberOfFilesProcessedQty.Text = NoOfFilesProcessed
                    lblNumberOfSuccessfulFilesQty.Text = NoOfFilesSuccessful
                    lblNumberOfFailedFilesQty.Text = NoOfFilesFailed
                Next
            End If
            'end of processing of suppliers
            ListBoxBatchResults.Items.Add("Getting List of customer Files " & Date.Today & ":" & TimeOfDay)
            ' The customer pass follows the supplier flow, with the differences noted below.
            dirCUSTOMERinfo = New IO.DirectoryInfo(TxtBoxImportPath.Text & "\" & TxtBoxCustomerFolder.Text)
            dirCUSTOMERinfoArray = dirCUSTOMERinfo.GetFiles()
            If bRegisteredForCustomer = True Then
                ' The loop variable is declared here rather than among the locals at the top, so
                ' it is scoped to this loop.
                For Each dirCUSTOMERfiles As FileInfo In dirCUSTOMERinfoArray
                    TxtFileToImport.Text = TxtBoxImportPath.Text & "\" & TxtBoxCustomerFolder.Text & "\" & dirCUSTOMERfiles.Name
                    ChkBoxDirectDebit.Checked = False
                    ChkBoxNCALL.Checked = False
                    ChkBoxSupplier.Checked = False
                    ' Only the customer box is ticked among the eight set here.
                    ChkBoxCustomer.Checked = True
                    ChKBoxInvoice.Checked = False
                    ChkBoxSalesOrder.Checked = False
                    ChkBoxPurchaseOrder.Checked = False
                    ChKBoxTransimport.Checked = False
                    ListBoxBatchResults.Items.Add("Processing Customer file " & TxtFileToImport.Text)
                    Call SubConnectToSage50("Batch Customer Validate")
                    'validate procedure(emails not required)
                    ' config file must be setup to point to correct customer selection - NDC customers or No NDC customers
                    If bConnectedToSage = True Then
                        Call fvalidatefile()
                    Else
                        Dim sCSVFilename As String = ""
                        Dim sCSVTitles As String = ""
                        sCSVFilename = TxtBoxFailedPath.Text & "\Logon Failures\Connection to Sage failed " & Year(Date.Today) & Month(Date.Now) & Date.Now.Day & Date.Now.Hour & Date.Now.Minute & Date.Now.Second & ".CSV"
                        Dim CSVfile1 As New System.IO.StreamWriter((sCSVFilename))
                        sCSVTitles = "Unable to connect to Sage 50"
                        CSVfile1.WriteLine(sCSVTitles)
                        CSVfile1.WriteLine((oSDO.LastError.text))
                        CSVfile1.Close()
                        CSVfile1.Dispose()
                        CSVfile1 = Nothing
                    End If
                    Call SubDisconnectFromSage50()
                    If bvAlidatedok = True Then
                        Call SubConnectToSage50("Batch Customer Import")
                        If bConnectedToSage = True Then
                            ' fImportcustomerFile runs on the import connection. Unlike the
                            ' supplier branch, no line is logged for the move itself, only the
                            ' imported line after it.
                            Call fImportcustomerFile()
                            NoOfFilesSuccessful += 1
                            strCopyFromPath = TxtFileToImport.Text
                            strCopyToPath = TxtBoxSuccessPath.Text & "\" & TxtBoxCustomerFolder.Text & "\" & Date.Today.Day & Date.Today.Month & Date.Today.Year & Date.Now.Hour & Date.Now.Minute & Date.Now.Second & dirCUSTOMERfiles.Name
                            If System.IO.File.Exists(strCopyFromPath) Then
                                Try
                                    IO.File.Move(strCopyFromPath, strCopyToPath)
                                Catch ex As Exception
                                    Do While System.IO.File.Exists(strCopyToPath)
                                        strCopyToPath = TxtBoxSuccessPath.Text & "\" & TxtBoxCustomerFolder.Text & "\" & Date.Today.Day & Date.Today.Month & Date.Today.Year & Date.Now.Hour & Date.Now.Minute & Date.Now.Second & dirCUSTOMERfiles.Name
                                    Loop
                                End Try
                            End If
                            ListBoxBatchResults.Items.Add("Customer file imported " & TxtFileToImport.Text)
                        End If
                        Call SubDisconnectFromSage50()
                    Else
                        ' Failed customer files go straight to File.Move with no File.Exists
                        ' check, so a missing source makes File.Move throw and the catch runs
                        ' instead.
                        NoOfFilesFailed += 1
                        strCopyFromPath = TxtFileToImport.Text
                        strCopyToPath = TxtBoxFailedPath.Text & "\" & TxtBoxCustomerFolder.Text & "\" & Date.Today.Day & Date.Today.Month & Date.Today.Year & Date.Now.Hour & Date.Now.Minute & Date.Now.Second & dirCUSTOMERfiles.Name
                        Try
                            IO.File.Move(strCopyFromPath, strCopyToPath)
                        Catch ex As Exception
                            ' When the move threw, the log name below is built from this
                            ' recomputed value, which takes the current second.
                            strCopyToPath = TxtBoxFailedPath.Text & "\" & TxtBoxCustomerFolder.Text & "\" & Date.Today.Day & Date.Today.Month & Date.Today.Year & Date.Now.Hour & Date.Now.Minute & Date.Now.Second & dirCUSTOMERfiles.Name
                        End Try
                        ' The failure message comes after the move attempt here, whereas the
                        ' supplier loop logs it before.
                        ListBoxBatchResults.Items.Add("Customer file failed validation " & TxtFileToImport.Text)
                        'Now export the validation  to a failed file
                        strLogFilePath = strCopyToPath & ".TXT"
                        ' The customer log is written whether or not the move succeeded, in the
                        ' supplier log format.
                        LOGfile1 = New System.IO.StreamWriter((strLogFilePath))
                        strLOGfile = "Error log for " & dirCUSTOMERfiles.Name
                        LOGfile1.WriteLine(strLOGfile)
                        For Each rowValidation As DataRow In dtValidation.Rows
                            strLOGfile = ""
                            strLOGfile = rowValidation(0)
                            strLOGfile = strLOGfile & "," & rowValidation(1)
                            strLOGfile = strLOGfile & "," & rowValidation(2)
                            LOGfile1.WriteLine(strLOGfile)
                        Next
                        LOGfile1.Close()
                    End If
                    NoOfFilesProcessed += 1
                    lblNumberOfFilesProcessedQty.Text = NoOfFilesProcessed
                    lblNumberOfSuccessfulFilesQty.Text = NoOfFilesSuccessful
                    lblNumberOfFailedFilesQty.Text = NoOfFilesFailed
                Next
            End If
            ListBoxBatchResults.Items.Add("Getting List of audit transaction Files " & Date.Today & ":" & TimeOfDay)
            ' Audit transaction files are read from TxtBoxTransactionFolder and imported only when
            ' bRegisteredForTransimport is True.
            dirTRANSINFOinfo = New IO.DirectoryInfo(TxtBoxImportPath.Text & "\" & TxtBoxTransactionFolder.Text)
            dirTRANSINFOarray = dirTRANSINFOinfo.GetFiles()
            If bRegisteredForTransimport = True Then
                For Each dirTRANSfiles In dirTRANSINFOarray
                    TxtFileToImport.Text = TxtBoxImportPath.Text & "\" & TxtBoxTransactionFolder.Text & "\" & dirTRANSfiles.Name
                    ChkBoxDirectDebit.Checked = False
                    ChkBoxNCALL.Checked = False
                    ChkBoxSupplier.Checked = False
                    ChKBoxInvoice.Checked = False
                    ChkBoxCustomer.Checked = False
                    ChkBoxSalesOrder.Checked = False
                    ChkBoxPurchaseOrder.Checked = False
                    ' ChKBoxTransimport is the type box ticked for this loop.
                    ChKBoxTransimport.Checked = True
                    ListBoxBatchResults.Items.Add("Processing audit transaction file " & TxtFileToImport.Text)
                    Call SubConnectToSage50("Batch Transaction validate")
                    If bConnectedToSage = True Then
                        Call fvalidatefile()
                    Else
                        Dim sCSVFilename As String = ""
                        Dim sCSVTitles As String = ""
                        sCSVFilename = TxtBoxFailedPath.Text & "\Logon Failures\Connection to Sage failed " & Year(Date.Today) & Month(Date.Now) & Date.Now.Day & Date.Now.Hour & Date.Now.Minute & Date.Now.Second & ".CSV"
                        Dim CSVfile1 As New System.IO.StreamWriter((sCSVFilename))
                        sCSVTitles = "Unable to connect to Sage 50"
                        CSVfile1.WriteLine(sCSVTitles)
                        CSVfile1.WriteLine((oSDO.LastError.text))
                        CSVfile1.Close()
                        CSVfile1.Dispose()
                        CSVfile1 = Nothing
                    End If
                    Call SubDisconnectFromSage50()
                    If bvAlidatedok = True Then
                        Call SubConnectToSage50("Batch Transaction Import")
                        If bConnectedToSage = True Then
                            ' fimporttransactionfile runs on the import connection opened just
                            ' above.
                            Call fimporttransactionfile()
                            NoOfFilesSuccessful += 1
                            strCopyFromPath = TxtFileToImport.Text
                            strCopyToPath = TxtBoxSuccessPath.Text & "\" & TxtBoxTransactionFolder.Text & "\" & Date.Today.Day & Date.Today.Month & Date.Today.Year & Date.Now.Hour & Date.Now.Minute & Date.Now.Second & dirTRANSfiles.Name
                            If System.IO.File.Exists(strCopyFromPath) Then
                                Try
                                    IO.File.Move(strCopyFromPath, strCopyToPath)
                                Catch ex As Exception
                                    Do While System.IO.File.Exists(strCopyToPath)
                                        strCopyToPath = TxtBoxSuccessPath.Text & "\" & TxtBoxTransactionFolder.Text & "\" & Date.Today.Day & Date.Today.Month & Date.Today.Year & Date.Now.Hour & Date.Now.Minute & Date.Now.Second & dirTRANSfiles.Name
                                    Loop
                                End Try

                            End If
                            ListBoxBatchResults.Items.Add("Audit transaction file imported " & TxtFileToImport.Text)
                        End If
                        Call SubDisconnectFromSage50()
                    Else
                        ' For this type and each one after it, the failure message and log are
                        ' written only inside the File.Exists check, so a source that has vanished
                        ' is counted as failed with no log.
                        NoOfFilesFailed += 1
                        strCopyFromPath = TxtFileToImport.Text
                        strCopyToPath = TxtBoxFailedPath.Text & "\" & TxtBoxTransactionFolder.Text & "\" & Date.Today.Day & Date.Today.Month & Date.Today.Year & Date.Now.Hour & Date.Now.Minute & Date.Now.Second & dirTRANSfiles.Name
                        If System.IO.File.Exists(strCopyFromPath) Then
                            Try
                                IO.File.Move(strCopyFromPath, strCopyToPath)
                            Catch ex As Exception
                                Do While System.IO.File.Exists(strCopyToPath)
                                    strCopyToPath = TxtBoxFailedPath.Text & "\" & TxtBoxTransactionFolder.Text & "\" & Date.Today.Day & Date.Today.Month & Date.Today.Year & Date.Now.Hour & Date.Now.Minute & Date.Now.Second & dirTRANSfiles.Name
                                Loop
                            End Try
                            ' Logged only when the file was there to move.
                            ListBoxBatchResults.Items.Add("Audit transaction file failed validation " & TxtFileToImport.Text)
                            'Now export the validation  to a failed file
                            strLogFilePath = strCopyToPath & ".TXT"
                            ' Same log layout as the supplier loop: a heading line, then one
                            ' comma-joined line per validation row.
                            LOGfile1 = New System.IO.StreamWriter((strLogFilePath))
                            strLOGfile = "Error log for " & dirTRANSfiles.Name
                            LOGfile1.WriteLine(strLOGfile)
                            For Each rowValidation As DataRow In dtValidation.Rows
                                strLOGfile = ""
                                strLOGfile = rowValidation(0)
                                strLOGfile = strLOGfile & "," & rowValidation(1)
                                strLOGfile = strLOGfile & "," & rowValidation(2)
                                LOGfile1.WriteLine(strLOGfile)
                            Next
                            LOGfile1.Close()
                        End If
                    End If
                    ' Totals are updated after each audit transaction file, passed or failed.
                    NoOfFilesProcessed += 1
                    lblNumberOfFilesProcessedQty.Text = NoOfFilesProcessed
                    lblNumberOfSuccessfulFilesQty.Text = NoOfFilesSuccessful
                    lblNumberOfFailedFilesQty.Text = NoOfFilesFailed

                Next
            End If
            'start of sales order processing
            dirSALESORDERinfo = New IO.DirectoryInfo(TxtBoxImportPath.Text & "\" & TxtBoxSalesOrderFolder.Text)
            ' Sales orders are listed from TxtBoxSalesOrderFolder and imported only when
            ' bRegisteredForSOPPort is True.
            dirSALESORDERinfoarray = dirSALESORDERinfo.GetFiles()
            If bRegisteredForSOPPort = True Then
                For Each dirSALESORDERfiles In dirSALESORDERinfoarray
                    TxtFileToImport.Text = TxtBoxImportPath.Text & "\" & TxtBoxSalesOrderFolder.Text & "\" & dirSALESORDERfiles.Name
                    ChkBoxDirectDebit.Checked = False
                    ChkBoxNCALL.Checked = False
                    ChkBoxSupplier.Checked = False
                    ChKBoxInvoice.Checked = False
                    ChkBoxCustomer.Checked = False
                    ChkBoxSalesOrder.Checked = True
                    ChkBoxPurchaseOrder.Checked = False
                    ChKBoxTransimport.Checked = False
                    ListBoxBatchResults.Items.Add("Processing sales order file " & TxtFileToImport.Text)
                    ' Validation runs only on a successful connection. This loop has no Else
                    ' branch, so a failed connection here leaves no Logon Failures note.
                    Call SubConnectToSage50("Batch Sales Order Validate")
                    If bConnectedToSage = True Then
                        Call fvalidatefile()
                    End If
                    Call SubDisconnectFromSage50()
                    If bvAlidatedok = True Then
                        Call SubConnectToSage50("Batch Sales Order Import")
                        If bConnectedToSage = True Then
                            ' fImportSalesOrderFile does the import; the success count follows its
                            ' return.
                            Call fImportSalesOrderFile()
                            NoOfFilesSuccessful += 1
                            strCopyFromPath = TxtFileToImport.Text
                            ' System.DateTime.Today is the same value as Date.Today in the earlier
                            ' loops, because Date is the VB name for System.DateTime. The prefix
                            ' scheme is unchanged.
                            strCopyToPath = TxtBoxSuccessPath.Text & "\" & TxtBoxSalesOrderFolder.Text & "\" & System.DateTime.Today.Day & System.DateTime.Today.Month & System.DateTime.Today.Year & Date.Now.Hour & Date.Now.Minute & Date.Now.Second & dirSALESORDERfiles.Name
                            If System.IO.File.Exists(strCopyFromPath) Then
                                Try
                                    IO.File.Move(strCopyFromPath, strCopyToPath)
                                Catch ex As Exception
                                    Do While System.IO.File.Exists(strCopyToPath)
                                        strCopyToPath = TxtBoxSuccessPath.Text & "\" & TxtBoxSalesOrderFolder.Text & "\" & System.DateTime.Today.Day & System.DateTime.Today.Month & System.DateTime.Today.Year & Date.Now.Hour & Date.Now.Minute & Date.Now.Second & dirSALESORDERfiles.Name
                                    Loop
                                End Try

                            End If
                            ListBoxBatchResults.Items.Add("Sales order file imported " & TxtFileToImport.Text)
                        End If
                        Call SubDisconnectFromSage50()
                    Else
                        NoOfFilesFailed += 1
                        strCopyFromPath = TxtFileToImport.Text
                        strCopyToPath = TxtBoxFailedPath.Text & "\" & TxtBoxSalesOrderFolder.Text & "\" & System.DateTime.Today.Day & System.DateTime.Today.Month & System.DateTime.Today.Year & Date.Now.Hour & Date.Now.Minute & Date.Now.Second & dirSALESORDERfiles.Name
                        ' Sales order failures: the move, the failure message and the log all sit
                        ' inside this File.Exists check.
                        If System.IO.File.Exists(strCopyFromPath) Then
                            Try
                                IO.File.Move(strCopyFromPath, strCopyToPath)
                            Catch ex As Exception
                                Do While System.IO.File.Exists(strCopyToPath)
                                    strCopyToPath = TxtBoxFailedPath.Text & "\" & TxtBoxSalesOrderFolder.Text & "\" & System.DateTime.Today.Day & System.DateTime.Today.Month & System.DateTime.Today.Year & Date.Now.Hour & Date.Now.Minute & Date.Now.Second & dirSALESORDERfiles.Name
                                Loop
                            End Try
                            ListBoxBatchResults.Items.Add("Sales order file failed validation " & TxtFileToImport.Text)
                            'Now export the validation  to a failed file
                            strLogFilePath = strCopyToPath & ".TXT"
                            ' Log named strCopyToPath plus .TXT, in the failed sales order folder.
                            LOGfile1 = New System.IO.StreamWriter((strLogFilePath))
                            strLOGfile = "Error log for " & dirSALESORDERfiles.Name
                            LOGfile1.WriteLine(strLOGfile)
                            For Each rowValidation As DataRow In dtValidation.Rows
                                strLOGfile = ""
                                strLOGfile = rowValidation(0)
                                strLOGfile = strLOGfile & "," & rowValidation(1)
                                strLOGfile = strLOGfile & "," & rowValidation(2)
                                LOGfile1.WriteLine(strLOGfile)
                            Next
                            LOGfile1.Close()
                        End If
                    End If
                    ' Counters and labels are updated after each sales order file, whichever
                    ' branch it took.
                    NoOfFilesProcessed += 1
                    lblNumberOfFilesProcessedQty.Text = NoOfFilesProcessed
                    lblNumberOfSuccessfulFilesQty.Text = NoOfFilesSuccessful
                    lblNumberOfFailedFilesQty.Text = NoOfFilesFailed

                Next
            End If
            'start of Purchase Order processing
            dirPURCHASEORDERinfo = New IO.DirectoryInfo(TxtBoxImportPath.Text & "\" & TxtBoxPurchaseOrderFolder.Text)
            ' Purchase orders are listed from TxtBoxPurchaseOrderFolder and imported only when
            ' bRegisteredForPOPPort is True.
            dirPURCHASEORDERinfoarray = dirPURCHASEORDERinfo.GetFiles()
            If bRegisteredForPOPPort = True Then
                For Each dirPURCHASEORDERfiles In dirPURCHASEORDERinfoarray
                    TxtFileToImport.Text = TxtBoxImportPath.Text & "\" & TxtBoxPurchaseOrderFolder.Text & "\" & dirPURCHASEORDERfiles.Name
                    ChkBoxDirectDebit.Checked = False
                    ChkBoxNCALL.Checked = False
                    ChkBoxSupplier.Checked = False
                    ChkBoxSupplier.Checked = False
                    ChKBoxInvoice.Checked = False
                    ChkBoxCustomer.Checked = False
                    ' The purchase order box is the one ticked for this loop.
                    ChkBoxPurchaseOrder.Checked = True
                    ChkBoxSalesOrder.Checked = False
                    ChKBoxTransimport.Checked = False
                    ListBoxBatchResults.Items.Add("Processing purchase order file " & TxtFileToImport.Text)
                    Call SubConnectToSage50("Batch Purchase Order Validate")
                    If bConnectedToSage = True Then
                        Call fvalidatefile()
                    Else
                        Dim sCSVFilename As String = ""
                        Dim sCSVTitles As String = ""
                        sCSVFilename = TxtBoxFailedPath.Text & "\Logon Failures\Connection to Sage failed " & Year(Date.Today) & Month(Date.Now) & Date.Now.Day & Date.Now.Hour & Date.Now.Minute & Date.Now.Second & ".CSV"
                        Dim CSVfile1 As New System.IO.StreamWriter((sCSVFilename))
                        sCSVTitles = "Unable to connect to Sage 50"
                        CSVfile1.WriteLine(sCSVTitles)
                        CSVfile1.WriteLine((oSDO.LastError.text))
                        CSVfile1.Close()
                        CSVfile1.Dispose()
                        CSVfile1 = Nothing
                    End If
                    Call SubDisconnectFromSage50()
                    If bvAlidatedok = True Then
                        Call SubConnectToSage50("Batch Purchase order import")
                        If bConnectedToSage = True Then
                            ' bDraroria picks which of the two purchase order import routines
                            ' runs; either way the file is counted and moved the same.
                            If Not bDraroria Then
                                Call fImportPurchaseOrderFile()
                            Else
                                Call fImportPurchaseOrderFileZ()
                            End If
                            NoOfFilesSuccessful += 1
                            strCopyFromPath = TxtFileToImport.Text
                            strCopyToPath = TxtBoxSuccessPath.Text & "\" & TxtBoxPurchaseOrderFolder.Text & "\" & System.DateTime.Today.Day & System.DateTime.Today.Month & System.DateTime.Today.Year & Date.Now.Hour & Date.Now.Minute & Date.Now.Second & dirPURCHASEORDERfiles.Name
                            If System.IO.File.Exists(strCopyFromPath) Then
                                Try
                                    IO.File.Move(strCopyFromPath, strCopyToPath)
                                Catch ex As Exception
                                    Do While System.IO.File.Exists(strCopyToPath)
                                        strCopyToPath = TxtBoxSuccessPath.Text & "\" & TxtBoxPurchaseOrderFolder.Text & "\" & System.DateTime.Today.Day & System.DateTime.Today.Month & System.DateTime.Today.Year & Date.Now.Hour & Date.Now.Minute & Date.Now.Second & dirPURCHASEORDERfiles.Name
                                    Loop
                                End Try

                            End If
                            ListBoxBatchResults.Items.Add("purchase order file imported " & TxtFileToImport.Text)
                        End If
                    Else
                        NoOfFilesFailed += 1
                        strCopyFromPath = TxtFileToImport.Text
                        ' Failed purchase orders get the day-first prefix in the failed purchase
                        ' order subfolder.
                        strCopyToPath = TxtBoxFailedPath.Text & "\" & TxtBoxPurchaseOrderFolder.Text & "\" & System.DateTime.Today.Day & System.DateTime.Today.Month & System.DateTime.Today.Year & Date.Now.Hour & Date.Now.Minute & Date.Now.Second & dirPURCHASEORDERfiles.Name
                        If System.IO.File.Exists(strCopyFromPath) Then
                            Try
                                IO.File.Move(strCopyFromPath, strCopyToPath)
                            Catch ex As Exception
                                Do While System.IO.File.Exists(strCopyToPath)
                                    strCopyToPath = TxtBoxFailedPath.Text & "\" & TxtBoxPurchaseOrderFolder.Text & "\" & System.DateTime.Today.Day & System.DateTime.Today.Month & System.DateTime.Today.Year & Date.Now.Hour & Date.Now.Minute & Date.Now.Second & dirPURCHASEORDERfiles.Name
                                Loop
                            End Try
                            ListBoxBatchResults.Items.Add("purchase order file failed validation " & TxtFileToImport.Text)
                            'Now export the validation  to a failed file
                            strLogFilePath = strCopyToPath & ".TXT"
                            ' Log beside the failed purchase order file, named strCopyToPath plus
                            ' .TXT, with the same heading and row lines.
                            LOGfile1 = New System.IO.StreamWriter((strLogFilePath))
                            strLOGfile = "Error log for " & dirPURCHASEORDERfiles.Name
                            LOGfile1.WriteLine(strLOGfile)
                            For Each rowValidation As DataRow In dtValidation.Rows
                                strLOGfile = ""
                                strLOGfile = rowValidation(0)
                                strLOGfile = strLOGfile & "," & rowValidation(1)
                                strLOGfile = strLOGfile & "," & rowValidation(2)
                                LOGfile1.WriteLine(strLOGfile)
                            Next
                            LOGfile1.Close()
                        End If
                    End If
                    ' Totals are refreshed after each purchase order file.
                    NoOfFilesProcessed += 1
                    lblNumberOfFilesProcessedQty.Text = NoOfFilesProcessed
                    lblNumberOfSuccessfulFilesQty.Text = NoOfFilesSuccessful
                    lblNumberOfFailedFilesQty.Text = NoOfFilesFailed

                Next
            End If
            'Start of Invoice Processing
            dirINVOICESinfoinfo = New IO.DirectoryInfo(TxtBoxImportPath.Text & "\" & TxtBoxInvoiceFolder.Text)
            ' Invoices are listed from TxtBoxInvoiceFolder and imported only when
            ' bRegisteredForINVPort is True.
            dirINVOICESinfoarray = dirINVOICESinfoinfo.GetFiles()
            If bRegisteredForINVPort = True Then
                For Each dirINVOICEfiles In dirINVOICESinfoarray
                    TxtFileToImport.Text = TxtBoxImportPath.Text & "\" & TxtBoxInvoiceFolder.Text & "\" & dirINVOICEfiles.Name
                    ChkBoxDirectDebit.Checked = False
                    ChkBoxNCALL.Checked = False
                    ChkBoxSupplier.Checked = False
                    ' ChKBoxInvoice is the type box ticked for this loop.
                    ChKBoxInvoice.Checked = True
                    ChkBoxCustomer.Checked = False
                    ChkBoxPurchaseOrder.Checked = False
                    ChkBoxSalesOrder.Checked = False
                    ChKBoxTransimport.Checked = False
                    ListBoxBatchResults.Items.Add("Processing invoice file " & TxtFileToImport.Text)
                    Call SubConnectToSage50("Invoice batch validate")
                    If bConnectedToSage = True Then
                        Call fvalidatefile()
                    Else
                        Dim sCSVFilename As String = ""
                        Dim sCSVTitles As String = ""
                        sCSVFilename = TxtBoxFailedPath.Text & "\Logon Failures\Connection to Sage failed " & Year(Date.Today) & Month(Date.Now) & Date.Now.Day & Date.Now.Hour & Date.Now.Minute & Date.Now.Second & ".CSV"
                        Dim CSVfile1 As New System.IO.StreamWriter((sCSVFilename))
                        sCSVTitles = "Unable to connect to Sage 50"
                        CSVfile1.WriteLine(sCSVTitles)
                        CSVfile1.WriteLine((oSDO.LastError.text))
                        CSVfile1.Close()
                        CSVfile1.Dispose()
                        CSVfile1 = Nothing
                    End If
                    Call SubDisconnectFromSage50()
                    If bvAlidatedok = True Then
                        Call SubConnectToSage50("Invoice Batch Import")
                        If bConnectedToSage = True Then
                            ' fImportInvoiceFile runs on the import connection, followed by the
                            ' same count, move and message steps as the other types.
                            Call fImportInvoiceFile()
                            NoOfFilesSuccessful += 1
                            strCopyFromPath = TxtFileToImport.Text
                            strCopyToPath = TxtBoxSuccessPath.Text & "\" & TxtBoxInvoiceFolder.Text & "\" & System.DateTime.Today.Day & System.DateTime.Today.Month & System.DateTime.Today.Year & Date.Now.Hour & Date.Now.Minute & Date.Now.Second & dirINVOICEfiles.Name
                            If System.IO.File.Exists(strCopyFromPath) Then
                                Try
                                    IO.File.Move(strCopyFromPath, strCopyToPath)
                                Catch ex As Exception
                                    Do While System.IO.File.Exists(strCopyToPath)
                                        strCopyToPath = TxtBoxSuccessPath.Text & "\" & TxtBoxInvoiceFolder.Text & "\" & System.DateTime.Today.Day & System.DateTime.Today.Month & System.DateTime.Today.Year & Date.Now.Hour & Date.Now.Minute & Date.Now.Second & dirINVOICEfiles.Name
                                    Loop
                                End Try

                            End If
                            ListBoxBatchResults.Items.Add("invoice file imported " & TxtFileToImport.Text)
                        End If
                        Call SubDisconnectFromSage50()
                    Else
                        NoOfFilesFailed += 1
                        strCopyFromPath = TxtFileToImport.Text
                        ' Failed invoices get the same prefix scheme in the failed invoice
                        ' subfolder.
                        strCopyToPath = TxtBoxFailedPath.Text & "\" & TxtBoxInvoiceFolder.Text & "\" & System.DateTime.Today.Day & System.DateTime.Today.Month & System.DateTime.Today.Year & Date.Now.Hour & Date.Now.Minute & Date.Now.Second & dirINVOICEfiles.Name
                        If System.IO.File.Exists(strCopyFromPath) Then
                            Try
                                IO.File.Move(strCopyFromPath, strCopyToPath)
                            Catch ex As Exception
                                Do While System.IO.File.Exists(strCopyToPath)
                                    strCopyToPath = TxtBoxFailedPath.Text & "\" & TxtBoxInvoiceFolder.Text & "\" & System.DateTime.Today.Day & System.DateTime.Today.Month & System.DateTime.Today.Year & Date.Now.Hour & Date.Now.Minute & Date.Now.Second & dirINVOICEfiles.Name
                                Loop
                            End Try
                            ListBoxBatchResults.Items.Add("invoice file failed validation " & TxtFileToImport.Text)
                            'Now export the validation  to a failed file
                            strLogFilePath = strCopyToPath & ".TXT"
                            ' Invoice log, named after the failed file with .TXT appended.
                            LOGfile1 = New System.IO.StreamWriter((strLogFilePath))
                            strLOGfile = "Error log for " & dirINVOICEfiles.Name
                            LOGfile1.WriteLine(strLOGfile)
                            For Each rowValidation As DataRow In dtValidation.Rows
                                strLOGfile = ""
                                strLOGfile = rowValidation(0)
                                strLOGfile = strLOGfile & "," & rowValidation(1)
                                strLOGfile = strLOGfile & "," & rowValidation(2)
                                LOGfile1.WriteLine(strLOGfile)
                            Next
                            LOGfile1.Close()
                        End If
                    End If
                    ' Totals are refreshed after each invoice file.
                    NoOfFilesProcessed += 1
                    lblNumberOfFilesProcessedQty.Text = NoOfFilesProcessed
                    lblNumberOfSuccessfulFilesQty.Text = NoOfFilesSuccessful
                    lblNumberOfFailedFilesQty.Text = NoOfFilesFailed

                Next
            End If
            '''direct debits
            dirDIRECTDEBITinfo = New IO.DirectoryInfo(TxtBoxImportPath.Text & "\" & TxtBoxDirectDebitFolder.Text)
            ' Direct debit files are listed from TxtBoxDirectDebitFolder and imported only when
            ' bRegisteredForDirectDebit is True.
            dirDIRECTDEBITinfoarray = dirDIRECTDEBITinfo.GetFiles()
            If bRegisteredForDirectDebit = True Then
                For Each dirDIRECTDEBITfiles In dirDIRECTDEBITinfoarray
                    TxtFileToImport.Text = TxtBoxImportPath.Text & "\" & TxtBoxDirectDebitFolder.Text & "\" & dirDIRECTDEBITfiles.Name
                    ' ChkBoxDirectDebit is the type box ticked for this loop.
                    ChkBoxDirectDebit.Checked = True
                    ChkBoxNCALL.Checked = False
                    ChkBoxSupplier.Checked = False
                    ChkBoxPurchaseOrder.Checked = False
                    ChkBoxCustomer.Checked = False
                    ChKBoxInvoice.Checked = False
                    ChkBoxSalesOrder.Checked = False
                    ChKBoxTransimport.Checked = False
                    ListBoxBatchResults.Items.Add("Processing directdebit file " & TxtFileToImport.Text)
                    Call SubConnectToSage50("Batch Direct Debit Validate")
                    If bConnectedToSage = True Then
                        Call fvalidatefile()
                    Else
                        Dim sCSVFilename As String = ""
                        Dim sCSVTitles As String = ""
                        sCSVFilename = TxtBoxFailedPath.Text & "\Logon Failures\Connection to Sage failed " & Year(Date.Today) & Month(Date.Now) & Date.Now.Day & Date.Now.Hour & Date.Now.Minute & Date.Now.Second & ".CSV"
                        Dim CSVfile1 As New System.IO.StreamWriter((sCSVFilename))
                        sCSVTitles = "Unable to connect to Sage 50"
                        CSVfile1.WriteLine(sCSVTitles)
                        CSVfile1.WriteLine((oSDO.LastError.text))
                        CSVfile1.Close()
                        CSVfile1.Dispose()
                        CSVfile1 = Nothing
                    End If
                    If bvAlidatedok = True Then
                        Call SubConnectToSage50("Batch Direct Debit Import")
                        If bConnectedToSage = True Then
                            ' fimportDirectDebitfile does the import; the count and move follow as
                            ' in the other loops.
                            Call fimportDirectDebitfile()
                            NoOfFilesSuccessful += 1
                            strCopyFromPath = TxtFileToImport.Text
                            ' For a file dd.csv the target is the success root, the direct debit
                            ' folder name, then the prefix and dd.csv, joined with backslashes.
                            strCopyToPath = TxtBoxSuccessPath.Text & "\" & TxtBoxDirectDebitFolder.Text & "\" & System.DateTime.Today.Day & System.DateTime.Today.Month & System.DateTime.Today.Year & Date.Now.Hour & Date.Now.Minute & Date.Now.Second & dirDIRECTDEBITfiles.Name
                            If System.IO.File.Exists(strCopyFromPath) Then
                                Try
                                    IO.File.Move(strCopyFromPath, strCopyToPath)
                                Catch ex As Exception
                                    Do While System.IO.File.Exists(strCopyToPath)
                                        strCopyToPath = TxtBoxSuccessPath.Text & "\" & TxtBoxDirectDebitFolder.Text & "\" & System.DateTime.Today.Day & System.DateTime.Today.Month & System.DateTime.Today.Year & Date.Now.Hour & Date.Now.Minute & Date.Now.Second & dirDIRECTDEBITfiles.Name
                                    Loop
                                End Try

                            End If
                            ListBoxBatchResults.Items.Add("directdebit file imported " & TxtFileToImport.Text)
                        End If
                    Else
                        NoOfFilesFailed += 1
                        strCopyFromPath = TxtFileToImport.Text
                        ' Failed direct debit files go to the failed direct debit subfolder under
                        ' the same prefix scheme.
                        strCopyToPath = TxtBoxFailedPath.Text & "\" & TxtBoxDirectDebitFolder.Text & "\" & System.DateTime.Today.Day & System.DateTime.Today.Month & System.DateTime.Today.Year & Date.Now.Hour & Date.Now.Minute & Date.Now.Second & dirDIRECTDEBITfiles.Name
                        If System.IO.File.Exists(strCopyFromPath) Then
                            Try
                                IO.File.Move(strCopyFromPath, strCopyToPath)

                            Catch ex As Exception
                                Do While System.IO.File.Exists(strCopyToPath)
                                    strCopyToPath = TxtBoxFailedPath.Text & "\" & TxtBoxDirectDebitFolder.Text & "\" & System.DateTime.Today.Day & System.DateTime.Today.Month & System.DateTime.Today.Year & Date.Now.Hour & Date.Now.Minute & Date.Now.Second & dirDIRECTDEBITfiles.Name
                                Loop
                            End Try
                            ListBoxBatchResults.Items.Add("directdebit file failed validation " & TxtFileToImport.Text)
                            'Now export the validation  to a failed file
                            strLogFilePath = strCopyToPath & ".TXT"
                            ' Direct debit log, named strCopyToPath plus .TXT.
                            LOGfile1 = New System.IO.StreamWriter((strLogFilePath))
                            strLOGfile = "Error log for " & dirDIRECTDEBITfiles.Name
                            LOGfile1.WriteLine(strLOGfile)
                            For Each rowValidation As DataRow In dtValidation.Rows
                                strLOGfile = ""
                                strLOGfile = rowValidation(0)
                                strLOGfile = strLOGfile & "," & rowValidation(1)
                                strLOGfile = strLOGfile & "," & rowValidation(2)
                                LOGfile1.WriteLine(strLOGfile)
                            Next
                            LOGfile1.Close()
                        End If
                    End If
                    ' Totals are refreshed after each direct debit file.
                    NoOfFilesProcessed += 1
                    lblNumberOfFilesProcessedQty.Text = NoOfFilesProcessed
                    lblNumberOfSuccessfulFilesQty.Text = NoOfFilesSuccessful
                    lblNumberOfFailedFilesQty.Text = NoOfFilesFailed

                Next
            End If
            '' start of NCALL PROCESSING
            dirNCALLinfo = New IO.DirectoryInfo(TxtBoxImportPath.Text & "\" & TxtBoxNCALLFolder.Text)
            ' NCALL files, the last type of the pass, are listed from TxtBoxNCALLFolder and
            ' imported only when bRegisteredForNCALL is True.
            dirNCALLinfoarray = dirNCALLinfo.GetFiles()
            If bRegisteredForNCALL = True Then
                For Each dirNCALLfiles In dirNCALLinfoarray
                    TxtFileToImport.Text = TxtBoxImportPath.Text & "\" & TxtBoxNCALLFolder.Text & "\" & dirNCALLfiles.Name
                    ' ChkBoxNCALL is the type box ticked for this loop.
                    ChkBoxNCALL.Checked = True
                    ChkBoxSupplier.Checked = False
                    ChkBoxSupplier.Checked = False
                    ChkBoxDirectDebit.Checked = False
                    ChkBoxCustomer.Checked = False
                    ChKBoxInvoice.Checked = False
                    ChkBoxSalesOrder.Checked = False
                    ChKBoxTransimport.Checked = False
                    ListBoxBatchResults.Items.Add("Processing NCALL file " & TxtFileToImport.Text)
                    Call SubConnectToSage50("Batch NCALL Validate")
                    If bConnectedToSage = True Then
                        Call fvalidatefile()
                    Else
                        Dim sCSVFilename As String = ""
                        Dim sCSVTitles As String = ""
                        sCSVFilename = TxtBoxFailedPath.Text & "\Logon Failures\Connection to Sage failed " & Year(Date.Today) & Month(Date.Now) & Date.Now.Day & Date.Now.Hour & Date.Now.Minute & Date.Now.Second & ".CSV"
                        Dim CSVfile1 As New System.IO.StreamWriter((sCSVFilename))
                        sCSVTitles = "Unable to connect to Sage 50"
                        CSVfile1.WriteLine(sCSVTitles)
                        CSVfile1.WriteLine((oSDO.LastError.text))
                        CSVfile1.Close()
                        CSVfile1.Dispose()
                        CSVfile1 = Nothing
                    End If
                    Call SubDisconnectFromSage50()
                    If bvAlidatedok = True Then
                        Call SubConnectToSage50("Batch NCALL Import")
                        If bConnectedToSage = True Then
                            ' fimportNCALLFile runs on the import connection opened just above.
                            Call fimportNCALLFile()
                            NoOfFilesSuccessful += 1
                            strCopyFromPath = TxtFileToImport.Text
                            strCopyToPath = TxtBoxSuccessPath.Text & "\" & TxtBoxNCALLFolder.Text & "\" & System.DateTime.Today.Day & System.DateTime.Today.Month & System.DateTime.Today.Year & Date.Now.Hour & Date.Now.Minute & Date.Now.Second & dirNCALLfiles.Name
                            If System.IO.File.Exists(strCopyFromPath) Then
                                Try
                                    IO.File.Move(strCopyFromPath, strCopyToPath)
                                Catch ex As Exception
                                    Do While System.IO.File.Exists(strCopyToPath)
                                        strCopyToPath = TxtBoxSuccessPath.Text & "\" & TxtBoxNCALLFolder.Text & "\" & System.DateTime.Today.Day & System.DateTime.Today.Month & System.DateTime.Today.Year & Date.Now.Hour & Date.Now.Minute & Date.Now.Second & dirNCALLfiles.Name
                                    Loop
                                End Try

                            End If
                            ListBoxBatchResults.Items.Add("NCALL file imported " & TxtFileToImport.Text)
                        End If
                    Else
                        NoOfFilesFailed += 1
                        strCopyFromPath = TxtFileToImport.Text
                        ' Failed NCALL files go to the failed NCALL subfolder under the same
                        ' prefix scheme.
                        strCopyToPath = TxtBoxFailedPath.Text & "\" & TxtBoxNCALLFolder.Text & "\" & System.DateTime.Today.Day & System.DateTime.Today.Month & System.DateTime.Today.Year & Date.Now.Hour & Date.Now.Minute & Date.Now.Second & dirNCALLfiles.Name
                        If System.IO.File.Exists(strCopyFromPath) Then
                            Try
                                IO.File.Move(strCopyFromPath, strCopyToPath)
                            Catch ex As Exception
                                Do While System.IO.File.Exists(strCopyToPath)
                                    strCopyToPath = TxtBoxFailedPath.Text & "\" & TxtBoxNCALLFolder.Text & "\" & System.DateTime.Today.Day & System.DateTime.Today.Month & System.DateTime.Today.Year & Date.Now.Hour & Date.Now.Minute & Date.Now.Second & dirNCALLfiles.Name
                                Loop
                            End Try
                            ListBoxBatchResults.Items.Add("NCALL file failed validation " & TxtFileToImport.Text)
                            'Now export the validation  to a failed file
                            strLogFilePath = strCopyToPath & ".TXT"
                            ' NCALL log, named after the failed file with .TXT appended.
                            LOGfile1 = New System.IO.StreamWriter((strLogFilePath))
                            strLOGfile = "Error log for " & dirNCALLfiles.Name
                            LOGfile1.WriteLine(strLOGfile)
                            For Each rowValidation As DataRow In dtValidation.Rows
                                strLOGfile = ""
                                strLOGfile = rowValidation(0)
                                strLOGfile = strLOGfile & "," & rowValidation(1)
                                strLOGfile = strLOGfile & "," & rowValidation(2)
                                LOGfile1.WriteLine(strLOGfile)
                            Next
                            LOGfile1.Close()
                        End If
                    End If
                    ' Totals are refreshed after each NCALL file; they carry into the next pass.
                    NoOfFilesProcessed += 1
                    lblNumberOfFilesProcessedQty.Text = NoOfFilesProcessed
                    lblNumberOfSuccessfulFilesQty.Text = NoOfFilesSuccessful
                    lblNumberOfFailedFilesQty.Text = NoOfFilesFailed

                Next
            End If
            'start of  maintenance here
            Application.DoEvents()
            ' End-of-pass line; the counters keep their totals for the next pass.
            ListBoxBatchResults.Items.Add("Batch Processing Ending " & Date.Today & ":" & TimeOfDay)
            ' Drops the references to the log writer, file listings, loop variables and folder
            ' objects before the closing steps.
            LOGfile1 = Nothing
            dirSupplierfiles = Nothing
            dirTRANSfiles = Nothing
            dirSALESORDERfiles = Nothing
            dirPURCHASEORDERfiles = Nothing
            dirINVOICEfiles = Nothing
            dirDIRECTDEBITfiles = Nothing
            dirNCALLfiles = Nothing
            dirSUPPLIERinfoArray = Nothing
            dirTRANSINFOarray = Nothing
            dirCUSTOMERinfoArray = Nothing
            dirSALESORDERinfoarray = Nothing
            dirPURCHASEORDERinfoarray = Nothing
            dirINVOICESinfoarray = Nothing
            dirDIRECTDEBITinfoarray = Nothing
            dirNCALLinfoarray = Nothing
            dirSUPPLIERinfo = Nothing
            dirTRANSINFOinfo = Nothing
            dirCUSTOMERinfo = Nothing
            dirSALESORDERinfo = Nothing
            dirPURCHASEORDERinfo = Nothing
            dirINVOICESinfoinfo = Nothing
            dirDIRECTDEBITinfo = Nothing
            dirNCALLinfo = Nothing
            ' Closes the structure and totals forms at the end of each pass.
            frmCustomerStructure.Close()
            FrmDirectDebitStructure.Close()
            FrmInvoiceStructure.Close()
            FrmPurchaseOrderStructure.Close()
            FrmSalesOrderStructure.Close()
            frmSupplierStructure.Close()
            frmTransactionStructure.Close()
            FrmTransTotals.Close()
            FrmDirectDebitStructure.Close()
            FrmDirectDebitTotals.Close()
            frmNCALLStructure.Close()
            frmBOMStructure.Close()
            frmStockStructure.Close()
            ' Final disconnect, so the pass ends with SubDisconnectFromSage50 called whatever
            ' branch the last file took.
            Call SubDisconnectFromSage50()
    End Sub
End Class
