' Saves and restores the bill-of-materials entry screen as a plain text file with one value per
' line. fStoreTofile writes the top product code, then fifty pairs of product code and quantity,
' then the heading line count and the default location, 103 lines in all. fLoadfields reads them
' back into the same text boxes in the same order. No line in the file names its field, so
' position alone links a line to its box, and the two methods must keep an identical order.
' Loading also replaces a default location that is not an existing folder with the desktop path.
Imports System.IO

Partial Public Class frmBOMStructure
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True once all 103 lines are written and the file is closed. If anything throws, it
    ''' shows a message and returns False, and the exception itself goes no further. FullPathIn is
    ''' the path actually opened; FilenameIn is only copied into a local.
    ''' </summary>
    Private Function fStoreTofile(ByVal FilenameIn As String, ByVal FullPathIn As String)
        Dim Strpath As String = FilenameIn
        Dim strWork As String
        Dim SW As System.IO.StreamWriter = Nothing
        Dim strpathin As String = FullPathIn
        Dim strEx As String
        Try
            ' This StreamWriter constructor creates the file or overwrites an existing one, so a
            ' save replaces the whole previous structure rather than appending to it. The text is
            ' written as UTF-8.
            SW = New StreamWriter(strpathin)
            ' strWork is reset to an empty string before every field. A line is therefore written
            ' for every box even when nothing is copied in, so later values never shift position.
            strWork = ""
            If Not IsDBNull(TxtBFProductCode.Text) Then
                strWork = TxtBFProductCode.Text
            End If
            ' The top product code is the first line of the file, and fLoadfields reads the first
            ' line back into this same box.
            SW.WriteLine(strWork)
            strWork = ""
            ' Pairs follow as code then quantity, so pair n lands on the 2n-th and (2n+1)-th lines
            ' of the file. For example, pair 1 takes the 2nd and 3rd lines.
            If Not IsDBNull(TxtBF1ProductCode.Text) Then
                strWork = TxtBF1ProductCode.Text
            End If
            SW.WriteLine(strWork)
            strWork = ""
            ' Quantities are stored as the raw box text with no numeric check, so blanks or
            ' letters typed into a quantity box are saved and later restored unchanged.
            If Not IsDBNull(TxtBF1Qty.Text) Then
                strWork = TxtBF1Qty.Text
            End If
            SW.WriteLine(strWork)
            strWork = ""
            If Not IsDBNull(TxtBF2PRoductCode.Text) Then
                strWork = TxtBF2PRoductCode.Text
            End If
            SW.WriteLine(strWork)
            strWork = ""
            If Not IsDBNull(TxtBF2Qty.Text) Then
                strWork = TxtBF2Qty.Text
            End If
            SW.WriteLine(strWork)
            strWork = ""
            If Not IsDBNull(TxtBF3ProductCode.Text) Then
                strWork = TxtBF3ProductCode.Text
            End If
            SW.WriteLine(strWork)
            strWork = ""
            If Not IsDBNull(TxtBF3Qty.Text) Then
                strWork = TxtBF3Qty.Text
            End If
            SW.WriteLine(strWork)
            strWork = ""
            ' From pair 4 the controls are spelled with a TXTBF prefix. Visual Basic identifiers
            ' ignore case, so the difference from the TxtBF spelling of pairs 1 to 3 means nothing
            ' to the compiler.
            If Not IsDBNull(TXTBF4ProductCode.Text) Then
                strWork = TXTBF4ProductCode.Text
            End If
            SW.WriteLine(strWork)
            strWork = ""
            If Not IsDBNull(TXTBF4Qty.Text) Then
                strWork = TXTBF4Qty.Text
            End If
            SW.WriteLine(strWork)
            strWork = ""
            ' Pair 5 gives 2×5 and 2×5+1, so its code and quantity are the 10th and 11th lines of
            ' the file.
            If Not IsDBNull(TXTBF5ProductCode.Text) Then
                strWork = TXTBF5ProductCode.Text
            End If
            SW.WriteLine(strWork)
            strWork = ""
            If Not IsDBNull(TXTBF5Qty.Text) Then
                strWork = TXTBF5Qty.Text
            End If
            SW.WriteLine(strWork)
            strWork = ""
            If Not IsDBNull(TXTBF6ProductCode.Text) Then
                strWork = TXTBF6ProductCode.Text
            End If
            SW.WriteLine(strWork)
            strWork = ""
            If Not IsDBNull(TXTBF6Qty.Text) Then
                strWork = TXTBF6Qty.Text
            End If
            SW.WriteLine(strWork)
            strWork = ""
            If Not IsDBNull(TXTBF7ProductCode.Text) Then
                strWork = TXTBF7ProductCode.Text
            End If
            SW.WriteLine(strWork)
            strWork = ""
            If Not IsDBNull(TXTBF7Qty.Text) Then
                strWork = TXTBF7Qty.Text
            End If
            SW.WriteLine(strWork)
            strWork = ""
            If Not IsDBNull(TXTBF8ProductCode.Text) Then
                strWork = TXTBF8ProductCode.Text
            End If
            SW.WriteLine(strWork)
            strWork = ""
            If Not IsDBNull(TXTBF8Qty.Text) Then
                strWork = TXTBF8Qty.Text
            End If
            SW.WriteLine(strWork)
            strWork = ""
            If Not IsDBNull(TXTBF9ProductCode.Text) Then
                strWork = TXTBF9ProductCode.Text
            End If
            SW.WriteLine(strWork)
            strWork = ""
            If Not IsDBNull(TXTBF9Qty.Text) Then
                strWork = TXTBF9Qty.Text
            End If
            SW.WriteLine(strWork)
            strWork = ""
            ' Pair 10 occupies the 20th and 21st lines.
            If Not IsDBNull(TXTBF10ProductCode.Text) Then
                strWork = TXTBF10ProductCode.Text
            End If
            SW.WriteLine(strWork)
            strWork = ""
            If Not IsDBNull(TXTBF10Qty.Text) Then
                strWork = TXTBF10Qty.Text
            End If
            SW.WriteLine(strWork)
            strWork = ""
            If Not IsDBNull(TXTBF11ProductCode.Text) Then
                strWork = TXTBF11ProductCode.Text
            End If
            SW.WriteLine(strWork)
            strWork = ""
            If Not IsDBNull(TXTBF11Qty.Text) Then
                strWork = TXTBF11Qty.Text
            End If
            SW.WriteLine(strWork)
            strWork = ""
            If Not IsDBNull(TXTBF12ProductCode.Text) Then
                strWork = TXTBF12ProductCode.Text
            End If
            SW.WriteLine(strWork)
            strWork = ""
            If Not IsDBNull(TXTBF12Qty.Text) Then
                strWork = TXTBF12Qty.Text
            End If
            SW.WriteLine(strWork)
            strWork = ""
            If Not IsDBNull(TXTBF13ProductCode.Text) Then
                strWork = TXTBF13ProductCode.Text
            End If
            SW.WriteLine(strWork)
            strWork = ""

            If Not IsDBNull(TXTBF13Qty.Text) Then
                strWork = TXTBF13Qty.Text
            End If
            SW.WriteLine(strWork)
            strWork = ""
            If Not IsDBNull(TXTBF14ProductCode.Text) Then
                strWork = TXTBF14ProductCode.Text
            End If
            SW.WriteLine(strWork)
            strWork = ""
            If Not IsDBNull(TXTBF14Qty.Text) Then
                strWork = TXTBF14Qty.Text
            End If
            SW.WriteLine(strWork)
            strWork = ""
            ' Pair 15 occupies the 30th and 31st lines.
            If Not IsDBNull(TXTBF15ProductCode.Text) Then
                strWork = TXTBF15ProductCode.Text

            End If
            SW.WriteLine(strWork)
            strWork = ""
            If Not IsDBNull(TXTBF15Qty.Text) Then
                strWork = TXTBF15Qty.Text
            End If
            SW.WriteLine(strWork)
            strWork = ""
            If Not IsDBNull(TXTBF16ProductCode.Text) Then
                strWork = TXTBF16ProductCode.Text
            End If
            SW.WriteLine(strWork)
            strWork = ""
            If Not IsDBNull(TXTBF16Qty.Text) Then
                strWork = TXTBF16Qty.Text
            End If
            SW.WriteLine(strWork)
            strWork = ""
            If Not IsDBNull(TXTBF17ProductCode.Text) Then
                strWork = TXTBF17ProductCode.Text

            End If
            SW.WriteLine(strWork)
            strWork = ""
            If Not IsDBNull(TXTBF17Qty.Text) Then
                strWork = TXTBF17Qty.Text
            End If
            SW.WriteLine(strWork)
            strWork = ""
            If Not IsDBNull(TXTBF18ProductCode.Text) Then
                strWork = TXTBF18ProductCode.Text
            End If
            SW.WriteLine(strWork)
            strWork = ""
            If Not IsDBNull(TXTBF18Qty.Text) Then
                strWork = TXTBF18Qty.Text
            End If
            SW.WriteLine(strWork)
            strWork = ""
            If Not IsDBNull(TXTBF19ProductCode.Text) Then
                strWork = TXTBF19ProductCode.Text
            End If
            SW.WriteLine(strWork)
            strWork = ""
            If Not IsDBNull(TXTBF19Qty.Text) Then
                strWork = TXTBF19Qty.Text
            End If
            SW.WriteLine(strWork)
            strWork = ""
            ' Pair 20 occupies the 40th and 41st lines.
            If Not IsDBNull(TXTBF20ProductCode.Text) Then
                strWork = TXTBF20ProductCode.Text
            End If
            SW.WriteLine(strWork)
            strWork = ""
            If Not IsDBNull(TXTBF20Qty.Text) Then
                strWork = TXTBF20Qty.Text
            End If
            SW.WriteLine(strWork)
            strWork = ""
            If Not IsDBNull(TXTBF21ProductCode.Text) Then
                strWork = TXTBF21ProductCode.Text
            End If
            SW.WriteLine(strWork)
            strWork = ""
            If Not IsDBNull(TXTBF21Qty.Text) Then
                strWork = TXTBF21Qty.Text
            End If
            SW.WriteLine(strWork)
            strWork = ""
            If Not IsDBNull(TXTBF22ProductCode.Text) Then
                strWork = TXTBF22ProductCode.Text
            End If
            SW.WriteLine(strWork)
            strWork = ""
            If Not IsDBNull(TXTBF22Qty.Text) Then
                strWork = TXTBF22Qty.Text
            End If
            SW.WriteLine(strWork)
            strWork = ""
            If Not IsDBNull(TXTBF23ProductCode.Text) Then
                strWork = TXTBF23ProductCode.Text
            End If
            SW.WriteLine(strWork)
            strWork = ""
            If Not IsDBNull(TXTBF23Qty.Text) Then
                strWork = TXTBF23Qty.Text
            End If
            SW.WriteLine(strWork)
            strWork = ""
            If Not IsDBNull(TXTBF24ProductCode.Text) Then
                strWork = TXTBF24ProductCode.Text
            End If
            SW.WriteLine(strWork)
            strWork = ""
            If Not IsDBNull(TXTBF24Qty.Text) Then
                strWork = TXTBF24Qty.Text
            End If
            SW.WriteLine(strWork)
            strWork = ""
            ' Pair 25 occupies the 50th and 51st lines.
            If Not IsDBNull(TXTBF25ProductCode.Text) Then
                strWork = TXTBF25ProductCode.Text
            End If
            SW.WriteLine(strWork)
            strWork = ""
            If Not IsDBNull(TXTBF25Qty.Text) Then
                strWork = TXTBF25Qty.Text
            End If
            SW.WriteLine(strWork)
            strWork = ""
            If Not IsDBNull(TXTBF26ProductCode.Text) Then
                strWork = TXTBF26ProductCode.Text
            End If
            SW.WriteLine(strWork)
            strWork = ""
            If Not IsDBNull(TXTBF26Qty.Text) Then
                strWork = TXTBF26Qty.Text
            End If
            SW.WriteLine(strWork)
            strWork = ""
            If Not IsDBNull(TXTBF27ProductCode.Text) Then
                strWork = TXTBF27ProductCode.Text
            End If
            SW.WriteLine(strWork)
            strWork = ""
            If Not IsDBNull(TXTBF27Qty.Text) Then
                strWork = TXTBF27Qty.Text
            End If
            SW.WriteLine(strWork)
            strWork = ""
            If Not IsDBNull(TXTBF28ProductCode.Text) Then
                strWork = TXTBF28ProductCode.Text
            End If
            SW.WriteLine(strWork)
            strWork = ""
            If Not IsDBNull(TXTBF28Qty.Text) Then
                strWork = TXTBF28Qty.Text
            End If
            SW.WriteLine(strWork)
            strWork = ""
            If Not IsDBNull(TXTBF29ProductCode.Text) Then
                strWork = TXTBF29ProductCode.Text
            End If
            SW.WriteLine(strWork)
            strWork = ""
            If Not IsDBNull(TXTBF29Qty.Text) Then
                strWork = TXTBF29Qty.Text
            End If
            SW.WriteLine(strWork)
            strWork = ""
            ' Pair 30 occupies the 60th and 61st lines.
            If Not IsDBNull(TXTBF30ProductCode.Text) Then
                strWork = TXTBF30ProductCode.Text
            End If
            SW.WriteLine(strWork)
            strWork = ""
            If Not IsDBNull(TXTBF30Qty.Text) Then
                strWork = TXTBF30Qty.Text
            End If
            SW.WriteLine(strWork)

            strWork = ""
            ' Pairs 31 to 40 repeat the same pattern, with pair 31 on the 62nd and 63rd lines.
            ' Adding, removing or reordering any block here must be mirrored in fLoadfields, or
            ' every later value loads into the wrong box.
            If Not IsDBNull(TXTBF31ProductCode.Text) Then
                strWork = TXTBF31ProductCode.Text
            End If
            SW.WriteLine(strWork)
            strWork = ""
            If Not IsDBNull(TXTBF31Qty.Text) Then
                strWork = TXTBF31Qty.Text
            End If
            SW.WriteLine(strWork)
            strWork = ""
            If Not IsDBNull(TXTBF32ProductCode.Text) Then
                strWork = TXTBF32ProductCode.Text
            End If
            SW.WriteLine(strWork)
            strWork = ""
            If Not IsDBNull(TXTBF32Qty.Text) Then
                strWork = TXTBF32Qty.Text
            End If
            SW.WriteLine(strWork)
            strWork = ""
            If Not IsDBNull(TXTBF33ProductCode.Text) Then
                strWork = TXTBF33ProductCode.Text
            End If
            SW.WriteLine(strWork)
            strWork = ""
            If Not IsDBNull(TXTBF33Qty.Text) Then
                strWork = TXTBF33Qty.Text
            End If
            SW.WriteLine(strWork)
            strWork = ""
            If Not IsDBNull(TXTBF34ProductCode.Text) Then
                strWork = TXTBF34ProductCode.Text
            End If
            SW.WriteLine(strWork)
            strWork = ""
            If Not IsDBNull(TXTBF34Qty.Text) Then
                strWork = TXTBF34Qty.Text
            End If
            SW.WriteLine(strWork)
            strWork = ""
            If Not IsDBNull(TXTBF35ProductCode.Text) Then
                strWork = TXTBF35ProductCode.Text
            End If
            SW.WriteLine(strWork)
            strWork = ""
            If Not IsDBNull(TXTBF35Qty.Text) Then
                strWork = TXTBF35Qty.Text
            End If
            SW.WriteLine(strWork)
            strWork = ""
            If Not IsDBNull(TXTBF36ProductCode.Text) Then
                strWork = TXTBF36ProductCode.Text
            End If
            SW.WriteLine(strWork)
            strWork = ""
            If Not IsDBNull(TXTBF36Qty.Text) Then
                strWork = TXTBF36Qty.Text
            End If
            SW.WriteLine(strWork)
            strWork = ""
            If Not IsDBNull(TXTBF37ProductCode.Text) Then
                strWork = TXTBF37ProductCode.Text
            End If
            SW.WriteLine(strWork)
            strWork = ""
            If Not IsDBNull(TXTBF37Qty.Text) Then
                strWork = TXTBF37Qty.Text
            End If
            SW.WriteLine(strWork)
            strWork = ""
            If Not IsDBNull(TXTBF38ProductCode.Text) Then
                strWork = TXTBF38ProductCode.Text
            End If
            SW.WriteLine(strWork)
            strWork = ""
            If Not IsDBNull(TXTBF38Qty.Text) Then
                strWork = TXTBF38Qty.Text
            End If
            SW.WriteLine(strWork)
            strWork = ""
            If Not IsDBNull(TXTBF39ProductCode.Text) Then
                strWork = TXTBF39ProductCode.Text
            End If
            SW.WriteLine(strWork)
            strWork = ""
            If Not IsDBNull(TXTBF39Qty.Text) Then
                strWork = TXTBF39Qty.Text
            End If
            SW.WriteLine(strWork)
            strWork = ""
            ' Pair 40 occupies the 80th and 81st lines.
            If Not IsDBNull(TXTBF40ProductCode.Text) Then
                strWork = TXTBF40ProductCode.Text
            End If
            SW.WriteLine(strWork)
            strWork = ""
            If Not IsDBNull(TXTBF40Qty.Text) Then
                strWork = TXTBF40Qty.Text
            End If
            SW.WriteLine(strWork)

            strWork = ""
            ' Pair 41 occupies the 82nd and 83rd lines.
            If Not IsDBNull(TXTBF41ProductCode.Text) Then
                strWork = TXTBF41ProductCode.Text
            End If
            SW.WriteLine(strWork)
            strWork = ""
            If Not IsDBNull(TXTBF41Qty.Text) Then
                strWork = TXTBF41Qty.Text
            End If
            SW.WriteLine(strWork)
            strWork = ""
            If Not IsDBNull(TXTBF42ProductCode.Text) Then
                strWork = TXTBF42ProductCode.Text
            End If
            SW.WriteLine(strWork)
            strWork = ""
            If Not IsDBNull(TXTBF42Qty.Text) Then
                strWork = TXTBF42Qty.Text
            End If
            SW.WriteLine(strWork)
            strWork = ""
            If Not IsDBNull(TXTBF43ProductCode.Text) Then
                strWork = TXTBF43ProductCode.Text
            End If
            SW.WriteLine(strWork)
            strWork = ""
            If Not IsDBNull(TXTBF43Qty.Text) Then
                strWork = TXTBF43Qty.Text
            End If
            SW.WriteLine(strWork)
            strWork = ""
            If Not IsDBNull(TXTBF44ProductCode.Text) Then
                strWork = TXTBF44ProductCode.Text
            End If
            SW.WriteLine(strWork)
            strWork = ""
            If Not IsDBNull(TXTBF44Qty.Text) Then
                strWork = TXTBF44Qty.Text
            End If
            SW.WriteLine(strWork)
            strWork = ""
            If Not IsDBNull(TXTBF45ProductCode.Text) Then
                strWork = TXTBF45ProductCode.Text
            End If
            SW.WriteLine(strWork)
            strWork = ""
            If Not IsDBNull(TXTBF45Qty.Text) Then
                strWork = TXTBF45Qty.Text
            End If
            SW.WriteLine(strWork)
            strWork = ""
            If Not IsDBNull(TXTBF46ProductCode.Text) Then
                strWork = TXTBF46ProductCode.Text
            End If
            SW.WriteLine(strWork)
            strWork = ""
            If Not IsDBNull(TXTBF46Qty.Text) Then
                strWork = TXTBF46Qty.Text
            End If
            SW.WriteLine(strWork)
            strWork = ""
            If Not IsDBNull(TXTBF47ProductCode.Text) Then
                strWork = TXTBF47ProductCode.Text
            End If
            SW.WriteLine(strWork)
            strWork = ""
            If Not IsDBNull(TXTBF47Qty.Text) Then
                strWork = TXTBF47Qty.Text
            End If
            SW.WriteLine(strWork)
            strWork = ""
            If Not IsDBNull(TXTBF48ProductCode.Text) Then
                strWork = TXTBF48ProductCode.Text
            End If
            SW.WriteLine(strWork)
            strWork = ""
            If Not IsDBNull(TXTBF48Qty.Text) Then
                strWork = TXTBF48Qty.Text
            End If
            SW.WriteLine(strWork)
            strWork = ""
            If Not IsDBNull(TXTBF49ProductCode.Text) Then
                strWork = TXTBF49ProductCode.Text
            End If
            SW.WriteLine(strWork)
            strWork = ""
            If Not IsDBNull(TXTBF49Qty.Text) Then
                strWork = TXTBF49Qty.Text
            End If
            SW.WriteLine(strWork)
            strWork = ""
            ' Pair 50 is the last and lands on the 100th and 101st lines. The count of fifty pairs
            ' is fixed only by how many blocks appear here and in fLoadfields.
            If Not IsDBNull(TXTBF50ProductCode.Text) Then
                strWork = TXTBF50ProductCode.Text
            End If
            SW.WriteLine(strWork)
            strWork = ""
            If Not IsDBNull(TXTBF50Qty.Text) Then
                strWork = TXTBF50Qty.Text
            End If
            SW.WriteLine(strWork)


            ' The heading line count follows the pairs as the 102nd line, stored as text exactly
            ' as typed.
            strWork = ""
            If Not IsDBNull(TxtNoOfHeadingLines.Text) Then
                strWork = TxtNoOfHeadingLines.Text
            End If
            SW.WriteLine(strWork)

            ' The default location is the 103rd and final line. It is written even when it names a
            ' folder that does not exist, because fLoadfields checks and replaces it on the way
            ' back in.
            strWork = ""
            If Not IsDBNull(TxtDefaultLocation.Text) Then
                strWork = TxtDefaultLocation.Text
            End If
            SW.WriteLine(strWork)

            ' Closing flushes the buffered text to disk. Without it the file could lack its later
            ' lines, and it would stay open against another save.
            SW.Close()
            ' True is reached only after Close succeeds, since Close can also throw and would then
            ' send control to the Catch block.
            Return True

        Catch ex As Exception
            ' SW is still Nothing here if the StreamWriter constructor itself threw, for example
            ' because of a bad path or denied access. Otherwise it holds the partly written
            ' stream, and either value is handed to FrmObteTra.CloseWriter.
            FrmObteTra.CloseWriter(SW)
            strEx = ""
            strEx = ex.Message
            ' The message shows the path but not the exception text. Once the constructor has
            ' succeeded, the file's earlier contents are already gone, so a failure part way
            ' leaves it short or empty.
            MsgBox("Unable to update settings " & strpathin, MsgBoxStyle.OkOnly, "Update settings")
            ' False tells the caller the save did not complete. No exception reaches the caller.
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Fills the form's boxes from a file in the layout fStoreTofile writes, reading one line per
    ''' box in the same order. The parameter has no declared type, so it arrives as Object and is
    ''' converted to String on the next line.
    ''' </summary>
    Private Sub fLoadfields(ByVal Strpathin)
        Dim Str As String = Strpathin
        ' A Nothing path also takes this branch, because Visual Basic string comparison treats
        ' Nothing as equal to an empty string.
        If Str = "" Then
            MsgBox("Must supply a valid path", MsgBoxStyle.OkOnly, "Load structure")
            Exit Sub
        End If
        Dim e As System.IO.StreamReader
        ' Opening the reader is not inside a Try, so a missing or unreadable file raises an
        ' exception to the caller before any box is changed.
        e = New System.IO.StreamReader(Str)
        ' ReadLine returns Nothing once the file runs out, and assigning Nothing to a TextBox's
        ' Text leaves it empty. A short file therefore blanks the remaining boxes instead of
        ' failing.
        TxtBFProductCode.Text = e.ReadLine()
        ' ReadLine stops at CR, LF or CR LF. A value saved with a line break inside it comes back
        ' as two lines, and every box after it is then filled one position late.
        TxtBF1ProductCode.Text = e.ReadLine()
        TxtBF1Qty.Text = e.ReadLine()
        TxtBF2PRoductCode.Text = e.ReadLine()
        TxtBF2Qty.Text = e.ReadLine()
        TxtBF3ProductCode.Text = e.ReadLine()
        TxtBF3Qty.Text = e.ReadLine()
        TXTBF4ProductCode.Text = e.ReadLine()
        TXTBF4Qty.Text = e.ReadLine()
        TXTBF5ProductCode.Text = e.ReadLine()
        TXTBF5Qty.Text = e.ReadLine()
        TXTBF6ProductCode.Text = e.ReadLine()
        TXTBF6Qty.Text = e.ReadLine()
        TXTBF7ProductCode.Text = e.ReadLine()
        TXTBF7Qty.Text = e.ReadLine()
        TXTBF8ProductCode.Text = e.ReadLine()
        TXTBF8Qty.Text = e.ReadLine()
        TXTBF9ProductCode.Text = e.ReadLine()
        TXTBF9Qty.Text = e.ReadLine()
        ' Pair 10 is read from the 20th and 21st lines, matching where fStoreTofile put it.
        TXTBF10ProductCode.Text = e.ReadLine()
        TXTBF10Qty.Text = e.ReadLine()
        TXTBF11ProductCode.Text = e.ReadLine()
        TXTBF11Qty.Text = e.ReadLine()
        TXTBF12ProductCode.Text = e.ReadLine()
        TXTBF12Qty.Text = e.ReadLine()
        TXTBF13ProductCode.Text = e.ReadLine()
        TXTBF13Qty.Text = e.ReadLine()
        TXTBF14ProductCode.Text = e.ReadLine()
        TXTBF14Qty.Text = e.ReadLine()
        TXTBF15ProductCode.Text = e.ReadLine()
        TXTBF15Qty.Text = e.ReadLine()
        TXTBF16ProductCode.Text = e.ReadLine()
        TXTBF16Qty.Text = e.ReadLine()
        TXTBF17ProductCode.Text = e.ReadLine()
        TXTBF17Qty.Text = e.ReadLine()
        TXTBF18ProductCode.Text = e.ReadLine()
        TXTBF18Qty.Text = e.ReadLine()
        TXTBF19ProductCode.Text = e.ReadLine()
        TXTBF19Qty.Text = e.ReadLine()
        TXTBF20ProductCode.Text = e.ReadLine()
        TXTBF20Qty.Text = e.ReadLine()
        ' Pair 21 is read from the 42nd and 43rd lines.
        TXTBF21ProductCode.Text = e.ReadLine()
        TXTBF21Qty.Text = e.ReadLine()
        TXTBF22ProductCode.Text = e.ReadLine()
        TXTBF22Qty.Text = e.ReadLine()
        TXTBF23ProductCode.Text = e.ReadLine()
        TXTBF23Qty.Text = e.ReadLine()
        TXTBF24ProductCode.Text = e.ReadLine()
        TXTBF24Qty.Text = e.ReadLine()
        TXTBF25ProductCode.Text = e.ReadLine()
        TXTBF25Qty.Text = e.ReadLine()
        TXTBF26ProductCode.Text = e.ReadLine()
        TXTBF26Qty.Text = e.ReadLine()
        TXTBF27ProductCode.Text = e.ReadLine()
        TXTBF27Qty.Text = e.ReadLine()
        TXTBF28ProductCode.Text = e.ReadLine()
        TXTBF28Qty.Text = e.ReadLine()
        TXTBF29ProductCode.Text = e.ReadLine()
        TXTBF29Qty.Text = e.ReadLine()
        TXTBF30ProductCode.Text = e.ReadLine()
        TXTBF30Qty.Text = e.ReadLine()

        ' Pair 31 is read from the 62nd and 63rd lines. Each statement here must stay in the same
        ' place as its write block in fStoreTofile.
        TXTBF31ProductCode.Text = e.ReadLine()
        TXTBF31Qty.Text = e.ReadLine()
        TXTBF32ProductCode.Text = e.ReadLine()
        TXTBF32Qty.Text = e.ReadLine()
        TXTBF33ProductCode.Text = e.ReadLine()
        TXTBF33Qty.Text = e.ReadLine()
        TXTBF34ProductCode.Text = e.ReadLine()
        TXTBF34Qty.Text = e.ReadLine()
        TXTBF35ProductCode.Text = e.ReadLine()
        TXTBF35Qty.Text = e.ReadLine()
        TXTBF36ProductCode.Text = e.ReadLine()
        TXTBF36Qty.Text = e.ReadLine()
        TXTBF37ProductCode.Text = e.ReadLine()
        TXTBF37Qty.Text = e.ReadLine()
        TXTBF38ProductCode.Text = e.ReadLine()
        TXTBF38Qty.Text = e.ReadLine()
        TXTBF39ProductCode.Text = e.ReadLine()
        TXTBF39Qty.Text = e.ReadLine()
        TXTBF40ProductCode.Text = e.ReadLine()
        TXTBF40Qty.Text = e.ReadLine()

        ' Pair 41 is read from the 82nd and 83rd lines.
        TXTBF41ProductCode.Text = e.ReadLine()
        TXTBF41Qty.Text = e.ReadLine()
        TXTBF42ProductCode.Text = e.ReadLine()
        TXTBF42Qty.Text = e.ReadLine()
        TXTBF43ProductCode.Text = e.ReadLine()
        TXTBF43Qty.Text = e.ReadLine()
        TXTBF44ProductCode.Text = e.ReadLine()
        TXTBF44Qty.Text = e.ReadLine()
        TXTBF45ProductCode.Text = e.ReadLine()
        TXTBF45Qty.Text = e.ReadLine()
        TXTBF46ProductCode.Text = e.ReadLine()
        TXTBF46Qty.Text = e.ReadLine()
        TXTBF47ProductCode.Text = e.ReadLine()
        TXTBF47Qty.Text = e.ReadLine()
        TXTBF48ProductCode.Text = e.ReadLine()
        TXTBF48Qty.Text = e.ReadLine()
        TXTBF49ProductCode.Text = e.ReadLine()
        TXTBF49Qty.Text = e.ReadLine()
        ' Pair 50 takes the 100th and 101st lines. Reading stops after the 103rd line, so any
        ' extra lines in the file are ignored.
        TXTBF50ProductCode.Text = e.ReadLine()
        TXTBF50Qty.Text = e.ReadLine()

        ' The heading line count is copied as text with no numeric check. It becomes empty if the
        ' file ends before this line.
        TxtNoOfHeadingLines.Text = e.ReadLine()
        TxtDefaultLocation.Text = e.ReadLine()
        ' Directory.Exists returns False for an empty or Nothing path. A file that ends before
        ' this line, or names a folder that has since been removed, therefore still leaves a
        ' usable folder in the box.
        If System.IO.Directory.Exists(TxtDefaultLocation.Text) Then

        Else
            ' The current user's desktop folder becomes the fallback, so the box always holds an
            ' existing folder after loading.
            TxtDefaultLocation.Text = My.Computer.FileSystem.SpecialDirectories.Desktop
        End If
        ' Closing releases the file handle, so the same file can be saved over straight after
        ' loading.
        e.Close()
        e = Nothing


    End Sub



End Class
