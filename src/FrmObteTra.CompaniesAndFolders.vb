' Drives the setup form's licensing and company selection. SubSetButtons shows or hides each
' import's structure button and checkbox from the bRegisteredFor flags and from the two feature
' codes in Strfeatures, and SubSetupFeatureActivation sets some of those flags from the same
' codes, so it must run first for them to take effect. SubFindLoadedVersions probes fixed Sage
' Accounts data folders, keeps the last match in a fixed order in TxtPathToCompanyFile, then calls
' fDisplayCompanies. That function calls SubFindVersion to rebuild the SDO engine and workspace,
' and only when bfoundversion comes back True does it list the companies under that path into
' dtCompanies. The small file and folder helpers wrap System.IO and turn bad or empty paths into
' False.
Imports EllaZo.SdoEng
Imports System.IO
Partial Public Class FrmObteTra
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each import follows one pattern: when registered, the structure button is shown and the
    ''' checkbox enabled. When not, the button is hidden but the checkbox stays visible and
    ''' disabled, so the option still appears without being usable.
    ''' </summary>
    Private Sub SubSetButtons()

        ' Controls are driven from the flags only when mtbActivated shows none of these five
        ' expired or invalid activation messages. Any of them sends control to the Else branch,
        ' which locks every import regardless of the flags.
        If mtbActivated.Text <> "Activation expired Contact TalteVio" And mtbActivated.Text <> "Contact TalteVio for activation" And mtbActivated.Text <> "Activation invalid Contact TalteVio" And mtbActivated.Text <> "Activation invalid : Click here to Email TalteVio for activation" And mtbActivated.Text <> "Activation expired : Click here to Email TalteVio for activation" Then


            If bRegisteredForSupplier = True Then
                BtnSupplierStructure.Visible = True
                ChkBoxSupplier.Visible = True
                ChkBoxSupplier.Enabled = True
            Else
                BtnSupplierStructure.Visible = False
                ChkBoxSupplier.Visible = True
                ChkBoxSupplier.Enabled = False
            End If

            If bRegisteredForCustomer = True Then
                BtnCustomerStructure.Visible = True
                ChkBoxCustomer.Visible = True
                ChkBoxCustomer.Enabled = True
            Else
                BtnCustomerStructure.Visible = False
                ChkBoxCustomer.Visible = True
                ChkBoxCustomer.Enabled = False
            End If

            If bRegisteredForStock = True Then
                BtnStockStructure.Visible = True
                ChkBoxStock.Visible = True
                ChkBoxStock.Enabled = True
            Else
                BtnStockStructure.Visible = False
                ChkBoxStock.Visible = True
                ChkBoxStock.Enabled = False
            End If

            If bRegisteredForBOM = True Then
                BtnBOMStructure.Visible = True
                ChkBoxBOM.Visible = True
                ChkBoxBOM.Enabled = True
            Else
                BtnBOMStructure.Visible = False
                ChkBoxBOM.Visible = True
                ChkBoxBOM.Enabled = False
            End If

            If bRegisteredForTransimport = True Then
                BtnTransStructure.Visible = True
                ChKBoxTransimport.Visible = True
                ChKBoxTransimport.Enabled = True
            Else
                BtnTransStructure.Visible = False
                ChKBoxTransimport.Visible = True
                ChKBoxTransimport.Enabled = False
            End If

            ' Removing the page before adding it means it is never listed twice when this runs
            ' again, and it ends up as the last tab. The first tab is then selected.
            If bRegisteredForBatch = True Then
                TabCtlWizard.TabPages.Remove(TabBatchImportRoutine)
                TabCtlWizard.TabPages.Add(TabBatchImportRoutine)
                TabCtlWizard.SelectedIndex = 0
            Else
                TabCtlWizard.TabPages.Remove(TabBatchImportRoutine)
            End If


            If bRegisteredForINVPort = True Then
                BtnInvoiceStructure.Visible = True
                ChKBoxInvoice.Visible = True
                ChKBoxInvoice.Enabled = True
            Else
                BtnInvoiceStructure.Visible = False
                ChKBoxInvoice.Visible = True
                ChKBoxInvoice.Enabled = False
            End If

            If bRegisteredForSOPPort = True Then
                BtnSalesOrderStructure.Visible = True
                ChkBoxSalesOrder.Visible = True
                ChkBoxSalesOrder.Enabled = True
            Else
                BtnSalesOrderStructure.Visible = False
                ChkBoxSalesOrder.Visible = True
                ChkBoxSalesOrder.Enabled = False
            End If

            If bRegisteredForPOPPort = True Then
                BtnPurchaseOrderStructure.Visible = True
                ChkBoxPurchaseOrder.Visible = True
                ChkBoxPurchaseOrder.Enabled = True
            Else
                BtnPurchaseOrderStructure.Visible = False
                ChkBoxPurchaseOrder.Visible = True
                ChkBoxPurchaseOrder.Enabled = False
            End If

            If bRegisteredForDirectDebit = True Then
                BtnDirectDebitStructure.Visible = True
                ChkBoxDirectDebit.Visible = True
                ChkBoxDirectDebit.Enabled = True
            Else
                BtnDirectDebitStructure.Visible = False
                ChkBoxDirectDebit.Visible = True
                ChkBoxDirectDebit.Enabled = False
            End If

            If bRegisteredForNCALL = True Then
                BtnNCALLStructure.Visible = True
                ChkBoxNCALL.Visible = True
                ChkBoxNCALL.Enabled = True
            Else
                BtnNCALLStructure.Visible = False
                ChkBoxNCALL.Visible = True
                ChkBoxNCALL.Enabled = False
            End If


            ' Strfeatures holds two two-character feature codes, read from characters 1-2 here and
            ' 3-4 below. Mid returns a shorter or empty string when the text is short, which
            ' matches no case. For example "0305" shows and enables the price list controls and
            ' sets bDraroria, while "00" changes nothing.
            Select Case Mid(Strfeatures, 1, 2)
                Case "00"
                Case "01"
                    BtnJalmeTor.Visible = True
                Case "02"
                    BtnBelvelia.Visible = True
                    ChkBoxBelvelia.Visible = True
                    ChkBoxBelvelia.Enabled = True
                Case "03"
                    BtnPriceList.Visible = True
                    ChkBoxPriceList.Visible = True
                    ChkBoxPriceList.Enabled = True
                    ChkBoxPriceListLinkCustomers.Visible = True
                    ChkBoxPriceListLinkCustomers.Enabled = True
                ' This runs after the bRegisteredForBOM block, so code 04 shows and enables the
                ' BOM controls even when that flag is False.
                Case "04"
                    BtnBOMStructure.Visible = True
                    ChkBoxBOM.Visible = True
                    ChkBoxBOM.Enabled = True
                Case "05"
                    bDraroria = True
            End Select
            ' The second slot takes the same codes and is applied on top of the first, so two
            ' features can be active at once. A code repeated in both slots has the same effect as
            ' once.
            Select Case Mid(Strfeatures, 3, 2)
                Case "00"
                Case "01"
                    BtnJalmeTor.Visible = True


                Case "02"
                    BtnBelvelia.Visible = True
                    ChkBoxBelvelia.Visible = True
                    ChkBoxBelvelia.Enabled = True
                    ChkBoxBelvelia.Enabled = True
                Case "03"
                    BtnPriceList.Visible = True
                    ChkBoxPriceList.Visible = True
                    ChkBoxPriceList.Enabled = True
                    ChkBoxPriceListLinkCustomers.Visible = True
                    ChkBoxPriceListLinkCustomers.Enabled = True

                Case "04"
                    BtnBOMStructure.Visible = True
                    ChkBoxBOM.Visible = True
                    ChkBoxBOM.Enabled = True
                Case "05"
                    bDraroria = True
            End Select
        Else
            ' Only the Enabled state of the checkboxes is changed here, so each keeps whatever
            ' visibility an earlier call gave it.
            ChKBoxTransimport.Enabled = False
            ChkBoxCustomer.Enabled = False
            ChkBoxSupplier.Enabled = False
            ChkBoxSalesOrder.Enabled = False
            ChkBoxPurchaseOrder.Enabled = False
            ChKBoxInvoice.Enabled = False
            ChkBoxDirectDebit.Enabled = False
            ChkBoxNCALL.Enabled = False
            ChkBoxStock.Enabled = False
            ChkBoxBOM.Enabled = False
            ChkBoxBelvelia.Enabled = False
            BtnStockStructure.Visible = False
            BtnCustomerStructure.Visible = False
            BtnSupplierStructure.Visible = False
            BtnTransStructure.Visible = False
            BtnSalesOrderStructure.Visible = False
            BtnPurchaseOrderStructure.Visible = False
            BtnInvoiceStructure.Visible = False
            BtnDirectDebitStructure.Visible = False
            BtnNCALLStructure.Visible = False
            BtnBelvelia.Visible = False
            BtnJalmeTor.Visible = False
            ' Marks the activation key box orange while imports are locked.
            MskTxtBoxActivationKey.BackColor = System.Drawing.Color.DarkOrange
        End If
    End Sub
    ''' <summary>
    ''' Checks each candidate folder for a file named company and overwrites TxtPathToCompanyFile on
    ''' every hit, so the last match wins. Within each root, Instant folders are checked before the
    ''' plain years. For example, with both ...\2012\company and ...\2015\company present, the text
    ''' ends as the 2015 folder. If nothing matches, the text box keeps its earlier value.
    ''' </summary>
    Private Sub SubFindLoadedVersions()
        If FolderExists("c:\documents and settings\all users\application data\sage\accounts") = True Then
            If FileExists("c:\documents and settings\all users\application data\sage\accounts\2009Instant\company") = True Then
                TxtPathToCompanyFile.Text = "c:\documents and settings\all users\application data\sage\accounts\2009Instant"
            End If
            If FileExists("c:\documents and settings\all users\application data\sage\accounts\2010Instant\company") = True Then
                TxtPathToCompanyFile.Text = "c:\documents and settings\all users\application data\sage\accounts\2010Instant"
            End If
            If FileExists("c:\documents and settings\all users\application data\sage\accounts\2011Instant\company") = True Then
                TxtPathToCompanyFile.Text = "c:\documents and settings\all users\application data\sage\accounts\2011Instant"
            End If
            If FileExists("c:\documents and settings\all users\application data\sage\accounts\2012Instant\company") = True Then
                TxtPathToCompanyFile.Text = "c:\documents and settings\all users\application data\sage\accounts\2012Instant"
            End If
            If FileExists("c:\documents and settings\all users\application data\sage\accounts\2009\company") = True Then
                TxtPathToCompanyFile.Text = "c:\documents and settings\all users\application data\sage\accounts\2009"
            End If
            If FileExists("c:\documents and settings\all users\application data\sage\accounts\2010\company") = True Then
                TxtPathToCompanyFile.Text = "c:\documents and settings\all users\application data\sage\accounts\2010"
            End If
            If FileExists("c:\documents and settings\all users\application data\sage\accounts\2011\company") = True Then
                TxtPathToCompanyFile.Text = "c:\documents and settings\all users\application data\sage\accounts\2011"
            End If
            If FileExists("c:\documents and settings\all users\application data\sage\accounts\2012\company") = True Then
                TxtPathToCompanyFile.Text = "c:\documents and settings\all users\application data\sage\accounts\2012"
            End If
            If FileExists("c:\documents and settings\all users\application data\sage\accounts\2013\company") = True Then
                TxtPathToCompanyFile.Text = "c:\documents and settings\all users\application data\sage\accounts\2013"
            End If
            If FileExists("c:\documents and settings\all users\application data\sage\accounts\2014\company") = True Then
                TxtPathToCompanyFile.Text = "c:\documents and settings\all users\application data\sage\accounts\2014"
            End If
            If FileExists("c:\documents and settings\all users\application data\sage\accounts\2015\company") = True Then
                TxtPathToCompanyFile.Text = "c:\documents and settings\all users\application data\sage\accounts\2015"
            End If
            If FileExists("c:\documents and settings\all users\application data\sage\accounts\2016\company") = True Then
                TxtPathToCompanyFile.Text = "c:\documents and settings\all users\application data\sage\accounts\2016"
            End If
            If FileExists("c:\documents and settings\all users\application data\sage\accounts\2017\company") = True Then
                TxtPathToCompanyFile.Text = "c:\documents and settings\all users\application data\sage\accounts\2017"
            End If
            If FileExists("c:\documents and settings\all users\application data\sage\accounts\2018\company") = True Then
                TxtPathToCompanyFile.Text = "c:\documents and settings\all users\application data\sage\accounts\2018"
            End If
        End If
        ' This root is checked after Documents and Settings, so any match here replaces one found
        ' there. Its year range also runs further, up to 2028.
        If FolderExists("c:\programdata\sage\accounts") = True Then
            If FileExists("C:\programdata\sage\accounts\2009Instant\company") = True Then
                TxtPathToCompanyFile.Text = "C:\programdata\sage\accounts\2009Instant"
            End If
            If FileExists("C:\programdata\sage\accounts\2010Instant\company") = True Then
                TxtPathToCompanyFile.Text = "C:\programdata\sage\accounts\2010Instant"
            End If
            If FileExists("C:\programdata\sage\accounts\2011Instant\company") = True Then
                TxtPathToCompanyFile.Text = "C:\programdata\sage\accounts\2011Instant"
            End If
            If FileExists("C:\programdata\sage\accounts\2012Instant\company") = True Then
                TxtPathToCompanyFile.Text = "C:\programdata\sage\accounts\2012Instant"
            End If
            If FileExists("C:\programdata\sage\accounts\2009\company") = True Then
                TxtPathToCompanyFile.Text = "C:\programdata\sage\accounts\2009"
            End If
            If FileExists("C:\programdata\sage\accounts\2010\company") = True Then
                TxtPathToCompanyFile.Text = "C:\programdata\sage\accounts\2010"
            End If
            If FileExists("C:\programdata\sage\accounts\2011\company") = True Then
                TxtPathToCompanyFile.Text = "C:\programdata\sage\accounts\2011"
            End If
            If FileExists("C:\programdata\sage\accounts\2012\company") = True Then
                TxtPathToCompanyFile.Text = "C:\programdata\sage\accounts\2012"
            End If
            If FileExists("C:\programdata\sage\accounts\2013\company") = True Then
                TxtPathToCompanyFile.Text = "C:\programdata\sage\accounts\2013"
            End If
            If FileExists("C:\programdata\sage\accounts\2014\company") = True Then
                TxtPathToCompanyFile.Text = "C:\programdata\sage\accounts\2014"
            End If
            If FileExists("C:\programdata\sage\accounts\2015\company") = True Then
                TxtPathToCompanyFile.Text = "C:\programdata\sage\accounts\2015"
            End If
            If FileExists("C:\programdata\sage\accounts\2016\company") = True Then
                TxtPathToCompanyFile.Text = "C:\programdata\sage\accounts\2016"
            End If
            If FileExists("C:\programdata\sage\accounts\2017\company") = True Then
                TxtPathToCompanyFile.Text = "C:\programdata\sage\accounts\2017"
            End If
            If FileExists("C:\programdata\sage\accounts\2018\company") = True Then
                TxtPathToCompanyFile.Text = "C:\programdata\sage\accounts\2018"
            End If
            If FileExists("C:\programdata\sage\accounts\2019\company") = True Then
                TxtPathToCompanyFile.Text = "C:\programdata\sage\accounts\2019"
            End If
            If FileExists("C:\programdata\sage\accounts\2020\company") = True Then
                TxtPathToCompanyFile.Text = "C:\programdata\sage\accounts\2020"
            End If
            If FileExists("C:\programdata\sage\accounts\2021\company") = True Then
                TxtPathToCompanyFile.Text = "C:\programdata\sage\accounts\2021"
            End If
            If FileExists("C:\programdata\sage\accounts\2022\company") = True Then
                TxtPathToCompanyFile.Text = "C:\programdata\sage\accounts\2022"
            End If
            If FileExists("C:\programdata\sage\accounts\2023\company") = True Then
                TxtPathToCompanyFile.Text = "C:\programdata\sage\accounts\2023"
            End If
            If FileExists("C:\programdata\sage\accounts\2024\company") = True Then
                TxtPathToCompanyFile.Text = "C:\programdata\sage\accounts\2024"
            End If
            If FileExists("C:\programdata\sage\accounts\2025\company") = True Then
                TxtPathToCompanyFile.Text = "C:\programdata\sage\accounts\2025"
            End If
            If FileExists("C:\programdata\sage\accounts\2026\company") = True Then
                TxtPathToCompanyFile.Text = "C:\programdata\sage\accounts\2026"
            End If
            If FileExists("C:\programdata\sage\accounts\2027\company") = True Then
                TxtPathToCompanyFile.Text = "C:\programdata\sage\accounts\2027"
            End If
            If FileExists("C:\programdata\sage\accounts\2028\company") = True Then
                TxtPathToCompanyFile.Text = "C:\programdata\sage\accounts\2028"
            End If
        End If
        ' Companies are listed whenever some path is set, and that path may be a value left from
        ' before if no folder matched.
        If TxtPathToCompanyFile.Text <> "" Then
            fDisplayCompanies()
        End If
    End Sub
    ''' <summary>
    ''' Closes any earlier connection, ignoring a failure when none is open, then rebuilds the SDO
    ''' engine and workspaces for the path in TxtPathToCompanyFile. Callers read bfoundversion
    ''' afterwards; False means oWS is Nothing and no engine was built.
    ''' </summary>
    Private Sub SubFindVersion()
        Try
            SubDisconnectFromSage50()
        Catch ex As Exception
        End Try
        oWS = Nothing
        bfoundversion = False
        StrSageVersion = ""
        ' An empty path, or one shorter than six characters, counts as not set. For example "C:\a"
        ' stops here and leaves bfoundversion False.
        If IsDBNull(TxtPathToCompanyFile.Text) = True Or TxtPathToCompanyFile.Text = "" Or Len(TxtPathToCompanyFile.Text) < 6 Then
            bfoundversion = False
            Exit Sub
        Else
            ' The lines below use _oSdo directly, so these calls must leave it assigned. Otherwise
            ' a NullReferenceException is raised, and nothing in this method catches it.
            GetSageVersion()
            CreateEngine()

            oSDO = _oSdo
            _oWs = _oSdo.Workspaces.Add(AppName)

            oWS = _oSdo.Workspaces.Add(AppName)
            ' This only warns; the code carries on and still marks the version as found.
            If _oSdo.IsRegistered = False Then
                MessageBox.Show("Sage Data Objects are not registered. Press OK to attempt registration", "Sage login")
            End If
            ' These are set on every successful connection, so they hold their SdoEng enum values
            ' whenever bfoundversion is True.
            oPriceListType = 80
            oPriceListDiscountType = 0
            oPOonOrder = SdoEng.OrderStatusType.sdoFullAlloc
            oTransTypePI = SdoEng.TransType.sdoPI                  ' purchase invoice
            oTransTypePP = SdoEng.TransType.sdoPP                  ' purchase payment
            oTransTypePC = SdoEng.TransType.sdoPC                  ' purchase credit
            oTransTypePA = SdoEng.TransType.sdoPA                   ' adjustment
            oTransTypePR = SdoEng.TransType.sdoPR                  'purchase returns
            oTransTypeSI = SdoEng.TransType.sdoSI                          ' sales invoice
            oTransTypeSP = SdoEng.TransType.sdoSP                          ' sales payment
            oTransTypeSC = SdoEng.TransType.sdoSC                          ' sales credit
            oTransTypeSR = SdoEng.TransType.sdoSR                          ' sales returns
            oTransTypeSA = SdoEng.TransType.sdoSA                          ' sales adjustments
            oTransTypeJC = SdoEng.TransType.sdoJC
            oTransTypeJD = SdoEng.TransType.sdoJD
            oTransTypeBP = SdoEng.TransType.sdoBP
            oTransTypeBR = SdoEng.TransType.sdoBR
            oTransTypeCP = SdoEng.TransType.sdoCP
            oTransTypeCR = SdoEng.TransType.sdoCR
            oTransTypeVP = SdoEng.TransType.sdoVP
            oTransTypeVR = SdoEng.TransType.sdoVR
            oStockTypeAI = SdoEng.StockTransType.sdoAI
            bLockDownVersion = True
            bfoundversion = True
        End If
        ' oWS is replaced here by a workspace named "ObteTra", so after this it no longer refers
        ' to the AppName workspace added above.
        If bfoundversion = True Then
            oWS = Nothing
            oWS = oSDO.Workspaces.Add("ObteTra")
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds dtCompanies from the companies the SDO engine finds under TxtPathToCompanyFile,
    ''' after SubFindVersion has reconnected. Any exception is swallowed, so a failure can leave
    ''' dtCompanies partly filled or unchanged, with no message shown. The function returns no
    ''' value.
    ''' </summary>
    Private Function fDisplayCompanies()
        Try
            SubFindVersion()
            Dim iCompany As Object
            If bfoundversion = True Then
                oCompanies = Nothing
                oCompany = Nothing
                oCompanies = oSDO.GetCompanies(TxtPathToCompanyFile.Text)
                ' When no companies are found, dtCompanies is not cleared, so rows from an earlier
                ' path remain.
                If oCompanies.count > 0 Then
                    oCompany = oCompanies.movefirst
                    dtCompanies.Clear()
                    ' The upper bound is read once when the loop starts. The cursor advances with
                    ' MoveNext on every pass, including passes that skip a row with a null name or
                    ' path, so the count and the cursor stay in step.
                    For iCompany = 1 To oCompanies.Count Step 1
                        If IsDBNull(oCompany.name) = False And IsDBNull(oCompany.path) = False Then
                            rowCompanies = dtCompanies.NewRow
                            ' Column 0 is the selection flag and starts unticked. Columns 1 and 2
                            ' hold the name and path, each cut to at most 150 characters by Mid.
                            rowCompanies(0) = False
                            rowCompanies(2) = Mid(oCompany.path, 1, 150)
                            ' This particular name is replaced by an invalid-path marker, so it is
                            ' not offered as a company.
                            If oCompany.name = "Cannot open SETUP.DTA" Then
                                rowCompanies(1) = "*** INVALID DIRECTORY PATH ***"
                            Else
                                rowCompanies(1) = Mid(oCompany.name, 1, 150)
                            End If
                            dtCompanies.Rows.Add(rowCompanies)
                        End If
                        oCompany = oCompanies.MoveNext
                    Next

                    ' The demonstration row is appended after the listed companies, but only when
                    ' at least one company was found. Its path is the search path plus
                    ' \Demodata\accdata, e.g. C:\programdata\sage\accounts\2015\Demodata\accdata.
                    rowCompanies = dtCompanies.NewRow
                    rowCompanies(0) = False
                    rowCompanies(2) = Mid(TxtPathToCompanyFile.Text & "\Demodata\accdata", 1, 150)
                    rowCompanies(1) = "Demonstration Data"
                    dtCompanies.Rows.Add(rowCompanies)
                    oCompanies = Nothing
                    oCompany = Nothing

                End If
            End If
        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Creates the folder and any missing parent folders, and an existing folder is not an error.
    ''' It returns True on success; a failure surfaces as an exception from Create rather than as a
    ''' False result.
    ''' </summary>
    Public Function MakeFolder(ByVal FolderPath As String) As Boolean
        Dim oInfo As New System.IO.DirectoryInfo(FolderPath)
        oInfo.Create()
        oInfo = Nothing
        Return True
    End Function
    ''' <summary>
    ''' CreateText creates the file, or empties an existing one, and Close releases the handle at
    ''' once so other code can open the file. A missing parent folder raises an exception instead of
    ''' returning False.
    ''' </summary>
    Public Function MakeFile(ByVal FileFullPath As String) As Boolean
        Dim oFInfo As New System.IO.FileInfo(FileFullPath)
        oFInfo.CreateText().Close()
        oFInfo = Nothing
        Return True
    End Function
    ''' <summary>
    ''' Closes a settings file writer, as after a failed write. A writer never opened (Nothing) is
    ''' skipped, and a Close that fails again while flushing is ignored, as the write failure has
    ''' already been reported.
    ''' </summary>
    Public Shared Sub CloseWriter(ByVal Writer As System.IO.TextWriter)
        If Writer Is Nothing Then Exit Sub
        Try
            Writer.Close()
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' FileInfo raises for malformed paths, such as ones with invalid characters. In that case a
    ''' message is shown and the function falls through, returning the default False.
    ''' </summary>
    Public Function FileExists(ByVal FileFullPath As String) As Boolean

        Try

            Dim oFInfo As New System.IO.FileInfo(FileFullPath)
            Return oFInfo.Exists

        Catch ex As Exception

            MsgBox("Invalid filename", , "Export")

        End Try

    End Function
    Public Function FolderExists(ByVal FolderPath As String) As Boolean

        ' An empty path returns False through the default return value, without building a
        ' DirectoryInfo, whose constructor rejects an empty string.
        If FolderPath <> "" Then
            Dim oInfo As New System.IO.DirectoryInfo(FolderPath)
            Return oInfo.Exists
        Else
            Exit Function
        End If

    End Function
    ''' <summary>
    ''' bDraroria and bHexaFeatureActivated are reset first, so flags from an earlier key do not
    ''' carry over. The stock and BOM flags are only ever set here, never cleared. Codes are read
    ''' from characters 1-2 and 3-4, as in SubSetButtons.
    ''' </summary>
    Public Sub SubSetupFeatureActivation(ByVal strfeatures)
        bDraroria = False
        bHexaFeatureActivated = False
        If Mid(strfeatures, 1, 2) = "05" Or Mid(strfeatures, 3, 2) = "05" Then
            Text = "Northgate Automation Ltd - ObteTra  " & Space(10) & StrSage50SelectedCompanyName & Space(10) & "v" & My.Application.Info.Version.Major.ToString & "." & My.Application.Info.Version.Minor.ToString & "." & My.Application.Info.Version.Build.ToString & "." & My.Application.Info.Version.Revision.ToString
            bDraroria = True
        End If

        ' This is checked after 05, so when both codes are present this title replaces the
        ' previous one, while both flags end True.
        If Mid(strfeatures, 1, 2) = "06" Or Mid(strfeatures, 3, 2) = "06" Then
            Text = "Riverside Consulting - ObteTra  " & Space(10) & StrSage50SelectedCompanyName & Space(10) & "v" & My.Application.Info.Version.Major.ToString & "." & My.Application.Info.Version.Minor.ToString & "." & My.Application.Info.Version.Build.ToString & "." & My.Application.Info.Version.Revision.ToString
            bHexaFeatureActivated = True
        End If

        ' Code 07 only sets the stock flag. SubSetButtons has no case for 07 and picks it up
        ' through bRegisteredForStock, so this must run before SubSetButtons to show the stock
        ' controls.
        If Mid(strfeatures, 1, 2) = "07" Or Mid(strfeatures, 3, 2) = "07" Then
            bRegisteredForStock = True
        End If

        If Mid(strfeatures, 1, 2) = "04" Or Mid(strfeatures, 3, 2) = "04" Then
            bRegisteredForBOM = True
        End If
    End Sub
End Class
