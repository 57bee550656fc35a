' Saves the settings shown on this form to a plain text file, one text box per line, and loads
' them back in the same fixed order. The constructor makes sure the config file beside the
' executable exists, writing a default file when it is missing, and then loads it into the fields.
' The save button runs validation and a folder check before it rewrites that file and closes the
' form. Line position is the only key in the file, so fStoreTofile, fLoadfields and the default
' file written in New must all agree on the order. Hover handlers recolour the form's buttons.
Imports System
Imports System.Data.OleDb
Imports System.Math
Imports System.Data.SqlClient
Imports System.IO

Partial Public Class frmNCALLStructure
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes the settings text boxes to FullPathIn, 60 lines in all, and returns True on success
    ''' or False after showing a message box. The path alone decides where the file goes.
    ''' </summary>
    Private Function fStoreTofile(ByVal FilenameIn As String, ByVal FullPathIn As String)
        Dim Filename As String = FilenameIn
        Dim writers As StreamWriter = Nothing
        Dim FullPath As String = FullPathIn
        Try
            ' Opening the writer replaces any existing file at once, so a failure partway through
            ' leaves a shorter file, not the previous settings.
            writers = New StreamWriter(FullPath)
            Dim line As String = ""
            line = ""
            ' Every block follows the same pattern: clear line, take the text box text, write it.
            ' Adding, removing or reordering a block needs the same change in fLoadfields, and the
            ' default file written in New must still put its "0" on the heading-count line.
            If Not (IsDBNull(TxtNFAccountRef.Text)) Then
                line = TxtNFAccountRef.Text
            End If
            ' WriteLine adds the line terminator, so text that itself holds a line break would be
            ' split across two lines and shift every later field when the file is read back.
            writers.WriteLine(line)

            line = ""
            If Not (IsDBNull(TxtNFAddress1.Text)) Then
                line = TxtNFAddress1.Text
            End If
            writers.WriteLine(line)

            line = ""
            If Not (IsDBNull(TxtNFAddress2.Text)) Then
                line = TxtNFAddress2.Text
            End If
            writers.WriteLine(line)

            line = ""
            If Not (IsDBNull(TxtNFAddress3.Text)) Then
                line = TxtNFAddress3.Text
            End If
            writers.WriteLine(line)

            line = ""
            If Not (IsDBNull(TxtNFAddress4.Text)) Then
                line = TxtNFAddress4.Text
            End If
            writers.WriteLine(line)

            line = ""
            If Not (IsDBNull(TxtNFCallsAnsweredCharged.Text)) Then
                line = TxtNFCallsAnsweredCharged.Text
            End If
            writers.WriteLine(line)

            line = ""
            If Not (IsDBNull(TxtNFCallsAnsweredCostPerCall.Text)) Then
                line = TxtNFCallsAnsweredCostPerCall.Text
            End If
            writers.WriteLine(line)

            line = ""
            If Not (IsDBNull(TxtNFCallsAnsweredIncluded.Text)) Then
                line = TxtNFCallsAnsweredIncluded.Text
            End If
            writers.WriteLine(line)

            line = ""
            If Not (IsDBNull(TxtNFCallsAnsweredTotalCostCharged.Text)) Then
                line = TxtNFCallsAnsweredTotalCostCharged.Text
            End If
            writers.WriteLine(line)

            line = ""
            If Not (IsDBNull(TxtNFBillingExtras.Text)) Then
                line = TxtNFBillingExtras.Text
            End If
            writers.WriteLine(line)

            line = ""
            If Not (IsDBNull(TxtNFBillingExtrasTotal.Text)) Then
                line = TxtNFBillingExtrasTotal.Text
            End If
            writers.WriteLine(line)

            line = ""
            If Not (IsDBNull(TxtNFCallsAnswered.Text)) Then
                line = TxtNFCallsAnswered.Text
            End If
            writers.WriteLine(line)

            line = ""
            If Not (IsDBNull(TxtNFCallsPatched.Text)) Then
                line = TxtNFCallsPatched.Text
            End If
            writers.WriteLine(line)

            line = ""
            If Not (IsDBNull(TxtNFCallsPatchedCharged.Text)) Then
                line = TxtNFCallsPatchedCharged.Text
            End If
            writers.WriteLine(line)

            line = ""
            If Not (IsDBNull(TxtNFCallsPatchedIncluded.Text)) Then
                line = TxtNFCallsPatchedIncluded.Text
            End If
            writers.WriteLine(line)

            line = ""
            If Not (IsDBNull(TxtNFMessagesEmailedFCostPerMessageEmailed.Text)) Then
                line = TxtNFMessagesEmailedFCostPerMessageEmailed.Text
            End If
            writers.WriteLine(line)

            line = ""
            If Not (IsDBNull(TxtNFMessagesRelayedCostPer.Text)) Then
                line = TxtNFMessagesRelayedCostPer.Text
            End If
            writers.WriteLine(line)

            line = ""
            If Not (IsDBNull(TxtNFMessagesTexgtedCostPerMessageTexted.Text)) Then
                line = TxtNFMessagesTexgtedCostPerMessageTexted.Text
            End If
            writers.WriteLine(line)

            line = ""
            If Not (IsDBNull(TxtNFEndDate.Text)) Then
                line = TxtNFEndDate.Text
            End If
            writers.WriteLine(line)

            line = ""
            If Not (IsDBNull(TxtNFMessagesFaxedIncluded.Text)) Then
                line = TxtNFMessagesFaxedIncluded.Text
            End If
            writers.WriteLine(line)

            line = ""
            If Not (IsDBNull(TxtNFMessagesFaxedTotalCharge.Text)) Then
                line = TxtNFMessagesFaxedTotalCharge.Text
            End If
            writers.WriteLine(line)

            line = ""
            If Not (IsDBNull(TxtNFMessagesEmailed.Text)) Then
                line = TxtNFMessagesEmailed.Text
            End If
            writers.WriteLine(line)

            line = ""
            If Not (IsDBNull(TxtNFMessagesEmailedCharged.Text)) Then
                line = TxtNFMessagesEmailedCharged.Text
            End If
            writers.WriteLine(line)

            line = ""
            If Not (IsDBNull(TxtNFMessagesEmailedIncluded.Text)) Then
                line = TxtNFMessagesEmailedIncluded.Text
            End If
            writers.WriteLine(line)

            line = ""
            If Not (IsDBNull(TxtNFMessagesRelayed.Text)) Then
                line = TxtNFMessagesRelayed.Text
            End If
            writers.WriteLine(line)

            line = ""
            If Not (IsDBNull(TxtNFMessagesRelayedIncluded.Text)) Then
                line = TxtNFMessagesRelayedIncluded.Text
            End If
            writers.WriteLine(line)

            line = ""
            If Not (IsDBNull(TxtNFMessagesTexted.Text)) Then
                line = TxtNFMessagesTexted.Text
            End If
            writers.WriteLine(line)

            line = ""
            If Not (IsDBNull(TxtNFMonthlyFee.Text)) Then
                line = TxtNFMonthlyFee.Text
            End If
            writers.WriteLine(line)

            line = ""
            If Not (IsDBNull(TxtNFMessagesEmailedTotalCostCharged.Text)) Then
                line = TxtNFMessagesEmailedTotalCostCharged.Text
            End If
            writers.WriteLine(line)

            line = ""
            If Not (IsDBNull(TxtNFMessagesFaxed.Text)) Then
                line = TxtNFMessagesFaxed.Text
            End If
            writers.WriteLine(line)

            line = ""
            If Not (IsDBNull(TxtNFMessagesFaxedCharged.Text)) Then
                line = TxtNFMessagesFaxedCharged.Text
            End If
            writers.WriteLine(line)

            line = ""
            If Not (IsDBNull(TxtNFNAme.Text)) Then
                line = TxtNFNAme.Text
            End If
            writers.WriteLine(line)

            line = ""
            If Not (IsDBNull(TxtNFMessagesTextedCharged.Text)) Then
                line = TxtNFMessagesTextedCharged.Text
            End If
            writers.WriteLine(line)

            line = ""
            If Not (IsDBNull(TxtNFMessagesTextedIncluded.Text)) Then
                line = TxtNFMessagesTextedIncluded.Text
            End If
            writers.WriteLine(line)

            line = ""
            If Not (IsDBNull(TxtNFOOH.Text)) Then
                line = TxtNFOOH.Text
            End If
            writers.WriteLine(line)

            line = ""
            If Not (IsDBNull(TxtNFOOHCharged.Text)) Then
                line = TxtNFOOHCharged.Text
            End If
            writers.WriteLine(line)

            line = ""
            If Not (IsDBNull(TxtNFOOHCostPer.Text)) Then
                line = TxtNFOOHCostPer.Text
            End If
            writers.WriteLine(line)

            line = ""
            If Not (IsDBNull(TxtNFOOHIncluded.Text)) Then
                line = TxtNFOOHIncluded.Text
            End If
            writers.WriteLine(line)

            line = ""
            If Not (IsDBNull(TxtNFOOHTotalCharged.Text)) Then
                line = TxtNFOOHTotalCharged.Text
            End If
            writers.WriteLine(line)

            line = ""
            If Not (IsDBNull(TxtNFOutgoingCalls.Text)) Then
                line = TxtNFOutgoingCalls.Text
            End If
            writers.WriteLine(line)

            line = ""
            If Not (IsDBNull(TxtNFOutgoingCharged.Text)) Then
                line = TxtNFOutgoingCharged.Text
            End If
            writers.WriteLine(line)

            line = ""
            If Not (IsDBNull(TxtNFOutgoingCostPerCall.Text)) Then
                line = TxtNFOutgoingCostPerCall.Text
            End If
            writers.WriteLine(line)

            line = ""
            If Not (IsDBNull(TxtNFOutgoingIncluded.Text)) Then
                line = TxtNFOutgoingIncluded.Text
            End If
            writers.WriteLine(line)

            line = ""
            If Not (IsDBNull(TxtNFOutgoingTotalCharged.Text)) Then
                line = TxtNFOutgoingTotalCharged.Text
            End If
            writers.WriteLine(line)

            line = ""
            If Not (IsDBNull(TxtNFCallsPatchedCostPerCall.Text)) Then
                line = TxtNFCallsPatchedCostPerCall.Text
            End If
            writers.WriteLine(line)

            line = ""
            If Not (IsDBNull(TxtNFCallsPatchedTotalCharged.Text)) Then
                line = TxtNFCallsPatchedTotalCharged.Text
            End If
            writers.WriteLine(line)

            line = ""
            If Not (IsDBNull(TxtNFPostCode.Text)) Then
                line = TxtNFPostCode.Text
            End If
            writers.WriteLine(line)

            line = ""
            If Not (IsDBNull(TxtNFScheme.Text)) Then
                line = TxtNFScheme.Text
            End If
            writers.WriteLine(line)

            line = ""
            If Not (IsDBNull(TxtNFStartDate.Text)) Then
                line = TxtNFStartDate.Text
            End If
            writers.WriteLine(line)

            line = ""
            If Not (IsDBNull(TxtNFMessagesTextedTotalCostMessageTexted.Text)) Then
                line = TxtNFMessagesTextedTotalCostMessageTexted.Text
            End If
            writers.WriteLine(line)

            line = ""
            If Not (IsDBNull(TxtNFMessagesRelayedTotalCost.Text)) Then
                line = TxtNFMessagesRelayedTotalCost.Text
            End If
            writers.WriteLine(line)

            line = ""
            If Not (IsDBNull(TxtMessagesFaxedCostPerMsgFaxed.Text)) Then
                line = TxtMessagesFaxedCostPerMsgFaxed.Text
            End If
            writers.WriteLine(line)

            line = ""
            If Not (IsDBNull(TxtMessagesRelayedCharged.Text)) Then
                line = TxtMessagesRelayedCharged.Text
            End If
            writers.WriteLine(line)

            line = ""
            ' TxtNoOfHeadingLines is the 54th line. The default file in New fills it with "0"
            ' after 53 empty lines, so any field inserted above it moves that "0" into the wrong
            ' box.
            If Not (IsDBNull(TxtNoOfHeadingLines.Text)) Then
                line = TxtNoOfHeadingLines.Text
            End If
            writers.WriteLine(line)

            line = ""
            ' The 55th line. fLoadfields swaps this value for the Desktop folder when it does not
            ' name an existing directory.
            If Not (IsDBNull(TxtDefaultLocation.Text)) Then
                line = TxtDefaultLocation.Text
            End If
            writers.WriteLine(line)
            ' The last five fields sit in their own Try whose Catch discards any error. A failure
            ' while writing them still lets the writer close and the function return True.
            ' fLoadfields reads these five under a matching guard.
            Try
                line = ""
                If Not (IsDBNull(TxtUD1.Text)) Then
                    line = TxtUD1.Text
                End If
                writers.WriteLine(line)

                line = ""
                If Not (IsDBNull(txtUD2.Text)) Then
                    line = txtUD2.Text
                End If
                writers.WriteLine(line)

                line = ""
                If Not (IsDBNull(TxtUD3.Text)) Then
                    line = TxtUD3.Text
                End If
                writers.WriteLine(line)

                line = ""
                If Not (IsDBNull(txtIncluded.Text)) Then
                    line = txtIncluded.Text
                End If
                writers.WriteLine(line)

                line = ""
                If Not (IsDBNull(TxtPaged.Text)) Then
                    line = TxtPaged.Text
                End If
                writers.WriteLine(line)

            Catch ex As Exception

            End Try

            ' Closing flushes the buffered lines to disk. The True result is what lets
            ' BtnTFSave_Click close the form.
            writers.Close()
            Return True
        Catch ex As Exception
            ' writers is still Nothing here when the StreamWriter itself could not be created, for
            ' example when the config folder is missing. It is handed to FrmObteTra.CloseWriter
            ' before the message.
            FrmObteTra.CloseWriter(writers)
            Dim strmessage As String = ""
            strmessage = ex.Message
            MsgBox("Unable to update settings " & FullPath, , "Update settings")
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Fills the settings text boxes from the file at Strpathin, reading lines in exactly the order
    ''' fStoreTofile writes them. Strpathin has no declared type, so it arrives as Object and is
    ''' converted to String on assignment.
    ''' </summary>
    Private Sub fLoadfields(ByVal Strpathin)
        Dim Strpath As String = Strpathin
        Dim readers As StreamReader = Nothing
        ' Only an exactly empty path is rejected here. A path to a missing file passes this check
        ' and ends in the silent Catch below.
        If Strpath = "" Then
            MsgBox("Must supply a valid path", , "Load structure")
            Exit Sub
        End If
        Try
            readers = New StreamReader(Strpath)
            'Read the first line of text.
            TxtNFAccountRef.Text = readers.ReadLine()
            TxtNFAddress1.Text = readers.ReadLine()
            TxtNFAddress2.Text = readers.ReadLine()
            TxtNFAddress3.Text = readers.ReadLine()
            TxtNFAddress4.Text = readers.ReadLine()
            TxtNFCallsAnsweredCharged.Text = readers.ReadLine()
            TxtNFCallsAnsweredCostPerCall.Text = readers.ReadLine()
            TxtNFCallsAnsweredIncluded.Text = readers.ReadLine()
            TxtNFCallsAnsweredTotalCostCharged.Text = readers.ReadLine()
            TxtNFBillingExtras.Text = readers.ReadLine()
            TxtNFBillingExtrasTotal.Text = readers.ReadLine()
            TxtNFCallsAnswered.Text = readers.ReadLine()
            TxtNFCallsPatched.Text = readers.ReadLine()
            TxtNFCallsPatchedCharged.Text = readers.ReadLine()
            TxtNFCallsPatchedIncluded.Text = readers.ReadLine()
            TxtNFMessagesEmailedFCostPerMessageEmailed.Text = readers.ReadLine()
            TxtNFMessagesRelayedCostPer.Text = readers.ReadLine()
            TxtNFMessagesTexgtedCostPerMessageTexted.Text = readers.ReadLine()
            TxtNFEndDate.Text = readers.ReadLine()
            TxtNFMessagesFaxedIncluded.Text = readers.ReadLine()
            TxtNFMessagesFaxedTotalCharge.Text = readers.ReadLine()
            TxtNFMessagesEmailed.Text = readers.ReadLine()
            TxtNFMessagesEmailedCharged.Text = readers.ReadLine()
            TxtNFMessagesEmailedIncluded.Text = readers.ReadLine()
            TxtNFMessagesRelayed.Text = readers.ReadLine()
            TxtNFMessagesRelayedIncluded.Text = readers.ReadLine()
            TxtNFMessagesTexted.Text = readers.ReadLine()
            TxtNFMonthlyFee.Text = readers.ReadLine()
            TxtNFMessagesEmailedTotalCostCharged.Text = readers.ReadLine()
            TxtNFMessagesFaxed.Text = readers.ReadLine()
            TxtNFMessagesFaxedCharged.Text = readers.ReadLine()
            TxtNFNAme.Text = readers.ReadLine()
            TxtNFMessagesTextedCharged.Text = readers.ReadLine()
            TxtNFMessagesTextedIncluded.Text = readers.ReadLine()
            TxtNFOOH.Text = readers.ReadLine()
            TxtNFOOHCharged.Text = readers.ReadLine()
            TxtNFOOHCostPer.Text = readers.ReadLine()
            TxtNFOOHIncluded.Text = readers.ReadLine()
            TxtNFOOHTotalCharged.Text = readers.ReadLine()
            TxtNFOutgoingCalls.Text = readers.ReadLine()
            TxtNFOutgoingCharged.Text = readers.ReadLine()
            TxtNFOutgoingCostPerCall.Text = readers.ReadLine()
            TxtNFOutgoingIncluded.Text = readers.ReadLine()
            TxtNFOutgoingTotalCharged.Text = readers.ReadLine()
            TxtNFCallsPatchedCostPerCall.Text = readers.ReadLine()
            TxtNFCallsPatchedTotalCharged.Text = readers.ReadLine()
            TxtNFPostCode.Text = readers.ReadLine()
            TxtNFScheme.Text = readers.ReadLine()
            TxtNFStartDate.Text = readers.ReadLine()
            TxtNFMessagesTextedTotalCostMessageTexted.Text = readers.ReadLine()
            TxtNFMessagesRelayedTotalCost.Text = readers.ReadLine()
            TxtMessagesFaxedCostPerMsgFaxed.Text = readers.ReadLine()
            TxtMessagesRelayedCharged.Text = readers.ReadLine()
            TxtNoOfHeadingLines.Text = readers.ReadLine()
            TxtDefaultLocation.Text = readers.ReadLine()
            ' Directory.Exists returns False for an empty or missing path, so the empty
            ' default-location line in a new file becomes the Desktop folder. Example: a saved
            ' C:\Reports that was later deleted is shown as the Desktop path.
            If System.IO.Directory.Exists(TxtDefaultLocation.Text) Then

            Else
                TxtDefaultLocation.Text = My.Computer.FileSystem.SpecialDirectories.Desktop
            End If
            ' Mirrors the guarded block in fStoreTofile. Any error while reading the last five
            ' lines is ignored, and the fields already loaded keep their values.
            Try
                TxtUD1.Text = readers.ReadLine()
                txtUD2.Text = readers.ReadLine()
                TxtUD3.Text = readers.ReadLine()
                txtIncluded.Text = readers.ReadLine()
                TxtPaged.Text = readers.ReadLine()
            Catch ex As Exception

            End Try

            readers.Close()
        Catch ex As Exception
            ' Any failure, including a missing file, closes the reader if it was opened and
            ' returns without a message. Fields read before the failure keep their new values, and
            ' the rest keep what they held before.
            If readers IsNot Nothing Then readers.Close()
        End Try
        readers = Nothing
    End Sub
    ''' <summary>
    ''' Returns whether LocationFolderPath names an existing directory. An empty path, or an
    ''' exception from DirectoryInfo such as one for illegal path characters, shows a message box
    ''' and leaves through Exit Function. That returns the Boolean default False, so callers get the
    ''' same result as for a missing folder.
    ''' </summary>
    Public Function FolderExists(ByVal LocationFolderPath As String) As Boolean
        If LocationFolderPath = "" Then
            MsgBox("Must specify folder", , "Save Structure")
            Exit Function
        End If
        Try
            Dim dir As New DirectoryInfo(LocationFolderPath)

            Return dir.Exists
        Catch ex As Exception
            MsgBox(ex.Message, , "save")
            Exit Function

        End Try

    End Function
    ''' <summary>
    ''' Validates the form and checks the default folder. Only then does it write the settings file
    ''' and close the form.
    ''' </summary>
    Private Sub BtnTFSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnTFSave.Click
        Dim strpath As String = ""
        Dim line As String = ""
        Dim writers As StreamWriter
        Dim strmessage As String = ""
        Dim lines As String = ""
        strmessage = ""
        ' fValidateNFFields receives an empty string, and its returned text decides below whether
        ' saving may go ahead.
        strmessage = fValidateNFFields(strmessage)
        ' Appending a backslash makes GetDirectoryName return the whole typed path instead of its
        ' parent: C:\Reports becomes C:\Reports\, whose directory name is C:\Reports. When
        ' GetDirectoryName returns Nothing, the If operator falls back to the raw text.
        If Not (FolderExists(If(System.IO.Path.GetDirectoryName(TxtDefaultLocation.Text & "\"), TxtDefaultLocation.Text))) Then
            If strmessage = "" Or strmessage = "Found Criteria" Then
                strmessage = "Default folder does not exist"
            End If

        End If
        ' An empty result and "Found Criteria" both count as passing validation, and any other
        ' text blocks the save. The folder message is used only when validation passed, so a
        ' validation message is shown in its place.
        If strmessage <> "" And strmessage <> "Found Criteria" Then
            MsgBox(strmessage, , "Validate before saving")
        Else
            line = ""
            ' Saving always targets config\NFCFG.CII beside the executable, the same file New
            ' creates and loads. TxtDefaultLocation only has to exist; it is not where the
            ' settings are written.
            line = System.IO.Path.GetDirectoryName(Application.ExecutablePath) & "\config\NFCFG.CII"

            If Not fStoreTofile("", line) Then Exit Sub

            ' When fStoreTofile could not write the file, its own message box is shown and the form
            ' stays open.
            Me.Close()
        End If
    End Sub

    Private Sub TxtNFMessagesRelayedTotalMessageRelayedCharged_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtNFMessagesRelayedTotalCost.TextChanged

    End Sub

    ''' <summary>
    ''' Builds the form's controls, makes sure the settings file exists, and then loads it. Each
    ''' time the form opens it therefore starts from the last saved settings or from the default
    ''' file.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        Dim readers As StreamReader
        Dim writers As StreamWriter
        Dim strpath As String = ""
        strpath = System.IO.Path.GetDirectoryName(Application.ExecutablePath) & "\config\NFCFG.CII"
        If FrmObteTra.FileExists(strpath) Then
        Else
            ' FrmObteTra.MakeFile is called before the StreamWriter opens the same path. The
            ' writer then overwrites whatever that call left in the file.
            FrmObteTra.MakeFile(strpath)
            Try
                writers = New StreamWriter(strpath)
                Dim reccounitnew As Integer = 0
                ' The default file has 55 lines: 53 empty columns, a "0" heading line count and
                ' an empty default folder. fLoadfields reads 60 lines, and every read past the end
                ' comes back as Nothing, which leaves those text boxes empty.
                For reccounitnew = 1 To 53
                    writers.WriteLine("")
                Next
                writers.WriteLine("0")
                writers.WriteLine("")

                writers.Close()
            Catch ex As Exception
                ' A failed default write shows a message, but fLoadfields below still runs. The
                ' form opens with whatever it manages to read, which may be nothing.
                MsgBox("Unable to update settings " & strpath, , " Update Settings")
            End Try
        End If
        fLoadfields(strpath)
    End Sub
    ''' <summary>
    ''' Highlights the hovered button with an olive border and a light green-grey background. Each
    ''' control listed in Handles must be a Button, or the CType cast throws.
    ''' </summary>
    Private Sub Btn_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnTFSave.MouseEnter, BtnTFCancel.MouseEnter, BtnStoreToFile.MouseEnter, BtnRestoreFromFile.MouseEnter, BtnBrowseForFile.MouseEnter
        Dim Btn As Button = CType(sender, Button)
        Btn.FlatAppearance.BorderColor = System.Drawing.Color.Olive
        Btn.BackColor = System.Drawing.Color.FromArgb(191, 223, 216)
    End Sub
    ''' <summary>
    ''' Restores a black border and the near-white background when the pointer leaves any of the
    ''' same five buttons, undoing Btn_MouseEnter.
    ''' </summary>
    Private Sub Btn_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnTFSave.MouseLeave, BtnTFCancel.MouseLeave, BtnStoreToFile.MouseLeave, BtnRestoreFromFile.MouseLeave, BtnBrowseForFile.MouseLeave
        Dim Btn As Button = CType(sender, Button)
        Btn.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Btn.BackColor = System.Drawing.Color.FromArgb(249, 249, 249)
    End Sub
End Class
