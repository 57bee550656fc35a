' Prepares the wizard form on first load. It empties the wizard of pages, shows a splash screen on
' its own thread and binds the grids. It makes sure the config folder and its settings file exist,
' copying them from a historic install folder or writing defaults on first run. It then reads the
' settings file line by line into the form's boxes, splits and checks the activation key, and
' turns its feature codes into flags and title text. Only once activation is decided does it add
' back the import page or the connect page, while shared fields such as Strfeatures, StrModules,
' strharddiskkey and bActivationValid carry results between these stages and to the rest of the
' form.
Imports System.IO
Imports System.Threading

Partial Public Class FrmObteTra
    Inherits System.Windows.Forms.Form

    Private Sub EllaZo_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim bconnected As Boolean = False
        Dim objStreamReader As StreamReader
        Dim streamWrite As StreamWriter
        Dim nexter As String
        Dim strvalueimports42cfgfile As String = ""
        Dim stractivationscfgfile As String = ""
        Dim strlicenceid As String = ""
        Dim losecomma As Integer = 0
        ' Used only as the link data of the Help label, so whatever handles the link click
        ' receives this address.
        Dim strmylocaladdress As String = "https://www.taltevio.co.uk/services/business-software/tailored-services/"

        ' Stays True until the last line of this handler, so other handlers on the form can tell
        ' changes made during loading from user actions.
        bloading = True
        '*** CL219
        LinkLabel1.Links.Add(0, strmylocaladdress.Length, strmylocaladdress)
        LinkLabel1.Text = "Help"

        '***CL110
        StrFullPath = ""
        Me.Text = "ObteTra  " & Space(10) & StrSage50SelectedCompanyName & Space(10) & "v" & My.Application.Info.Version.Major.ToString & "." & My.Application.Info.Version.Minor.ToString & "." & My.Application.Info.Version.Build.ToString & "." & My.Application.Info.Version.Revision.ToString

        BtnExportToFile.Visible = False
        BtnBatch.Visible = False
        BtnExportValidationResults.Visible = False
        BtnExportImportResults.Visible = False
        BtnExportBatchResults.Visible = False
        ' The handler is detached while every page is removed, so emptying the wizard does not run
        ' page-change logic; pages are added back only after activation is checked.
        RemoveHandler TabCtlWizard.SelectedIndexChanged, AddressOf TabCtlWizard_SelectedIndexChanged
        TabCtlWizard.TabPages.Remove(TabConnect)
        TabCtlWizard.TabPages.Remove(TabSelectFileToImport)
        TabCtlWizard.TabPages.Remove(TabSelectImport)
        TabCtlWizard.TabPages.Remove(TabViewImportResults)
        TabCtlWizard.TabPages.Remove(TabViewValidationResults)
        TabCtlWizard.TabPages.Remove(TabBatchImportRoutine)
        AddHandler TabCtlWizard.SelectedIndexChanged, AddressOf TabCtlWizard_SelectedIndexChanged

        bLoad = True
        BtnNext.Visible = True
        BtnNext.Text = "&Next"

        ' With OwnerDrawFixed the tab control raises DrawItem for each header instead of drawing
        ' it itself, and the fixed 200 by 20 size gives every header the same width.
        TabCtlWizard.DrawMode = TabDrawMode.OwnerDrawFixed

        TabCtlWizard.ItemSize = New Size(New Point(200, 20))
        TabCtlWizard.SizeMode = TabSizeMode.Fixed

        Try
            'SPLASH
            splash = New SplashScreen1
            splash.TopMost = True
            'Show the splash
            threadSP = New Thread(New ThreadStart(Sub() splash.ShowDialog()))
            threadSP.Start()
        Catch ex As Exception
        End Try
        Try
            StrWhereAt = "Setting up temporary tables"
            ' Must run before the binding below, since dtCompanies, dtValidation and dtImport are
            ' bound straight after it.
            Build_DataTables()
            '*** CL111
            DataGridCompanies.AutoGenerateColumns = False
            DataGridValidation.AutoGenerateColumns = False

            DataGridCompanies.DataSource = dtCompanies.DefaultView
            DataGridValidation.DataSource = dtValidation.DefaultView
            DataGridImport.DataSource = dtImport.DefaultView
            Try
                ' Has its own Try so a grid with fewer than four columns loses only the sizing,
                ' not the bindings above; the fourth column is hidden.
                DataGridImport.Columns(0).Width = 200  '*** data field name
                DataGridImport.Columns(1).Width = 200   '*** Selected field name
                DataGridImport.Columns(2).Width = 450    '*** Value to be imported
                DataGridImport.Columns(3).Visible = False
            Catch ex As Exception
            End Try
        Catch ex As Exception
        End Try
        Try
            StrSelectedCompany = ""
            ' All settings live in a config folder next to the executable, and the folder is
            ' created if missing before any file inside it is checked or written.
            strvalueimports42cfgfile = System.IO.Path.GetDirectoryName(Application.ExecutablePath) & "\config\bfImports.cfg"
            If FolderExists(System.IO.Path.GetDirectoryName(Application.ExecutablePath) & "\config") = True Then

            Else
                MakeFolder(System.IO.Path.GetDirectoryName(Application.ExecutablePath) & "\config")
            End If
            bFirstRun = False
            StrWhereAt = "Checking settings"

            Me.splash.UpdateMessage("Checking settings")
            If FileExists(System.IO.Path.GetDirectoryName(Application.ExecutablePath) & "\config\bfImports.cfg") = True Then

            Else
                ' bFirstRun marks a fresh config folder and is tested again after the companies
                ' are listed.
                bFirstRun = True
                Me.splash.UpdateMessage("First Run Setup")
                Dim folder As String = "C:\program files (x86)\Qualatix Ltd"
                Dim bHistoricinstall As Boolean = False
                ' Searches the historic install folder and all its subfolders; the first file
                ' named bfImports.cfg or bfImportsx.cfg ends the search, so at most one of the two
                ' is copied here, and a failed copy still ends it without setting
                ' bHistoricinstall.
                If FolderExists(folder) Then
                    Try
                        For Each strFile As String In Directory.GetFiles(folder, "*", SearchOption.AllDirectories)
                            Dim name As String = System.IO.Path.GetFileName(strFile)
                            Dim path As String = System.IO.Path.GetFullPath(strFile)

                            If name = "bfImports.cfg" Then
                                Try
                                    My.Computer.FileSystem.CopyFile(path, System.IO.Path.GetDirectoryName(Application.ExecutablePath) & "\config\bfImports.cfg")
                                    bHistoricinstall = True
                                Catch ex As Exception
                                    name = name
                                End Try
                                Exit For
                            ElseIf name = "bfImportsx.cfg" Then
                                Try

                                    My.Computer.FileSystem.CopyFile(path, System.IO.Path.GetDirectoryName(Application.ExecutablePath) & "\config\bfImportsx.cfg")
                                    bHistoricinstall = True
                                Catch ex As Exception
                                    name = name
                                End Try
                                Exit For
                            End If
                        Next
                    Catch ex As Exception

                    End Try
                End If

                Try
                    ' Defaults are written only when nothing was copied; if just one file was
                    ' copied, the activations check below searches for bfImportsx.cfg again.
                    If bHistoricinstall = False Then
                        MakeFile(System.IO.Path.GetDirectoryName(Application.ExecutablePath) & "\config\bfImports.cfg")
                        MakeFile(System.IO.Path.GetDirectoryName(Application.ExecutablePath) & "\config\bfImportsx.cfg")
                        ' The first line written is TxtPathToCompanyFile's text as it stands after
                        ' this call.
                        SubFindLoadedVersions()
                        Try
                            ' Line order must match the reader below: company path; six blank
                            ' lines for company, user name, password and the import, success and
                            ' failed paths; supplier and transaction folders; interval 30; a blank
                            ' log file location; then the customer, sales order, purchase order,
                            ' invoice, direct debit and NCALL folders.
                            streamWrite = New System.IO.StreamWriter(System.IO.Path.GetDirectoryName(Application.ExecutablePath) & "\config\bfImports.cfg")
                            streamWrite.WriteLine(TxtPathToCompanyFile.Text)
                            streamWrite.WriteLine("")
                            streamWrite.WriteLine("")
                            streamWrite.WriteLine("")
                            streamWrite.WriteLine("")
                            streamWrite.WriteLine("")
                            streamWrite.WriteLine("")
                            streamWrite.WriteLine("Supplier")
                            streamWrite.WriteLine("Transaction")
                            streamWrite.WriteLine("30")
                            streamWrite.WriteLine("")
                            streamWrite.WriteLine("Customer")
                            streamWrite.WriteLine("SalesOrder")
                            streamWrite.WriteLine("PurchaseOrder")
                            streamWrite.WriteLine("Invoice")
                            streamWrite.WriteLine("DirectDebit")
                            streamWrite.WriteLine("nCall")
                            streamWrite.Close()
                        Catch ex As Exception
                        End Try
                        Try
                            streamWrite = New System.IO.StreamWriter(System.IO.Path.GetDirectoryName(Application.ExecutablePath) & "\config\bfImportsx.cfg")
                            ' The activations file gets a single empty line, in the place the
                            ' activation key is read from.
                            streamWrite.WriteLine("") '*********leave Data gap
                            streamWrite.Close()
                        Catch ex As Exception
                        End Try
                    End If
                Catch ex As Exception

                End Try

            End If
        Catch ex As Exception

            StrFullPath = StrFullPath
        End Try
        Try
            Me.splash.UpdateMessage("Read Configuration")
        Catch ex As Exception
        End Try
        '*********Get the last setting ********
        Try

            ' Values are read in fixed order, one per line; ReadLine returns Nothing past the end
            ' of the file, so a short file leaves later boxes empty instead of raising an error,
            ' and mainly a failure to open the file reaches the Catch.
            objStreamReader = New StreamReader(strvalueimports42cfgfile, System.Text.Encoding.Default)
            nexter = objStreamReader.ReadLine
            ' The company path and name are cut to 150 characters, the user name and password to
            ' 60.
            TxtPathToCompanyFile.Text = Mid(nexter, 1, 150) ' full path including company name
            nexter = objStreamReader.ReadLine
            StrSelectedCompany = Mid(nexter, 1, 150) ' company name
            StrSelectedSageDataPath = StrSelectedCompany     ' alternative name same variable
            nexter = objStreamReader.ReadLine
            MskTxtBoxSage50UserName.Text = Mid(nexter, 1, 60) '*****CL202
            nexter = objStreamReader.ReadLine
            ' The fourth line holds the password in protected form, and UnprotectPassword turns it
            ' back before it fills the box.
            MskTxtBoxSage50Password.Text = Mid(UnprotectPassword(nexter), 1, 60) '*****CL202
            nexter = objStreamReader.ReadLine
            ' The box is ticked whenever the read gets this far, whatever the file holds.
            ChkBoxRememberSettings.Checked = True '*** CL211
            TxtBoxImportPath.Text = nexter
            nexter = objStreamReader.ReadLine
            TxtBoxSuccessPath.Text = nexter
            nexter = objStreamReader.ReadLine
            TxtBoxFailedPath.Text = nexter
            nexter = objStreamReader.ReadLine
            TxtBoxSupplierFolder.Text = nexter
            nexter = objStreamReader.ReadLine
            TxtBoxTransactionFolder.Text = nexter
            nexter = objStreamReader.ReadLine
            TxtBoxInterval.Text = nexter
            nexter = objStreamReader.ReadLine
            TxtLogFileLocation.Text = nexter
            nexter = objStreamReader.ReadLine
            TxtBoxCustomerFolder.Text = nexter
            nexter = objStreamReader.ReadLine
            TxtBoxSalesOrderFolder.Text = nexter
            nexter = objStreamReader.ReadLine
            TxtBoxPurchaseOrderFolder.Text = nexter
            nexter = objStreamReader.ReadLine
            TxtBoxInvoiceFolder.Text = nexter
            nexter = objStreamReader.ReadLine
            TxtBoxDirectDebitFolder.Text = nexter
            nexter = objStreamReader.ReadLine
            TxtBoxNCALLFolder.Text = nexter
            ' Computed by EncryptHardDiskKey and compared later with the hard-disk key field of
            ' the activation key; it is set again near the end of loading.
            MskTxtBoxLicenceID.Text = objBFEClass.EncryptHardDiskKey("")
            nexter = objStreamReader.ReadLine
            TxtBoxBOMFolder.Text = nexter
            nexter = objStreamReader.ReadLine
            TxtBoxStockFolder.Text = nexter
            ' A file written by first-run setup stops after the NCALL line, so these two boxes
            ' come back empty and get the BOM and Stock defaults.
            If TxtBoxBOMFolder.Text = "" Then
                TxtBoxBOMFolder.Text = "BOM"
            End If
            If TxtBoxStockFolder.Text = "" Then
                TxtBoxStockFolder.Text = "Stock"
            End If

            objStreamReader.Close()
            Me.splash.UpdateMessage("Configuration loaded")
        Catch ex As Exception
            '****find what is loaded
            StrWhereAt = "Checking for loaded versions of Sage"
            ' When the settings file cannot be opened or read, the installed versions are looked
            ' up instead, as on a run with no company path.
            SubFindLoadedVersions()
            SubFindVersion()
        End Try
        Me.splash.UpdateMessage("Checking activations file")
        ' Pauses a second so the message stays on the splash; the same pause follows several
        ' messages below.
        Thread.Sleep(1000)
        '*********************************Check there is an activated flag
        Dim blicfound As Boolean = False
        ' Presence of the activations file decides what follows; without it, and with no copy
        ' found in the historic install folder, the form is marked invalid.
        If FileExists(System.IO.Path.GetDirectoryName(Application.ExecutablePath) & "\config\bfImportsx.cfg") = True Then
            '************ found the file
            blicfound = True
            Me.splash.UpdateMessage("Activations file found")
        Else
            '*******look for the historic install folder
            Dim folder As String = "C:\program files (x86)\Qualatix Ltd"
            If FolderExists(folder) Then
                Try

                    For Each strFile As String In Directory.GetFiles(folder, "*", SearchOption.AllDirectories)
                        Dim name As String = System.IO.Path.GetFileName(strFile)
                        Dim path As String = System.IO.Path.GetFullPath(strFile)

                        If name = "bfImportsx.cfg" Then
                            Try
                                My.Computer.FileSystem.CopyFile(path, System.IO.Path.GetDirectoryName(Application.ExecutablePath) & "\config\bfImportsx.cfg")
                                blicfound = True
                            Catch ex As Exception
                                name = name
                            End Try
                            Exit For
                        End If
                    Next
                Catch ex As Exception

                End Try
            End If
        End If
        ' Stays disabled unless a check below puts a licence message in it.
        mtbActivated.Enabled = False
        If blicfound = True Then

            '*********************************************************
            '******Now look at activation
            '*********************************************************
            Try
                stractivationscfgfile = ""
                stractivationscfgfile = System.IO.Path.GetDirectoryName(Application.ExecutablePath) & "\config\bfImportsx.cfg"
                Me.splash.UpdateMessage("Setting activations")
                objStreamReader = New StreamReader(stractivationscfgfile, System.Text.Encoding.Default)
                'get last setting
                Me.splash.UpdateMessage("Reading activation string")
                ' Only the first line of the activations file is read; it is the activation key,
                ' shown in MskTxtBoxActivationKey and decrypted below.
                nexter = objStreamReader.ReadLine
                Me.splash.UpdateMessage(nexter)
                Thread.Sleep(1000)
                MskTxtBoxActivationKey.Text = nexter
                Me.splash.UpdateMessage("Text " & MskTxtBoxActivationKey.Text)
                Thread.Sleep(1000)
                objStreamReader.Close()
                strexpirydate = ""
                StrModules = ""
                strharddiskkey = ""
                stractivationsnodecrypted = ""
                strBuildfield = ""
                ' Parsing happens twice, first over the key as stored, then over the decrypted
                ' text; dash-separated fields fill StrModules, strharddiskkey, strexpirydate and
                ' then Strfeatures in that order, each taking the text before the next dash.
                stractivationsnodecrypted = objBFEClass.DecryptActivationSerialNo(MskTxtBoxActivationKey.Text, stractivationsnodecrypted)
                Me.splash.UpdateMessage("Activations decrypted " & stractivationsnodecrypted)

                ' Starts True and is cleared by each failure branch below.
                bActivationValid = True
                ' In this first pass only the feature part is kept, since the other fields are
                ' cleared straight after the loop; losecomma keeps counting across both passes.
                For i As Integer = 1 To Len(MskTxtBoxActivationKey.Text)
                    If Mid(MskTxtBoxActivationKey.Text, i, 1) = "-" Then
                        losecomma = losecomma + 1
                        If StrModules = "" Then
                            StrModules = strBuildfield
                            strBuildfield = ""
                        Else
                            If strharddiskkey = "" Then
                                strharddiskkey = strBuildfield
                                strBuildfield = ""
                            Else
                                If strexpirydate = "" Then
                                    strexpirydate = ""
                                    strexpirydate = strBuildfield
                                    strBuildfield = ""
                                Else
                                    Strfeatures = ""
                                    Strfeatures = strBuildfield
                                    strBuildfield = ""
                                End If
                            End If

                        End If
                    Else
                        strBuildfield = strBuildfield & Mid(MskTxtBoxActivationKey.Text, i, 1)
                    End If
                Next
                StrModules = ""
                strexpirydate = ""
                StrModules = ""
                strharddiskkey = ""
                ' Text after the last dash of the stored key becomes Strfeatures only when it is 2
                ' or 4 characters long, room for one or two feature codes.
                If strBuildfield.Length = 2 Or strBuildfield.Length = 4 Then
                    Strfeatures = strBuildfield
                    strBuildfield = ""
                End If
                strBuildfield = ""
                ' For example the decrypted text "M1-K9-D-F" gives StrModules M1, strharddiskkey
                ' K9 and strexpirydate D, and leaves F in strBuildfield.
                For i As Integer = 1 To Len(stractivationsnodecrypted)
                    If Mid(stractivationsnodecrypted, i, 1) = "-" Then
                        losecomma = losecomma + 1
                        If StrModules = "" Then
                            StrModules = strBuildfield
                            strBuildfield = ""
                        Else
                            If strharddiskkey = "" Then
                                strharddiskkey = strBuildfield
                                strBuildfield = ""
                            Else
                                If strexpirydate = "" Then
                                    strexpirydate = ""
                                    strexpirydate = strBuildfield
                                    strBuildfield = ""
                                Else

                                End If
                            End If

                        End If
                    Else
                        strBuildfield = strBuildfield & Mid(stractivationsnodecrypted, i, 1)
                    End If
                Next
                Me.splash.UpdateMessage(StrModules)
                Thread.Sleep(1000)
                ' losecomma now holds the dashes of the stored key plus those of the decrypted
                ' text; unless that total is exactly 3 the trailing field goes to strexpirydate,
                ' so a three-field text such as "M1-K9-D" still yields its date D.
                If losecomma = 3 Then
                    Strfeatures = strBuildfield
                Else
                    strexpirydate = strBuildfield
                End If
                Me.splash.UpdateMessage("1" & strharddiskkey)
                Thread.Sleep(1000)
                strlicenceid = objBFEClass.EncryptHardDiskKey("")
                Me.splash.UpdateMessage("2" & strlicenceid)
                Thread.Sleep(1000)


                ' A hard-disk key that differs from MskTxtBoxLicenceID is replaced with the marker
                ' "Invalid Key", which the later checks test for.
                If strharddiskkey <> MskTxtBoxLicenceID.Text Then
                    strharddiskkey = "Invalid Key"
                    MaskedTextBoxExpiryDate.Text = ""
                End If
                ' The "Licence invalid" text set here is overwritten below in every case, by the
                ' Else branch or, when the date cannot be parsed, by the Catch.
                If strharddiskkey = "Invalid Key" Then
                    mtbActivated.Enabled = True
                    mtbActivated.Text = "Licence invalid : Email licences@taltevio.co.uk for activation"
                    bActivationValid = False
                    StrModules = ""
                End If
                Me.splash.UpdateMessage(strharddiskkey)
                Thread.Sleep(1000)
                Try
                    Dim dtDharddiskkey11 As DateTime

                    ' The date is read in en-GB order, day before month; an unparseable date lands
                    ' in the Catch and marks activation invalid.
                    dtDharddiskkey11 = DateTime.Parse(strexpirydate, System.Globalization.CultureInfo.GetCultureInfo("en-GB"))
                    MaskedTextBoxExpiryDate.Text = dtDharddiskkey11.Date.ToString("dd/MM/yyyy")
                    If strharddiskkey <> "Invalid Key" Then


                        ' Days drops the fraction, so activation counts as expired only once more
                        ' than a full day has passed: 30 hours after the expiry time gives 1 and
                        ' expires, 10 hours after gives 0 and stays valid, and 5.5 days before
                        ' gives -5, shown as 5 days till expiry.
                        Dim diff As System.TimeSpan = Now.Subtract(dtDharddiskkey11)

                        Dim differ As Integer = diff.Days
                        Me.splash.UpdateMessage(differ)
                        If differ > 0 Then


                            mtbActivated.Enabled = True

                            mtbActivated.BackColor = Color.DarkOrange
                            mtbActivated.Text = "Activation expired : Click here to email TalteVio for activation"
                            StrModules = ""
                            Me.splash.UpdateMessage("Activation expired : Email licences@taltevio.co.uk")

                            bActivationValid = False

                            MskTxtBoxActivationKey.BackColor = Color.DarkOrange
                        Else

                            ' Modules and features are switched on only here, where the key
                            ' matches and the date has not passed.
                            SubSetupModuleActivation(StrModules)
                            SubSetupFeatureActivation(Strfeatures)

                            mtbActivated.Text = differ * -1 & " Days till expiry"
                            Me.splash.UpdateMessage(differ * -1 & " Days till expiry")
                            MskTxtBoxActivationKey.BackColor = Color.White

                        End If
                    Else
                        mtbActivated.Enabled = True

                        mtbActivated.BackColor = Color.DarkOrange
                        mtbActivated.Text = "Activation invalid : Click here to email TalteVio for activation"
                        StrModules = ""
                        Me.splash.UpdateMessage("Email licences@taltevio.co.uk for activation")

                        bActivationValid = False
                    End If


                Catch ex As Exception

                    mtbActivated.Enabled = True

                    mtbActivated.BackColor = Color.DarkOrange
                    mtbActivated.Text = "Activation invalid : Click here to email TalteVio for activation"
                    StrModules = ""
                    MskTxtBoxActivationKey.BackColor = Color.DarkOrange
                    bActivationValid = False
                End Try
                ' On a mismatch strharddiskkey already holds "Invalid Key", so this test holds
                ' again and also clears the expiry box that the date parse filled.
                If strharddiskkey <> MskTxtBoxLicenceID.Text Then
                    strharddiskkey = "Invalid Key"

                    mtbActivated.Enabled = True

                    mtbActivated.BackColor = Color.DarkOrange
                    mtbActivated.Text = "Activation invalid : Click here to email TalteVio for activation"
                    MskTxtBoxActivationKey.BackColor = Color.DarkOrange
                    MaskedTextBoxExpiryDate.Text = ""
                End If

                Me.splash.UpdateMessage("Modules " & StrModules)
                Thread.Sleep(1000)
                '*********find out how many production activations there are
                losecomma = 0
                For i As Integer = 1 To Len(MskTxtBoxActivationKey.Text)
                    If Mid(MskTxtBoxActivationKey.Text, i, 1) = "-" Then
                        losecomma = losecomma + 1
                    End If
                Next
                If losecomma = 3 Then
                    Strfeatures = Mid(MskTxtBoxActivationKey.Text, (MskTxtBoxActivationKey.TextLength - 3), 4)
                End If
                ' Reached only when the activations file was read and parsed without error.
                SubSetButtons()

            Catch ex As Exception
                mtbActivated.Enabled = True

                mtbActivated.BackColor = Color.DarkOrange
                mtbActivated.Text = "Activation invalid : Click here to email TalteVio for activation"
                bActivationValid = False
                StrModules = ""
                MskTxtBoxActivationKey.BackColor = Color.DarkOrange
            End Try

        Else
            '*********no activations file
            mtbActivated.Enabled = True

            mtbActivated.BackColor = Color.DarkOrange
            mtbActivated.Text = "Activation invalid : Click here to email TalteVio for activation"
            bActivationValid = False
            StrModules = ""
            MskTxtBoxActivationKey.BackColor = Color.DarkOrange
        End If
        ' Runs on every path, including when no activations file was found; strharddiskkey is not
        ' set by this handler in that case, so the result depends on its earlier value.
        If strharddiskkey <> MskTxtBoxLicenceID.Text Then
            mtbActivated.Enabled = True

            mtbActivated.BackColor = Color.DarkOrange
            strharddiskkey = "Invalid Key"

            mtbActivated.Text = "Activation invalid : Click here to email TalteVio for activation"
            MaskedTextBoxExpiryDate.Text = ""
            MskTxtBoxActivationKey.BackColor = Color.DarkOrange
        End If
        Try
            Me.splash.UpdateMessage("Checking company Path")
            ' A saved company path lets the companies be listed at once; without one the installed
            ' versions are searched for instead.
            If TxtPathToCompanyFile.Text <> "" Then
                '*** find the version to determine whether to look for 64 bit ******-  better look for 64 bit first
                SubFindVersion()

                fDisplayCompanies()
                PrgBar.PerformStep()
                If StrSelectedCompany <> "" Then
                    ' Ticks column 0 only on the row whose column 2 matches the saved company
                    ' after trimming, clears it on the other rows, and leaves rows with a null
                    ' column 2 as they were.
                    For i As Long = 0 To dtCompanies.Rows.Count - 1
                        '*** check if company is != null
                        '*** check if company is the same as previously selected
                        If Not IsDBNull(dtCompanies.Rows(CInt(i))(2)) Then


                            If Trim(dtCompanies.Rows(CInt(i))(2)) = Trim(StrSelectedCompany) Then
                                dtCompanies.Rows(CInt(i))(0) = True
                            Else
                                dtCompanies.Rows(CInt(i))(0) = False
                            End If
                        End If
                    Next
                    DataGridCompanies.Refresh()
                End If

                If bFirstRun = False Then
                    Me.splash.UpdateMessage("Connect to Sage50")
                    If MskTxtBoxSage50UserName.Text <> "" Then
                    End If
                End If
                Me.splash.UpdateMessage("Checking Connections")
            Else
                Me.splash.UpdateMessage("Finding Sage 50 versions")
                SubFindLoadedVersions()
                '***find out which one is loaded
                SubFindVersion()
                BtnNext.Visible = True
                BtnNext.Enabled = True
            End If
        Catch ex As Exception
            BtnNext.Visible = True
            BtnNext.Enabled = True
        End Try
        Try
            Me.splash.UpdateMessage("Setting up temporary files")
            BtnNext.Enabled = True

            Me.splash.UpdateMessage("Load complete " & StrModules & " " & strexpirydate & " " & strharddiskkey)
            Thread.Sleep(2000)
            ' Ends the splash thread after a two-second pause on the final message.
            threadSP.Abort()
        Catch ex As Exception

            BtnNext.Visible = True
            BtnNext.Enabled = True
            Thread.Sleep(2000)
            threadSP.Abort()

        End Try
        ' Strfeatures holds up to two two-character codes, at positions 1 and 3, and each code is
        ' checked in both positions. With code 01, PACFG.CII (saved by the JalmeTor form) is read
        ' when it exists; its first two lines are heading lines and the default location.
        If (Mid(Strfeatures, 1, 2) = "01" Or Mid(Strfeatures, 3, 2) = "01") And FileExists(System.IO.Path.GetDirectoryName(Application.ExecutablePath) & "\config\PACFG.CII") Then
            Try
                pa4youfullpath = System.IO.Path.GetDirectoryName(Application.ExecutablePath) & "\config\PACFG.CII"
                objStreamReader = New StreamReader(pa4youfullpath)
                JalmeTorTxtNoOfHeadingLines = objStreamReader.ReadLine
                jalmetorTxtDefaultLocation = objStreamReader.ReadLine
                objStreamReader.Close()
                objStreamReader = Nothing
                ' Called only after both values are read; an error in reading or in
                ' fLoadUpJalmeTor is ignored.
                fLoadUpJalmeTor()
            Catch ex As Exception
            End Try
        End If
        '*** check for Draroria, Draroria and Hexa access

        bDraroria = False
        bHexaFeatureActivated = False
        ' Codes 05 and 06 each set their own title; when both are present the 06 title is set
        ' last.
        If Mid(Strfeatures, 1, 2) = "05" Or Mid(Strfeatures, 3, 2) = "05" Then
            Me.Text = "DraroRia Control Systems - ObteTra  " & Space(10) & StrSage50SelectedCompanyName & Space(10) & "v" & My.Application.Info.Version.Major.ToString & "." & My.Application.Info.Version.Minor.ToString & "." & My.Application.Info.Version.Build.ToString & "." & My.Application.Info.Version.Revision.ToString
            bDraroria = True
        End If
        If Mid(Strfeatures, 1, 2) = "06" Or Mid(Strfeatures, 3, 2) = "06" Then
            Me.Text = "Hexa Services - ObteTra  " & Space(10) & StrSage50SelectedCompanyName & Space(10) & "v" & My.Application.Info.Version.Major.ToString & "." & My.Application.Info.Version.Minor.ToString & "." & My.Application.Info.Version.Build.ToString & "." & My.Application.Info.Version.Revision.ToString
            bHexaFeatureActivated = True
        End If
        ' These only set the stock and BOM flags to True; nothing here clears them when a code is
        ' absent.
        If Mid(Strfeatures, 1, 2) = "07" Or Mid(Strfeatures, 3, 2) = "07" Then
            bRegisteredForStock = True
        End If
        If Mid(Strfeatures, 1, 2) = "04" Or Mid(Strfeatures, 3, 2) = "04" Then
            bRegisteredForBOM = True
        End If
        Thread.Sleep(2000)
        threadSP.Abort()
        ' Sets the box again, so it shows the EncryptHardDiskKey value even when the settings read
        ' failed before setting it.
        MskTxtBoxLicenceID.Text = objBFEClass.EncryptHardDiskKey("")
        '***************** disconnect from sage 50 so that it is not locked in case this is uninstalled without activating
        SubDisconnectFromSage50()
        '*******hide the tabs
        If mtbActivated.Text <> "Licence invalid : Email licences@taltevio.co.uk for activation" And mtbActivated.Text <> "Activation expired : Click here to email TalteVio for activation" And mtbActivated.Text <> "Activation invalid : Click here to email TalteVio for activation" And mtbActivated.Text <> "Activation expired Contact TalteVio" And mtbActivated.Text <> "Contact TalteVio for activation" And mtbActivated.Text <> "Activation invalid Contact TalteVio" And mtbActivated.Text <> "Activation invalid : Click here to Email TalteVio for activation" And mtbActivated.Text <> "Activation expired : Click here to Email TalteVio for activation" Then
            ' Reached when mtbActivated holds none of the failure texts listed, e.g. the
            ' days-till-expiry text; activation is judged by that text, not by bActivationValid,
            ' which is set back to True here, so any new failure message must join that list.
            bActivationValid = True
            TabCtlWizard.TabPages.Add(TabSelectImport)

            ' The structure buttons all start hidden here.
            BtnCustomerStructure.Visible = False
            BtnSupplierStructure.Visible = False
            BtnInvoiceStructure.Visible = False
            BtnSalesOrderStructure.Visible = False
            BtnPurchaseOrderStructure.Visible = False
            BtnDirectDebitStructure.Visible = False
            BtnInvoiceStructure.Visible = False
            BtnNCALLStructure.Visible = False
            BtnTransStructure.Visible = False
            BtnJalmeTor.Visible = False
            BtnBelvelia.Visible = False
            BtnPriceList.Visible = False
            BtnBOMStructure.Visible = False
            BtnStockStructure.Visible = False
            ' Removing before adding keeps a single copy of the batch page and places it after the
            ' import page; SelectedIndex 0 then opens on the import page.
            If bRegisteredForBatch Then
                TabCtlWizard.TabPages.Remove(TabBatchImportRoutine)
                TabCtlWizard.TabPages.Add(TabBatchImportRoutine)
                TabCtlWizard.SelectedIndex = 0

            End If
            BtnNext.Visible = True
            BtnBack.Visible = True

        Else
            ' Failed activation shows only the connect page, with no Back button.
            TabCtlWizard.TabPages.Remove(TabBatchImportRoutine)
            TabCtlWizard.TabPages.Add(TabConnect)
            BtnNext.Visible = True
            BtnBack.Visible = False
        End If

        ' Connects only to get StrSage50SelectedCompanyName for the title, then disconnects below.
        ' Only the bDraroria title is set again after this; the bHexaFeatureActivated title is
        ' replaced by the plain one.
        SubConnectToSage50("Load")
        'reset form title with Sage company
        Me.Text = "ObteTra  " & Space(15) & StrSage50SelectedCompanyName & Space(15) & "v" & My.Application.Info.Version.Major.ToString & "." & My.Application.Info.Version.Minor.ToString & "." & My.Application.Info.Version.Build.ToString & "." & My.Application.Info.Version.Revision.ToString
        If bDraroria Then
            Me.Text = "DraroRia Control Systems - ObteTra  " & Space(10) & StrSage50SelectedCompanyName & Space(10) & "v" & My.Application.Info.Version.Major.ToString & "." & My.Application.Info.Version.Minor.ToString & "." & My.Application.Info.Version.Build.ToString & "." & My.Application.Info.Version.Revision.ToString
            Refresh()
        End If
        SubDisconnectFromSage50()
        bloading = False
    End Sub
End Class
