Imports System.Data.SqlClient

Partial Public Class FrmObteTra
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Position n of strmodule enables one module when it is "A". Any other character, or a string
    ''' shorter than n, clears that flag. Position 8 is batch, which does not follow the declaration
    ''' order.
    ''' </summary>
    Sub SubSetupModuleActivation(ByVal strmodule)
        If Mid(strmodule, 1, 1) = "A" Then bRegisteredForCustomer = True Else bRegisteredForCustomer = False
        If Mid(strmodule, 2, 1) = "A" Then bRegisteredForSupplier = True Else bRegisteredForSupplier = False
        If Mid(strmodule, 3, 1) = "A" Then bRegisteredForTransimport = True Else bRegisteredForTransimport = False
        If Mid(strmodule, 4, 1) = "A" Then bRegisteredForINVPort = True Else bRegisteredForINVPort = False
        If Mid(strmodule, 5, 1) = "A" Then bRegisteredForSOPPort = True Else bRegisteredForSOPPort = False
        If Mid(strmodule, 6, 1) = "A" Then bRegisteredForPOPPort = True Else bRegisteredForPOPPort = False
        If Mid(strmodule, 7, 1) = "A" Then bRegisteredForRB = True Else bRegisteredForRB = False
        If Mid(strmodule, 8, 1) = "A" Then bRegisteredForBatch = True Else bRegisteredForBatch = False
        If Mid(strmodule, 9, 1) = "A" Then bRegisteredForDirectDebit = True Else bRegisteredForDirectDebit = False
        If Mid(strmodule, 10, 1) = "A" Then bRegisteredForNCALL = True Else bRegisteredForNCALL = False
    End Sub

    Sub SubWriteImport(ByVal strAddedUpdated, ByVal strAccountRef, ByVal strName)

        ' dtImport must be created with at least four columns before any write.
        rowImport = dtImport.NewRow
        rowImport(0) = strAddedUpdated
        rowImport(1) = strAccountRef
        rowImport(2) = strName

        ' Column 3 tags the row so that imports and the "ErrorMessage" rows from
        ' SubWriteImportError can share dtImport.
        rowImport(3) = "ImportMessage"
        dtImport.Rows.Add(rowImport)

    End Sub
    Sub SubWriteInvoiceImport(ByVal strSupplierCode, ByVal StrSupplierName, ByVal StrBankName, ByVal StrBankSortCode, ByVal STrBankAccountnumber, ByVal strNInumber, ByVal StrUTRNumber,
                              ByVal StrInvoiceRef, ByVal strInvoiceValue, ByVal StrInvoiceDate, ByVal StrPaymentValue, ByVal strCISTaxVAlue, ByVal strPurchaseDiscountAmount)

        rowImport = dtImport.NewRow
        rowImport(0) = strSupplierCode & "," & StrSupplierName
        rowImport(1) = StrBankName & "," & StrBankSortCode & "," & STrBankAccountnumber
        rowImport(2) = strNInumber & " ," & StrUTRNumber & "," & StrInvoiceRef & "," & StrInvoiceDate & "," & StrPaymentValue & "," & strCISTaxVAlue & "," & strPurchaseDiscountAmount
        rowImport(3) = "ImportMessage"
        dtImport.Rows.Add(rowImport)

    End Sub
    Sub SubWriteError(ByVal strError, Optional ByVal strRow = "", Optional ByVal strCol = "")

        ' dtValidation needs at least three columns: error, row and column.
        rowValidation = dtValidation.NewRow
        rowValidation(0) = strError
        rowValidation(1) = strRow
        rowValidation(2) = strCol
        dtValidation.Rows.Add(rowValidation)

    End Sub

    Sub SubWriteImportError(ByVal strError, ByVal strRow, ByVal strCol)


        rowImport = dtImport.NewRow
        rowImport(0) = strError
        rowImport(1) = strRow
        rowImport(2) = strCol
        rowImport(3) = "ErrorMessage"
        dtImport.Rows.Add(rowImport)

    End Sub


    ''' <summary>
    ''' A failure is reported only by adding a row to dtValidation, and no value is returned.
    ''' </summary>
    Function SubCheckUTR(ByVal StrUTR As String, ByVal strtherow As String, ByVal strtheCol As String)
        'UTR numbers are validated using a modulus 11 checksum performed using the 'MProd' algorithm
        '    (modulus 11 production).

        ' For each digit in the UTR number after the first (starting from the left) multiply the digit by the
        '    corresponding weight in varA. Add these results together to give the TOTAL.

        Dim intX As Object
        Dim varX As Object
        Dim varTotal As Object
        Dim varA(9) As String
        Dim vart(11) As String
        varA(0) = 6
        varA(1) = 7
        varA(2) = 8
        varA(3) = 9
        varA(4) = 10
        varA(5) = 5
        varA(6) = 4
        varA(7) = 3
        varA(8) = 2
        ' This table is indexed by the remainder 0 to 10, so all eleven entries are needed.
        vart(0) = 2
        vart(1) = 1
        vart(2) = 9
        vart(3) = 8
        vart(4) = 7
        vart(5) = 6
        vart(6) = 5
        vart(7) = 4
        vart(8) = 3
        vart(9) = 2
        vart(10) = 1
        varTotal = 0

        ' Only characters 2 to 10 are weighted, and anything after the tenth is ignored. A missing
        ' or non-digit character in that range makes the multiplication throw instead of failing
        ' the check. Example: 1123456789 gives 1*6+2*7+3*8+4*9+5*10+6*5+7*4+8*3+9*2 = 230,
        ' remainder 10, vart(10) = 1, which matches the first digit.
        For intX = 2 To 10
            varX = Mid(StrUTR, intX, 1)
            varX = varX * varA(intX - 2)
            varTotal = varTotal + varX
        Next
        ' The pseudo-code is as follows :


        'Divide TOTAL by 11 
        'Take WHOLE part of division
        'Multiply by 11 again
        'Subtract answer from original TOTAL
        'Take WHOLE part of answer
        'Look up the check digit for this remainder in vart; if it equals the first digit of the UTR then the check digit is OK


        varTotal = varTotal - (Int(varTotal / 11) * 11)

        If CInt(Mid(StrUTR, 1, 1)) = vart(varTotal) Then
        Else
            SubWriteError("UTR validation failed on " & StrUTR, strtherow, strtheCol)

        End If

    End Function

End Class
