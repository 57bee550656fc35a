' Drives the wizard form's button actions: picking the Sage company and log folders, saving the
' batch, validation and import results to prefixed text logs, opening the structure dialogs,
' running a timed batch loop, and checking the selected import files. The batch loop runs inside
' the Start click and relies on DoEvents, so the later Stop click is handled while that loop is
' still on the stack and ends it through BatchStopPressed. fvalidatefile clears dtValidation,
' connects to Sage 50 and calls the validator for each ticked import type. It then treats any rows
' left in dtValidation as failure, shows totals forms or the export button to match, and
' disconnects.
Imports System.Data.SqlClient
Imports System.Data
Imports System.Math
Imports System.IO
Imports System.Net.Mail
Imports System.Threading
Imports TalteVioEncryptions


Partial Public Class FrmObteTra
    Inherits System.Windows.Forms.Form



#Region "Browse for Sage Company file Button Code"
    ''' <summary>
    ''' Opens at the usual Sage Accounts data folder; only an OK result changes the path box and
    ''' refreshes the company list, so Cancel leaves both as they were.
    ''' </summary>
    Private Sub BtnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBrowse.Click
        Dim browseFolder As New FolderBrowserDialog
        browseFolder.Description = "Select the Sage company file path"
        browseFolder.RootFolder = Environment.SpecialFolder.MyComputer
        browseFolder.SelectedPath = "C:\programdata\Sage\Accounts"
        Dim result As DialogResult = browseFolder.ShowDialog()
        If result = Windows.Forms.DialogResult.OK Then
            Me.TxtPathToCompanyFile.Text = browseFolder.SelectedPath
            ' fDisplayCompanies runs after the path box has been updated, so it sees the folder
            ' just chosen.
            fDisplayCompanies()
        End If

    End Sub

#End Region

#Region "Browse for log file location Button Code"
    ''' <summary>
    ''' Unlike the company browse, no starting folder is preset; Cancel leaves TxtLogFileLocation
    ''' unchanged.
    ''' </summary>
    Private Sub BtnLogFileBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnLogFileBrowse.Click

        Dim browseFolder As New FolderBrowserDialog
        browseFolder.Description = "Select the Log file folder "
        browseFolder.RootFolder = Environment.SpecialFolder.MyComputer
        Dim result As DialogResult = browseFolder.ShowDialog()
        If result = DialogResult.OK Then
            Me.TxtLogFileLocation.Text = browseFolder.SelectedPath
        End If

    End Sub

#End Region

#Region "Export batch import results  Button Code"
    ''' <summary>
    ''' Writes every line of ListBoxBatchResults to a file in the log folder named with a BILOG
    ''' prefix; the validation and import exports below use VILOG and IILOG, so the three kinds of
    ''' log share a folder without clashing.
    ''' </summary>
    Private Sub BtnExportBatchResults_Click(sender As Object, e As EventArgs) Handles BtnExportBatchResults.Click
        Dim strLogFileName As String
        Dim strLogDetail As String
        Dim objWriter As StreamWriter
        Dim strLogPath As String
        Dim strerror As String
        Dim strerrornum As String = ""
        strLogFileName = InputBox("Batch Import results - Enter a name for the log file", "")
        ' In VB an empty string compares equal to Nothing, so both Cancel and an empty OK leave
        ' silently; a name made only of spaces gets past this and is refused by the next check.
        If strLogFileName = Nothing Then Exit Sub
        If Trim(strLogFileName) = "" Then
            MsgBox("Must enter a name for the log file", MsgBoxStyle.OkOnly, "Save import log file")
            Exit Sub
        End If
        strLogPath = ""
        ' Both parts are trimmed and joined with a backslash, e.g. folder "C:\Logs " and name "
        ' run1" give "C:\Logs\BILOGrun1.TXT".
        strLogPath = Trim(TxtLogFileLocation.Text) & "\BILOG" & Trim(strLogFileName) & ".TXT"
        If FileExists(strLogPath) Then
            ' Answering No abandons the export; Yes falls through and the file is replaced.
            If MsgBox("A file with that name already exists - Overwrite file?", MsgBoxStyle.YesNo, "Save Log file") = vbNo Then
                Exit Sub
            End If
        End If
        Try
            ' This StreamWriter constructor truncates an existing file rather than appending,
            ' which is why overwriting is confirmed above.
            objWriter = New System.IO.StreamWriter(strLogPath)
            strLogDetail = ""
            Dim l As Long = 0
            For l = 0 To ListBoxBatchResults.Items.Count - 1
                strLogDetail = ""
                strLogDetail = ListBoxBatchResults.Items.Item(CInt(l)).ToString
                objWriter.WriteLine(strLogDetail)
            Next l
            ' Close flushes the buffered lines to disk; it is reached only after every item has
            ' been written.
            objWriter.Close()
        Catch ex As Exception
            ' Any failure opening or writing, such as a missing folder or denied access, is
            ' reported with the target path and nothing more is attempted.
            strerror = ex.Message
            MsgBox(strerror & " : Unable to save log file " & strLogPath, MsgBoxStyle.OkOnly, "Export to Log file")
            Exit Sub
        End Try
    End Sub

#End Region

#Region "Export Validation results  Button Code"
    ''' <summary>
    ''' Writes one line per row of DataGridValidation, built from its first three cells as message,
    ''' row and column, e.g. "Invalid date", 5, 3 becomes "Invalid date  Row 5 Column 3".
    ''' </summary>
    Private Sub BtnExportValidationResults_Click(sender As Object, e As EventArgs) Handles BtnExportValidationResults.Click
        Dim strLogFileName As String
        Dim strLogDetail As String
        Dim objWriter As StreamWriter
        Dim strLogPath As String
        Dim strerror As String
        Dim strerrornum As String = ""
        strLogFileName = InputBox("Validation Results - Enter a name for the log file", "")
        If strLogFileName = Nothing Then Exit Sub
        If Trim(strLogFileName) = "" Then
            MsgBox("Must enter a name for the log file", MsgBoxStyle.OkOnly, "Save import log file")
            Exit Sub
        End If
        strLogPath = ""
        strLogPath = Trim(TxtLogFileLocation.Text) & "\VILOG" & Trim(strLogFileName) & ".TXT"
        If FileExists(strLogPath) Then
            If MsgBox("A file with that name already exists - Overwrite file?", MsgBoxStyle.YesNo, "Save Log file") = vbNo Then
                Exit Sub
            End If
        End If
        Try
            objWriter = New System.IO.StreamWriter(strLogPath)
            strLogDetail = ""
            Dim l As Long = 0
            For l = 0 To DataGridValidation.RowCount - 1
                strLogDetail = ""
                ' The VB & operator turns an empty (Nothing) cell into an empty string, so blank
                ' cells leave gaps in the text rather than raising an error.
                strLogDetail = DataGridValidation.Rows.Item(CInt(l)).Cells(0).Value & "  Row " & DataGridValidation.Rows.Item(CInt(l)).Cells(1).Value & " Column " & DataGridValidation.Rows.Item(CInt(l)).Cells(2).Value
                objWriter.WriteLine(strLogDetail)
            Next l
            objWriter.Close()
        Catch ex As Exception
            strerror = ex.Message
            MsgBox(strerror & " : Unable to save log file " & strLogPath, MsgBoxStyle.OkOnly, "Export to Log file")
            Exit Sub
        End Try
    End Sub
#End Region

#Region "Export Import results  Button Code"
    ''' <summary>
    ''' Writes one line per row of DataGridImport, joining its first three cells with two spaces.
    ''' </summary>
    Private Sub BtnExportImportResults_Click(sender As Object, e As EventArgs) Handles BtnExportImportResults.Click
        Dim strLogFileName As String
        Dim strLogDetail As String
        Dim objWriter As StreamWriter
        Dim strLogPath As String
        Dim strerror As String
        Dim strerrornum As String = ""
        strLogFileName = InputBox("Import results - Enter a name for the log file", "")
        If strLogFileName = Nothing Then Exit Sub
        If Trim(strLogFileName) = "" Then
            MsgBox("Must enter a name for the log file", MsgBoxStyle.OkOnly, "Save import log file")
            Exit Sub
        End If
        strLogPath = ""
        strLogPath = Trim(TxtLogFileLocation.Text) & "\IILOG" & Trim(strLogFileName) & ".TXT"
        If FileExists(strLogPath) Then
            If MsgBox("A file with that name already exists - Overwrite file?", MsgBoxStyle.YesNo, "Save Log file") = vbNo Then
                Exit Sub
            End If
        End If
        Try
            objWriter = New System.IO.StreamWriter(strLogPath)
            strLogDetail = ""
            Dim l As Long = 0
            For l = 0 To DataGridImport.RowCount - 1
                strLogDetail = ""
                ' RTrim drops the trailing separator when the last cells are blank, e.g. "Inv
                ' 100", "OK", "" gives "Inv 100  OK".
                strLogDetail = RTrim(DataGridImport.Rows.Item(CInt(l)).Cells(0).Value & "  " & DataGridImport.Rows.Item(CInt(l)).Cells(1).Value & "  " & DataGridImport.Rows.Item(CInt(l)).Cells(2).Value)
                objWriter.WriteLine(strLogDetail)
            Next l
            objWriter.Close()
        Catch ex As Exception
            strerror = ex.Message
            MsgBox(strerror & " : Unable to save log file " & strLogPath, MsgBoxStyle.OkOnly, "Export to Log file")
            Exit Sub
        End Try
    End Sub
#End Region


#Region "Open Direct Debits Structure Form"
    Private Sub BtnDirectDebitStructure_Click(sender As Object, e As EventArgs) Handles BtnDirectDebitStructure.Click
        ' The structure form is shown modally and disposed afterwards, because a form closed from
        ' ShowDialog is hidden, not disposed.
        Dim directDebitStructureForm As New FrmDirectDebitStructure
        directDebitStructureForm.ShowDialog()
        directDebitStructureForm.Dispose()

    End Sub

#End Region


#Region "Open NCALL Structure Form"
    Private Sub BtnNCALLStructure_Click(sender As Object, e As EventArgs) Handles BtnNCALLStructure.Click
        ' Same modal show and dispose pattern as the direct debit structure form.
        Dim ncallStructureForm As New frmNCALLStructure
        ncallStructureForm.ShowDialog()
        ncallStructureForm.Dispose()

    End Sub

#End Region


    Private Sub BtnBatch_Click(sender As Object, e As EventArgs) Handles BtnBatch.Click
        ' The button text doubles as the running state; both spellings are accepted because the
        ' mnemonic ampersand may or may not be present.
        If BtnBatch.Text = "Start" Or BtnBatch.Text = "&Start" Then
            Dim folderFailed As DirectoryInfo = New DirectoryInfo(TxtBoxFailedPath.Text)
            Dim folderSuccess As DirectoryInfo = New DirectoryInfo(TxtBoxSuccessPath.Text)
            'Check we have valid direcetories
            Try
                ' CreateDirectory does nothing for a folder that already exists; if either call
                ' throws (bad path, no rights) both DirectoryInfo values are cleared, so the
                ' checks below report "Failed path does not exist".
                Directory.CreateDirectory(TxtBoxFailedPath.Text)
                Directory.CreateDirectory(TxtBoxSuccessPath.Text)
            Catch ex As Exception
                folderFailed = Nothing
                folderSuccess = Nothing
            End Try

            If folderFailed IsNot Nothing AndAlso folderFailed.Exists Then
                If folderSuccess IsNot Nothing AndAlso folderSuccess.Exists Then
                    ' The comparison ignores case, so "c:\out" and "C:\OUT" are refused as the
                    ' same folder, while forms differing by a trailing backslash are not.
                    If TxtBoxFailedPath.Text.ToString.ToUpper <> TxtBoxSuccessPath.Text.ToString.ToUpper Then
                        ' Switching the text to "&Stop" makes the next click take the stop branch.
                        BtnBatch.Text = "&Stop"
                        BtnBatch.Refresh()
                        ' BatchStopPressed must be False before the loop below starts, or the loop
                        ' would end after one pass.
                        BatchStopPressed = False
                        bBatchRunning = True
                        bBatchInProgress = True
                        folderFailed = Nothing
                        folderSuccess = Nothing


                        Try
                            ' Any error from disposing the old timer, including when none exists
                            ' yet, is swallowed so that a fresh timer is always created.
                            Me.CountDownTimer.Dispose()
                        Catch ex As Exception

                        End Try
                        Me.CountDownTimer = Nothing
                        ' Clearing bTimerRunning makes the first pass of the loop call Wait.
                        bTimerRunning = False
                        Me.CountDownTimer = New System.Windows.Forms.Timer
                        Me.ListBoxBatchResults.Items.Add("Batch Processing Counting down " & Date.Today & ":" & TimeOfDay)
                        System.Windows.Forms.Application.DoEvents()
                        Do
                            If IsNumeric(TxtBoxInterval.Text) Then
                                If bTimerRunning = False Then
                                    ' The interval box is read in minutes on every pass, e.g.
                                    ' "1.5" gives 1.5 × 1000 × 60 = 90000 ms; text that is not
                                    ' numeric skips Wait but the loop keeps polling.
                                    Wait(CInt(CDec(TxtBoxInterval.Text) * 1000 * 60))
                                End If
                            End If
                            ' A short sleep between DoEvents calls keeps the form responsive
                            ' while polling, whatever the interval box holds.
                            Thread.Sleep(150)
                            ' DoEvents is what lets the Stop click run while this loop is still
                            ' active inside the Start click.
                            System.Windows.Forms.Application.DoEvents()
                        Loop Until BatchStopPressed = True
                    Else
                        MessageBox.Show("Failed path cannot be the same as success path", "Cannot Start", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                Else
                    folderFailed = Nothing
                    folderSuccess = Nothing
                    MessageBox.Show("Success path does not exist", "Cannot Start", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            Else
                folderFailed = Nothing
                folderSuccess = Nothing
                MessageBox.Show("Failed path does not exist", "Cannot Start", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Else
            ' Stop branch: it restores the Start text and clears the running flags. Setting
            ' BatchStopPressed ends the polling loop of the earlier Start click once control
            ' returns to it.
            BtnBatch.Text = "&Start"
            BtnBatch.Refresh()
            bBatchRunning = False
            bBatchInProgress = False
            BatchStopPressed = True
            ' The countdown armed by Wait is stopped too, so no pass starts after Stop.
            Me.CountDownTimer.Stop()
            Me.ListBoxBatchResults.Items.Add("Batch Processing Stopped " & Date.Today & " " & TimeOfDay)
            System.Windows.Forms.Application.DoEvents()
        End If

    End Sub

    Private Sub ChkBoxDirectDebit_CheckedChanged(sender As Object, e As EventArgs) Handles ChkBoxDirectDebit.CheckedChanged
        ' Direct debit import is exclusive: ticking it unticks the other import types. The
        ' handlers shown here act only when their own box becomes ticked, so these unticks do not
        ' cascade through them.
        If ChkBoxDirectDebit.Checked = True Then
            Me.ChkBoxSupplier.Checked = False
            Me.ChKBoxInvoice.Checked = False
            Me.ChkBoxPurchaseOrder.Checked = False
            Me.ChkBoxCustomer.Checked = False
            Me.ChKBoxInvoice.Checked = False
            Me.ChkBoxSalesOrder.Checked = False
            Me.ChKBoxTransimport.Checked = False
            Me.ChkBoxNCALL.Checked = False
            Me.ChkBoxBelvelia.Checked = False
            Me.ChkBoxBOM.Checked = False
            Me.ChkBoxPriceList.Checked = False
            Me.ChkBoxPriceListLinkCustomers.Checked = False
            Me.ChkBoxStock.Checked = False
        End If
    End Sub

    Private Sub ChkBoxNCALL_CheckedChanged(sender As Object, e As EventArgs) Handles ChkBoxNCALL.CheckedChanged
        ' NCALL import is made exclusive in the same way, unticking the other import types listed
        ' here.
        If ChkBoxNCALL.Checked = True Then
            Me.ChkBoxSupplier.Checked = False
            Me.ChKBoxInvoice.Checked = False
            Me.ChkBoxPurchaseOrder.Checked = False
            Me.ChkBoxCustomer.Checked = False
            Me.ChKBoxInvoice.Checked = False
            Me.ChkBoxSalesOrder.Checked = False
            Me.ChkBoxDirectDebit.Checked = False
            Me.ChKBoxTransimport.Checked = False
            Me.ChkBoxBelvelia.Checked = False
            Me.ChkBoxBOM.Checked = False
            Me.ChkBoxPriceList.Checked = False
            Me.ChkBoxStock.Checked = False
        End If

    End Sub


    ''' <summary>
    ''' One handler serves the MouseEnter of every listed button, so a button added to the wizard
    ''' needs adding to this Handles list and to the MouseLeave list below to get the hover colours.
    ''' </summary>
    Private Sub BtnNext_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles BtnExportImportResults.MouseEnter, BtnSalesOrderStructure.MouseEnter, BtnPurchaseOrderStructure.MouseEnter, BtnInvoiceStructure.MouseEnter, BtnCustomerStructure.MouseEnter, BtnBatch.MouseEnter, BtnBrowse.MouseEnter, BtnBack.MouseEnter, BtnNext.MouseEnter, BttnBrowse.MouseEnter, BtnLogFileBrowse.MouseEnter, BtnExportToFile.MouseEnter, BtnTransStructure.MouseEnter, Btn_Browse_Success.MouseEnter, Btn_Browse_Failed.MouseEnter, BtnViewTotals.MouseEnter, BtnExportValidationResults.MouseEnter, BtnExportBatchResults.MouseEnter, Btn_Browse_Import.MouseEnter, BtnSupplierStructure.MouseEnter, BtnCheckSno.MouseEnter, BtnDirectDebitStructure.MouseEnter, BtnNCALLStructure.MouseEnter
        Dim btn As Button = DirectCast(sender, Button)
        btn.FlatAppearance.BorderColor = Color.Olive
        btn.BackColor = Color.FromArgb(191, 223, 216)
    End Sub

    Private Sub BtnNext_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles BtnExportImportResults.MouseLeave, BtnSalesOrderStructure.MouseLeave, BtnPurchaseOrderStructure.MouseLeave, BtnInvoiceStructure.MouseLeave, BtnCustomerStructure.MouseLeave, BtnBatch.MouseLeave, BtnBrowse.MouseLeave, BtnBack.MouseLeave, BtnNext.MouseLeave, BttnBrowse.MouseLeave, BtnLogFileBrowse.MouseLeave, BtnExportToFile.MouseLeave, BtnTransStructure.MouseLeave, Btn_Browse_Success.MouseLeave, Btn_Browse_Failed.MouseLeave, BtnViewTotals.MouseLeave, BtnExportValidationResults.MouseLeave, BtnExportBatchResults.MouseLeave, Btn_Browse_Import.MouseLeave, BtnSupplierStructure.MouseLeave, BtnCheckSno.MouseLeave, BtnDirectDebitStructure.MouseLeave, BtnNCALLStructure.MouseLeave
        ' Restores the resting border and background colours set by the MouseEnter handler.
        Dim btn As Button = DirectCast(sender, Button)
        btn.FlatAppearance.BorderColor = Color.Black
        btn.BackColor = Color.FromArgb(249, 249, 249)

    End Sub

    ''' <summary>
    ''' Owner-draws each tab: the selected tab gets a dark fill with white text, the others a white
    ''' fill with black text. The text rectangle sits 6 pixels below the tab top and is centred.
    ''' </summary>
    Private Sub TabCtlWizard_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles TabCtlWizard.DrawItem

        Dim g As Graphics = e.Graphics
        Dim t As TabPage = Me.TabCtlWizard.TabPages(e.Index)
        Dim br As Brush
        Dim sf As New StringFormat
        Dim r As New RectangleF(e.Bounds.X, e.Bounds.Y + 6, e.Bounds.Width, e.Bounds.Height - 2)
        sf.Alignment = StringAlignment.Center
        Dim s As String = t.Text

        If Me.TabCtlWizard.SelectedIndex = e.Index Then
            br = New SolidBrush(Color.FromArgb(77, 79, 83))
            g.FillRectangle(br, e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height)
            br = New SolidBrush(Color.White)

            g.DrawString(s, Me.TabCtlWizard.Font, br, r, sf)

        Else
            br = New SolidBrush(Color.White)

            ' The white fill reaches 20 pixels above the tab and 50 past its height so the default
            ' tab border around unselected tabs is covered.
            g.FillRectangle(br, e.Bounds.X, e.Bounds.Y - 20, e.Bounds.Width, e.Bounds.Height + 50)
            br = New SolidBrush(Color.Black)
            g.DrawString(s, Me.TabCtlWizard.Font, br, r, sf)
        End If
        Dim myBrush As New SolidBrush(Color.White)
        ' On every tab draw, the strip to the right of the last tab is also painted white, from
        ' that tab's right edge across to the control's right edge.
        Dim rect As Rectangle = TabCtlWizard.GetTabRect(TabCtlWizard.TabPages.Count - 1)
        Dim tabrect1 As Rectangle
        tabrect1 = New Rectangle
        With tabrect1
            .Location = New Point(rect.Right, 0)
            ' TabCtlWizard.Right is in the parent's coordinates, so the width is at least the
            ' remaining strip and any excess is clipped.
            .Size = New Size(TabCtlWizard.Right - .Left, rect.Height + 1)
        End With
        e.Graphics.FillRectangle(myBrush, tabrect1)
    End Sub
    Private Sub DataGridValidation_ColumnAdded(sender As Object, e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles DataGridValidation.ColumnAdded
        'When a column is added to the data grid
        'Set the colum header style
        e.Column.HeaderCell.Style = DataGridValidation.ColumnHeadersDefaultCellStyle
    End Sub

    ''' <summary>
    ''' Runs the validator for each ticked import type against an open Sage 50 connection, then
    ''' reports the outcome on the summary label, the buttons and the totals forms.
    ''' </summary>
    Private Sub fvalidatefile()


        ' Clearing first keeps errors from an earlier run from being counted again in the row
        ' checks below.
        dtValidation.Clear()
        SubConnectToSage50("fvalidatefile")
        If bConnectedToSage = True Then

            ' bvAlidatedok starts True and is cleared only when validation rows are found below.
            bvAlidatedok = True
            ' The result buttons are hidden up front and shown again only when the outcome calls
            ' for them.
            Me.BtnViewTotals.Visible = False
            Me.BtnExportValidationResults.Visible = False
            Me.BtnExportImportResults.Visible = False
            Me.LblSummary.Text = "Summary : Validating "

            If Me.ChKBoxTransimport.Checked = True Then
                fValidateTransactionFile()
            End If
            If Me.ChkBoxSupplier.Checked = True Then
                fvalidatesupplierfile()
            End If
            If Me.ChkBoxCustomer.Checked = True Then
                fValidateCustomerFile()
            End If
            If Me.ChkBoxStock.Checked = True Then
                fValidateStockFile()
            End If
            If Me.ChkBoxBOM.Checked = True Then
                fValidateBOMFile()
            End If
            If Me.ChkBoxSalesOrder.Checked = True Then
                fValidateSalesOrderFile()
            End If
            If Me.ChkBoxPurchaseOrder.Checked = True Then
                ' bZtech picks which purchase order validator runs; only one of the two is called.
                If bZtech = False Then
                    fValidatePurchaseOrderFile()
                Else
                    fValidatePurchaseOrderFileZ()
                End If
            End If
            If Me.ChKBoxInvoice.Checked = True Then
                fValidateInvoiceFile()
            End If

            If Me.ChkBoxDirectDebit.Checked = True Then
                fValidateDirectDebitFile()
            End If

            If Me.ChkBoxNCALL.Checked = True Then
                fvalidateNCALLFile()
            End If
            If Me.ChkBoxBelvelia.Checked = True Then
                fValidateBelvelia()
            End If
            If Me.ChkBoxPriceList.Checked = True Then
                fValidatePriceListFile()
            End If
            If Me.ChkBoxPriceListLinkCustomers.Checked = True Then
                fValidatePriceListLinkCustomersFile()
            End If
            ' Any row at all in dtValidation counts as failure, whichever validators added it.
            If dtValidation.Rows.Count > 0 Then
                bvAlidatedok = False
            End If
            If dtValidation.Rows.Count > 0 Then
                Me.LblSummary.Text = "Summary : Validation failed"
                ' The totals button is offered for transaction and direct debit files only when no
                ' batch is running, since no one is at the form during a batch.
                If Me.ChKBoxTransimport.Checked = True And bBatchRunning = False Then
                    Me.BtnViewTotals.Visible = True
                End If
                If Me.ChkBoxDirectDebit.Checked = True And bBatchRunning = False Then
                    Me.BtnViewTotals.Visible = True
                End If
                Me.BtnExportValidationResults.Visible = True
            Else
                Me.LblSummary.Text = "Summary : No Validation errors found"
                'Open the totals form
                If Me.ChKBoxTransimport.Checked = True Then
                    ' The totals form receives the net and VAT totals per transaction type, plus
                    ' the journal credit and debit totals, as the decTotal fields stand after
                    ' validation.
                    Dim v_FrmTransTotals As New FrmTransTotals
                    v_FrmTransTotals.bREgisteredforRB = bRegisteredForRB
                    v_FrmTransTotals.decPANET = decTotalNetPA
                    v_FrmTransTotals.decPPNET = decTotalNetPP
                    v_FrmTransTotals.decPINET = decTotalNetPI
                    v_FrmTransTotals.decPCNET = decTotalNetPC
                    v_FrmTransTotals.decPRNET = decTotalNetPR

                    v_FrmTransTotals.decSANET = decTotalNetSA
                    v_FrmTransTotals.decSPNET = decTotalNetSP
                    v_FrmTransTotals.decSINET = decTotalNetSI
                    v_FrmTransTotals.decSCNET = decTotalNetSC
                    v_FrmTransTotals.decSRNET = decTotalNetSR

                    v_FrmTransTotals.decBPNET = decTotalNetBP
                    v_FrmTransTotals.decBRNET = decTotalNetBR
                    v_FrmTransTotals.decCRNET = decTotalNetCR
                    v_FrmTransTotals.decCPNET = decTotalNetCP

                    v_FrmTransTotals.decVPNET = decTotalNetVP
                    v_FrmTransTotals.decVRNET = decTotalNetVR

                    v_FrmTransTotals.decPAVAT = decTotalVATPA
                    v_FrmTransTotals.decPPVAT = decTotalVATPP
                    v_FrmTransTotals.decPIVAT = decTotalVATPI
                    v_FrmTransTotals.decPCVAT = decTotalVATPC
                    v_FrmTransTotals.decPRVAT = decTotalVATPR

                    v_FrmTransTotals.decSAVAT = decTotalVATSA
                    v_FrmTransTotals.decSPVAT = decTotalVATSP
                    v_FrmTransTotals.decSIVAT = decTotalVATSI
                    v_FrmTransTotals.decSCVAT = decTotalVATSC
                    v_FrmTransTotals.decSRVAT = decTotalVATSR

                    v_FrmTransTotals.decBPVAT = decTotalVATBP
                    v_FrmTransTotals.decBRVAT = decTotalVATBR
                    v_FrmTransTotals.decCRVAT = decTotalVATCR
                    v_FrmTransTotals.decCPVAT = decTotalVATCP

                    v_FrmTransTotals.decVPVAT = decTotalVATVP
                    v_FrmTransTotals.decVRVAT = decTotalVATVR


                    v_FrmTransTotals.decJC = decJCTotal
                    v_FrmTransTotals.decJD = decJDTotal

                    v_FrmTransTotals.decBPNET = decTotalNetBP
                    v_FrmTransTotals.decBRNET = decTotalNetBR
                    v_FrmTransTotals.decCRNET = decTotalNetCR
                    v_FrmTransTotals.decCPNET = decTotalNetCP
                    v_FrmTransTotals.decVPNET = decTotalNetVP
                    v_FrmTransTotals.decVRNET = decTotalNetVR

                    ' During a batch the totals form is filled but never shown, so the batch loop
                    ' is not held by a modal dialog.
                    If bBatchRunning = False Then
                        v_FrmTransTotals.ShowDialog()
                        v_FrmTransTotals.Dispose()
                    End If
                End If

                If Me.ChkBoxDirectDebit.Checked = True Then
                    ' The direct debit totals form receives the allocated and unallocated totals
                    ' for each payment state; like the transaction totals, it is shown only
                    ' outside a batch.
                    Dim v_FrmDirectDebitTotals As New FrmDirectDebitTotals
                    v_FrmDirectDebitTotals.decPaidAllocated = decTotalPaidAllocated
                    v_FrmDirectDebitTotals.decPaidUnAllocated = decTotalPaidUnAllocated
                    v_FrmDirectDebitTotals.decUnPaidAllocated = decTotalUnPaidAllocated
                    v_FrmDirectDebitTotals.decUnPaidUnAllocated = decTotalUnPaidUnAllocated
                    v_FrmDirectDebitTotals.decRepresentedAllocated = decTotalRepresentedAllocated
                    v_FrmDirectDebitTotals.decRepresentedUnAllocated = decTotalRepresentedUnAllocated
                    v_FrmDirectDebitTotals.decRepresentedUnPaidAllocated = decTotalRepresentedUnPaidAllocated
                    v_FrmDirectDebitTotals.decRepresentedUnPaidUnAllocated = decTotalRepresentedUnPaidUnAllocated
                    v_FrmDirectDebitTotals.decIndemnityClaimedAllocated = decTotalIndemnityClaimedAllocated
                    v_FrmDirectDebitTotals.decIndemnityClaimedUnAllocated = decTotalIndemnityClaimedUnAllocated
                    If bBatchRunning = False Then
                        v_FrmDirectDebitTotals.ShowDialog()
                        v_FrmDirectDebitTotals.Dispose()
                    End If
                End If
            End If
        Else
            ' On a failed connection no validator runs and dtValidation stays empty; only the
            ' error is written.
            SubWriteError("Unable to connect to Sage 50 ", "", "")
        End If
        ' Disconnect runs on both paths, including when the connection failed.
        SubDisconnectFromSage50()

    End Sub

End Class
