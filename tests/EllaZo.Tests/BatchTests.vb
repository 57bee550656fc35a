''' <summary>
''' Runs one real batch pass over a temporary import folder and checks where each file ends up, what
''' the counters show, that Stop ends the cycle and what the exported results hold. The customer and
''' direct debit layouts are saved through their own forms first, then the main form is pointed at
''' the folders. Start is posted to the UI queue rather than awaited, and Stop is pressed only once
''' a pass has ended.
''' </summary>
Public Class BatchTests

    <Fact>
    Public Sub BatchPassMovesGoodAndBadFiles()
        Dim form = TestProgram.Main()
        UseSampleCompany(form)
        ' The tick count makes the folder new on each run, so files left by an earlier run cannot
        ' change the counts below.
        Dim root = Path.Combine(Path.GetTempPath(), "EllaZoBatch" & DateTime.Now.Ticks)
        Directory.CreateDirectory(root & "/import/Customer")
        File.WriteAllText(root & "/import/Customer/good.csv", "Ref,Name" & vbCrLf & "BATCH01,Batch Customer One" & vbCrLf)
        File.WriteAllText(root & "/import/Customer/bad.csv", "Ref,Name" & vbCrLf & "BATCHACCOUNTTOOLONG,Too Long" & vbCrLf)
        ' A direct debit file is validated too: its unknown customer fails it.
        Directory.CreateDirectory(root & "/import/DD")
        ' Also fails validation here: NOSUCH01 names no customer in the sample company.
        File.WriteAllText(root & "/import/DD/bad.csv", "Account,Invoice,Status,Amount,Collected" & vbCrLf & "NOSUCH01,INV1,Paid,5.00,15/03/2024" & vbCrLf)
        Dim debits = OnUi(Function() New EllaZo.FrmDirectDebitStructure())
        For Each box In {"TxtNoOfHeadingLines:1", "TxtDFAccountRef:1", "TxtDFCommentInvNo:2", "TxtDFStatus:3", "TxtDFAmount:4", "TxtDFCollectionDate:5",
                         "TxtDFPayerName:", "TxtDFAccountName:", "TxtDFClient:", "TxtDFSageBankAccount:1200", "TxtDefaultLocation:" & root}
            ' The split is made at the first colon only, so a path value keeps its own colons:
            ' "TxtDefaultLocation:C:\t" gives the box TxtDefaultLocation and the text "C:\t". A
            ' blank value leaves that field unmapped.
            SetText(debits, box.Split(":"c)(0), box.Substring(box.IndexOf(":"c) + 1))
        Next
        Click(debits, "BtnTFSave")
        OnUi(Sub() debits.Dispose())
        ' Cleared at the end of the test, along with bRegisteredForCustomer, so these flags do not
        ' outlast it.
        form.bRegisteredForDirectDebit = True
        ' The customer layout: account ref in column 1, name in column 2, one heading line.
        Dim layout = OnUi(Function() New EllaZo.frmCustomerStructure())
        SetText(layout, "TxtNoOfHeadingLines", "1")
        SetText(layout, "TxtCFSageAccountREf", "1")
        SetText(layout, "TxtCFAccountName", "2")
        SetText(layout, "TxtDefaultLocation", root)
        Click(layout, "BtnCFSave")
        form.bRegisteredForCustomer = True
        For Each setting In {({"TxtBoxImportPath", root & "/import"}), ({"TxtBoxSuccessPath", root & "/success"}), ({"TxtBoxFailedPath", root & "/failed"}),
                             ({"TxtBoxCustomerFolder", "Customer"}), ({"TxtBoxDirectDebitFolder", "DD"}), ({"TxtBoxInterval", "0.02"}), ({"TxtLogFileLocation", root})}
            SetText(form, setting(0), setting(1))
        Next
        TakeMessages()
        Dim batchButton = CType(Member(form, "BtnBatch"), Button)
        ' The caption is how the test tracks the button's state: it is set to &Start before the
        ' click and awaited back as &Start after Stop.
        OnUi(Sub() batchButton.Text = "&Start")
        ' Start runs until Stop: it is clicked without waiting for it to return.
        OnUi(Sub() batchButton.BeginInvoke(New Action(Sub() Click(form, "BtnBatch"))))
        ' Each failed file is joined by its .TXT error log, so one bad file makes two entries;
        ' good.csv alone reaches success.
        Assert.True(WaitFor(Function() Directory.Exists(root & "/failed/Customer") AndAlso Directory.GetFiles(root & "/failed/Customer").Length = 2 AndAlso
                                       Directory.GetFiles(root & "/success/Customer").Length = 1 AndAlso
                                       Directory.Exists(root & "/failed/DD") AndAlso Directory.GetFiles(root & "/failed/DD").Length = 2, 60))
        ' Stop is pressed once the pass has ended and the countdown to the next one is armed.
        Dim results = CType(Member(form, "ListBoxBatchResults"), ListBox)
        ' Both conditions are needed so that Stop falls between passes, not in the middle of one.
        Assert.True(WaitFor(Function() OnUi(Function() form.bTimerRunning AndAlso results.Items.Cast(Of Object).Any(Function(item) item.ToString().StartsWith("Batch Processing Ending")))))
        Click(form, "BtnBatch")
        Assert.True(WaitFor(Function() OnUi(Function() batchButton.Text) = "&Start"))
        ' The pass moved both customer files out of the import folder.
        Assert.Empty(Directory.GetFiles(root & "/import/Customer"))
        ' After Stop no pass runs: a file put into the import folder stays there past the interval.
        File.WriteAllText(root & "/import/Customer/late.csv", "Ref,Name" & vbCrLf & "LATE01,Late Customer" & vbCrLf)
        ' At the 0.02 interval, a further pass would have run well within these four seconds.
        Threading.Thread.Sleep(4000)
        Assert.True(OnUi(Function() File.Exists(root & "/import/Customer/late.csv")))
        Dim errors = File.ReadAllText(Directory.GetFiles(root & "/failed/Customer", "*.TXT")(0))
        Assert.Contains("Error log for bad.csv", errors)
        ' One good file against two bad ones: one customer file and one direct debit file.
        Assert.Equal("1", OnUi(Function() CType(Member(form, "lblNumberOfSuccessfulFilesQty"), Control).Text))
        Assert.Equal("2", OnUi(Function() CType(Member(form, "lblNumberOfFailedFilesQty"), Control).Text))
        ' No message boxes were raised during the run; the earlier TakeMessages call cleared any
        ' from setup.
        Assert.Empty(TakeMessages())
        ' Export Batch Results writes the list box to the log folder.
        DialogHandler = Function(dialog)
                            ' Only the name prompt has a text box; returning False lets any other
                            ' dialog through untouched.
                            Dim box = dialog.Controls.OfType(Of TextBox)().FirstOrDefault()
                            If box Is Nothing Then Return False
                            box.Text = "run1"
                            dialog.DialogResult = DialogResult.OK
                            dialog.Close()
                            Return True
                        End Function
        Try
            Click(form, "BtnExportBatchResults")
        Finally
            DialogHandler = Nothing
        End Try
        ' The export is named BILOG plus the entered name plus .TXT, in the folder set as
        ' TxtLogFileLocation.
        Dim log = File.ReadAllText(root & "/BILOGrun1.TXT")
        Assert.Contains("Batch Processing Stopped", log)
        Assert.Contains("good.csv", log)
        form.bRegisteredForCustomer = False
        form.bRegisteredForDirectDebit = False
    End Sub

End Class
