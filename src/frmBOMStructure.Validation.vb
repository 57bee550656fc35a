' Checks the column-layout settings on the BOM structure form: a count of heading lines, the
' column of the main product code, and up to fifty pairs of BOM code and quantity columns. Every
' check reads the form's text boxes directly and returns at the first failure with a message
' naming the field. Column numbers from the product code and from every BOM field are tallied in
' one local array, and a final scan reports any column number given to two or more fields. An
' empty string back means every check passed, and a runtime error inside the method is returned as
' its description instead.
Imports System.Data.SqlClient

Partial Public Class frmBOMStructure
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The parameter is untyped and passed ByVal, so its incoming value is overwritten at once and
    ''' the caller's variable is never changed; the result travels only through the return value, an
    ''' Object holding a String. Callers compare it with the empty string: empty means the layout is
    ''' acceptable, and anything else is the text to show. Every exit point, the error handler
    ''' included, returns strerror.
    ''' </summary>
    Private Function fValidateBFFields(ByVal strerror)

        ' Tally of column numbers, indexed directly by the number typed into a field. An array
        ' declared with 200 holds slots 0 to 200, so any column from 0 to 200 can be indexed. The
        ' counts are kept as text such as "0", "1" and "2" because the array is String; VB's
        ' implicit conversions read them as numbers when they are incremented and compared.
        Dim sarray(200) As String

        ' From here on any runtime error, such as a column number outside the tally's bounds,
        ' jumps to ErrorHandler at the end instead of reaching the caller.
        On Error GoTo ErrorHandler

        Dim X As Integer

        ' Seeds slots 1 to 200 with zero, stored as the text "0", so the first increment of a slot
        ' yields 1. Slot 0 is left unseeded, and it also lies outside the range that the duplicate
        ' scan at the end reads.
        For X = 1 To 200
            sarray(X) = 0
        Next

        ' Starts from an empty message; if no check returns early, this empty value is what the
        ' final Return hands back, and callers read it as success.
        strerror = ""

        ' The heading-line count is checked first, so its message wins over any column problem. It
        ' is tested only for being present and numeric and is never entered in the tally, so it
        ' may share a number with a product or BOM column without being reported.
        If IsDBNull(Me.TxtNoOfHeadingLines.Text) = True Then
            strerror = "Must specify number of heading lines"
            Return strerror
        End If

        ' A blank count is rejected with the same wording that a non-numeric count gets.
        If Me.TxtNoOfHeadingLines.Text = "" Then
            strerror = "No of heading lines must be numeric"
            Return strerror
        End If

        ' No range or whole-number test follows, so values such as 2.5 or -1 pass here and this
        ' method accepts them.
        If IsNumeric(Me.TxtNoOfHeadingLines.Text) = False Then
            strerror = "No of heading lines must be numeric"
            Return strerror
        End If

        ' Apart from the main product code, which must be supplied, a blank field means that
        ' column is not used. It is skipped completely, so blank fields
        ' never count toward duplicates. Fields are examined in form order, and the first one that
        ' fails ends the run before any later field is looked at.
        If Me.TxtBFProductCode.Text = "" Then
            strerror = "Location of Product code must be supplied "
            Return strerror
        End If
        ' From here on each field follows one pattern: skip it if blank, reject it if not numeric,
        ' otherwise count its column. The numeric test must come before the counting line, because
        ' using non-numeric text as an index raises a conversion error that would reach
        ' ErrorHandler and return a system message instead of the field's own message. A field
        ' holding only spaces is not equal to the empty string, so it is treated as in use and
        ' fails the numeric test.
        If IsDBNull(Me.TxtBFProductCode.Text) = False And Me.TxtBFProductCode.Text <> "" Then
            If IsNumeric(Me.TxtBFProductCode.Text) = False Then
                strerror = "Product code must be numeric or blank "
                Return strerror
            End If

            If Me.TxtBFProductCode.Text = "" Then
                strerror = "Location of Product code must be supplied "
                Return strerror
            End If

            ' The text is converted to an Integer index, and the slot's text is read as a number,
            ' increased by one and written back as text. For example, a product code column of 5
            ' turns sarray(5) from "0" into "1"; text such as 5.0 lands on the same slot.
            sarray(Me.TxtBFProductCode.Text) = sarray(Me.TxtBFProductCode.Text) + 1

        End If
        ' BOM codes are counted in the same tally as the product code. With the product code at
        ' column 1 and the BOM 1 code also at 1, slot 1 reaches 2 and the final scan returns "1
        ' has been assigned to more than one field".
        If IsDBNull(Me.TxtBF1ProductCode.Text) = False And Me.TxtBF1ProductCode.Text <> "" Then
            If IsNumeric(Me.TxtBF1ProductCode.Text) = False Then
                strerror = "BOM 1 code must be numeric or blank "
                Return strerror
            End If

            sarray(Me.TxtBF1ProductCode.Text) = sarray(Me.TxtBF1ProductCode.Text) + 1

        End If
        ' Quantity fields are tallied in the same array as every code field, so the method treats
        ' a quantity's value purely as a column position. No quantity may sit in a column used by
        ' any code, and no two quantities may share a column.
        If IsDBNull(Me.TxtBF1Qty.Text) = False And Me.TxtBF1Qty.Text <> "" Then
            If IsNumeric(Me.TxtBF1Qty.Text) = False Then
                strerror = "BOM 1 quantity must be numeric or blank "
                Return strerror
            End If

            ' For example, a BOM 1 code at 2 and a BOM 1 quantity at 3 give slots 2 and 3 a count
            ' of 1 each, which passes; putting the quantity at 2 instead makes slot 2 reach 2.
            sarray(Me.TxtBF1Qty.Text) = sarray(Me.TxtBF1Qty.Text) + 1

        End If

        ' Fields are checked row by row, code before quantity, so when several fields are wrong
        ' only the earliest in this order is reported; a bad BOM 2 quantity is not mentioned while
        ' the BOM 2 code is also bad.
        If IsDBNull(Me.TxtBF2PRoductCode.Text) = False And Me.TxtBF2PRoductCode.Text <> "" Then
            If IsNumeric(Me.TxtBF2PRoductCode.Text) = False Then
                strerror = "BOM 2 code must be numeric or blank "
                Return strerror
            End If

            ' A numeric column above 200, such as 250, or below 0, such as -1, indexes outside
            ' sarray. The resulting error is caught by ErrorHandler, so the caller receives the
            ' runtime error's description rather than a message naming this field.
            sarray(Me.TxtBF2PRoductCode.Text) = sarray(Me.TxtBF2PRoductCode.Text) + 1

        End If

        If IsDBNull(Me.TxtBF2Qty.Text) = False And Me.TxtBF2Qty.Text <> "" Then
            If IsNumeric(Me.TxtBF2Qty.Text) = False Then
                strerror = "BOM 2 quantity must be numeric or blank "
                Return strerror
            End If

            ' Duplicates are not acted on while they are counted. The scan at the end looks for
            ' them only after all 101 counted fields (the product code plus fifty code and
            ' quantity pairs) have passed the format checks, so a non-numeric field late in the
            ' form is reported ahead of a duplicate found earlier.
            sarray(Me.TxtBF2Qty.Text) = sarray(Me.TxtBF2Qty.Text) + 1

        End If

        If IsDBNull(Me.TxtBF3ProductCode.Text) = False And Me.TxtBF3ProductCode.Text <> "" Then
            If IsNumeric(Me.TxtBF3ProductCode.Text) = False Then
                strerror = "BOM 3 code must be numeric or blank "
                Return strerror
            End If

            ' A row may be partly filled: a code column without a quantity column, or the reverse,
            ' is accepted, because each field is judged on its own and blank fields are not
            ' counted.
            sarray(Me.TxtBF3ProductCode.Text) = sarray(Me.TxtBF3ProductCode.Text) + 1

        End If
        If IsDBNull(Me.TxtBF3Qty.Text) = False And Me.TxtBF3Qty.Text <> "" Then
            If IsNumeric(Me.TxtBF3Qty.Text) = False Then
                strerror = "BOM 3 quantity must be numeric or blank "
                Return strerror
            End If

            sarray(Me.TxtBF3Qty.Text) = sarray(Me.TxtBF3Qty.Text) + 1

        End If

        If IsDBNull(Me.TXTBF4ProductCode.Text) = False And Me.TXTBF4ProductCode.Text <> "" Then
            If IsNumeric(Me.TXTBF4ProductCode.Text) = False Then
                strerror = "BOM 4 code must be numeric or blank "
                Return strerror
            End If

            ' Each block names its row in the message text, and the control, the message and the
            ' counting line must all refer to the same row, since nothing else in the method ties
            ' them together.
            sarray(Me.TXTBF4ProductCode.Text) = sarray(Me.TXTBF4ProductCode.Text) + 1

        End If
        If IsDBNull(Me.TXTBF4Qty.Text) = False And Me.TXTBF4Qty.Text <> "" Then
            If IsNumeric(Me.TXTBF4Qty.Text) = False Then
                strerror = "BOM 4 quantity must be numeric or blank "
                Return strerror
            End If

            sarray(Me.TXTBF4Qty.Text) = sarray(Me.TXTBF4Qty.Text) + 1

        End If
        If IsDBNull(Me.TXTBF5ProductCode.Text) = False And Me.TXTBF5ProductCode.Text <> "" Then
            If IsNumeric(Me.TXTBF5ProductCode.Text) = False Then
                strerror = "BOM 5 code must be numeric or blank "
                Return strerror
            End If

            ' Rows need not be used in sequence; BOM 5 may be filled while BOM 3 and BOM 4 are
            ' blank, since a blank row adds nothing to the tally and raises no message.
            sarray(Me.TXTBF5ProductCode.Text) = sarray(Me.TXTBF5ProductCode.Text) + 1
        End If

        If IsDBNull(Me.TXTBF5Qty.Text) = False And Me.TXTBF5Qty.Text <> "" Then
            If IsNumeric(Me.TXTBF5Qty.Text) = False Then
                strerror = "BOM 5 quantity must be numeric or blank "
                Return strerror
            End If

            sarray(Me.TXTBF5Qty.Text) = sarray(Me.TXTBF5Qty.Text) + 1

        End If

        If IsDBNull(Me.TXTBF6ProductCode.Text) = False And Me.TXTBF6ProductCode.Text <> "" Then
            If IsNumeric(Me.TXTBF6ProductCode.Text) = False Then
                strerror = "BOM 6 code must be numeric or blank "
                Return strerror
            End If

            ' The tally records only how many fields use a column, not which fields they are, so a
            ' duplicate message names the column number but not the fields that share it.
            sarray(Me.TXTBF6ProductCode.Text) = sarray(Me.TXTBF6ProductCode.Text) + 1

        End If
        If IsDBNull(Me.TXTBF6Qty.Text) = False And Me.TXTBF6Qty.Text <> "" Then
            If IsNumeric(Me.TXTBF6Qty.Text) = False Then
                strerror = "BOM 6 quantity must be numeric or blank "
                Return strerror
            End If

            sarray(Me.TXTBF6Qty.Text) = sarray(Me.TXTBF6Qty.Text) + 1

        End If
        If IsDBNull(Me.TXTBF7ProductCode.Text) = False And Me.TXTBF7ProductCode.Text <> "" Then
            If IsNumeric(Me.TXTBF7ProductCode.Text) = False Then
                strerror = "BOM 7 code must be numeric or blank "
                Return strerror
            End If

            sarray(Me.TXTBF7ProductCode.Text) = sarray(Me.TXTBF7ProductCode.Text) + 1

        End If
        If IsDBNull(Me.TXTBF7Qty.Text) = False And Me.TXTBF7Qty.Text <> "" Then
            If IsNumeric(Me.TXTBF7Qty.Text) = False Then
                strerror = "BOM 7 quantity must be numeric or blank "
                Return strerror
            End If

            ' Counts can rise past 2 when three or more fields share a column; for example, three
            ' fields at column 9 leave sarray(9) holding "3", and the scan still produces one
            ' message for column 9.
            sarray(Me.TXTBF7Qty.Text) = sarray(Me.TXTBF7Qty.Text) + 1

        End If


        If IsDBNull(Me.TXTBF8ProductCode.Text) = False And Me.TXTBF8ProductCode.Text <> "" Then
            If IsNumeric(Me.TXTBF8ProductCode.Text) = False Then
                strerror = "BOM 8 code must be numeric or blank "
                Return strerror
            End If

            sarray(Me.TXTBF8ProductCode.Text) = sarray(Me.TXTBF8ProductCode.Text) + 1

        End If
        If IsDBNull(Me.TXTBF8Qty.Text) = False And Me.TXTBF8Qty.Text <> "" Then
            If IsNumeric(Me.TXTBF8Qty.Text) = False Then
                strerror = "BOM 8 quantity must be numeric or blank "
                Return strerror
            End If

            sarray(Me.TXTBF8Qty.Text) = sarray(Me.TXTBF8Qty.Text) + 1

        End If
        If IsDBNull(Me.TXTBF9ProductCode.Text) = False And Me.TXTBF9ProductCode.Text <> "" Then
            If IsNumeric(Me.TXTBF9ProductCode.Text) = False Then
                strerror = "BOM 9 code must be numeric or blank "
                Return strerror
            End If

            ' As with the other fields, a fraction passes IsNumeric and is then turned into a
            ' whole index by the Integer conversion, so the tally works on whole column numbers
            ' only.
            sarray(Me.TXTBF9ProductCode.Text) = sarray(Me.TXTBF9ProductCode.Text) + 1

        End If

        If IsDBNull(Me.TXTBF9Qty.Text) = False And Me.TXTBF9Qty.Text <> "" Then
            If IsNumeric(Me.TXTBF9Qty.Text) = False Then
                strerror = "BOM 9 quantity must be numeric or blank "
                Return strerror
            End If

            sarray(Me.TXTBF9Qty.Text) = sarray(Me.TXTBF9Qty.Text) + 1

        End If

        If IsDBNull(Me.TXTBF10ProductCode.Text) = False And Me.TXTBF10ProductCode.Text <> "" Then
            If IsNumeric(Me.TXTBF10ProductCode.Text) = False Then
                strerror = "BOM 10 code must be numeric or blank "
                Return strerror
            End If

            sarray(Me.TXTBF10ProductCode.Text) = sarray(Me.TXTBF10ProductCode.Text) + 1

        End If
        If IsDBNull(Me.TXTBF10Qty.Text) = False And Me.TXTBF10Qty.Text <> "" Then
            If IsNumeric(Me.TXTBF10Qty.Text) = False Then
                strerror = "BOM 10 quantity must be numeric or blank "
                Return strerror
            End If

            sarray(Me.TXTBF10Qty.Text) = sarray(Me.TXTBF10Qty.Text) + 1

        End If

        If IsDBNull(Me.TXTBF11ProductCode.Text) = False And Me.TXTBF11ProductCode.Text <> "" Then
            If IsNumeric(Me.TXTBF11ProductCode.Text) = False Then
                strerror = "BOM 11 code must be numeric or blank "
                Return strerror
            End If

            ' The empty-string guard on each block keeps blank text away from the counting line,
            ' where an empty string could not be converted to an index and would end in
            ' ErrorHandler.
            sarray(Me.TXTBF11ProductCode.Text) = sarray(Me.TXTBF11ProductCode.Text) + 1

        End If
        If IsDBNull(Me.TXTBF11Qty.Text) = False And Me.TXTBF11Qty.Text <> "" Then
            If IsNumeric(Me.TXTBF11Qty.Text) = False Then
                strerror = "BOM 11 quantity must be numeric or blank "
                Return strerror
            End If

            sarray(Me.TXTBF11Qty.Text) = sarray(Me.TXTBF11Qty.Text) + 1

        End If
        If IsDBNull(Me.TXTBF12ProductCode.Text) = False And Me.TXTBF12ProductCode.Text <> "" Then
            If IsNumeric(Me.TXTBF12ProductCode.Text) = False Then
                strerror = "BOM 12 code must be numeric or blank "
                Return strerror
            End If

            sarray(Me.TXTBF12ProductCode.Text) = sarray(Me.TXTBF12ProductCode.Text) + 1

        End If

        If IsDBNull(Me.TXTBF12Qty.Text) = False And Me.TXTBF12Qty.Text <> "" Then
            If IsNumeric(Me.TXTBF12Qty.Text) = False Then
                strerror = "BOM 12 quantity must be numeric or blank "
                Return strerror
            End If

            sarray(Me.TXTBF12Qty.Text) = sarray(Me.TXTBF12Qty.Text) + 1

        End If

        If IsDBNull(Me.TXTBF13ProductCode.Text) = False And Me.TXTBF13ProductCode.Text <> "" Then
            If IsNumeric(Me.TXTBF13ProductCode.Text) = False Then
                strerror = "BOM 13 code must be numeric or blank "
                Return strerror
            End If

            ' Code and quantity columns from different rows collide as well; a BOM 12 quantity at
            ' 40 and a BOM 13 code at 40 give slot 40 a count of 2.
            sarray(Me.TXTBF13ProductCode.Text) = sarray(Me.TXTBF13ProductCode.Text) + 1

        End If
        If IsDBNull(Me.TXTBF13Qty.Text) = False And Me.TXTBF13Qty.Text <> "" Then
            If IsNumeric(Me.TXTBF13Qty.Text) = False Then
                strerror = "BOM 13 quantity must be numeric or blank "
                Return strerror
            End If

            sarray(Me.TXTBF13Qty.Text) = sarray(Me.TXTBF13Qty.Text) + 1

        End If
        If IsDBNull(Me.TXTBF14ProductCode.Text) = False And Me.TXTBF14ProductCode.Text <> "" Then
            If IsNumeric(Me.TXTBF14ProductCode.Text) = False Then
                strerror = "BOM 14 code must be numeric or blank "
                Return strerror
            End If

            sarray(Me.TXTBF14ProductCode.Text) = sarray(Me.TXTBF14ProductCode.Text) + 1

        End If

        If IsDBNull(Me.TXTBF14Qty.Text) = False And Me.TXTBF14Qty.Text <> "" Then
            If IsNumeric(Me.TXTBF14Qty.Text) = False Then
                strerror = "BOM 14 quantity must be numeric or blank "
                Return strerror
            End If

            sarray(Me.TXTBF14Qty.Text) = sarray(Me.TXTBF14Qty.Text) + 1

        End If

        If IsDBNull(Me.TXTBF15ProductCode.Text) = False And Me.TXTBF15ProductCode.Text <> "" Then
            If IsNumeric(Me.TXTBF15ProductCode.Text) = False Then
                strerror = "BOM 15 code must be numeric or blank "
                Return strerror
            End If

            ' The size of the tally bounds the column numbers, not the number of fields: 101
            ' fields are counted, but any column from 1 to 200 may be named, so the layout does
            ' not have to be compact.
            sarray(Me.TXTBF15ProductCode.Text) = sarray(Me.TXTBF15ProductCode.Text) + 1

        End If
        If IsDBNull(Me.TXTBF15Qty.Text) = False And Me.TXTBF15Qty.Text <> "" Then
            If IsNumeric(Me.TXTBF15Qty.Text) = False Then
                strerror = "BOM 15 quantity must be numeric or blank "
                Return strerror
            End If

            sarray(Me.TXTBF15Qty.Text) = sarray(Me.TXTBF15Qty.Text) + 1

        End If
        If IsDBNull(Me.TXTBF16ProductCode.Text) = False And Me.TXTBF16ProductCode.Text <> "" Then
            If IsNumeric(Me.TXTBF16ProductCode.Text) = False Then
                strerror = "BOM 16 code must be numeric or blank "
                Return strerror
            End If

            sarray(Me.TXTBF16ProductCode.Text) = sarray(Me.TXTBF16ProductCode.Text) + 1

        End If

        If IsDBNull(Me.TXTBF16Qty.Text) = False And Me.TXTBF16Qty.Text <> "" Then
            If IsNumeric(Me.TXTBF16Qty.Text) = False Then
                strerror = "BOM 16 quantity must be numeric or blank "
                Return strerror
            End If

            sarray(Me.TXTBF16Qty.Text) = sarray(Me.TXTBF16Qty.Text) + 1

        End If

        If IsDBNull(Me.TXTBF17ProductCode.Text) = False And Me.TXTBF17ProductCode.Text <> "" Then
            If IsNumeric(Me.TXTBF17ProductCode.Text) = False Then
                strerror = "BOM 17 code must be numeric or blank "
                Return strerror
            End If

            sarray(Me.TXTBF17ProductCode.Text) = sarray(Me.TXTBF17ProductCode.Text) + 1

        End If
        If IsDBNull(Me.TXTBF17Qty.Text) = False And Me.TXTBF17Qty.Text <> "" Then
            If IsNumeric(Me.TXTBF17Qty.Text) = False Then
                strerror = "BOM 17 quantity must be numeric or blank "
                Return strerror
            End If

            sarray(Me.TXTBF17Qty.Text) = sarray(Me.TXTBF17Qty.Text) + 1

        End If

        If IsDBNull(Me.TXTBF18ProductCode.Text) = False And Me.TXTBF18ProductCode.Text <> "" Then
            If IsNumeric(Me.TXTBF18ProductCode.Text) = False Then
                strerror = "BOM 18 code must be numeric or blank "
                Return strerror
            End If

            sarray(Me.TXTBF18ProductCode.Text) = sarray(Me.TXTBF18ProductCode.Text) + 1
        End If
        If IsDBNull(Me.TXTBF18Qty.Text) = False And Me.TXTBF18Qty.Text <> "" Then
            If IsNumeric(Me.TXTBF18Qty.Text) = False Then
                strerror = "BOM 18 quantity must be numeric or blank "
                Return strerror
            End If

            sarray(Me.TXTBF18Qty.Text) = sarray(Me.TXTBF18Qty.Text) + 1

        End If
        If IsDBNull(Me.TXTBF19ProductCode.Text) = False And Me.TXTBF19ProductCode.Text <> "" Then
            If IsNumeric(Me.TXTBF19ProductCode.Text) = False Then
                strerror = "BOM 19 code must be numeric or blank "
                Return strerror
            End If

            sarray(Me.TXTBF19ProductCode.Text) = sarray(Me.TXTBF19ProductCode.Text) + 1

        End If
        If IsDBNull(Me.TXTBF19Qty.Text) = False And Me.TXTBF19Qty.Text <> "" Then
            If IsNumeric(Me.TXTBF19Qty.Text) = False Then
                strerror = "BOM 19 quantity must be numeric or blank "
                Return strerror
            End If

            sarray(Me.TXTBF19Qty.Text) = sarray(Me.TXTBF19Qty.Text) + 1

        End If
        If IsDBNull(Me.TXTBF20ProductCode.Text) = False And Me.TXTBF20ProductCode.Text <> "" Then
            If IsNumeric(Me.TXTBF20ProductCode.Text) = False Then
                strerror = "BOM 20 code must be numeric or blank "
                Return strerror
            End If

            sarray(Me.TXTBF20ProductCode.Text) = sarray(Me.TXTBF20ProductCode.Text) + 1

        End If
        If IsDBNull(Me.TXTBF20Qty.Text) = False And Me.TXTBF20Qty.Text <> "" Then
            If IsNumeric(Me.TXTBF20Qty.Text) = False Then
                strerror = "BOM 20 quantity must be numeric or blank "
                Return strerror
            End If

            sarray(Me.TXTBF20Qty.Text) = sarray(Me.TXTBF20Qty.Text) + 1

        End If

        If IsDBNull(Me.TXTBF21ProductCode.Text) = False And Me.TXTBF21ProductCode.Text <> "" Then
            If IsNumeric(Me.TXTBF21ProductCode.Text) = False Then
                strerror = "BOM 21 code must be numeric or blank "
                Return strerror
            End If

            sarray(Me.TXTBF21ProductCode.Text) = sarray(Me.TXTBF21ProductCode.Text) + 1
        End If
        If IsDBNull(Me.TXTBF21Qty.Text) = False And Me.TXTBF21Qty.Text <> "" Then
            If IsNumeric(Me.TXTBF21Qty.Text) = False Then
                strerror = "BOM 21 quantity must be numeric or blank "
                Return strerror
            End If

            sarray(Me.TXTBF21Qty.Text) = sarray(Me.TXTBF21Qty.Text) + 1
        End If
        If IsDBNull(Me.TXTBF22ProductCode.Text) = False And Me.TXTBF22ProductCode.Text <> "" Then
            If IsNumeric(Me.TXTBF22ProductCode.Text) = False Then
                strerror = "BOM 22 code must be numeric or blank "
                Return strerror
            End If

            sarray(Me.TXTBF22ProductCode.Text) = sarray(Me.TXTBF22ProductCode.Text) + 1
        End If

        If IsDBNull(Me.TXTBF22Qty.Text) = False And Me.TXTBF22Qty.Text <> "" Then
            If IsNumeric(Me.TXTBF22Qty.Text) = False Then
                strerror = "BOM 22 quantity must be numeric or blank "
                Return strerror
            End If

            sarray(Me.TXTBF22Qty.Text) = sarray(Me.TXTBF22Qty.Text) + 1
        End If
        If IsDBNull(Me.TXTBF23ProductCode.Text) = False And Me.TXTBF23ProductCode.Text <> "" Then
            If IsNumeric(Me.TXTBF23ProductCode.Text) = False Then
                strerror = "BOM 23 code must be numeric or blank "
                Return strerror
            End If

            sarray(Me.TXTBF23ProductCode.Text) = sarray(Me.TXTBF23ProductCode.Text) + 1
        End If
        If IsDBNull(Me.TXTBF23Qty.Text) = False And Me.TXTBF23Qty.Text <> "" Then
            If IsNumeric(Me.TXTBF23Qty.Text) = False Then
                strerror = "BOM 23 quantity must be numeric or blank "
                Return strerror
            End If

            sarray(Me.TXTBF23Qty.Text) = sarray(Me.TXTBF23Qty.Text) + 1
        End If

        If IsDBNull(Me.TXTBF24ProductCode.Text) = False And Me.TXTBF24ProductCode.Text <> "" Then
            If IsNumeric(Me.TXTBF24ProductCode.Text) = False Then
                strerror = "BOM 24 code must be numeric or blank "
                Return strerror
            End If

            sarray(Me.TXTBF24ProductCode.Text) = sarray(Me.TXTBF24ProductCode.Text) + 1
        End If

        If IsDBNull(Me.TXTBF24Qty.Text) = False And Me.TXTBF24Qty.Text <> "" Then
            If IsNumeric(Me.TXTBF24Qty.Text) = False Then
                strerror = "BOM 24 quantity must be numeric or blank "
                Return strerror
            End If

            sarray(Me.TXTBF24Qty.Text) = sarray(Me.TXTBF24Qty.Text) + 1
        End If

        If IsDBNull(Me.TXTBF25ProductCode.Text) = False And Me.TXTBF25ProductCode.Text <> "" Then
            If IsNumeric(Me.TXTBF25ProductCode.Text) = False Then
                strerror = "BOM 25 code must be numeric or blank "
                Return strerror
            End If

            ' The rules for a quantity field are exactly those for a code field, so changing the
            ' numeric or range handling means changing both kinds of block in every row.
            sarray(Me.TXTBF25ProductCode.Text) = sarray(Me.TXTBF25ProductCode.Text) + 1

        End If
        If IsDBNull(Me.TXTBF25Qty.Text) = False And Me.TXTBF25Qty.Text <> "" Then
            If IsNumeric(Me.TXTBF25Qty.Text) = False Then
                strerror = "BOM 25 quantity must be numeric or blank "
                Return strerror
            End If
            sarray(Me.TXTBF25Qty.Text) = sarray(Me.TXTBF25Qty.Text) + 1
        End If

        If IsDBNull(Me.TXTBF26ProductCode.Text) = False And Me.TXTBF26ProductCode.Text <> "" Then
            If IsNumeric(Me.TXTBF26ProductCode.Text) = False Then
                strerror = "BOM 26 code must be numeric or blank "
                Return strerror
            End If

            sarray(Me.TXTBF26ProductCode.Text) = sarray(Me.TXTBF26ProductCode.Text) + 1

        End If
        If IsDBNull(Me.TXTBF26Qty.Text) = False And Me.TXTBF26Qty.Text <> "" Then
            If IsNumeric(Me.TXTBF26Qty.Text) = False Then
                strerror = "BOM 26 quantity must be numeric or blank "
                Return strerror
            End If

            sarray(Me.TXTBF26Qty.Text) = sarray(Me.TXTBF26Qty.Text) + 1

        End If

        If IsDBNull(Me.TXTBF27ProductCode.Text) = False And Me.TXTBF27ProductCode.Text <> "" Then
            If IsNumeric(Me.TXTBF27ProductCode.Text) = False Then
                strerror = "BOM 27 code must be numeric or blank "
                Return strerror
            End If

            sarray(Me.TXTBF27ProductCode.Text) = sarray(Me.TXTBF27ProductCode.Text) + 1
        End If

        If IsDBNull(Me.TXTBF27Qty.Text) = False And Me.TXTBF27Qty.Text <> "" Then
            If IsNumeric(Me.TXTBF27Qty.Text) = False Then
                strerror = "BOM 27 quantity must be numeric or blank "
                Return strerror
            End If

            sarray(Me.TXTBF27Qty.Text) = sarray(Me.TXTBF27Qty.Text) + 1
        End If

        If IsDBNull(Me.TXTBF28ProductCode.Text) = False And Me.TXTBF28ProductCode.Text <> "" Then
            If IsNumeric(Me.TXTBF28ProductCode.Text) = False Then
                strerror = "BOM 28 code must be numeric or blank "
                Return strerror
            End If

            sarray(Me.TXTBF28ProductCode.Text) = sarray(Me.TXTBF28ProductCode.Text) + 1

        End If

        If IsDBNull(Me.TXTBF28Qty.Text) = False And Me.TXTBF28Qty.Text <> "" Then
            If IsNumeric(Me.TXTBF28Qty.Text) = False Then
                strerror = "BOM 28 quantity must be numeric or blank "
                Return strerror
            End If

            sarray(Me.TXTBF28Qty.Text) = sarray(Me.TXTBF28Qty.Text) + 1
        End If

        If IsDBNull(Me.TXTBF29ProductCode.Text) = False And Me.TXTBF29ProductCode.Text <> "" Then
            If IsNumeric(Me.TXTBF29ProductCode.Text) = False Then
                strerror = "BOM 29 code must be numeric or blank "
                Return strerror
            End If

            sarray(Me.TXTBF29ProductCode.Text) = sarray(Me.TXTBF29ProductCode.Text) + 1

        End If

        If IsDBNull(Me.TXTBF29Qty.Text) = False And Me.TXTBF29Qty.Text <> "" Then
            If IsNumeric(Me.TXTBF29Qty.Text) = False Then
                strerror = "BOM 29 quantity must be numeric or blank "
                Return strerror
            End If

            sarray(Me.TXTBF29Qty.Text) = sarray(Me.TXTBF29Qty.Text) + 1
        End If

        ' When an earlier field fails, none of the later blocks run and the tally is left partly
        ' filled. Because sarray is local, it is rebuilt from zero on each call and nothing
        ' carries over to the next validation.
        If IsDBNull(Me.TXTBF30ProductCode.Text) = False And Me.TXTBF30ProductCode.Text <> "" Then
            If IsNumeric(Me.TXTBF30ProductCode.Text) = False Then
                strerror = "BOM 30 code must be numeric or blank "
                Return strerror
            End If

            sarray(Me.TXTBF30ProductCode.Text) = sarray(Me.TXTBF30ProductCode.Text) + 1

        End If
        If IsDBNull(Me.TXTBF30Qty.Text) = False And Me.TXTBF30Qty.Text <> "" Then
            If IsNumeric(Me.TXTBF30Qty.Text) = False Then
                strerror = "BOM 30 quantity must be numeric or blank "
                Return strerror
            End If

            sarray(Me.TXTBF30Qty.Text) = sarray(Me.TXTBF30Qty.Text) + 1
        End If

        If IsDBNull(Me.TXTBF31ProductCode.Text) = False And Me.TXTBF31ProductCode.Text <> "" Then
            If IsNumeric(Me.TXTBF31ProductCode.Text) = False Then
                strerror = "BOM 31 code must be numeric or blank "
                Return strerror
            End If

            sarray(Me.TXTBF31ProductCode.Text) = sarray(Me.TXTBF31ProductCode.Text) + 1

        End If

        If IsDBNull(Me.TXTBF31Qty.Text) = False And Me.TXTBF31Qty.Text <> "" Then
            If IsNumeric(Me.TXTBF31Qty.Text) = False Then
                strerror = "BOM 31 quantity must be numeric or blank "
                Return strerror
            End If

            sarray(Me.TXTBF31Qty.Text) = sarray(Me.TXTBF31Qty.Text) + 1

        End If

        If IsDBNull(Me.TXTBF32ProductCode.Text) = False And Me.TXTBF32ProductCode.Text <> "" Then
            If IsNumeric(Me.TXTBF32ProductCode.Text) = False Then
                strerror = "BOM 32 code must be numeric or blank "
                Return strerror
            End If

            sarray(Me.TXTBF32ProductCode.Text) = sarray(Me.TXTBF32ProductCode.Text) + 1

        End If

        If IsDBNull(Me.TXTBF32Qty.Text) = False And Me.TXTBF32Qty.Text <> "" Then
            If IsNumeric(Me.TXTBF32Qty.Text) = False Then
                strerror = "BOM 32 quantity must be numeric or blank "
                Return strerror
            End If

            sarray(Me.TXTBF32Qty.Text) = sarray(Me.TXTBF32Qty.Text) + 1

        End If

        If IsDBNull(Me.TXTBF33ProductCode.Text) = False And Me.TXTBF33ProductCode.Text <> "" Then
            If IsNumeric(Me.TXTBF33ProductCode.Text) = False Then
                strerror = "BOM 33 code must be numeric or blank "
                Return strerror
            End If

            sarray(Me.TXTBF33ProductCode.Text) = sarray(Me.TXTBF33ProductCode.Text) + 1

        End If

        If IsDBNull(Me.TXTBF33Qty.Text) = False And Me.TXTBF33Qty.Text <> "" Then
            If IsNumeric(Me.TXTBF33Qty.Text) = False Then
                strerror = "BOM 33 quantity must be numeric or blank "
                Return strerror
            End If

            sarray(Me.TXTBF33Qty.Text) = sarray(Me.TXTBF33Qty.Text) + 1

        End If

        If IsDBNull(Me.TXTBF34ProductCode.Text) = False And Me.TXTBF34ProductCode.Text <> "" Then
            If IsNumeric(Me.TXTBF34ProductCode.Text) = False Then
                strerror = "BOM 34 code must be numeric or blank "
                Return strerror
            End If

            sarray(Me.TXTBF34ProductCode.Text) = sarray(Me.TXTBF34ProductCode.Text) + 1

        End If

        If IsDBNull(Me.TXTBF34Qty.Text) = False And Me.TXTBF34Qty.Text <> "" Then
            If IsNumeric(Me.TXTBF34Qty.Text) = False Then
                strerror = "BOM 34 quantity must be numeric or blank "
                Return strerror
            End If

            sarray(Me.TXTBF34Qty.Text) = sarray(Me.TXTBF34Qty.Text) + 1

        End If

        If IsDBNull(Me.TXTBF35ProductCode.Text) = False And Me.TXTBF35ProductCode.Text <> "" Then
            If IsNumeric(Me.TXTBF35ProductCode.Text) = False Then
                strerror = "BOM 35 code must be numeric or blank "
                Return strerror
            End If

            sarray(Me.TXTBF35ProductCode.Text) = sarray(Me.TXTBF35ProductCode.Text) + 1

        End If
        If IsDBNull(Me.TXTBF35Qty.Text) = False And Me.TXTBF35Qty.Text <> "" Then
            If IsNumeric(Me.TXTBF35Qty.Text) = False Then
                strerror = "BOM 35 quantity must be numeric or blank "
                Return strerror
            End If

            sarray(Me.TXTBF35Qty.Text) = sarray(Me.TXTBF35Qty.Text) + 1

        End If

        If IsDBNull(Me.TXTBF36ProductCode.Text) = False And Me.TXTBF36ProductCode.Text <> "" Then
            If IsNumeric(Me.TXTBF36ProductCode.Text) = False Then
                strerror = "BOM 36 code must be numeric or blank "
                Return strerror
            End If

            sarray(Me.TXTBF36ProductCode.Text) = sarray(Me.TXTBF36ProductCode.Text) + 1

        End If

        If IsDBNull(Me.TXTBF36Qty.Text) = False And Me.TXTBF36Qty.Text <> "" Then
            If IsNumeric(Me.TXTBF36Qty.Text) = False Then
                strerror = "BOM 36 quantity must be numeric or blank "
                Return strerror
            End If

            sarray(Me.TXTBF36Qty.Text) = sarray(Me.TXTBF36Qty.Text) + 1

        End If

        If IsDBNull(Me.TXTBF37ProductCode.Text) = False And Me.TXTBF37ProductCode.Text <> "" Then
            If IsNumeric(Me.TXTBF37ProductCode.Text) = False Then
                strerror = "BOM 37 code must be numeric or blank "
                Return strerror
            End If

            sarray(Me.TXTBF37ProductCode.Text) = sarray(Me.TXTBF37ProductCode.Text) + 1

        End If

        If IsDBNull(Me.TXTBF37Qty.Text) = False And Me.TXTBF37Qty.Text <> "" Then
            If IsNumeric(Me.TXTBF37Qty.Text) = False Then
                strerror = "BOM 37 quantity must be numeric or blank "
                Return strerror
            End If

            sarray(Me.TXTBF37Qty.Text) = sarray(Me.TXTBF37Qty.Text) + 1

        End If
        If IsDBNull(Me.TXTBF38ProductCode.Text) = False And Me.TXTBF38ProductCode.Text <> "" Then
            If IsNumeric(Me.TXTBF38ProductCode.Text) = False Then
                strerror = "BOM 38 code must be numeric or blank "
                Return strerror
            End If

            sarray(Me.TXTBF38ProductCode.Text) = sarray(Me.TXTBF38ProductCode.Text) + 1

        End If

        If IsDBNull(Me.TXTBF38Qty.Text) = False And Me.TXTBF38Qty.Text <> "" Then
            If IsNumeric(Me.TXTBF38Qty.Text) = False Then
                strerror = "BOM 38 quantity must be numeric or blank "
                Return strerror
            End If

            sarray(Me.TXTBF38Qty.Text) = sarray(Me.TXTBF38Qty.Text) + 1

        End If
        If IsDBNull(Me.TXTBF39ProductCode.Text) = False And Me.TXTBF39ProductCode.Text <> "" Then
            If IsNumeric(Me.TXTBF39ProductCode.Text) = False Then
                strerror = "BOM 39 code must be numeric or blank "
                Return strerror
            End If

            sarray(Me.TXTBF39ProductCode.Text) = sarray(Me.TXTBF39ProductCode.Text) + 1

        End If

        If IsDBNull(Me.TXTBF39Qty.Text) = False And Me.TXTBF39Qty.Text <> "" Then
            If IsNumeric(Me.TXTBF39Qty.Text) = False Then
                strerror = "BOM 39 quantity must be numeric or blank "
                Return strerror
            End If

            sarray(Me.TXTBF39Qty.Text) = sarray(Me.TXTBF39Qty.Text) + 1

        End If

        If IsDBNull(Me.TXTBF40ProductCode.Text) = False And Me.TXTBF40ProductCode.Text <> "" Then
            If IsNumeric(Me.TXTBF40ProductCode.Text) = False Then
                strerror = "BOM 40 code must be numeric or blank "
                Return strerror
            End If

            sarray(Me.TXTBF40ProductCode.Text) = sarray(Me.TXTBF40ProductCode.Text) + 1
        End If

        If IsDBNull(Me.TXTBF40Qty.Text) = False And Me.TXTBF40Qty.Text <> "" Then
            ' The method only reads the form's current text and changes nothing on the form, so
            ' calling it again after the user edits a field simply re-runs every check from the
            ' top.
            If IsNumeric(Me.TXTBF40Qty.Text) = False Then
                strerror = "BOM 40 quantity must be numeric or blank "
                Return strerror
            End If

            sarray(Me.TXTBF40Qty.Text) = sarray(Me.TXTBF40Qty.Text) + 1

        End If

        If IsDBNull(Me.TXTBF41ProductCode.Text) = False And Me.TXTBF41ProductCode.Text <> "" Then
            If IsNumeric(Me.TXTBF41ProductCode.Text) = False Then
                strerror = "BOM 41 code must be numeric or blank "
                Return strerror
            End If

            sarray(Me.TXTBF41ProductCode.Text) = sarray(Me.TXTBF41ProductCode.Text) + 1

        End If

        If IsDBNull(Me.TXTBF41Qty.Text) = False And Me.TXTBF41Qty.Text <> "" Then
            If IsNumeric(Me.TXTBF41Qty.Text) = False Then
                strerror = "BOM 41 quantity must be numeric or blank "
                Return strerror
            End If

            sarray(Me.TXTBF41Qty.Text) = sarray(Me.TXTBF41Qty.Text) + 1
        End If
        If IsDBNull(Me.TXTBF42ProductCode.Text) = False And Me.TXTBF42ProductCode.Text <> "" Then
            If IsNumeric(Me.TXTBF42ProductCode.Text) = False Then
                strerror = "BOM 42 code must be numeric or blank "
                Return strerror
            End If

            sarray(Me.TXTBF42ProductCode.Text) = sarray(Me.TXTBF42ProductCode.Text) + 1
        End If

        If IsDBNull(Me.TXTBF42Qty.Text) = False And Me.TXTBF42Qty.Text <> "" Then
            If IsNumeric(Me.TXTBF42Qty.Text) = False Then
                strerror = "BOM 42 quantity must be numeric or blank "
                Return strerror
            End If

            sarray(Me.TXTBF42Qty.Text) = sarray(Me.TXTBF42Qty.Text) + 1
        End If

        If IsDBNull(Me.TXTBF43ProductCode.Text) = False And Me.TXTBF43ProductCode.Text <> "" Then
            If IsNumeric(Me.TXTBF43ProductCode.Text) = False Then
                strerror = "BOM 43 code must be numeric or blank "
                Return strerror
            End If

            sarray(Me.TXTBF43ProductCode.Text) = sarray(Me.TXTBF43ProductCode.Text) + 1
        End If
        If IsDBNull(Me.TXTBF43Qty.Text) = False And Me.TXTBF43Qty.Text <> "" Then
            If IsNumeric(Me.TXTBF43Qty.Text) = False Then
                strerror = "BOM 43 quantity must be numeric or blank "
                Return strerror
            End If

            sarray(Me.TXTBF43Qty.Text) = sarray(Me.TXTBF43Qty.Text) + 1
        End If
        If IsDBNull(Me.TXTBF44ProductCode.Text) = False And Me.TXTBF44ProductCode.Text <> "" Then
            If IsNumeric(Me.TXTBF44ProductCode.Text) = False Then
                strerror = "BOM 44 code must be numeric or blank "
                Return strerror
            End If

            sarray(Me.TXTBF44ProductCode.Text) = sarray(Me.TXTBF44ProductCode.Text) + 1
        End If

        If IsDBNull(Me.TXTBF44Qty.Text) = False And Me.TXTBF44Qty.Text <> "" Then
            If IsNumeric(Me.TXTBF44Qty.Text) = False Then
                strerror = "BOM 44 quantity must be numeric or blank "
                Return strerror
            End If

            sarray(Me.TXTBF44Qty.Text) = sarray(Me.TXTBF44Qty.Text) + 1
        End If

        If IsDBNull(Me.TXTBF45ProductCode.Text) = False And Me.TXTBF45ProductCode.Text <> "" Then
            If IsNumeric(Me.TXTBF45ProductCode.Text) = False Then
                strerror = "BOM 45 code must be numeric or blank "
                Return strerror
            End If

            sarray(Me.TXTBF45ProductCode.Text) = sarray(Me.TXTBF45ProductCode.Text) + 1
        End If
        If IsDBNull(Me.TXTBF45Qty.Text) = False And Me.TXTBF45Qty.Text <> "" Then
            If IsNumeric(Me.TXTBF45Qty.Text) = False Then
                strerror = "BOM 45 quantity must be numeric or blank "
                Return strerror
            End If

            sarray(Me.TXTBF45Qty.Text) = sarray(Me.TXTBF45Qty.Text) + 1
        End If
        If IsDBNull(Me.TXTBF46ProductCode.Text) = False And Me.TXTBF46ProductCode.Text <> "" Then
            If IsNumeric(Me.TXTBF46ProductCode.Text) = False Then
                strerror = "BOM 46 code must be numeric or blank "
                Return strerror
            End If

            sarray(Me.TXTBF46ProductCode.Text) = sarray(Me.TXTBF46ProductCode.Text) + 1
        End If
        If IsDBNull(Me.TXTBF46Qty.Text) = False And Me.TXTBF46Qty.Text <> "" Then
            If IsNumeric(Me.TXTBF46Qty.Text) = False Then
                strerror = "BOM 46 quantity must be numeric or blank "
                Return strerror
            End If

            sarray(Me.TXTBF46Qty.Text) = sarray(Me.TXTBF46Qty.Text) + 1
        End If

        If IsDBNull(Me.TXTBF47ProductCode.Text) = False And Me.TXTBF47ProductCode.Text <> "" Then
            If IsNumeric(Me.TXTBF47ProductCode.Text) = False Then
                strerror = "BOM 47 code must be numeric or blank "
                Return strerror
            End If

            sarray(Me.TXTBF47ProductCode.Text) = sarray(Me.TXTBF47ProductCode.Text) + 1
        End If
        If IsDBNull(Me.TXTBF47Qty.Text) = False And Me.TXTBF47Qty.Text <> "" Then
            If IsNumeric(Me.TXTBF47Qty.Text) = False Then
                strerror = "BOM 47 quantity must be numeric or blank "
                Return strerror
            End If

            sarray(Me.TXTBF47Qty.Text) = sarray(Me.TXTBF47Qty.Text) + 1
        End If
        If IsDBNull(Me.TXTBF48ProductCode.Text) = False And Me.TXTBF48ProductCode.Text <> "" Then
            If IsNumeric(Me.TXTBF48ProductCode.Text) = False Then
                strerror = "BOM 48 code must be numeric or blank "
                Return strerror
            End If

            sarray(Me.TXTBF48ProductCode.Text) = sarray(Me.TXTBF48ProductCode.Text) + 1
        End If
        If IsDBNull(Me.TXTBF48Qty.Text) = False And Me.TXTBF48Qty.Text <> "" Then
            If IsNumeric(Me.TXTBF48Qty.Text) = False Then
                strerror = "BOM 48 quantity must be numeric or blank "
                Return strerror
            End If

            sarray(Me.TXTBF48Qty.Text) = sarray(Me.TXTBF48Qty.Text) + 1
        End If

        If IsDBNull(Me.TXTBF49ProductCode.Text) = False And Me.TXTBF49ProductCode.Text <> "" Then
            If IsNumeric(Me.TXTBF49ProductCode.Text) = False Then
                strerror = "BOM 49 code must be numeric or blank "
                Return strerror
            End If

            sarray(Me.TXTBF49ProductCode.Text) = sarray(Me.TXTBF49ProductCode.Text) + 1
        End If
        If IsDBNull(Me.TXTBF49Qty.Text) = False And Me.TXTBF49Qty.Text <> "" Then
            If IsNumeric(Me.TXTBF49Qty.Text) = False Then
                strerror = "BOM 49 quantity must be numeric or blank "
                Return strerror
            End If

            sarray(Me.TXTBF49Qty.Text) = sarray(Me.TXTBF49Qty.Text) + 1
        End If
        ' A new row beyond 50 needs its own pair of blocks placed before the final scan; a block
        ' placed after the scan would still be checked for format, but its column would never be
        ' compared with the others.
        If IsDBNull(Me.TXTBF50ProductCode.Text) = False And Me.TXTBF50ProductCode.Text <> "" Then
            If IsNumeric(Me.TXTBF50ProductCode.Text) = False Then
                strerror = "BOM 50 code must be numeric or blank "
                Return strerror
            End If

            sarray(Me.TXTBF50ProductCode.Text) = sarray(Me.TXTBF50ProductCode.Text) + 1
        End If
        If IsDBNull(Me.TXTBF50Qty.Text) = False And Me.TXTBF50Qty.Text <> "" Then
            If IsNumeric(Me.TXTBF50Qty.Text) = False Then
                strerror = "BOM 50 quantity must be numeric or blank "
                Return strerror
            End If

            ' This is the last field counted; from here the tally holds one entry for every
            ' non-blank column field on the form.
            sarray(Me.TXTBF50Qty.Text) = sarray(Me.TXTBF50Qty.Text) + 1
        End If


        ' Scans the slots in ascending order and stops at the first count above 1, so when several
        ' columns are duplicated only the lowest is reported; with duplicates at 3 and 7 the
        ' message names 3. The comparison reads the stored text as a number, so "2" > 1 holds.
        For X = 1 To 200
            If sarray(X) > 1 Then
                ' CStr gives the bare column number, so the message reads like "12 has been
                ' assigned to more than one field".
                strerror = CStr(X) & " has been assigned to more than one field"
                Return strerror
            End If

        Next


        ' Reached only when every field check and the duplicate scan have passed; strerror still
        ' holds the empty string set at the start.
        Return strerror

' Placed after the last Return so that normal flow never runs into it. It handles any runtime
' error raised in the method and returns that error's description as the message, so callers
' handle it the same way as a validation failure.
ErrorHandler:
        strerror = Err.Description
        Return strerror

    End Function

End Class
