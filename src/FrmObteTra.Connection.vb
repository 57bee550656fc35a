' Opens and closes the form's Sage 50 session through oWS, and records why a connect attempt
' failed. SubConnectToSage50 first disconnects any existing session, then checks the user name,
' takes the first ticked row of dtCompanies and passes its data path and the typed credentials to
' oWS.connect. The result is kept in the class flag bConnectedToSage, and the chosen company name
' and path go into StrSage50SelectedCompanyName and StrSelectedSageDataPath. The caller string
' decides the feedback: "Load" exits silently on a blank user name, "Next" gets message boxes, and
' batch runs also report through SubWriteImportError and timestamped CSV files in the Logon
' Failures folder under TxtBoxFailedPath.Text.
Imports System.IO
Imports SdoEng

Partial Public Class FrmObteTra
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' StrWhereCalledFrom is only compared with "Load" and "Next". Any other value gets neither the
    ''' silent exit nor the Next-only messages, but the logon-failure message boxes below show for
    ''' every caller.
    ''' </summary>
    Public Sub SubConnectToSage50(StrWhereCalledFrom As String)

        'Get Rid of connection to sage 50 if already connected to Sage 50
        Try
            ' Disconnect is tried whatever the flag says. A failure is swallowed and only reported
            ' to a Next caller.
            oWS.disconnect()
        Catch ex As Exception
            If StrWhereCalledFrom = "Next" Then
                MsgBox("Failed on disconnect " & ex.Message, , "Connect to Sage 50")
            End If
        End Try
        ' This second disconnect sits outside the Try, so an exception here leaves the Sub before
        ' the flag is cleared.
        If bConnectedToSage Then

            oWS.disconnect()
        End If
        bConnectedToSage = False
        Dim ConnectStr As String = ""


        StrWhereAt = "Connect To Sage 50"

        If MskTxtBoxSage50UserName.Text = "" Then
            ' Load returns quietly. For other callers only a batch run reports the blank name;
            ' otherwise the Sub ends with no session and no message.
            If StrWhereCalledFrom = "Load" Then
                Exit Sub
            Else

                If bBatchRunning = True Then
                    MsgBox("Sage user name cannot be blank", , "check user name")

                    Dim PathAndNameOfFile As String = ""
                    Dim StrLine As String = ""
                    ' The timestamp parts are joined without padding or separators, so month 3,
                    ' day 7 contributes "37".
                    PathAndNameOfFile = TxtBoxFailedPath.Text & "\Logon Failures\UnableToConnect - user name blank " & Year(Date.Today) & Month(Date.Now) & Date.Now.Day & Date.Now.Hour & Date.Now.Minute & Date.Now.Second & ".CSV"

                    ' StreamWriter(path) creates or overwrites the file and throws if the Logon
                    ' Failures folder does not exist; nothing in this branch catches that.
                    Dim tw As New StreamWriter(PathAndNameOfFile)
                    StrLine = "Unable to connect to Sage 50"
                    tw.WriteLine(StrLine)
                    ' No connect has been tried on this path, so this is whatever error oSDO last
                    ' recorded.
                    tw.WriteLine(oSDO.LastError.text)
                    tw.Close()
                    tw.Dispose()
                    tw = Nothing

                End If
            End If

        Else

            Try
                ' An empty table leaves ConnectStr empty, which the no-company branch below
                ' handles.
                If dtCompanies.Rows.Count = 0 Then

                    ConnectStr = ""
                Else
                    For i As Long = 0 To dtCompanies.Rows.Count - 1

                        If IsDBNull(dtCompanies.Rows(i).Item(0)) = False Then
                            ' Trim's string is converted implicitly to Boolean: "True" or "1"
                            ' selects the row, "False" or "0" skips it, and other text throws,
                            ' which the Catch below handles.
                            If Trim(dtCompanies.Rows(i).Item(0)) Then
                                StrSage50SelectedCompanyName = dtCompanies.Rows(i).Item(1)
                                ' Column 2 serves both as the connect string and as the stored
                                ' data path.
                                ConnectStr = dtCompanies.Rows(i).Item(2)
                                StrSelectedSageDataPath = dtCompanies.Rows(i).Item(2)
                                ' Only the first ticked row is used; later ticked rows are
                                ' ignored.
                                Exit For
                            End If
                        End If

                    Next
                End If

            Catch ex As Exception
                ' ConnectStr is assigned only after the name, so any exception in the loop leaves
                ' it empty and control falls into the no-company branch.
                If StrWhereCalledFrom = "Next" Then
                    MsgBox("Failed find company " & ex.Message, , "Connect to Sage 50")
                End If
                If bBatchInProgress Then
                    SubWriteImportError("Failed to Find companies", "", "")
                End If
            End Try


            ' Three outcomes follow: no ticked company, a company carrying the invalid-path
            ' marker, or a real connect attempt.
            If ConnectStr = "" Then

                If StrWhereCalledFrom = "Next" Then
                    MsgBox("No Company Selected -Please tick required company", , "Connect to Sage 50")
                End If
                If bBatchInProgress Then

                    SubWriteImportError("No Company Selected", "", "")

                    Dim PathAndNameOfFile As String = ""
                    Dim StrLine As String = ""
                    PathAndNameOfFile = TxtBoxFailedPath.Text & "\Logon Failures\UnableToConnect - no company selected " & Year(Date.Today) & Month(Date.Now) & Date.Now.Day & Date.Now.Hour & Date.Now.Minute & Date.Now.Second & ".CSV"

                    Dim tw As New StreamWriter(PathAndNameOfFile)
                    StrLine = "Unable to connect to Sage 50"
                    tw.WriteLine(StrLine)
                    tw.WriteLine(oSDO.LastError.text)
                    tw.Close()
                    tw.Dispose()
                    tw = Nothing
                End If
                bConnectedToSage = False

            Else

                ' A row whose name column holds this exact marker is refused without calling
                ' connect.
                If StrSage50SelectedCompanyName = "*** INVALID DIRECTORY PATH ***" Then

                    If StrWhereCalledFrom = "Next" Then
                        MsgBox("Cannot select company - Invalid directory path ", , "Connect to Sage 50")
                    End If
                    If bBatchInProgress Then


                        SubWriteImportError("Cannot select company - Invalid directory path", "", "")

                        Dim PathAndNameOfFile As String = ""
                        Dim StrLine As String = ""
                        PathAndNameOfFile = TxtBoxFailedPath.Text & "\Logon Failures\UnableToConnect - invalid directory path " & Year(Date.Today) & Month(Date.Now) & Date.Now.Day & Date.Now.Hour & Date.Now.Minute & Date.Now.Second & ".CSV"

                        Dim tw As New StreamWriter(PathAndNameOfFile)
                        StrLine = "Unable to connect to Sage 50"
                        tw.WriteLine(StrLine)
                        tw.WriteLine(oSDO.LastError.text)
                        tw.Close()
                        tw.Dispose()
                        tw = Nothing
                    End If

                    bConnectedToSage = False
                Else

                    Try
                        ' connect returns True on success; the fourth argument is a fixed
                        ' application name passed with the typed user name and password.
                        If oWS.connect(ConnectStr, MskTxtBoxSage50UserName.Text, MskTxtBoxSage50Password.Text, "PBImportRoutines") Then
                            bConnectedToSage = True


                        Else
                            ' CObj makes the ErrorCode lookup on _oSdo late-bound, so the
                            ' not-registered code is compared with oSDO's last error at run time.
                            If oSDO.lastError = CObj(_oSdo).ErrorCode.sdoNotRegistered Then
                                ' This message, and the one in the Else below, shows for every
                                ' caller, including Load.
                                MsgBox("Sage Data Objects (SDO) need to be registered  ", , "Connect to Sage")
                                If bBatchInProgress Then
                                    SubWriteImportError("Sage Data Objects (SDO) need to be registered in Sage ", "", "")

                                    Dim PathAndNameOfFile As String = ""
                                    Dim StrLine As String = ""
                                    PathAndNameOfFile = TxtBoxFailedPath.Text & "\Logon Failures\UnableToConnect - Sage Data Objects (SDO) not registered " & Year(Date.Today) & Month(Date.Now) & Date.Now.Day & Date.Now.Hour & Date.Now.Minute & Date.Now.Second & ".CSV"

                                    Dim tw As New StreamWriter(PathAndNameOfFile)
                                    StrLine = "Unable to connect to Sage 50"
                                    tw.WriteLine(StrLine)
                                    tw.WriteLine(oSDO.LastError.text)
                                    tw.Close()
                                    tw.Dispose()
                                    tw = Nothing
                                End If

                            Else
                                MsgBox("Logon Failed Due to: " & oSDO.LastError.Text, , "Connect to Sage")
                                If bBatchInProgress Then
                                    SubWriteImportError("Logon Failed Due to: " & oSDO.LastError.Text, "", "")
                                End If
                            End If

                            ' A Next caller gets a second message and, in a batch in progress, a
                            ' log file. Other callers write a log only when bBatchRunning is set.
                            If StrWhereCalledFrom = "Next" Then
                                MsgBox("Connection to Sage failed, please check details", , "Connect to Sage ")

                                If bBatchInProgress Then
                                    SubWriteImportError("Connection to Sage failed, please check details " & oSDO.LastError.Text, "", "")

                                    Dim PathAndNameOfFile As String = ""
                                    Dim StrLine As String = ""
                                    PathAndNameOfFile = TxtBoxFailedPath.Text & "\Logon Failures\UnableToConnect - Connection failed check details " & Year(Date.Today) & Month(Date.Now) & Date.Now.Day & Date.Now.Hour & Date.Now.Minute & Date.Now.Second & ".CSV"

                                    Dim tw As New StreamWriter(PathAndNameOfFile)
                                    StrLine = "Unable to connect to Sage 50"
                                    tw.WriteLine(StrLine)
                                    tw.WriteLine(oSDO.LastError.text)
                                    tw.Close()
                                    tw.Dispose()
                                    tw = Nothing
                                End If
                            Else
                                If bBatchRunning Then

                                    Dim PathAndNameOfFile As String = ""
                                    Dim StrLine As String = ""
                                    ' This name has no separator between "UnableToConnect" and the
                                    ' timestamp.
                                    PathAndNameOfFile = TxtBoxFailedPath.Text & "\Logon Failures\UnableToConnect" & Year(Date.Today) & Month(Date.Now) & Date.Now.Day & Date.Now.Hour & Date.Now.Minute & Date.Now.Second & ".CSV"

                                    Dim tw As New StreamWriter(PathAndNameOfFile)
                                    StrLine = "Unable to connect to Sage 50"
                                    tw.WriteLine(StrLine)
                                    tw.WriteLine(oSDO.LastError.text)
                                    tw.Close()
                                    tw.Dispose()
                                    tw = Nothing

                                End If
                            End If

                            bConnectedToSage = False

                            ' When a non-Next caller has bBatchRunning set, this writes the same
                            ' path as the branch above. Within the same second the name is
                            ' identical and StreamWriter replaces that file.
                            If bBatchRunning Then

                                Dim PathAndNameOfFile As String = ""
                                Dim StrLine As String = ""
                                PathAndNameOfFile = TxtBoxFailedPath.Text & "\Logon Failures\UnableToConnect" & Year(Date.Today) & Month(Date.Now) & Date.Now.Day & Date.Now.Hour & Date.Now.Minute & Date.Now.Second & ".CSV"

                                Dim tw As New StreamWriter(PathAndNameOfFile)
                                StrLine = "Unable to connect to Sage 50"
                                tw.WriteLine(StrLine)
                                tw.WriteLine(oSDO.LastError.text)
                                tw.Close()
                                tw.Dispose()
                                tw = Nothing

                            End If

                        End If
                        ' This runs after both a successful and a refused connect and is skipped
                        ' only when an exception reaches the Catch.
                        bFirstRun = False
                        ' With company "Demo" the title reads "ObteTra" and two spaces, 15 spaces,
                        ' "Demo", 15 more spaces, then "v" and the four version parts joined by
                        ' dots.
                        Me.Text = "ObteTra  " & Space(15) & StrSage50SelectedCompanyName & Space(15) & "v" & My.Application.Info.Version.Major.ToString + "." + My.Application.Info.Version.Minor.ToString + "." + My.Application.Info.Version.Build.ToString + "." + My.Application.Info.Version.Revision.ToString

                    Catch ex As Exception
                        ' An exception from the title line after a successful connect leaves
                        ' bConnectedToSage True. An exception from connect itself leaves the flag
                        ' False, as set earlier.
                        If StrWhereCalledFrom = "Next" Then
                            MsgBox("Failed on connect to sage " & ex.Message, , "Connect to Sage 50")

                            If bBatchRunning Then

                                Dim PathAndNameOfFile As String = ""
                                Dim StrLine As String = ""
                                PathAndNameOfFile = TxtBoxFailedPath.Text & "\Logon Failures\UnableToConnect" & Year(Date.Today) & Month(Date.Now) & Date.Now.Day & Date.Now.Hour & Date.Now.Minute & Date.Now.Second & ".CSV"

                                Dim tw As New StreamWriter(PathAndNameOfFile)
                                StrLine = "Unable to connect to Sage 50"
                                tw.WriteLine(StrLine)
                                tw.WriteLine(oSDO.LastError.text)
                                tw.Close()
                                tw.Dispose()
                                tw = Nothing

                            End If
                        End If
                    End Try
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Ends the Sage 50 session; any exception from Disconnect is swallowed.
    ''' </summary>
    Public Sub SubDisconnectFromSage50()

        'Get Rid of connection to sage 50 if already connected to Sage 50
        Try
            oWS.Disconnect()
        Catch ex As Exception
            bConnectedToSage = True
        End Try
        ' Both paths reach this line, so the flag always ends False, even when Disconnect threw.
        bConnectedToSage = False

    End Sub

End Class
