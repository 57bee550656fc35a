' Checks the location numbers typed into this form's text boxes and returns a message describing
' the first problem found. The number of heading lines must be present and numeric. Each location
' box is then tested in a fixed order: a non-numeric entry returns a message naming that field,
' and a numeric one is converted with CInt and adds one to a counter for that location. Once every
' box has been counted, a scan of the counters reports any location given to more than one field.
' A runtime error anywhere, such as a location outside the counter range, jumps to one handler at
' the end, which returns the error's description.
Partial Public Class frmNCALLStructure
    Inherits System.Windows.Forms.Form

#Region "Save & Validation Routine"


    'Function which validates the field locations entered on the form
    Private Function fValidateNFFields(ByVal strerror) As Object

        'This routine carries out several validation checks on the field locations.
        'It checks that each location is numeric and that no location has been
        'allocated to more than one field.
        'The function returns the error message generated if an invalid field is found
        On Error GoTo fValidateFFFields_Error

        'introduce array to test whether any location has been assigned more than once. 
        Dim myArray(500) As String
        ' myArray is indexed by location number, 0 to 500. Each slot counts how many boxes named
        ' that location. Any value CInt produces outside 0 to 500 cannot be indexed, raises an
        ' error, and ends in the handler at the bottom.
        Dim i As Integer
        ' Only slots 1 to 500 are set to zero, and the duplicate scan at the end also starts at 1,
        ' so location 0 is never reported as a duplicate. Assigning 0 to a String slot stores "0".
        ' The later += 1 adds numerically under late binding, so "0" becomes 1, which is stored
        ' back as "1".
        For i = 1 To 500
            myArray(i) = 0
        Next

        ' An empty result means no problem was found. It is also what each early Exit Function
        ' below returns when no message has been set yet.
        fValidateNFFields = ""

        If IsDBNull(TxtNoOfHeadingLines.Text) Then
            fValidateNFFields = "Must specify number of heading lines"
            Exit Function
        End If
        ' A blank heading-line count is reported with the numeric message, not a missing-value
        ' one.
        If TxtNoOfHeadingLines.Text = "" Then
            fValidateNFFields = "No of heading lines must be numeric"
            Exit Function
        End If
        ' The heading-line count is only tested for being numeric. It is never range-checked and
        ' never added to myArray, so it may share a value with any field location.
        If IsNumeric(TxtNoOfHeadingLines.Text) = False Then
            fValidateNFFields = "No of heading lines must be numeric"
            Exit Function
        End If

        ' Account Reference 
        If Not IsDBNull(TxtNFAccountRef.Text) And TxtNFAccountRef.Text <> "" Then
            ' The account reference is the only location here whose non-numeric message also says
            ' it must be supplied.
            If IsNumeric(TxtNFAccountRef.Text) = False Then
                fValidateNFFields = "Account Reference must be supplied and must be numeric"
                Exit Function
            End If
            ' CInt rounds rather than rejects fractional input. For example "12" adds one to slot
            ' 12, and "7.5" rounds to 8 and counts against slot 8. A value such as "600" or "-1"
            ' passes IsNumeric but is outside the array, so the handler returns the index error
            ' instead of a field message.
            myArray(CInt(TxtNFAccountRef.Text)) += 1
        Else
            ' A missing account reference sets a message but does not stop validation. The message
            ' is returned only if a later step exits without replacing it. If the end of the
            ' function is reached, the handler line overwrites it.
            fValidateNFFields = "Account Reference must be supplied "
        End If


        '  Address 1 
        If Not IsDBNull(TxtNFAddress1.Text) And TxtNFAddress1.Text <> "" Then
            If IsNumeric(TxtNFAddress1.Text) = False Then
                fValidateNFFields = "Address 1  must be numeric"
                Exit Function
            End If
            ' Each required box that passes adds to the counter for its location. Duplicates are
            ' not detected here, only counted for the scan at the end.
            myArray(CInt(TxtNFAddress1.Text)) += 1
        Else
            ' A blank Address 1 ends validation here and returns whatever the result already
            ' holds: the account-reference message if that box was blank, otherwise an empty
            ' string. No later field or duplicate check runs. The same early exit on a blank box
            ' is repeated for every field through Billing extras total.
            Exit Function

        End If

        ' Address 2
        If Not IsDBNull(TxtNFAddress2.Text) And TxtNFAddress2.Text <> "" Then
            If IsNumeric(TxtNFAddress2.Text) = False Then
                fValidateNFFields = "Address 2 must be numeric"
                Exit Function
            End If
            ' For example, Address 1 "3" and Address 2 "3" leave slot 3 at 2. Nothing is said
            ' until the final scan, and only if no later step exits first.
            myArray(CInt(TxtNFAddress2.Text)) += 1
        Else
            Exit Function

        End If

        ' Address 3
        If Not IsDBNull(TxtNFAddress3.Text) And TxtNFAddress3.Text <> "" Then
            If IsNumeric(TxtNFAddress3.Text) = False Then
                fValidateNFFields = "Address 3 must be numeric"
                Exit Function
            End If
            ' The order of these blocks fixes which message the user sees when several boxes are
            ' wrong at once. The earliest failing box in this sequence wins.
            myArray(CInt(TxtNFAddress3.Text)) += 1
        Else
            Exit Function

        End If

        ' Address 4
        If Not IsDBNull(TxtNFAddress4.Text) And TxtNFAddress4.Text <> "" Then
            If IsNumeric(TxtNFAddress4.Text) = False Then
                fValidateNFFields = "Address 4 must be numeric"
                Exit Function
            End If
            myArray(CInt(TxtNFAddress4.Text)) += 1
        Else
            Exit Function

        End If

        ' Answered charged
        If Not IsDBNull(TxtNFCallsAnsweredCharged.Text) And TxtNFCallsAnsweredCharged.Text <> "" Then
            If IsNumeric(TxtNFCallsAnsweredCharged.Text) = False Then
                fValidateNFFields = "Answered charged must be numeric"
                Exit Function
            End If
            ' The charged, cost-per-call and included boxes for answered calls are each their own
            ' location. They share the one counter array with all the other fields.
            myArray(CInt(TxtNFCallsAnsweredCharged.Text)) += 1
        Else
            Exit Function

        End If

        ' Answered cost per call
        If Not IsDBNull(TxtNFCallsAnsweredCostPerCall.Text) And TxtNFCallsAnsweredCostPerCall.Text <> "" Then
            If IsNumeric(TxtNFCallsAnsweredCostPerCall.Text) = False Then
                fValidateNFFields = "Answered cost per call must be numeric"
                Exit Function
            End If
            myArray(CInt(TxtNFCallsAnsweredCostPerCall.Text)) += 1
        Else
            Exit Function

        End If


        ' Answered included
        If Not IsDBNull(TxtNFCallsAnsweredIncluded.Text) And TxtNFCallsAnsweredIncluded.Text <> "" Then
            If IsNumeric(TxtNFCallsAnsweredIncluded.Text) = False Then
                fValidateNFFields = "Answered included must be numeric"
                Exit Function
            End If
            ' An entry such as "1e2" passes IsNumeric and converts to 100, so it counts against
            ' location 100.
            myArray(CInt(TxtNFCallsAnsweredIncluded.Text)) += 1
        Else
            Exit Function

        End If

        ' Answered total cost charged
        If Not IsDBNull(TxtNFCallsAnsweredTotalCostCharged.Text) And TxtNFCallsAnsweredTotalCostCharged.Text <> "" Then
            If IsNumeric(TxtNFCallsAnsweredTotalCostCharged.Text) = False Then
                fValidateNFFields = "Answered total cost charged must be numeric"
                Exit Function
            End If
            myArray(CInt(TxtNFCallsAnsweredTotalCostCharged.Text)) += 1
        Else
            Exit Function

        End If


        ' Billing extras 
        If Not IsDBNull(TxtNFBillingExtras.Text) And TxtNFBillingExtras.Text <> "" Then
            If IsNumeric(TxtNFBillingExtras.Text) = False Then
                fValidateNFFields = "Billing extras  must be numeric"
                Exit Function
            End If
            ' Billing extras and Billing extras total are separate locations. Giving them the same
            ' number is caught only by the final scan.
            myArray(CInt(TxtNFBillingExtras.Text)) += 1
        Else
            Exit Function

        End If


        ' Billing extras total 
        If Not IsDBNull(TxtNFBillingExtrasTotal.Text) And TxtNFBillingExtrasTotal.Text <> "" Then
            If IsNumeric(TxtNFBillingExtrasTotal.Text) = False And TxtNFBillingExtrasTotal.Text <> "" Then
                fValidateNFFields = "Billing extras total  must be numeric"
                Exit Function
            End If
            ' Billing extras total is the last required field whose blank box exits early. The
            ' blocks from Calls answered onward guard only with IsDBNull.
            myArray(CInt(TxtNFBillingExtrasTotal.Text)) += 1
        Else
            Exit Function

        End If

        '      Calls answered included
        If Not IsDBNull(TxtNFCallsAnswered.Text) Then

            ' From here the outer guard tests only IsDBNull. Text is a String, so a blank box
            ' still enters the block. The inner condition requires non-empty text before
            ' reporting, so a blank value skips the numeric message.
            If IsNumeric(TxtNFCallsAnswered.Text) = False And TxtNFCallsAnswered.Text <> "" Then
                fValidateNFFields = "Answered included must be numeric"
                Exit Function
            End If
            ' With blank text this CInt call raises a conversion error. Control jumps to the
            ' handler, and the function returns that error's description rather than a message
            ' naming the field. The same happens for each following block that guards only with
            ' IsDBNull.
            myArray(CInt(TxtNFCallsAnswered.Text)) += 1
        Else
            Exit Function

        End If

        '  Calls patched
        If Not IsDBNull(TxtNFCallsPatched.Text) Then

            If IsNumeric(TxtNFCallsPatched.Text) = False And TxtNFCallsPatched.Text <> "" Then
                fValidateNFFields = "Calls patched must be numeric"
                Exit Function
            End If
            ' Calls patched and its charged, included and cost-per-call boxes are counted
            ' independently. The patched total-charged box is handled later as an optional field.
            myArray(CInt(TxtNFCallsPatched.Text)) += 1
        Else
            Exit Function

        End If

        '  Calls patched charged
        If Not IsDBNull(TxtNFCallsPatchedCharged.Text) Then

            If IsNumeric(TxtNFCallsPatchedCharged.Text) = False And TxtNFCallsPatchedCharged.Text <> "" Then
                fValidateNFFields = "Calls patched charged must be numeric"
                Exit Function
            End If
            ' Reaching this line means the box is numeric. Its location is now counted whether or
            ' not it lies in the 1 to 500 range the final scan covers.
            myArray(CInt(TxtNFCallsPatchedCharged.Text)) += 1

        Else
            Exit Function

        End If


        '  Calls patched included
        If Not IsDBNull(TxtNFCallsPatchedIncluded.Text) Then

            If IsNumeric(TxtNFCallsPatchedIncluded.Text) = False And TxtNFCallsPatchedIncluded.Text <> "" Then
                fValidateNFFields = "Calls patched included must be numeric"
                Exit Function
            End If
            ' Each block writes the result only on failure. A box that passes leaves any earlier
            ' unreturned message, such as the account-reference one, in place.
            myArray(CInt(TxtNFCallsPatchedIncluded.Text)) += 1
        Else
            Exit Function

        End If

        ' Messages emailed cost per message emailed 
        If Not IsDBNull(TxtNFMessagesEmailedFCostPerMessageEmailed.Text) Then
            If IsNumeric(TxtNFMessagesEmailedFCostPerMessageEmailed.Text) = False And TxtNFMessagesEmailedFCostPerMessageEmailed.Text <> "" Then
                fValidateNFFields = "Cost per message emailed must be numeric"
                Exit Function
            End If
            ' This box and the relayed and texted cost boxes that follow hold locations like every
            ' other field. They are range-tested only by the array bounds.
            myArray(CInt(TxtNFMessagesEmailedFCostPerMessageEmailed.Text)) += 1
        Else
            Exit Function

        End If

        ' Messages relayed cost per message relayed
        If Not IsDBNull(TxtNFMessagesRelayedCostPer.Text) Then
            If IsNumeric(TxtNFMessagesRelayedCostPer.Text) = False And TxtNFMessagesRelayedCostPer.Text <> "" Then
                fValidateNFFields = "Cost per message relayed must be numeric"
                Exit Function
            End If
            myArray(CInt(TxtNFMessagesRelayedCostPer.Text)) += 1
        Else
            Exit Function

        End If


        ' Messages texted cost per message texted
        If Not IsDBNull(TxtNFMessagesTexgtedCostPerMessageTexted.Text) Then
            If IsNumeric(TxtNFMessagesTexgtedCostPerMessageTexted.Text) = False And TxtNFMessagesTexgtedCostPerMessageTexted.Text <> "" Then
                fValidateNFFields = "Cost per message texted must be numeric"
                Exit Function
            End If
            ' A texted cost location clashing with any earlier field is still found only by the
            ' final scan.
            myArray(CInt(TxtNFMessagesTexgtedCostPerMessageTexted.Text)) += 1
        Else
            Exit Function

        End If

        ' End date
        If Not IsDBNull(TxtNFEndDate.Text) Then
            If IsNumeric(TxtNFEndDate.Text) = False And TxtNFEndDate.Text <> "" Then
                fValidateNFFields = "End date must be numeric"
                Exit Function
            End If
            ' The end date box holds the location of the date, not a date value. Only a number is
            ' accepted here.
            myArray(CInt(TxtNFEndDate.Text)) += 1
        Else
            Exit Function

        End If


        ' Messages faxed included
        If Not IsDBNull(TxtNFMessagesFaxedIncluded.Text) Then
            If IsNumeric(TxtNFMessagesFaxedIncluded.Text) = False And TxtNFMessagesFaxedIncluded.Text <> "" Then
                fValidateNFFields = "message faxed included must be numeric"
                Exit Function
            End If
            myArray(CInt(TxtNFMessagesFaxedIncluded.Text)) += 1
        Else
            Exit Function

        End If


        ' Messages Faxed Total charge
        If Not IsDBNull(TxtNFMessagesFaxedTotalCharge.Text) Then
            If IsNumeric(TxtNFMessagesFaxedTotalCharge.Text) = False And TxtNFMessagesFaxedTotalCharge.Text <> "" Then
                fValidateNFFields = "Message faxed total charge must be numeric"
                Exit Function
            End If
            ' As with the other fields, a fractional entry is rounded by CInt before counting. So
            ' "9.5" and "10" would collide on slot 10.
            myArray(CInt(TxtNFMessagesFaxedTotalCharge.Text)) += 1
        Else
            Exit Function

        End If

        ' Messages Emailed 
        If Not IsDBNull(TxtNFMessagesEmailed.Text) Then
            If IsNumeric(TxtNFMessagesEmailed.Text) = False And TxtNFMessagesEmailed.Text <> "" Then
                fValidateNFFields = "Messages emailed must be numeric"
                Exit Function
            End If
            ' The emailed, charged, included and total-cost boxes for emailed messages each count
            ' once. Any two sharing a number show up as a duplicate.
            myArray(CInt(TxtNFMessagesEmailed.Text)) += 1
        Else
            Exit Function

        End If

        ' Messages Emailed Charged 
        If Not IsDBNull(TxtNFMessagesEmailedCharged.Text) Then
            If IsNumeric(TxtNFMessagesEmailedCharged.Text) = False And TxtNFMessagesEmailedCharged.Text <> "" Then
                fValidateNFFields = "Messages emailed charged must be numeric"
                Exit Function
            End If
            myArray(CInt(TxtNFMessagesEmailedCharged.Text)) += 1
        Else
            Exit Function

        End If


        ' Messages Emailed Included 
        If Not IsDBNull(TxtNFMessagesEmailedIncluded.Text) Then
            If IsNumeric(TxtNFMessagesEmailedIncluded.Text) = False And TxtNFMessagesEmailedIncluded.Text <> "" Then
                fValidateNFFields = "Messages emailed included must be numeric"
                Exit Function
            End If
            myArray(CInt(TxtNFMessagesEmailedIncluded.Text)) += 1
        Else
            Exit Function

        End If

        ' Messages Relayed
        If Not IsDBNull(TxtNFMessagesRelayed.Text) Then
            If IsNumeric(TxtNFMessagesRelayed.Text) = False And TxtNFMessagesRelayed.Text <> "" Then
                fValidateNFFields = "Messages relayed must be numeric"
                Exit Function
            End If
            myArray(CInt(TxtNFMessagesRelayed.Text)) += 1
        Else
            Exit Function

        End If

        ' Messages Relayed Included 
        If Not IsDBNull(TxtNFMessagesRelayedIncluded.Text) Then
            If IsNumeric(TxtNFMessagesRelayedIncluded.Text) = False And TxtNFMessagesRelayedIncluded.Text <> "" Then
                fValidateNFFields = "Messages relayed included must be numeric"
                Exit Function
            End If
            ' Messages relayed total cost is not checked in this run of blocks. It is treated
            ' later as optional, where a blank box is skipped rather than converted.
            myArray(CInt(TxtNFMessagesRelayedIncluded.Text)) += 1
        Else
            Exit Function

        End If

        ' Messages texted 
        If Not IsDBNull(TxtNFMessagesTexted.Text) Then
            If IsNumeric(TxtNFMessagesTexted.Text) = False And TxtNFMessagesTexted.Text <> "" Then
                fValidateNFFields = "Messages texted must be numeric"
                Exit Function
            End If
            myArray(CInt(TxtNFMessagesTexted.Text)) += 1
        Else
            Exit Function

        End If


        ' Monthly fee
        If Not IsDBNull(TxtNFMonthlyFee.Text) Then
            If IsNumeric(TxtNFMonthlyFee.Text) = False And TxtNFMonthlyFee.Text <> "" Then
                fValidateNFFields = "Monthly Fee must be numeric"
                Exit Function
            End If
            ' The monthly fee box holds a location number like the rest. Its value is checked only
            ' as numeric, not as an amount.
            myArray(CInt(TxtNFMonthlyFee.Text)) += 1
        Else
            Exit Function

        End If


        ' Messages emailed total cost charged
        If Not IsDBNull(TxtNFMessagesEmailedTotalCostCharged.Text) Then
            If IsNumeric(TxtNFMessagesEmailedTotalCostCharged.Text) = False And TxtNFMessagesEmailedTotalCostCharged.Text <> "" Then
                fValidateNFFields = "Messages emailed total cost  must be numeric"
                Exit Function
            End If
            myArray(CInt(TxtNFMessagesEmailedTotalCostCharged.Text)) += 1
        Else
            Exit Function

        End If

        ' Messages faxed
        If Not IsDBNull(TxtNFMessagesFaxed.Text) Then
            If IsNumeric(TxtNFMessagesFaxed.Text) = False And TxtNFMessagesFaxed.Text <> "" Then
                fValidateNFFields = "Messages faxed must be numeric"
                Exit Function
            End If
            myArray(CInt(TxtNFMessagesFaxed.Text)) += 1
        Else
            Exit Function

        End If


        ' Messages Faxed charged
        If Not IsDBNull(TxtNFMessagesFaxedCharged.Text) Then
            If IsNumeric(TxtNFMessagesFaxedCharged.Text) = False And TxtNFMessagesFaxedCharged.Text <> "" Then
                fValidateNFFields = "Messages faxed charged must be numeric"
                Exit Function
            End If
            myArray(CInt(TxtNFMessagesFaxedCharged.Text)) += 1
        Else
            Exit Function

        End If


        ' Name
        If Not IsDBNull(TxtNFNAme.Text) Then
            If IsNumeric(TxtNFNAme.Text) = False And TxtNFNAme.Text <> "" Then
                fValidateNFFields = "Name must be numeric"
                Exit Function
            End If
            ' The message asks for the name to be numeric because this box holds where the name is
            ' found, not the name itself.
            myArray(CInt(TxtNFNAme.Text)) += 1
        Else
            Exit Function

        End If


        ' Messages texted charged
        If Not IsDBNull(TxtNFMessagesTextedCharged.Text) Then
            If IsNumeric(TxtNFMessagesTextedCharged.Text) = False And TxtNFMessagesTextedCharged.Text <> "" Then
                fValidateNFFields = "Messages texted charged must be numeric"
                Exit Function
            End If
            myArray(CInt(TxtNFMessagesTextedCharged.Text)) += 1
        Else
            Exit Function

        End If


        ' Messages texted included
        If Not IsDBNull(TxtNFMessagesTextedIncluded.Text) Then
            If IsNumeric(TxtNFMessagesTextedIncluded.Text) = False And TxtNFMessagesTextedIncluded.Text <> "" Then
                fValidateNFFields = "Messages texted must be numeric"
                Exit Function
            End If
            myArray(CInt(TxtNFMessagesTextedIncluded.Text)) += 1
        Else
            Exit Function

        End If


        ' OOH taken
        If Not IsDBNull(TxtNFOOH.Text) Then
            If IsNumeric(TxtNFOOH.Text) = False And TxtNFOOH.Text <> "" Then
                fValidateNFFields = "Out Of Hours taken must be numeric"
                Exit Function
            End If
            ' The four out-of-hours boxes and the total charged box each take one slot. A blank
            ' one raises the conversion error described above.
            myArray(CInt(TxtNFOOH.Text)) += 1
        Else
            Exit Function

        End If

        ' OOH charged
        If Not IsDBNull(TxtNFOOHCharged.Text) Then
            If IsNumeric(TxtNFOOHCharged.Text) = False And TxtNFOOHCharged.Text <> "" Then
                fValidateNFFields = "Out Of Hours charged must be numeric"
                Exit Function
            End If
            myArray(CInt(TxtNFOOHCharged.Text)) += 1
        Else
            Exit Function

        End If
        '  OOH cost per call
        If Not IsDBNull(TxtNFOOHCostPer.Text) Then
            If IsNumeric(TxtNFOOHCostPer.Text) = False And TxtNFOOHCostPer.Text <> "" Then
                fValidateNFFields = "Out Of Hours cost per call must be numeric"
                Exit Function
            End If
            myArray(CInt(TxtNFOOHCostPer.Text)) += 1
        Else
            Exit Function

        End If

        '  OOH included
        If Not IsDBNull(TxtNFOOHIncluded.Text) Then
            If IsNumeric(TxtNFOOHIncluded.Text) = False And TxtNFOOHIncluded.Text <> "" Then
                fValidateNFFields = "Out Of Hours included must be numeric"
                Exit Function
            End If
            myArray(CInt(TxtNFOOHIncluded.Text)) += 1
        Else
            Exit Function

        End If

        '  OOH total charged
        If Not IsDBNull(TxtNFOOHTotalCharged.Text) Then
            If IsNumeric(TxtNFOOHTotalCharged.Text) = False And TxtNFOOHTotalCharged.Text <> "" Then
                fValidateNFFields = "Out Of Hours total charged must be numeric"
                Exit Function
            End If

            ' Like the other blocks in this run, a passing value is counted even if it is zero.
            ' Zero is indexable but outside the duplicate scan.
            myArray(CInt(TxtNFOOHTotalCharged.Text)) += 1
        Else
            Exit Function

        End If

        ' Outgoing calls taken 
        If Not IsDBNull(TxtNFOutgoingCalls.Text) Then

            If IsNumeric(TxtNFOutgoingCalls.Text) = False And TxtNFOutgoingCalls.Text <> "" Then
                fValidateNFFields = "Outgoing calls taken must be numeric"
                Exit Function
            End If
            myArray(CInt(TxtNFOutgoingCalls.Text)) += 1
        Else
            Exit Function

        End If

        '   Outgoing calls charged 
        If Not IsDBNull(TxtNFOutgoingCharged.Text) Then
            If IsNumeric(TxtNFOutgoingCharged.Text) = False And TxtNFOutgoingCharged.Text <> "" Then
                fValidateNFFields = "Outgoing calls charged must be numeric"
                Exit Function
            End If
            ' Outgoing calls and their charged, cost-per-call, included and total boxes follow the
            ' same pattern. Any clash among them is reported as a single location number, not a
            ' field name.
            myArray(CInt(TxtNFOutgoingCharged.Text)) += 1
        Else
            Exit Function

        End If

        '  Outgoing calls cost per call
        If Not IsDBNull(TxtNFOutgoingCostPerCall.Text) Then
            If IsNumeric(TxtNFOutgoingCostPerCall.Text) = False And TxtNFOutgoingCostPerCall.Text <> "" Then
                fValidateNFFields = "Outgoing calls cost per call must be numeric"
                Exit Function
            End If
            myArray(CInt(TxtNFOutgoingCostPerCall.Text)) += 1
        Else
            Exit Function

        End If

        ' Included
        If Not IsDBNull(TxtNFOutgoingIncluded.Text) Then
            If IsNumeric(TxtNFOutgoingIncluded.Text) = False And TxtNFOutgoingIncluded.Text <> "" Then
                fValidateNFFields = "Outgoing calls included must be numeric"
                Exit Function
            End If
            myArray(CInt(TxtNFOutgoingIncluded.Text)) += 1
        Else
            Exit Function

        End If


        ' Outgoing total charge
        If Not IsDBNull(TxtNFOutgoingTotalCharged.Text) Then
            If IsNumeric(TxtNFOutgoingTotalCharged.Text) = False And TxtNFOutgoingTotalCharged.Text <> "" Then
                fValidateNFFields = "Outgoing calls total charged must be numeric"
                Exit Function
            End If
            myArray(CInt(TxtNFOutgoingTotalCharged.Text)) += 1
        Else
            Exit Function

        End If




        ' Patched cost per call
        If Not IsDBNull(TxtNFCallsPatchedCostPerCall.Text) Then
            If IsNumeric(TxtNFCallsPatchedCostPerCall.Text) = False And TxtNFCallsPatchedCostPerCall.Text <> "" Then
                fValidateNFFields = "Patched cost per  call taken must be numeric"
                Exit Function
            End If
            ' Patched cost per call is counted here. Patched total charged is counted separately
            ' in the optional section below.
            myArray(CInt(TxtNFCallsPatchedCostPerCall.Text)) += 1
        Else
            Exit Function

        End If

        '' Postcode
        If Not IsDBNull(TxtNFPostCode.Text) Then
            If IsNumeric(TxtNFPostCode.Text) = False And TxtNFPostCode.Text <> "" Then
                fValidateNFFields = "Postcode must be numeric"
                Exit Function
            End If
            ' The postcode box also holds a location number, validated the same way as the address
            ' boxes.
            myArray(CInt(TxtNFPostCode.Text)) += 1
        Else
            Exit Function

        End If


        ' Scheme Reference 
        If Not IsDBNull(TxtNFScheme.Text) Then
            If IsNumeric(TxtNFScheme.Text) = False And TxtNFScheme.Text <> "" Then
                fValidateNFFields = "Scheme must be numeric"
                Exit Function
            End If

            ' The scheme reference is counted like any other location. An entry equal to the
            ' account reference location is reported by the final scan.
            myArray(CInt(TxtNFScheme.Text)) += 1
        Else
            fValidateNFFields = "Scheme must be supplied"

        End If

        ' Start Date
        If Not IsDBNull(TxtNFStartDate.Text) Then
            If IsNumeric(TxtNFStartDate.Text) = False And TxtNFStartDate.Text <> "" Then
                fValidateNFFields = "Start Date must be numeric"
                Exit Function
            End If

            ' Start date shares the same counter space as end date. Entering the same location for
            ' both produces a duplicate report.
            myArray(CInt(TxtNFStartDate.Text)) += 1
        Else
            Exit Function

        End If

        ' Total message cost texted
        If Not IsDBNull(TxtNFMessagesTextedTotalCostMessageTexted.Text) Then
            If IsNumeric(TxtNFMessagesTextedTotalCostMessageTexted.Text) = False And TxtNFMessagesTextedTotalCostMessageTexted.Text <> "" Then
                fValidateNFFields = "Total message cost texted must  be  numeric"
                Exit Function
            End If

            ' A blank box here also reaches CInt, because the guard passes for blank text and the
            ' empty Else does nothing.
            myArray(CInt(TxtNFMessagesTextedTotalCostMessageTexted.Text)) += 1
        Else
        End If


        ' The seven boxes from here to Paged are optional. The guard tests for non-empty text
        ' first, so a blank box is skipped completely, not counted, and cannot cause a conversion
        ' error.
        If TxtNFMessagesRelayedTotalCost.Text <> "" And Not IsDBNull(TxtNFMessagesRelayedTotalCost.Text) Then
            If IsNumeric(TxtNFMessagesRelayedTotalCost.Text) = False And TxtNFMessagesRelayedTotalCost.Text <> "" Then
                fValidateNFFields = "Total message relayed charged  location must either be blank or numeric"
                Exit Function
            End If
            ' Relayed total cost is counted only when supplied, so leaving it blank never creates
            ' a duplicate.
            myArray(CInt(TxtNFMessagesRelayedTotalCost.Text)) += 1
        End If

        If TxtNFCallsPatchedTotalCharged.Text <> "" And Not IsDBNull(TxtNFCallsPatchedTotalCharged.Text) Then
            If IsNumeric(TxtNFCallsPatchedTotalCharged.Text) = False And TxtNFCallsPatchedTotalCharged.Text <> "" Then
                fValidateNFFields = "Patched total charged  location must either be blank or numeric"
                Exit Function
            End If
            ' Patched total charged, when given, joins the same duplicate check as the required
            ' fields.
            myArray(CInt(TxtNFCallsPatchedTotalCharged.Text)) += 1
        End If


        If TxtUD1.Text <> "" And Not IsDBNull(TxtUD1.Text) Then
            If IsNumeric(TxtUD1.Text) = False And TxtUD1.Text <> "" Then
                fValidateNFFields = "User defined 1  location must either be blank or numeric"
                Exit Function
            End If
            ' The user-defined boxes accept blank or a location. A supplied value is bounded by
            ' the array like every other field.
            myArray(CInt(TxtUD1.Text)) += 1
        End If

        If txtUD2.Text <> "" And Not IsDBNull(txtUD2.Text) Then
            If IsNumeric(txtUD2.Text) = False And txtUD2.Text <> "" Then
                fValidateNFFields = "User defined 2  location must either be blank or numeric"
                Exit Function
            End If
            ' The message says blank is allowed, matching the outer non-empty test that skips
            ' blank input.
            myArray(CInt(txtUD2.Text)) += 1
        End If


        If TxtUD3.Text <> "" And Not IsDBNull(TxtUD3.Text) Then
            If IsNumeric(TxtUD3.Text) = False And TxtUD3.Text <> "" Then
                fValidateNFFields = "User defined 3  location must either be blank or numeric"
                Exit Function
            End If
            ' User defined 3 follows the same optional rule. Counting it here lets a clash with
            ' any required field be reported.
            myArray(CInt(TxtUD3.Text)) += 1
        End If


        If txtIncluded.Text <> "" And Not IsDBNull(txtIncluded.Text) Then
            If IsNumeric(txtIncluded.Text) = False And txtIncluded.Text <> "" Then
                fValidateNFFields = "Included calls  location must either be blank or numeric"
                Exit Function
            End If
            ' The included-calls location is optional. If supplied, it must not match any other
            ' field's location.
            myArray(CInt(txtIncluded.Text)) += 1
        End If

        If TxtPaged.Text <> "" And Not IsDBNull(TxtPaged.Text) Then
            If IsNumeric(TxtPaged.Text) = False And TxtPaged.Text <> "" Then
                fValidateNFFields = "Paged  location must either be blank or numeric"
                Exit Function
            End If
            ' Paged is the last box counted. After this every supplied location has been tallied
            ' in myArray.
            myArray(CInt(TxtPaged.Text)) += 1
        End If


        ' Slots are scanned from 1 upward, so the lowest location used more than once is reported.
        ' For example, if Address 2 is "5" and Paged is "5", slot 5 holds 2 and the result is "5
        ' has been assigned to more than one field".
        For i = 1 To 500
            ' CDbl turns the stored string count back into a number for the comparison. Untouched
            ' slots still hold "0".
            If CDbl(myArray(i)) > 1 Then
                fValidateNFFields = i & " has been assigned to more than one field"
                Exit Function
            End If
        Next


' There is no Exit Function before this label, so a run with no duplicates falls straight into
' these handler lines.
fValidateFFFields_Error:

        ' When no error was raised, Err.Description is empty, so a clean pass returns an empty
        ' string. This also replaces any message set earlier without an exit. After a runtime
        ' error, such as a location outside 0 to 500 or a blank box reaching CInt, the result is
        ' that error's text.
        fValidateNFFields = Err.Description
        Exit Function
    End Function

#End Region

End Class
