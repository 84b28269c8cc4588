Partial Public Class frm_ChOss1
    Inherits System.Windows.Forms.Form


    Private Sub btn_AddExistingTPI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_AddExistingTPI.Click
        '************************************************************************************************
        'The routine is called when the user has pressed a btn_AddExistingTPI.nn.nn button
        'If the current session is a semi-final then a form is presented where the added unit can be
        'selected from any of the semi-final, or in case of Lower Final enabled also final
        'In the latter case the final is it's self not allowed to be added as a partisipant in
        'the final, but in this form (frm_ChOss1Add) the final (and it's unit) will be
        'selected instead and the Abort button will be disabled to force a unit to be added
        'with the handle_btn_AddExistingTPI_Click routine frm_ChOss1Add will represent itself again.
        'The frm_ChOss1Add form is closed with resoult DialogResult.OK and the properties
        'NoOfSelectedLines will be >0 and the corresponing SelectedLines will hold the coordinates
        'of the unit to be added.
        'Note that this routine only presents the form to the user not do the actuall add of a unit.
        '   25 Jun 2010    GPC>1.0.4    Added Check for RRE>0 (points Given) in final (racenumber>0).
        '   21 Jun 2010    GPC>1.0.4    Added check for autotest, the message box shall not appear in
        '                              autotest. This was a bug.
        '   20 Mar 2010    GPC>1.0.2    Changed checking control to use ControlEnabled function
        '   28 Dec 2009    GPC>1.0.2    NumHeats is now set correctly in frm_ChOss1Add
        '                                Disabled semi-final when Lower Final is enabled
        '                                Fixed incorrect condition if Lower Finals is enabled
        '    1 Sep 2009    GPC>1.0.1    Added screen control in preventing this action
        '                              Added the general meassage to the user that the addition
        '                              resault may not be accurate if Lower Finals is enabled
        '                              Removed unexplained message box (value of completions?)
        '    8 Aug 2009    GPC>1.0.1    Added Lower Final logic
        '   25 Jul 2009    GPC1.0.1     Changed the sorting of possible existing TPI names to allow
        '                              for UnitIDs
        '************************************************************************************************

        Dim tS As Integer
        Dim tH As Integer

        Dim i As Integer
        Dim j As Integer

        Dim MSG As String
        Dim TTL As String

        Dim cS As Integer
        tS = ActiveSession
        tH = ActiveHeat

        ' Here test to see if control is active
        If Not ControlEnabled(GroupID("AddPrevTPI"), ActiveSession, ActiveHeat) Then
            With New frm_ChOssMsg(1, newSpecificText, 1)
                .ShowDialog()
                .Dispose()
            End With
            Exit Sub
        End If

        Dim unitDrawn As Boolean
        unitDrawn = False

        Dim NewTPIName As String = (Nothing)

        ' For the second double final as last session nothing is added. The message appears only
        ' when M12.tpAutoTest is set.
        If M3b.Comp.isSecondDblFinal(tS) AndAlso tS = M3b.Comp.TotNumSessions() Then
            'This MsgBox is to remain. It is a neccessary test for the absolut main implementation of this program
            If (M12.tpAutoTest) Then       '<<<< 21 Jun 2010
                MsgBox("Internal ERROR! cS is 2nd. Dbl. final!")
                Exit Sub
            End If
        Else

            Dim noOfDraws As Integer
            noOfDraws = 0

            Dim validTPI() As String
            Dim validTPIIndex As Integer

            Dim tempi() As Integer
            Dim f As frm_ChOss1Add


            ' Now, if this is not a second Double final, check what the current falgs are
            If Not M3b.Comp.LowerFinals Or (M3b.Comp.LowerFinals And M3b.Comp.isSession(tS)) Then
                '   If not lower finals do nothing more but show a list of deleted units

                noOfDraws = M3b.ChOss.NumTPIs(tS)
                ' Arrays here are filled from index 1 and slot 0 stays Nothing. Array.Sort puts
                ' Nothing before any string, so it stays at 0. The lines over all heats must not
                ' exceed NumTPIs(tS), or the index runs out of range.
                ReDim validTPI(noOfDraws)
                ' Get all drawn units in a session (or final, but final have no deleted units)

                validTPIIndex = 0
                For cH = 1 To M3b.ChOss.NumHeats(tS)
                    For cL = 1 To M3b.ChOss.NumLines(tS, cH)
                        validTPIIndex = validTPIIndex + 1
                        validTPI(validTPIIndex) = M3b.ChOss.Draw(tS, cH, cL)
                    Next
                Next

            ElseIf M3b.Comp.isSemiFinal(tS) Then

                If Not M3b.Comp.LowerFinals Then
                    MsgBox("Internal ERROR! Lower Finals is not enabled")
                End If

                ' Adding units drawn for the sessions, then the semi-final
                For cH = 1 To M3b.ChOss.NumHeats(tS)
                    For cL = 1 To M3b.ChOss.NumLines(tS, cH)
                        noOfDraws = noOfDraws + 1
                        ' The array grows one slot at a time, and slot 0 stays Nothing.
                        ReDim Preserve validTPI(noOfDraws)
                        validTPI(noOfDraws) = M3b.ChOss.Draw(tS, cH, cL)
                    Next
                Next
                ' Then adding units drawn for the lower finals
                For cH = M3b.Comp.NumUpperFinals + 1 + 1 To M3b.Comp.NumUpperFinals + 1 + M3b.ChOss.NumLowerFinals
                    For cL = 1 To M3b.ChOss.NumLines(tS + 1, cH)
                        noOfDraws = noOfDraws + 1
                        ReDim Preserve validTPI(noOfDraws)
                        validTPI(noOfDraws) = M3b.ChOss.Draw(tS + 1, cH, cL)
                    Next
                Next

            ElseIf M3b.Comp.isFinal(tS) Then

                If Not M3b.Comp.LowerFinals Then
                    MsgBox("Internal ERROR! Lower Finals is not enabled")
                End If

                ' Add TPI's from sessions and semi-finals
                For cH = 1 To M3b.ChOss.NumHeats(tS)
                    For cL = 1 To M3b.ChOss.NumLines(tS, cH)
                        noOfDraws = noOfDraws + 1
                        ReDim Preserve validTPI(noOfDraws)
                        validTPI(noOfDraws) = M3b.ChOss.Draw(tS, cH, cL)
                    Next
                Next
                ' Are these drawn in the Final?
                If validTPI(1) = "" Then
                    ' Then remove old units drawn for the Final and add the new
                    ' (from the semi-final)

                    validTPIIndex = 0

                    ' An undrawn final is replaced by the draw of session tS - 1, written over
                    ' from index 1. Slots past that draw's line count keep the final's entries,
                    ' and the earlier session must not have more lines than noOfDraws.
                    For cH = 1 To M3b.ChOss.NumHeats(tS - 1)
                        For cL = 1 To M3b.ChOss.NumLines(tS - 1, cH)
                            validTPIIndex = validTPIIndex + 1
                            validTPI(validTPIIndex) = M3b.ChOss.Draw(tS - 1, cH, cL)
                        Next
                    Next

                End If

            End If

            Array.Sort(validTPI)

            Dim noOfValidPrevTPIs As Integer
            Dim validPrevTPIIndex As Integer
            Dim prevDraw() As String

            ' Candidates come from every unit in NumTPIs(1) for session 1. A final with lower
            ' finals uses the draw of session tS - 2, passing over the semi-final, and any other
            ' session uses the previous session. Example: a final at session 5 takes its
            ' candidates from session 3.
            If tS = 1 Then
                noOfValidPrevTPIs = M3b.ChOss.NumTPIs(1)
                ReDim prevDraw(noOfValidPrevTPIs)
                For validPrevTPIIndex = 1 To noOfValidPrevTPIs
                    prevDraw(validPrevTPIIndex) = M3b.ChOss.UnitIdFromIndex(validPrevTPIIndex, 1)
                Next
            ElseIf M3b.Comp.LowerFinals And M3b.Comp.isFinal(tS) Then
                If M3b.Comp.NumSemiFinals = 0 Then
                    MsgBox("Internal ERROR! Lower Finals enabled but no Semi-Finals!")
                End If
                j = tS - 2
                validPrevTPIIndex = 0
                ReDim prevDraw(M3b.ChOss.NumTPIs(j))
                For cH = 1 To M3b.ChOss.NumHeats(j)
                    For cL = 1 To M3b.ChOss.NumLines(j, cH)
                        validPrevTPIIndex = validPrevTPIIndex + 1
                        prevDraw(validPrevTPIIndex) = M3b.ChOss.Draw(j, cH, cL)
                    Next
                Next
                noOfValidPrevTPIs = M3b.ChOss.NumTPIs(j)
            Else
                j = tS - 1
                validPrevTPIIndex = 0
                ReDim prevDraw(M3b.ChOss.NumTPIs(j))
                For cH = 1 To M3b.ChOss.NumHeats(j)
                    For cL = 1 To M3b.ChOss.NumLines(j, cH)
                        validPrevTPIIndex = validPrevTPIIndex + 1
                        prevDraw(validPrevTPIIndex) = M3b.ChOss.Draw(j, cH, cL)
                    Next
                Next
                noOfValidPrevTPIs = M3b.ChOss.NumTPIs(j)
            End If

            Array.Sort(prevDraw)

            Dim validTPIIdx As Integer

            Dim noOfNewTPIs As Integer
            Dim newTPINames() As String

            noOfNewTPIs = 0
            For i = 1 To noOfValidPrevTPIs
                unitDrawn = False
                For validTPIIdx = 1 To noOfDraws
                    If validTPI(validTPIIdx) = prevDraw(i) Then
                        unitDrawn = True
                        Exit For
                    End If
                Next
                If Not unitDrawn Then
                    noOfNewTPIs = noOfNewTPIs + 1
                    ReDim Preserve newTPINames(noOfNewTPIs)
                    newTPINames(noOfNewTPIs) = prevDraw(i)
                End If
            Next

            If noOfNewTPIs > 0 Then
                ' Offered names are listed sorted, and slot 0 stays Nothing for the dialog's
                ' return.
                Array.Sort(newTPINames)
            End If

            If noOfNewTPIs > 0 Then
                'Non can be added if there are no previous drawn ones
                ReDim Preserve newTPINames(noOfNewTPIs)
                ' Slot 0 of both arrays carries the result. tempi(0) passes the active heat into
                ' frm_ChOss1Add and is read back as the target heat cS. newTPINames(0) is read
                ' back as the chosen unit, so the dialog must write into these same array objects.
                ReDim tempi(0)
                tempi(0) = tH
                f = New frm_ChOss1Add(1, newTPINames, M3b.Comp.Type, tempi, tS, M3b.ChOss.NumHeats(tS))      ' Ok
                UserResponce = f.ShowDialog()      ' Ok
                NewTPIName = newTPINames(0)
                cS = tempi(0)
                f.Dispose()
            Else
                TTL = "No partisipants can be added"
                MSG = "There are no previously deleted " & ButtonWord & "s that can be added for this session."

                MessageBox.Show(MSG, TTL, MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' Cancel makes the points check and the add below skip.
                UserResponce = DialogResult.Cancel
            End If

            ' 25 Jun 2010
            Dim atLeastOneRRE As Boolean
            ' Any RRE above zero in heat cS counts as points given. The inner Exit For leaves only
            ' the line loop, so the flag is tested again to leave the race loop.
            atLeastOneRRE = False   ' Normally no one of the lines in the final have points
            If UserResponce = DialogResult.OK Then
                If M3b.Comp.isFinal(tS) Then    ' Only allowed for finals
                    ' Has the point been already given? (with correct sum?) Then make sure this Unit A does NOT inherit the points!
                    For cR = 1 To M3b.ChOss.NumRaces(tS, cS)
                        For cL = 1 To M3b.ChOss.NumLines(tS, cS)
                            If M4.GPC_StrToDbl(M3b.ChOss.RRE(tS, cS, cR, cL)) > 0 Then
                                atLeastOneRRE = True


                                Exit For
                            End If
                        Next
                        If atLeastOneRRE Then
                            Exit For
                        End If
                    Next
                    ' Ask the user permission to go on if RRE > 0
                    If atLeastOneRRE Then
                        ReDim MsgLine(6)
                        MsgLine(0) = "This Final has Points"
                        MsgLine(1) = "The final you intend to add the " & ButtonWord & _
                                " to has already received points" & vbCrLf & vbCrLf
                        MsgLine(2) = "Please note this action is not a common thing to " & _
                                "do and is in no way recomended." & vbCrLf & vbCrLf
                        MsgLine(3) = "The " & ButtonWord & " to be added will have zero points " & _
                                "after it has been added." & vbCrLf & vbCrLf
                        MsgLine(4) = "After the add all points in this final must be verified " & _
                                "and manually corrected if neccessary." & vbCrLf & vbCrLf
                        MsgLine(5) = "Please Select the CheckBox below and press the OK button " & _
                                "to acnowledge that it is your intention to add this " & ButtonWord & "." & vbCrLf & vbCrLf
                        MsgLine(6) = "Press the Cancel button to abort the action." & vbCrLf & vbCrLf

                        With New frm_ChOssMsg2(MsgLine)
                            ' Only Cancel aborts here. OK goes on to the add, and any other result
                            ' skips it without a change.
                            UserResponce = .ShowDialog()
                            .Dispose()
                        End With
                        If UserResponce = DialogResult.Cancel Then
                            Exit Sub
                        End If
                    End If

                End If
            End If

            'This routine should:
            '- show a form with unit names and corresponding line numbers
            '- let the user select which one of them to include in current
            '   heat session. The PP shall be empty (invisible) and the
            '   number of lines shall increment by one.

            'We are going to show a message confirming that the deleted unit would be reinserted
            'Existing panels needs to be shifted down and scrollbar need to be created.

            If UserResponce = DialogResult.OK Then

                ' Only show the message warming if it is not disabled

                If Not M12.spDisSaveMsg2 Then

                    ' The array is rebuilt each time. A semi-final leaves slot 5 and a final
                    ' leaves slots 4 and 5 as Nothing.
                    ReDim MsgLine(5)
                    MsgLine(0) = "Confirmation - Adding an existing " & ButtonWord
                    MsgLine(1) = "You have chosen to re-add the " & ButtonWord & " named '" & _
                        M3b.ChOss.UnitName(NewTPIName) & "' to the competition." & vbCrLf & vbCrLf

                    If M3b.Comp.isSession(tS) Then
                        MsgLine(2) = "The new " & ButtonWord & " will be added as the last line in the first Heat in " & _
                            M3b.Comp.SessionDesc(tS, True, True) & " and all the following sessions." & vbCrLf
                        MsgLine(3) = "If this is a competition using seeding then an extra empty line will instead " & _
                            "be added to the following sessions." & vbCrLf & vbCrLf
                        MsgLine(4) = "The number of lines in the final (and semi-finals if used) will not be altered." & vbCrLf & vbCrLf
                        MsgLine(5) = "After the " & ButtonWord & " has been added you should review the sessions" & _
                            " and consider moving the new " & ButtonWord & " to another heat and adjust the number" & _
                            " of lines in the finals and semi-finals if used." & vbCrLf & vbCrLf

                    ElseIf M3b.Comp.isSemiFinal(tS) Then
                        MsgLine(2) = "The new " & ButtonWord & " has been added as the last line in the first Semi-final." & vbCrLf & vbCrLf
                        MsgLine(3) = "The number of lines in the final has not been altered." & vbCrLf & vbCrLf
                        MsgLine(4) = "After the " & ButtonWord & " has been added you should consider moving it to another" & _
                            " semi-final and adjusting the number of lines in the finals." & vbCrLf & vbCrLf
                    ElseIf M3b.Comp.isFinal(tS) Then
                        MsgLine(2) = "The new " & ButtonWord & " has been added as the last line in the A-Final." & vbCrLf & vbCrLf
                        MsgLine(3) = "After the " & ButtonWord & " has been added you should consider moving it to a lower final." & vbCrLf & vbCrLf
                    End If

                    ' Slot 0 is reset before the dialog, which reports its checkbox through it.
                    ' Once spDisSaveMsg2 is set, every later add or delete skips this dialog and
                    ' proceeds as if Yes were pressed.
                    tmpDisFutureSaveMsgs(0) = False

                    With New frm_ChOssConf2(MsgLine, tmpDisFutureSaveMsgs)
                        UserResponce = .ShowDialog()
                        .Dispose()
                    End With

                    If tmpDisFutureSaveMsgs(0) Then
                        M12.spDisSaveMsg2 = True
                    End If

                Else
                    UserResponce = DialogResult.Yes
                End If

                If UserResponce = DialogResult.Yes Then

                    'Lines are now added!!!
                    'First increase the No of Draws in the heats and
                    'Insert the TPI's identity.

                    '27 Jun 2010
                    If M3b.Comp.isSession(tS) Then
                        ' Counts are raised before the draw is written because the new line's
                        ' index is read back from NumLines. A session add raises heat cS in every
                        ' session from tS to NumSessions. A first double final also raises session
                        ' tS + 1, so both halves keep the same count.
                        For j = tS To M3b.Comp.NumSessions
                            M3b.ChOss.NumLines(j, cS) = M3b.ChOss.NumLines(j, cS) + 1
                        Next
                    ElseIf M3b.Comp.isSemiFinal(tS) Then
                        M3b.ChOss.NumLines(tS, cS) = M3b.ChOss.NumLines(tS, cS) + 1
                    ElseIf M3b.Comp.isFinal(tS) Then
                        M3b.ChOss.NumLines(tS, cS) = M3b.ChOss.NumLines(tS, cS) + 1
                        If M3b.Comp.isFirstDblFinal(tS) Then
                            M3b.ChOss.NumLines(tS + 1, cS) = M3b.ChOss.NumLines(tS + 1, cS) + 1
                        End If
                    End If
                    '27 Jun 2010
                    If M3b.Comp.isSession(tS) Then
                        For j = tS To M3b.Comp.NumSessions
                            ' Sessions not yet populated get an empty line, so their line counts
                            ' still match the sessions that hold the unit.
                            If SessionPopulated(j) = True Then
                                M3b.ChOss.Draw(j, cS, M3b.ChOss.NumLines(j, cS)) = NewTPIName
                            Else
                                M3b.ChOss.Draw(j, cS, M3b.ChOss.NumLines(j, cS)) = ""
                            End If
                        Next
                    ElseIf M3b.Comp.isSemiFinal(tS) Then
                        M3b.ChOss.Draw(tS, cS, M3b.ChOss.NumLines(tS, cS)) = NewTPIName
                    ElseIf M3b.Comp.isFinal(tS) Then
                        M3b.ChOss.Draw(tS, cS, M3b.ChOss.NumLines(tS, cS)) = NewTPIName
                        If M3b.Comp.isFirstDblFinal(tS) Then
                            M3b.ChOss.Draw(tS + 1, cS, M3b.ChOss.NumLines(tS + 1, cS)) = NewTPIName
                        End If
                    End If

                    ' Results for the new line are set only in session tS. They are empty while a
                    ' race is not opened or open, and "0" once it is closed. Other statuses leave
                    ' the entries as they are.
                    For cR = 1 To M3b.ChOss.NumRaces(tS, cS)
                        If M3b.ChOss.RS(tS, cS, cR) = RaceStatus.NotOpenedYet Then
                            M3b.ChOss.RRE(tS, cS, cR, M3b.ChOss.NumLines(tS, cS)) = ""
                            M3b.ChOss.RRS(tS, cS, cR, M3b.ChOss.NumLines(tS, cS)) = ""
                        End If
                        If M3b.ChOss.RS(tS, cS, cR) = RaceStatus.Open Then
                            M3b.ChOss.RRE(tS, cS, cR, M3b.ChOss.NumLines(tS, cS)) = ""
                            M3b.ChOss.RRS(tS, cS, cR, M3b.ChOss.NumLines(tS, cS)) = ""
                        End If
                        If M3b.ChOss.RS(tS, cS, cR) = RaceStatus.Closed Then
                            M3b.ChOss.RRE(tS, cS, cR, M3b.ChOss.NumLines(tS, cS)) = "0"
                            M3b.ChOss.RRS(tS, cS, cR, M3b.ChOss.NumLines(tS, cS)) = "0"
                        End If
                    Next
                    M3b.ChOss.PP(tS, cS, M3b.ChOss.NumLines(tS, cS)) = ""

                    ' TBeFPos and TBeFGroup are indexed by heat and line only, with no session.
                    If M3b.Comp.isEF(tS) Then
                        M3b.ChOss.TBeFPos(cS, M3b.ChOss.NumLines(tS, cS)) = ""
                        M3b.ChOss.TBeFGroup(cS, M3b.ChOss.NumLines(tS, cS)) = ""
                    End If

                    If M3b.Comp.isFirstDblFinal(tS) Then
                        'Then adjust Race information
                        For cR = 1 To M3b.ChOss.NumRaces(tS + 1, cS)
                            If M3b.ChOss.RS(tS + 1, cS, cR) = RaceStatus.NotOpenedYet Then
                                M3b.ChOss.RRE(tS + 1, cS, cR, M3b.ChOss.NumLines(tS + 1, cS)) = ""
                                M3b.ChOss.RRS(tS + 1, cS, cR, M3b.ChOss.NumLines(tS + 1, cS)) = ""
                            End If
                            If M3b.ChOss.RS(tS + 1, cS, cR) = RaceStatus.Open Then
                                M3b.ChOss.RRE(tS + 1, cS, cR, M3b.ChOss.NumLines(tS + 1, cS)) = ""
                                M3b.ChOss.RRS(tS + 1, cS, cR, M3b.ChOss.NumLines(tS + 1, cS)) = ""
                            End If

                            If M3b.ChOss.RS(tS + 1, cS, cR) = RaceStatus.Closed Then
                                M3b.ChOss.RRE(tS + 1, cS, cR, M3b.ChOss.NumLines(tS + 1, cS)) = "0"
                                M3b.ChOss.RRS(tS + 1, cS, cR, M3b.ChOss.NumLines(tS + 1, cS)) = "0"
                            End If
                        Next
                        M3b.ChOss.PP(tS + 1, cS, M3b.ChOss.NumLines(tS + 1, cS)) = ""

                        If M3b.Comp.isEF(tS) Then
                            M3b.ChOss.TBeFPos(cS, M3b.ChOss.NumLines(tS, cS)) = ""
                            M3b.ChOss.TBeFGroup(cS, M3b.ChOss.NumLines(tS, cS)) = ""
                        End If
                    End If

                    'Finally resume interface (without focus setting)
                    'The resuming includes all available controls are to be redrawn

                    If MaxUsedControlRows < M3b.ChOss.MaxUsedLines() Then
                        MaxUsedControlRows = M3b.ChOss.MaxUsedLines()
                        ReDimPreserveControls()
                        CCR(MaxUsedControlRows)
                    End If

                    ReDisplayHeatPanel(ActiveSession, ActiveHeat)
                    RegisterUserInput(cS, True)     ' this line must be before next since it erases
                    ' The seeding flag, and signals that the changes has been done (other event trig.
                    tmpReSeed = True  ' Seeding is needed now.
                End If
            End If
        End If
    End Sub

    Private Sub Handler_btn_DelTPI_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs)
        ' ROUTINE IS UPDATED 15 JULY 2008
        ' The routine is called when the user presses the "Del" button in a row.
        ' The session, heat and line numbers are contained in the button name.
        ' A confirmation is requested before the start list is affected, and the
        ' action is only possible if the control is enabled.

        ' Arguments
        Dim btnName As String

        Dim S As Integer
        Dim H As Integer
        Dim L As Integer
        Dim ctrl_crawname As String
        Dim first As Integer
        Dim a As Integer
        Dim k As Integer

        btnName = CType(Sender, Button).Name

        Dim idxList() As String = btnName.Split(".")
        S = CInt(idxList(0))
        H = CInt(idxList(1))
        L = CInt(idxList(2))

        ' The gate checks the active session and heat, not S and H from the button.
        If Not ControlEnabled(GroupID("DelTPI"), ActiveSession, ActiveHeat) Then
            With New frm_ChOssMsg(1, newSpecificText, 1)
                .ShowDialog()
                .Dispose()
            End With
            Exit Sub
        End If

        If M3b.Comp.isSecondDblFinal(S) Then
            If S = M3b.Comp.TotNumSessions() Then
                MsgBox("Internal ERROR! cS is 2nd. Dbl. final!")
                Exit Sub
            End If
        End If

        ' First, test whether this is a final that already has points

        Dim atLeastOneRRE As Boolean
        atLeastOneRRE = False
        If M3b.Comp.isFinal(S) Then
            For cR = 1 To M3b.ChOss.NumRaces(S, H)
                For cL = 1 To M3b.ChOss.NumLines(S, H)
                    If M4.GPC_StrToDbl(M3b.ChOss.RRE(S, H, cR, cL)) > 0 Then
                        atLeastOneRRE = True
                        Exit For
                    End If
                Next
                If atLeastOneRRE Then
                    Exit For
                End If
            Next
            If atLeastOneRRE Then
                ReDim MsgLine(6)
                MsgLine(0) = "This Final has Points"
                MsgLine(1) = "The final you intend to delete the " & ButtonWord & _
                        " from has already received points" & vbCrLf & vbCrLf
                MsgLine(2) = "Please note this action is not a common thing to " & _
                        "do and is in no way recomended." & vbCrLf & vbCrLf
                MsgLine(3) = "All points the " & ButtonWord & " to be deleted has already " & _
                        "received will be deleted/removed along with the " & ButtonWord & " itself." & vbCrLf & vbCrLf
                MsgLine(4) = "After the delete all points in this final must be verified " & _
                        "and manually corrected if neccessary." & vbCrLf & vbCrLf
                MsgLine(5) = "Please Select the CheckBox below and pres the OK button " & _
                        "to acnowledge that it is your intention to delete this " & ButtonWord & "." & vbCrLf & vbCrLf
                MsgLine(6) = "Press the Cancel button to abort the action." & vbCrLf & vbCrLf

                With New frm_ChOssMsg2(MsgLine)
                    UserResponce = .ShowDialog()
                    .Dispose()
                End With
                ' Only Cancel stops here. The delete itself still needs Yes from the confirmation
                ' below.
                If UserResponce = DialogResult.Cancel Then
                    Exit Sub
                End If
            End If
        End If

        'Now DelILine
        ctrl_crawname = M3b.ChOss.Draw(S, H, L)
        ' The unit name is read before any shifting because later sessions are searched by name,
        ' not by line. AutoScrollPosition reads back negative offsets but must be set with
        ' positive ones, hence Math.Abs each time it is restored.
        VScrollPos = Me.AutoScrollPosition.Y
        DisableAllControls(S, H)

        '       We are going to show a confirm message.
        '       If the Cancel button is pressed the state (interface mode) shall
        '         be recovered to the state it had when entering this routine.
        Me.AutoScrollPosition = New System.Drawing.Point(0, System.Math.Abs(VScrollPos))

        If Not M12.spDisSaveMsg2 Then

            ReDim MsgLine(5)
            MsgLine(0) = "Confirmation - Deleting a " & ButtonWord & ""
            MsgLine(1) = "You have chosen to delete the " & ButtonWord & " named '" & _
                M3b.Comp.UnitName(ctrl_crawname) & "' from the competition." & vbCrLf & vbCrLf

            If M3b.Comp.isSession(S) Then
                MsgLine(2) = "It will only be deleted in " & M3b.Comp.SessionDesc(S, True, True) & " and all following sessions." & vbCrLf & vbCrLf

                MsgLine(3) = "If this is a competition using seeding then the number of lines in " & _
                                  "the remaining sessions will be reduced with one line in the heat " & _
                                  "that had the highest number of lines." & vbCrLf & vbCrLf
                MsgLine(4) = "The number of lines in the final (and semi-finals if used) " & _
                                  "will not be altered." & vbCrLf & vbCrLf
                MsgLine(5) = "After the " & ButtonWord & " has been deleted you should review all the " & _
                    "sessions and consider moving some " & ButtonWord & "s to " & _
                    "another heats and adjust the number of lines in the finals and " & _
                    "semi-finals if used." & vbCrLf & vbCrLf
            ElseIf M3b.Comp.isSemiFinal(S) Then
                MsgLine(2) = "It will only be deleted from the semi-finals." & vbCrLf & vbCrLf

                MsgLine(3) = "The number of lines in the final will not be altered." & vbCrLf & vbCrLf
                MsgLine(4) = "After the " & ButtonWord & " has been deleted you should consider to " & _
                  "add another " & ButtonWord & " to the semi-final to obtain the same number " & _
                  "of lines as before it was deleted." & vbCrLf & vbCrLf

                MsgLine(5) = "You should also review that the final have the correct number of lines." & vbCrLf & vbCrLf
            ElseIf M3b.Comp.isFinal(S) Then
                MsgLine(2) = "It will only be deleted from the final." & vbCrLf & vbCrLf

                MsgLine(3) = "After the " & ButtonWord & " has been deleted you should consider to " & _
                  "add another " & ButtonWord & " to the final to obtain the same number " & _
                  "of lines as before this " & ButtonWord & " was deleted." & vbCrLf & vbCrLf
            End If

            tmpDisFutureSaveMsgs(0) = False

            With New frm_ChOssConf2(MsgLine, tmpDisFutureSaveMsgs)
                UserResponce = .ShowDialog()
                .Dispose()
            End With


            If tmpDisFutureSaveMsgs(0) Then
                M12.spDisSaveMsg2 = True
            End If
        Else
            UserResponce = DialogResult.Yes
        End If
        Me.AutoScrollPosition = New System.Drawing.Point(0, System.Math.Abs(VScrollPos))
        ' Each session from S on loses the unit by name. The final right after semi-final S is
        ' left alone when lower finals are used, and unpopulated sessions take the else branch.
        If UserResponce = DialogResult.Yes Then

            'Then after confirmed => Delete the draws by regenerating them.

            For j = S To M3b.Comp.TotNumSessions()

                ' 04 Dec 09     Just added test if this not the last session in dbl final
                If SessionPopulated(j) And Not (M3b.Comp.LowerFinals And M3b.Comp.isFinal(j) And S = (j - 1)) Then
                    'Locate which line no. in the heat this index is found
                    For cH = 1 To M3b.ChOss.NumHeats(j)
                        For cL = 1 To M3b.ChOss.NumLines(j, cH)
                            If M3b.ChOss.Draw(j, cH, cL) = ctrl_crawname Then
                                ' Start by copying lines below up one line
                                first = cL
                                For a = first To M3b.ChOss.NumLines(j, cH) - 1
                                    M3b.ChOss.Draw(j, cH, a) = M3b.ChOss.Draw(j, cH, a + 1)
                                    ' In a first double final, the paired session j + 1 is shifted
                                    ' at the same heat and lines by position, not by name.
                                    If M3b.Comp.isFirstDblFinal(j) Then
                                        M3b.ChOss.Draw(j + 1, cH, a) = M3b.ChOss.Draw(j + 1, cH, a + 1)
                                    End If
                                Next
                                'Remove the found index from list
                                M3b.ChOss.Draw(j, cH, a) = ""
                                If M3b.Comp.isFirstDblFinal(j) Then
                                    M3b.ChOss.Draw(j + 1, cH, a) = ""
                                End If
                                'Then decrease the NumLines by one
                                M3b.ChOss.NumLines(j, cH) = M3b.ChOss.NumLines(j, cH) - 1

                                If M3b.Comp.isFirstDblFinal(j) Then
                                    M3b.ChOss.NumLines(j + 1, cH) = M3b.ChOss.NumLines(j + 1, cH) - 1
                                End If
                            End If
                        Next
                    Next
                Else    ' new version
                    ' No participant must be added here
                    If M3b.Comp.isSession(j) Then
                        ' Find the heat with highest number of lines
                        Dim MaxNumLines As Integer
                        ' Unpopulated sessions drop one line from the heat with the most lines,
                        ' and ties go to the first such heat. Example: heats with 4, 5 and 5 lines
                        ' leave heat 2 with 4. Semi-finals and finals in this branch keep their
                        ' counts.
                        MaxNumLines = 0
                        For cH = 1 To M3b.ChOss.NumHeats(j)
                            If MaxNumLines < M3b.ChOss.NumLines(j, cH) Then
                                MaxNumLines = M3b.ChOss.NumLines(j, cH)
                                k = cH
                            End If
                        Next
                        ' Then reduce the number of lines in the heat with highest number of lines
                        M3b.ChOss.NumLines(j, k) = M3b.ChOss.NumLines(j, k) - 1
                    End If

                End If
            Next

            ReDisplayHeatPanel(S, H)

            ' The second argument is True only when the final had points.
            If atLeastOneRRE Then  ' If atLeastOneRRE then there IS updated, else this is a "feature"
                RegisterUserInput(ActiveHeat, True)
            Else
                RegisterUserInput(ActiveHeat, False)
            End If

            ' If heat H is now empty, panel 1 gets focus when any heat of S still has lines. If L
            ' was the last line, the panel above gets it; otherwise line L does, which now holds
            ' the next unit. L - 1 is at least 1 because an empty heat is handled first.
            If M3b.ChOss.NumLines(S, H) = 0 Then
                For cH = 1 To M3b.ChOss.NumHeats(S)
                    If M3b.ChOss.NumLines(S, cH) > 0 Then
                        pnl_TPIName(1).Focus()
                    End If
                Next
            ElseIf L > M3b.ChOss.NumLines(S, H) Then

                ' Focus on the previous panel
                pnl_TPIName(L - 1).Focus()
            Else
                ' Focus on the same line
                pnl_TPIName(L).Focus()
            End If
            tmpReSeed = True
        Else
            ' The heat is redrawn on cancel as well, since DisableAllControls ran before the
            ' confirmation.
            ReDisplayHeatPanel(S, H)
        End If
        Me.AutoScrollPosition = New System.Drawing.Point(0, System.Math.Abs(VScrollPos))
    End Sub

End Class
