' Holds helper code for the form: it protects and recovers the password kept in a settings line,
' strips commas from quoted CSV fields, builds the in-memory DataTables the import and validation
' steps fill, and handles the company grid, date checks, column counts and the timed batch
' restart. The methods share form-level fields: the dt and col table fields, the selected company
' name and data path, the file counters, CountDownTimer and bTimerRunning. Build_DataTables has to
' run before any code adds rows, because until then the table fields are Nothing. Wait starts a
' one-shot timer whose Tick handler replaces the timer and then calls fStartBatchUpload.
Option Explicit On
Option Strict Off

Imports System.Data
Imports System.Security.Cryptography

Partial Public Class FrmObteTra
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The Sage 50 password as line 4 of bfImports.cfg holds it: protected for this Windows user
    ''' (DPAPI) and written as Base64, so the file does not show it.
    ''' </summary>
    Private Function ProtectPassword(ByVal strPassword As String) As String
        ' DPAPI ties the result to the current Windows user account, so under another account the
        ' line cannot be unprotected, and UnprotectPassword then hands back the Base64 text
        ' unchanged.
        Return Convert.ToBase64String(ProtectedData.Protect(System.Text.Encoding.UTF8.GetBytes(strPassword), Nothing, DataProtectionScope.CurrentUser))
    End Function

    ''' <summary>
    ''' Reads back a password written by ProtectPassword. A line that does not unprotect, as one
    ''' saved in plain text before, is taken as the password itself.
    ''' </summary>
    Private Function UnprotectPassword(ByVal strLine As String) As String
        Try
            ' Plain text that is not Base64 fails in FromBase64String, and plain text that happens
            ' to be valid Base64 still fails in Unprotect, so both cases reach the Catch.
            Return System.Text.Encoding.UTF8.GetString(ProtectedData.Unprotect(Convert.FromBase64String(strLine), Nothing, DataProtectionScope.CurrentUser))
        Catch ex As Exception
            ' Every exception is swallowed here, so a line that cannot be read comes back exactly
            ' as it was given, and the caller cannot tell a recovered password from raw text.
            Return strLine
        End Try
    End Function

    ''' <summary>
    ''' Makes two passes over one CSV line. The first drops every comma inside a quoted field and
    ''' keeps the quotes. The second drops the quotes that sit at field edges. Trace: a,"1,234",b
    ''' becomes a,"1234",b after the first pass and a,1234,b after the second. An empty input
    ''' returns an empty string.
    ''' </summary>
    Private Function ParseCommasInQuotes(ByVal arg As String) As String
        'initalize variables'
        Dim lastquote As Boolean = False
        Dim inquotes As Boolean = False
        Dim parsedstring As String = ""
        Dim addcomma As Boolean = False
        Dim parsedstring2 As String = ""
        Dim parsedstring3 As String = ""

        'the parser'
        For Each c As Char In arg
            '-reset last quote if necessary-'
            If lastquote = True Then
                ' The reset happens on the character after a closing quote, so the closing quote
                ' is still appended, and a comma straight after it counts as outside the quotes
                ' and is kept.
                inquotes = False
                lastquote = False
            End If

            '-end quotes'
            If c.Equals(""""c) And Not lastquote And inquotes Then
                ' This test runs before the start-quote test, so a quote that closes a field
                ' cannot reopen it on the same character. A second quote right after it reopens
                ' the field on the next character, which keeps doubled quotes inside the field.
                lastquote = True
            End If

            '-actual parsing below'

            '-start quotes'
            If c.Equals(""""c) And Not inquotes Then
                ' Trace for "a""b": quote 1 opens, quote 3 closes, quote 4 reopens after the reset
                ' and quote 6 closes, so the whole field passes through the first pass unchanged.
                inquotes = True
            End If

            '-commas'
            If c.Equals(","c) And inquotes Then
            Else
                ' Only commas are filtered here. Quote characters are always copied so that the
                ' second pass can find the field edges.
                parsedstring = parsedstring & c
            End If

        Next
        ' The second pass works on 1-based positions with Mid, so position counter - 1 is only
        ' read when counter is at least 2.
        parsedstring2 = parsedstring
        parsedstring3 = ""
        Dim iCount As Integer = Len(parsedstring2)
        For counter = 1 To iCount
            If Mid(parsedstring2, counter, 1) = Chr(34) Then
                ' A quote at position 1 is always dropped, because it can only open the first
                ' field.
                If counter = 1 Then
                Else
                    ' On the last character, the quote is dropped unless a comma comes just
                    ' before it.
                    If counter + 1 > Len(parsedstring2) Then
                        ' The last character is a quote. It is kept only after a comma, so a line
                        ' ending in a,"  keeps that quote, while x" loses it.
                        If Mid(parsedstring2, counter - 1, 1) <> "," Then

                        Else
                            parsedstring3 = parsedstring3 & CStr(Mid(parsedstring2, counter, 1))
                        End If
                    Else
                        ' A quote that touches a comma on either side marks a field edge and is
                        ' dropped.
                        If Mid(parsedstring2, counter - 1, 1) = "," Or Mid(parsedstring2, counter + 1, 1) = "," Then

                        Else
                            ' Of two adjacent quotes the second is dropped and the first kept, so
                            ' "a""b" ends as a"b: quote 1 is at the start, quote 3 is kept, quote
                            ' 4 follows a quote and quote 6 is the last character.
                            If Mid(parsedstring2, counter - 1, 1) = Chr(34) Then
                            Else
                                parsedstring3 = parsedstring3 & CStr(Mid(parsedstring2, counter, 1))
                            End If
                        End If
                    End If
                End If

            Else
                ' Every character other than a quote is copied unchanged, commas included.
                parsedstring3 = parsedstring3 & CStr(Mid(parsedstring2, counter, 1))
            End If

        Next
        parsedstring = parsedstring3
        Return parsedstring

    End Function

    ''' <summary>
    ''' Creates each table as a new, empty DataTable and assigns it to its form field. Calling this
    ''' again throws away any rows already held. Every column is String except Selected in
    ''' dtCompanies, so code that fills these tables stores numbers and dates as text and converts
    ''' them where it needs them.
    ''' </summary>
    Private Sub Build_DataTables()


        '########################################## START BUILD Validation DATATABLE #####################################################
        dtValidation = New DataTable
        dtValidation.TableName = "Validation"
        ' dtValidation gets three text columns in this order: ErrorMessage, Row and Column, so a
        ' row number is stored as a string.
        colValidation = New DataColumn()
        colValidation.Caption = "Error Message"
        colValidation.ColumnName = "ErrorMessage"
        colValidation.DataType = System.Type.GetType("System.String")
        dtValidation.Columns.Add(colValidation)
        colValidation.Dispose()
        colValidation = Nothing

        colValidation = New DataColumn()
        colValidation.Caption = "Row"
        colValidation.ColumnName = "Row"
        colValidation.DataType = System.Type.GetType("System.String")
        dtValidation.Columns.Add(colValidation)
        colValidation.Dispose()
        colValidation = Nothing


        colValidation = New DataColumn()
        colValidation.Caption = "Column"
        colValidation.ColumnName = "Column"
        colValidation.DataType = System.Type.GetType("System.String")
        dtValidation.Columns.Add(colValidation)
        colValidation.Dispose()
        colValidation = Nothing



        '########################################## START BUILD nCall mapping data table TABLE #####################################################
        dtnCallMapping = New DataTable


        ' dtnCallMapping gets five text columns in this order: AutoCode, SageProductCode,
        ' Description, nCallType and nCallCodeOrDescription.
        colnCallMapping = New DataColumn()
        colnCallMapping.Caption = "AutoCode"
        colnCallMapping.ColumnName = "AutoCode"
        colnCallMapping.DataType = System.Type.GetType("System.String")
        dtnCallMapping.Columns.Add(colnCallMapping)
        colnCallMapping.Dispose()
        colnCallMapping = Nothing

        colnCallMapping = New DataColumn()
        colnCallMapping.Caption = "SageProductCode"
        colnCallMapping.ColumnName = "SageProductCode"
        colnCallMapping.DataType = System.Type.GetType("System.String")
        dtnCallMapping.Columns.Add(colnCallMapping)
        colnCallMapping.Dispose()
        colnCallMapping = Nothing

        colnCallMapping = New DataColumn()
        colnCallMapping.Caption = "Description"
        colnCallMapping.ColumnName = "Description"
        colnCallMapping.DataType = System.Type.GetType("System.String")
        dtnCallMapping.Columns.Add(colnCallMapping)
        colnCallMapping.Dispose()


        colnCallMapping = New DataColumn()
        colnCallMapping.Caption = "nCallType"
        colnCallMapping.ColumnName = "nCallType"
        colnCallMapping.DataType = System.Type.GetType("System.String")
        dtnCallMapping.Columns.Add(colnCallMapping)
        colnCallMapping.Dispose()


        colnCallMapping = New DataColumn()
        colnCallMapping.Caption = "nCallCodeOrDescription"
        colnCallMapping.ColumnName = "nCallCodeOrDescription"
        colnCallMapping.DataType = System.Type.GetType("System.String")
        dtnCallMapping.Columns.Add(colnCallMapping)
        colnCallMapping.Dispose()

        '########################################## START BUILD s SchemeSageMapping data table TABLE #####################################################
        dtSchemeSageMapping = New DataTable


        ' dtSchemeSageMapping gets four text columns in this order: AutoCode, Scheme,
        ' SchemeSageCode and CallsAnsweredCode.
        colSchemeSageMapping = New DataColumn()
        colSchemeSageMapping.Caption = "AutoCode"
        colSchemeSageMapping.ColumnName = "AutoCode"
        colSchemeSageMapping.DataType = System.Type.GetType("System.String")
        dtSchemeSageMapping.Columns.Add(colSchemeSageMapping)
        colSchemeSageMapping.Dispose()
        colSchemeSageMapping = Nothing

        colSchemeSageMapping = New DataColumn()
        colSchemeSageMapping.Caption = "Scheme"
        colSchemeSageMapping.ColumnName = "Scheme"
        colSchemeSageMapping.DataType = System.Type.GetType("System.String")
        dtSchemeSageMapping.Columns.Add(colSchemeSageMapping)
        colSchemeSageMapping.Dispose()
        colSchemeSageMapping = Nothing

        colSchemeSageMapping = New DataColumn()
        colSchemeSageMapping.Caption = "SchemeSageCode"
        colSchemeSageMapping.ColumnName = "SchemeSageCode"
        colSchemeSageMapping.DataType = System.Type.GetType("System.String")
        dtSchemeSageMapping.Columns.Add(colSchemeSageMapping)
        colSchemeSageMapping.Dispose()

        colSchemeSageMapping = New DataColumn()
        colSchemeSageMapping.Caption = "CallsAnsweredCode"
        colSchemeSageMapping.ColumnName = "CallsAnsweredCode"
        colSchemeSageMapping.DataType = System.Type.GetType("System.String")
        dtSchemeSageMapping.Columns.Add(colSchemeSageMapping)
        colSchemeSageMapping.Dispose()

        '########################################## START BUILD JalmeTorImport DATATABLE #####################################################
        dtJalmeTorImport = New DataTable()

        ' dtJalmeTorImport gets eighteen text columns, from AccountRef through RowNumber. Their
        ' order sets each column's index, so inserting a column here shifts every index after it.
        dtJalmeTorImport.TableName = "JalmeTorImport"
        colJalmeTorImport = New DataColumn()
        colJalmeTorImport.Caption = "AccountRef"
        colJalmeTorImport.ColumnName = "AccountRef"
        colJalmeTorImport.DataType = System.Type.GetType("System.String")
        dtJalmeTorImport.Columns.Add(colJalmeTorImport)
        colJalmeTorImport.Dispose()
        colJalmeTorImport = Nothing


        colJalmeTorImport = New DataColumn()
        colJalmeTorImport.Caption = "SchemeName"
        colJalmeTorImport.ColumnName = "SchemeName"
        colJalmeTorImport.DataType = System.Type.GetType("System.String")
        dtJalmeTorImport.Columns.Add(colJalmeTorImport)
        colJalmeTorImport.Dispose()
        colJalmeTorImport = Nothing


        colJalmeTorImport = New DataColumn()
        colJalmeTorImport.Caption = "StartDate"
        colJalmeTorImport.ColumnName = "StartDate"
        colJalmeTorImport.DataType = System.Type.GetType("System.String")
        dtJalmeTorImport.Columns.Add(colJalmeTorImport)
        colJalmeTorImport.Dispose()
        colJalmeTorImport = Nothing

        colJalmeTorImport = New DataColumn()
        colJalmeTorImport.Caption = "IncludedCalls"
        colJalmeTorImport.ColumnName = "IncludedCalls"
        colJalmeTorImport.DataType = System.Type.GetType("System.String")
        dtJalmeTorImport.Columns.Add(colJalmeTorImport)
        colJalmeTorImport.Dispose()
        colJalmeTorImport = Nothing


        colJalmeTorImport = New DataColumn()
        colJalmeTorImport.Caption = "UD1"
        colJalmeTorImport.ColumnName = "UD1"
        colJalmeTorImport.DataType = System.Type.GetType("System.String")
        dtJalmeTorImport.Columns.Add(colJalmeTorImport)
        colJalmeTorImport.Dispose()
        colJalmeTorImport = Nothing

        colJalmeTorImport = New DataColumn()
        colJalmeTorImport.Caption = "UD2"
        colJalmeTorImport.ColumnName = "UD2"
        colJalmeTorImport.DataType = System.Type.GetType("System.String")
        dtJalmeTorImport.Columns.Add(colJalmeTorImport)
        colJalmeTorImport.Dispose()
        colJalmeTorImport = Nothing


        colJalmeTorImport = New DataColumn()
        colJalmeTorImport.Caption = "UD3"
        colJalmeTorImport.ColumnName = "UD3"
        colJalmeTorImport.DataType = System.Type.GetType("System.String")
        dtJalmeTorImport.Columns.Add(colJalmeTorImport)
        colJalmeTorImport.Dispose()
        colJalmeTorImport = Nothing


        colJalmeTorImport = New DataColumn()
        colJalmeTorImport.Caption = "MonthlyFee"
        colJalmeTorImport.ColumnName = "MonthlyFee"
        colJalmeTorImport.DataType = System.Type.GetType("System.String")
        dtJalmeTorImport.Columns.Add(colJalmeTorImport)
        colJalmeTorImport.Dispose()
        colJalmeTorImport = Nothing


        colJalmeTorImport = New DataColumn()
        colJalmeTorImport.Caption = "CallsAnswered"
        colJalmeTorImport.ColumnName = "CallsAnswered"
        colJalmeTorImport.DataType = System.Type.GetType("System.String")
        dtJalmeTorImport.Columns.Add(colJalmeTorImport)
        colJalmeTorImport.Dispose()
        colJalmeTorImport = Nothing


        colJalmeTorImport = New DataColumn()
        colJalmeTorImport.Caption = "CallsAnsweredIncluded"
        colJalmeTorImport.ColumnName = "CallsAnsweredIncluded"
        colJalmeTorImport.DataType = System.Type.GetType("System.String")
        dtJalmeTorImport.Columns.Add(colJalmeTorImport)
        colJalmeTorImport.Dispose()
        colJalmeTorImport = Nothing

        colJalmeTorImport = New DataColumn()
        colJalmeTorImport.Caption = "CallsAnsweredCharged"
        colJalmeTorImport.ColumnName = "CallsAnsweredCharged"
        colJalmeTorImport.DataType = System.Type.GetType("System.String")
        dtJalmeTorImport.Columns.Add(colJalmeTorImport)
        colJalmeTorImport.Dispose()
        colJalmeTorImport = Nothing


        colJalmeTorImport = New DataColumn()
        colJalmeTorImport.Caption = "CallsAnsweredUnitCost"
        colJalmeTorImport.ColumnName = "CallsAnsweredUnitCost"
        colJalmeTorImport.DataType = System.Type.GetType("System.String")
        dtJalmeTorImport.Columns.Add(colJalmeTorImport)
        colJalmeTorImport.Dispose()
        colJalmeTorImport = Nothing

        colJalmeTorImport = New DataColumn()
        colJalmeTorImport.Caption = "CallsOutgoing"
        colJalmeTorImport.ColumnName = "CallsOutgoing"
        colJalmeTorImport.DataType = System.Type.GetType("System.String")
        dtJalmeTorImport.Columns.Add(colJalmeTorImport)
        colJalmeTorImport.Dispose()
        colJalmeTorImport = Nothing


        colJalmeTorImport = New DataColumn()
        colJalmeTorImport.Caption = "BillingExtrasList"
        colJalmeTorImport.ColumnName = "BillingExtrasList"
        colJalmeTorImport.DataType = System.Type.GetType("System.String")
        dtJalmeTorImport.Columns.Add(colJalmeTorImport)
        colJalmeTorImport.Dispose()
        colJalmeTorImport = Nothing


        colJalmeTorImport = New DataColumn()
        colJalmeTorImport.Caption = "BillingExtrasCost"
        colJalmeTorImport.ColumnName = "BillingExtrasCost"
        colJalmeTorImport.DataType = System.Type.GetType("System.String")
        dtJalmeTorImport.Columns.Add(colJalmeTorImport)
        colJalmeTorImport.Dispose()
        colJalmeTorImport = Nothing


        colJalmeTorImport = New DataColumn()
        colJalmeTorImport.Caption = "Callspaged"
        colJalmeTorImport.ColumnName = "Callspaged"
        colJalmeTorImport.DataType = System.Type.GetType("System.String")
        dtJalmeTorImport.Columns.Add(colJalmeTorImport)
        colJalmeTorImport.Dispose()
        colJalmeTorImport = Nothing

        colJalmeTorImport = New DataColumn()
        colJalmeTorImport.Caption = "Name"
        colJalmeTorImport.ColumnName = "Name"
        colJalmeTorImport.DataType = System.Type.GetType("System.String")
        dtJalmeTorImport.Columns.Add(colJalmeTorImport)
        colJalmeTorImport.Dispose()
        colJalmeTorImport = Nothing

        colJalmeTorImport = New DataColumn()
        colJalmeTorImport.Caption = "RowNumber"
        colJalmeTorImport.ColumnName = "RowNumber"
        colJalmeTorImport.DataType = System.Type.GetType("System.String")
        dtJalmeTorImport.Columns.Add(colJalmeTorImport)
        colJalmeTorImport.Dispose()
        colJalmeTorImport = Nothing
        '########################################## END BUILD JalmeTorImport DATATABLE #####################################################
        '########################################## START BUILD BelveliaUnallocatedReceipts DATATABLE #####################################################
        dtBelveliaUnallocatedReceipts = New DataTable()
        ' dtBelveliaUnallocatedReceipts gets seven columns. The first six match
        ' dtBelveliaOutstandingInvoices name for name and in order, and RecordNumber is the extra
        ' seventh.
        dtBelveliaUnallocatedReceipts.TableName = "BelveliaUnallocatedReceipts"
        colBelveliaUnallocatedReceipts = New DataColumn()
        colBelveliaUnallocatedReceipts.Caption = "AccountRef"
        colBelveliaUnallocatedReceipts.ColumnName = "AccountRef"
        colBelveliaUnallocatedReceipts.DataType = System.Type.GetType("System.String")
        dtBelveliaUnallocatedReceipts.Columns.Add(colBelveliaUnallocatedReceipts)
        colBelveliaUnallocatedReceipts.Dispose()
        colBelveliaUnallocatedReceipts = Nothing

        colBelveliaUnallocatedReceipts = New DataColumn()
        colBelveliaUnallocatedReceipts.Caption = "TransactionRef"
        colBelveliaUnallocatedReceipts.ColumnName = "TransactionRef"
        colBelveliaUnallocatedReceipts.DataType = System.Type.GetType("System.String")
        dtBelveliaUnallocatedReceipts.Columns.Add(colBelveliaUnallocatedReceipts)
        colBelveliaUnallocatedReceipts.Dispose()
        colBelveliaUnallocatedReceipts = Nothing

        colBelveliaUnallocatedReceipts = New DataColumn()
        colBelveliaUnallocatedReceipts.Caption = "TransactionDate"
        colBelveliaUnallocatedReceipts.ColumnName = "TransactionDate"
        colBelveliaUnallocatedReceipts.DataType = System.Type.GetType("System.String")
        dtBelveliaUnallocatedReceipts.Columns.Add(colBelveliaUnallocatedReceipts)
        colBelveliaUnallocatedReceipts.Dispose()
        colBelveliaUnallocatedReceipts = Nothing

        colBelveliaUnallocatedReceipts = New DataColumn()
        colBelveliaUnallocatedReceipts.Caption = "TransactionNo"
        colBelveliaUnallocatedReceipts.ColumnName = "TransactionNo"
        colBelveliaUnallocatedReceipts.DataType = System.Type.GetType("System.String")
        dtBelveliaUnallocatedReceipts.Columns.Add(colBelveliaUnallocatedReceipts)
        colBelveliaUnallocatedReceipts.Dispose()
        colBelveliaUnallocatedReceipts = Nothing

        colBelveliaUnallocatedReceipts = New DataColumn()
        colBelveliaUnallocatedReceipts.Caption = "OutstandingBalance"
        colBelveliaUnallocatedReceipts.ColumnName = "OutstandingBalance"
        colBelveliaUnallocatedReceipts.DataType = System.Type.GetType("System.String")
        dtBelveliaUnallocatedReceipts.Columns.Add(colBelveliaUnallocatedReceipts)
        colBelveliaUnallocatedReceipts.Dispose()
        colBelveliaUnallocatedReceipts = Nothing

        colBelveliaUnallocatedReceipts = New DataColumn()
        colBelveliaUnallocatedReceipts.Caption = "TransactionType"
        colBelveliaUnallocatedReceipts.ColumnName = "TransactionType"
        colBelveliaUnallocatedReceipts.DataType = System.Type.GetType("System.String")
        dtBelveliaUnallocatedReceipts.Columns.Add(colBelveliaUnallocatedReceipts)
        colBelveliaUnallocatedReceipts.Dispose()
        colBelveliaUnallocatedReceipts = Nothing


        colBelveliaUnallocatedReceipts = New DataColumn()
        colBelveliaUnallocatedReceipts.Caption = "RecordNumber"
        colBelveliaUnallocatedReceipts.ColumnName = "RecordNumber"
        colBelveliaUnallocatedReceipts.DataType = System.Type.GetType("System.String")
        dtBelveliaUnallocatedReceipts.Columns.Add(colBelveliaUnallocatedReceipts)
        colBelveliaUnallocatedReceipts.Dispose()
        colBelveliaUnallocatedReceipts = Nothing
        '########################################## END BUILD BelveliaUnallocatedReceipts DATATABLE #####################################################

        '########################################## START BUILD BelveliaOutstandingInvoices DATATABLE #####################################################
        dtBelveliaOutstandingInvoices = New DataTable()
        ' dtBelveliaOutstandingInvoices holds the same six columns, at the same positions, as the
        ' first six receipt columns.
        dtBelveliaOutstandingInvoices.TableName = "belveliaoutstandinginvoices"
        colBelveliaOutstandingInvoices = New DataColumn()
        colBelveliaOutstandingInvoices.Caption = "AccountRef"
        colBelveliaOutstandingInvoices.ColumnName = "AccountRef"
        colBelveliaOutstandingInvoices.DataType = System.Type.GetType("System.String")
        dtBelveliaOutstandingInvoices.Columns.Add(colBelveliaOutstandingInvoices)
        colBelveliaOutstandingInvoices.Dispose()
        colBelveliaOutstandingInvoices = Nothing

        colBelveliaOutstandingInvoices = New DataColumn()
        colBelveliaOutstandingInvoices.Caption = "TransactionRef"
        colBelveliaOutstandingInvoices.ColumnName = "TransactionRef"
        colBelveliaOutstandingInvoices.DataType = System.Type.GetType("System.String")
        dtBelveliaOutstandingInvoices.Columns.Add(colBelveliaOutstandingInvoices)
        colBelveliaOutstandingInvoices.Dispose()
        colBelveliaOutstandingInvoices = Nothing

        colBelveliaOutstandingInvoices = New DataColumn()
        colBelveliaOutstandingInvoices.Caption = "TransactionDate"
        colBelveliaOutstandingInvoices.ColumnName = "TransactionDate"
        colBelveliaOutstandingInvoices.DataType = System.Type.GetType("System.String")
        dtBelveliaOutstandingInvoices.Columns.Add(colBelveliaOutstandingInvoices)
        colBelveliaOutstandingInvoices.Dispose()
        colBelveliaOutstandingInvoices = Nothing

        colBelveliaOutstandingInvoices = New DataColumn()
        colBelveliaOutstandingInvoices.Caption = "TransactionNo"
        colBelveliaOutstandingInvoices.ColumnName = "TransactionNo"
        colBelveliaOutstandingInvoices.DataType = System.Type.GetType("System.String")
        dtBelveliaOutstandingInvoices.Columns.Add(colBelveliaOutstandingInvoices)
        colBelveliaOutstandingInvoices.Dispose()
        colBelveliaOutstandingInvoices = Nothing

        colBelveliaOutstandingInvoices = New DataColumn()
        colBelveliaOutstandingInvoices.Caption = "OutstandingBalance"
        colBelveliaOutstandingInvoices.ColumnName = "OutstandingBalance"
        colBelveliaOutstandingInvoices.DataType = System.Type.GetType("System.String")
        dtBelveliaOutstandingInvoices.Columns.Add(colBelveliaOutstandingInvoices)
        colBelveliaOutstandingInvoices.Dispose()
        colBelveliaOutstandingInvoices = Nothing

        colBelveliaOutstandingInvoices = New DataColumn()
        colBelveliaOutstandingInvoices.Caption = "TransactionType"
        colBelveliaOutstandingInvoices.ColumnName = "TransactionType"
        colBelveliaOutstandingInvoices.DataType = System.Type.GetType("System.String")
        dtBelveliaOutstandingInvoices.Columns.Add(colBelveliaOutstandingInvoices)
        colBelveliaOutstandingInvoices.Dispose()
        colBelveliaOutstandingInvoices = Nothing
        '########################################## END BUILD belveliainvoices DATATABLE #####################################################

        '########################################## START BUILD IMPORT DATATABLE #####################################################        
        dtImport = New DataTable()
        ' dtImport's column at index 3 is MessageType, which DataGridImport_RowsAdded reads by
        ' position. Lookups by name use ColumnName, so AddedOrUpdated works where the Caption
        ' Added/Updated does not.
        dtImport.TableName = "Import"
        colImport = New DataColumn()
        colImport.Caption = "Added/Updated"
        colImport.ColumnName = "AddedOrUpdated"
        colImport.DataType = System.Type.GetType("System.String")
        dtImport.Columns.Add(colImport)
        colImport.Dispose()
        colImport = Nothing

        colImport = New DataColumn()
        colImport.Caption = "Account Ref"
        colImport.ColumnName = "AccountRef"
        colImport.DataType = System.Type.GetType("System.String")
        dtImport.Columns.Add(colImport)
        colImport.Dispose()
        colImport = Nothing

        colImport = New DataColumn()
        colImport.Caption = "Supplier Name"
        colImport.ColumnName = "SupplierName"
        colImport.DataType = System.Type.GetType("System.String")
        dtImport.Columns.Add(colImport)
        colImport.Dispose()
        colImport = Nothing


        colImport = New DataColumn()
        colImport.Caption = "MessageType"
        colImport.ColumnName = "MessageType"
        colImport.DataType = System.Type.GetType("System.String")
        dtImport.Columns.Add(colImport)
        colImport.Dispose()
        colImport = Nothing

        '########################################## END BUILD IMPORT DATATABLE #####################################################

        '########################################## START BUILD Companies DATATABLE #####################################################
        dtCompanies = New DataTable

        ' Selected is the only Boolean column and the only one left writable. The click handler
        ' reads cells 0, 1 and 2 in the same order as these columns: Selected, Company Name, Data
        ' Path.
        colCompanies = New DataColumn()
        colCompanies.Caption = "Selected"
        colCompanies.ColumnName = "Selected"
        colCompanies.DataType = System.Type.GetType("System.Boolean")
        dtCompanies.Columns.Add(colCompanies)
        colCompanies.Dispose()
        colCompanies = Nothing
        colCompanies = New DataColumn()
        colCompanies.Caption = "Company Name"
        ' A ReadOnly DataColumn takes its value when the row is created, but changing it on a row
        ' already in the table throws ReadOnlyException.
        colCompanies.ReadOnly = True
        colCompanies.ColumnName = "Company Name"
        ' Assigning a name longer than 60 characters to this column throws ArgumentException, so
        ' the company name has to fit before the row is added.
        colCompanies.MaxLength = 60
        colCompanies.DataType = System.Type.GetType("System.String")
        dtCompanies.Columns.Add(colCompanies)
        colCompanies.Dispose()
        colCompanies = Nothing

        colCompanies = New DataColumn()
        colCompanies.Caption = "Data Path"
        colCompanies.ColumnName = "Data Path"
        colCompanies.ReadOnly = True
        colCompanies.DataType = System.Type.GetType("System.String")
        dtCompanies.Columns.Add(colCompanies)
        colCompanies.Dispose()
        colCompanies = Nothing

        '########################################## END BUILD Companies DATATABLE #####################################################


    End Sub


    ''' <summary>
    ''' Reacts only to clicks in column 0. When a row ends up checked, it records that row's
    ''' company, opens the data engine and workspaces, and unchecks every other row, which leaves at
    ''' most one company selected. Unchecking a row leaves the stored name and path as they were.
    ''' </summary>
    Private Sub DataGridCompanies_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridCompanies.CellContentClick
        Dim row As DataGridViewRow
        If e.ColumnIndex = 0 Then

            ' CellContentClick fires before the checkbox edit is committed, so without this commit
            ' the cell would still hold its old value when it is read below.
            DataGridCompanies.CommitEdit(DataGridViewDataErrorContexts.Commit)
            ' Under Option Strict Off this comparison is late-bound, and a cell still holding
            ' DBNull makes it throw rather than test False.
            If DataGridCompanies.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = True Then
                StrSage50SelectedCompanyName = DataGridCompanies.Rows(e.RowIndex).Cells(1).Value
                StrSelectedSageDataPath = DataGridCompanies.Rows(e.RowIndex).Cells(2).Value
                ' The order is kept: the version lookup runs first, then CreateEngine, and only
                ' after that is _oSdo read and given workspaces.
                GetSageVersion()
                CreateEngine()
                oSDO = _oSdo
                ' Two workspaces are added under the same AppName. One is kept in _oWs and the
                ' other in oWS, so each field refers to its own workspace.
                _oWs = _oSdo.Workspaces.Add(AppName)
                oWS = _oSdo.Workspaces.Add(AppName)
                ' The message only informs the user. The selection and the workspaces set up above
                ' stay in place.
                If _oSdo.IsRegistered = False Then
                    MessageBox.Show("Sage Data Objects are not registered.")
                End If
                For Each row In DataGridCompanies.Rows
                    If row.Index <> e.RowIndex Then



                        ' Each uncheck is committed at once, so the bound data matches the single
                        ' checked row once the loop ends.
                        row.Cells(0).Value = False
                        DataGridCompanies.CommitEdit(DataGridViewDataErrorContexts.Commit)


                    End If
                Next

            End If
        End If
    End Sub

    Private Sub DataGridImport_RowsAdded(sender As Object, e As DataGridViewRowsAddedEventArgs) Handles DataGridImport.RowsAdded
        ' Reads the bound DataRowView by position. Index 3 is dtImport's MessageType column, so
        ' this depends on that column order and fails if the grid is bound to a table with fewer
        ' columns.
        If DirectCast(DataGridImport.Rows(e.RowIndex).DataBoundItem, DataRowView)(3) = "ErrorMessage" Then
            DataGridImport.Rows(e.RowIndex).DefaultCellStyle.ForeColor = Color.Red
        End If
    End Sub


    ''' <summary>
    ''' Turns compact forms into slash dates before testing them. A length of 6 is read as DDMMYY in
    ''' this century, so 010224 becomes 01/02/2024. A length of 8 that is all digits is read as
    ''' DDMMCCYY, so 01022024 becomes 01/02/2024. Any other text is tested as given. Passing Nothing
    ''' throws at _Date.Length.
    ''' </summary>
    Private Function IsValidDate(ByVal _Date As String) As Boolean
        Dim ValidTestDate As String
        ValidTestDate = _Date
        Select Case _Date.Length
            Case 6
                ValidTestDate = _Date.Substring(0, 2) & "/" & _Date.Substring(2, 2) & "/" & "20" & _Date.Substring(4, 2) 'Good to go DDMMYY
            Case 8
                If IsNumeric(_Date) = True Then
                    ValidTestDate = _Date.Substring(0, 2) & "/" & _Date.Substring(2, 2) & "/" & _Date.Substring(4, 4) 'Good to go DDMMCCYY
                Else
                    ValidTestDate = _Date
                End If
        End Select
        ' IsDate follows the current culture, so whether 01/02/2024 means day first or month first
        ' is decided by the machine's settings, not by this code.
        Return IsDate(ValidTestDate)
    End Function
    ''' <summary>
    ''' Runs the same rewrite as IsValidDate, so a change to one must be made in both. It returns
    ''' the rewritten text, not a Date: 010224 comes back as 01/02/2024, and 01/02/24 comes back
    ''' unchanged.
    ''' </summary>
    Private Function ReturnValidDate(ByVal _Date As String) As String
        Dim ValidTestDate As String
        ValidTestDate = _Date
        Select Case _Date.Length
            Case 6
                ValidTestDate = _Date.Substring(0, 2) & "/" & _Date.Substring(2, 2) & "/" & "20" & _Date.Substring(4, 2) 'Good to go DDMMYY
            Case 8
                If IsNumeric(_Date) = True Then
                    ValidTestDate = _Date.Substring(0, 2) & "/" & _Date.Substring(2, 2) & "/" & _Date.Substring(4, 4) 'Good to go DDMMCCYY
                Else
                    ValidTestDate = _Date
                End If
        End Select
        If IsDate(ValidTestDate) = True Then
            Return ValidTestDate
        Else
            ' Callers get Nothing for an invalid date and must check for it before they use the
            ' result.
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Builds the expected CSV column count from a new frmTransactionStructure. It takes the
    ''' highest number in the transaction group's text boxes, then steps that total up by one for
    ''' each allocation box that exceeds it.
    ''' </summary>
    Private Function ReturnExpectedNumberOfColumnsTranStructure() As Integer
        Dim CurrentControl As Control
        Dim TotalNoOfColumns As Integer = 0
        ' This is a fresh instance, so the boxes hold whatever the form sets when it is
        ' constructed, not edits made in a window that is already open.
        Dim TransactionStructure As New frmTransactionStructure
        For Each CurrentControl In TransactionStructure.GrpTransactionDetails.Controls
            If TypeOf CurrentControl Is TextBox Then
                Try
                    ' Text that CInt cannot convert, such as an empty box, throws, and the Catch
                    ' skips that box without changing the total.
                    If CInt(CurrentControl.Text) > TotalNoOfColumns Then
                        TotalNoOfColumns = CInt(CurrentControl.Text)
                    End If
                Catch ex As Exception

                End Try

            End If
        Next CurrentControl

        For Each CurrentControl In TransactionStructure.GrpAllocationDetails.Controls

            If TypeOf CurrentControl Is TextBox Then
                Try
                    If CInt(CurrentControl.Text) > TotalNoOfColumns Then
                        ' Each qualifying allocation box adds one to the total instead of setting
                        ' the total to its own number, so the result depends on the boxes' order.
                        ' With a transaction maximum of 10, allocation boxes of 15 then 12 give 11
                        ' and then 12.
                        TotalNoOfColumns = TotalNoOfColumns + 1
                    End If
                Catch ex As Exception

                End Try
            End If
        Next CurrentControl
        Return TotalNoOfColumns
    End Function

    ''' <summary>
    ''' Reads only frmBelvelia's transaction group, so the result is the highest column number found
    ''' there, or 0 when no box converts.
    ''' </summary>
    Private Function ReturnExpectedNumberOfColumnsBelveliaStructure() As Integer
        Dim CurrentControl As Control
        Dim TotalNoOfColumns As Integer = 0
        ' This is a new frmBelvelia instance, so the values read are the form's values at
        ' construction.
        Dim TransactionStructure As New frmBelvelia
        For Each CurrentControl In TransactionStructure.GrpTransactionDetails.Controls
            If TypeOf CurrentControl Is TextBox Then
                Try
                    If CInt(CurrentControl.Text) > TotalNoOfColumns Then
                        TotalNoOfColumns = CInt(CurrentControl.Text)
                    End If
                Catch ex As Exception

                End Try
            End If
        Next
        Return TotalNoOfColumns
    End Function
    ''' <summary>
    ''' Sets all three counters to zero and writes them to their labels. Option Strict Off lets the
    ''' integers be assigned to Text, so each label shows 0.
    ''' </summary>
    Private Sub resetCountersButton_Click(sender As Object, e As EventArgs) Handles resetCountersButton.Click
        NoOfFilesProcessed = 0
        NoOfFilesFailed = 0
        NoOfFilesSuccessful = 0
        lblNumberOfFilesProcessedQty.Text = NoOfFilesProcessed
        lblNumberOfFailedFilesQty.Text = NoOfFilesFailed
        lblNumberOfSuccessfulFilesQty.Text = NoOfFilesSuccessful
    End Sub


    ''' <summary>
    ''' Returns at once without blocking. The delay is carried by the timer, and bTimerRunning stays
    ''' True until the Tick handler clears it. The interval is in milliseconds and must be at least
    ''' 1, or the Interval setter throws.
    ''' </summary>
    Private Sub Wait(ByVal interval As Integer)
        CountDownTimer.Interval = interval
        CountDownTimer.Enabled = True
        CountDownTimer.Start()
        bTimerRunning = True
        ' When timer ends (after interval), switch on CountDownTimer_Tick

    End Sub

    ''' <summary>
    ''' Makes the timer fire only once for each call to Wait. It stops and disposes the timer, puts
    ''' a new one in its place, clears the running flag and starts the batch upload.
    ''' </summary>
    Private Sub CountDownTimer_Tick(sender As Object, e As EventArgs) Handles CountDownTimer.Tick
        ' So this is essentially a routine to stop and restart the timer


        CountDownTimer.Stop()
        CountDownTimer.Enabled = False ' Turn off timer
        CountDownTimer.Dispose()
        CountDownTimer = Nothing
        ' Because this Handles clause needs CountDownTimer to be a WithEvents field, assigning the
        ' new Timer hooks its Tick to this handler again. The new timer starts disabled with the
        ' default 100 ms interval until Wait sets it.
        CountDownTimer = New Timer
        bTimerRunning = False

        ' bTimerRunning is cleared before this call, so fStartBatchUpload sees the timer as idle.
        Call fStartBatchUpload()

    End Sub

    ''' <summary>
    ''' Counts down by looping interval × 60 + 1 times, not by the clock, so how long it really
    ''' takes depends on processor speed. A negative interval skips the loop, though the label is
    ''' still shown and hidden.
    ''' </summary>
    Private Sub BatchWait(ByVal interval As Integer)

        Dim start_time As Decimal
        lblCountDown.Visible = True
        Dim tempInterval As Decimal
        start_time = interval * 60
        tempInterval = start_time

        Do While tempInterval >= 0
            ' The label shows the remaining count divided by 60000, truncated. With an interval of
            ' 1000 the count starts at 60000, so the label shows 1 on the first pass and 0 on
            ' every later one.
            lblCountDown.Text = "Seconds Remaining " & Math.Truncate(tempInterval / 60000)
            ' This empty loop of 2401 passes only spends time between updates.
            For iCountDown = 0 To 2400

            Next
            ' DoEvents repaints the label and processes pending input, so other event handlers on
            ' the form can run while this wait continues.
            Application.DoEvents()
            tempInterval = tempInterval - 1
        Loop
        tempInterval = 0
        lblCountDown.Visible = False
        Application.DoEvents()

    End Sub

    Private Sub MskTxtBoxLicenceID_MaskInputRejected(sender As Object, e As MaskInputRejectedEventArgs) Handles MskTxtBoxLicenceID.MaskInputRejected

    End Sub
End Class
