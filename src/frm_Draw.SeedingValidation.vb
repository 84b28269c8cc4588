' Builds and checks the competition draw kept in M3b.Comp. It can seed session 1 at random, mix
' every session at random, check a name draw or a number draw, rearrange the draw, attach names to
' drawn numbers, and switch the draw mode from the radio buttons. The three actions that change
' the draw share one gate sequence: the M4.PreFormsClosed check, then an overwrite warning (or a
' number-draw check when allocating names), then a save dialog when FormIsSaved(5) is set. A
' Cancel from any gate skips every later step. After a builder changes the draw, Final_Validation
' runs the check that fits DrawMode, the draw is redisplayed and the competition file is written.
' Slots are addressed by session, heat and line, and participant indexes run from 1 to TotNumTPIs.
Option Explicit On

Partial Public Class frm_Draw
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set to True by Final_Validation after each generated draw, whether or not that draw passed
    ''' its check.
    ''' </summary>
    Private NewDrawCompleted As Boolean

    ''' <summary>
    ''' Each of these three flags is True only while ProcessUserInputDrawMode runs for a mode change
    ''' started from the matching radio button, and is reset to False right after. Code running
    ''' during that call can therefore see which button started it, and at most one flag is True at
    ''' a time.
    ''' </summary>
    Private rbtn_DrawModeNormalDraw_ExecuteCode2 As Boolean
    Private rbtn_DrawModeSeeding_ExecuteCode2 As Boolean
    Private rbtn_DrawModeIMGADraw_ExecuteCode2 As Boolean

    ''' <summary>
    ''' Set to True after a mouse click on a draw-mode button and after a mode change made with
    ''' Space or Enter. The arrow-key handler shows M4.RadioButtonArrowKeyMessage only while this
    ''' flag is True.
    ''' </summary>
    Private rbtnArrowPressedMsg As Boolean

    ''' <summary>
    ''' Seeds session 1 with a random order of participants. It runs the shared gates, shuffles the
    ''' indexes 1 to TotNumTPIs, and writes the matching unit ids into session 1 heat by heat and
    ''' line by line. It then validates, redisplays and saves. Other sessions are not touched.
    ''' </summary>
    Private Sub ProcessUserInputMixSeeding()

        ' All open_* flags start False. In the shown code only the FormIsSaved(5) branch below
        ' sets two of them, and they decide both whether the save dialog appears and whether forms
        ' are released afterwards.
        Dim open_MASTER_Form As Boolean 'DERIVED
        Dim open_COMPETITION_FILE_DATA_Form As Boolean 'READ ONLY
        Dim open_COMPETITION_FILE_ENTRY_Form As Boolean 'DEFINITE
        Dim open_SEEDING_Form As Boolean 'DEFINITE
        Dim open_DRAW_Form As Boolean 'DEFINITE
        Dim open_SETUP_Form As Boolean 'READ ONLY
        Dim open_NUMBER_ALLOCATION_Form As Boolean 'DERIVED - ENTRY
        Dim open_Score_Entry_Form As Boolean 'DERIVED

        Dim open_Abs_NumColSecKey_Form As Boolean 'DERIVED
        Dim open_Abs_NumDrawAlloc_Form As Boolean 'DERIVED
        Dim open_REPORT_SETUP_Form As Boolean 'DERIVED
        Dim open_GPC_NumInp_Form As Boolean 'DERIVED

        Dim ShowSaveConfirm As Boolean
        Dim BeginNewUserInputProcess As Boolean
        Dim VerifyNewUserInputProcess As Boolean
        Dim VerifyModifySheetTemplate As Boolean

        ' None means no gate has refused yet. Each later step runs only while this value is not
        ' Cancel, so the first Cancel from any gate or dialog skips every remaining step,
        ' including the file write.
        Dim ConfirmedMSGValue As System.Windows.Forms.DialogResult = Windows.Forms.DialogResult.None
        open_MASTER_Form = False
        open_COMPETITION_FILE_DATA_Form = False
        open_COMPETITION_FILE_ENTRY_Form = False
        open_SEEDING_Form = False
        open_DRAW_Form = False
        open_SETUP_Form = False
        open_NUMBER_ALLOCATION_Form = False
        open_Score_Entry_Form = False

        open_Abs_NumColSecKey_Form = False
        open_Abs_NumDrawAlloc_Form = False
        open_REPORT_SETUP_Form = False
        open_GPC_NumInp_Form = False

        ShowSaveConfirm = False
        BeginNewUserInputProcess = False
        VerifyNewUserInputProcess = False
        VerifyModifySheetTemplate = False

        ' Indexed by form number. Only element 5 is filled here, and the whole array goes to
        ' frm_SaveConfirm1a as its list of notices.
        Dim ShowSaveConfirmMsg(5) As String
        Dim ShowSaveConfirmMsgTitle As String = "Create a new Draw for Seeding"

        '1+2. Comp Exist, Not Locked (Begin/End)
        If M4.PreFormsClosed(1) Then
            ' A True result from PreFormsClosed(1) stops the action: the user sees the standard
            ' message and the value becomes Cancel.
            M4.PreFormsClosedMsg()
            ConfirmedMSGValue = Windows.Forms.DialogResult.Cancel
        End If

        '3. OwnerID Verification (Begin/End)
        If ConfirmedMSGValue <> Windows.Forms.DialogResult.Cancel Then 'Action Confirmed
        End If

        '4a. SyveVel Draw Empty (Begin/End)
        If (ConfirmedMSGValue <> Windows.Forms.DialogResult.Cancel) AndAlso M3b.Comp.DrawIsNotEmpty Then
            ' Asked only when the draw already holds entries. Choosing OK lets the overwrite go
            ' ahead.
            Dim H1a_Titl As String = "Critical Action"
            Dim H1b_Msg As String = "This action is critical and cannot be reverted! Proceed?" & vbNewLine & vbNewLine
            Dim H1c_Msg As String = "The current Draw (if any) will be deleted and must be recreated from scratch."

            ConfirmedMSGValue = MessageBox.Show(H1b_Msg & H1c_Msg, H1a_Titl, MessageBoxButtons.OKCancel, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
        End If

        '5. Show SaveConfirmation Query (Begin/End)
        If ConfirmedMSGValue <> Windows.Forms.DialogResult.Cancel Then
            '5. Updates to the Online Score Sheets
            If M3b.Comp.FormIsSaved(5) Then
                ' A saved form 5 marks the seeding form and the number-draw allocation form for
                ' release, and supplies the notice shown in the save dialog.
                open_SEEDING_Form = True
                open_Abs_NumDrawAlloc_Form = True
                ShowSaveConfirmMsg(5) = "Bringing forward updates to the Online Score Sheets is currently not supported."
            End If

            ' With the flags as set above, this is True exactly when FormIsSaved(5) was True. The
            ' dialog's result replaces ConfirmedMSGValue, so cancelling there stops the action.
            If open_NUMBER_ALLOCATION_Form Or open_Score_Entry_Form Or open_Abs_NumColSecKey_Form Or open_Abs_NumDrawAlloc_Form Then
                Dim SaveBeforeContinue As New frm_SaveConfirm1a(Me.Name, open_NUMBER_ALLOCATION_Form, open_Score_Entry_Form, open_Abs_NumColSecKey_Form, open_Abs_NumDrawAlloc_Form, ShowSaveConfirmMsg)
                ConfirmedMSGValue = SaveBeforeContinue.ShowDialog
                ' Disposed right away, because a form shown with ShowDialog is not disposed when
                ' it closes.
                SaveBeforeContinue.Dispose()
            End If

        End If

        '6. Execute Action (Begin/End)
        If ConfirmedMSGValue = Windows.Forms.DialogResult.Cancel Then
        End If
        '9. Comp Write

        'EXECUTE CODE
        '////////////
        If ConfirmedMSGValue <> Windows.Forms.DialogResult.Cancel Then

            Dim TPIIndex1 As Integer
            Dim TPIIndex2 As Integer

            Dim Tmp_DrawIndex() As Integer
            ' Sized 0 to TotNumTPIs. Element 0 stays unused, and positions 1 to TotNumTPIs hold a
            ' permutation of the participant indexes.
            ReDim Tmp_DrawIndex(M3b.Comp.TotNumTPIs)

            ' If the participant list fails InitialValidationOK nothing is written to the draw,
            ' but Final_Validation, ReDisplayDraw and the file write below still run.
            If InitialValidationOK() Then

                Dim temp As Integer
                Dim i As Integer

                ' Starts from the identity order, for example 1,2,3,4,5,6 for six participants.
                ' The swaps below can only permute it, so each index stays present exactly once.
                For idx As Integer = 1 To M3b.Comp.TotNumTPIs()
                    Tmp_DrawIndex(idx) = idx
                Next

                ' Randomize reseeds Rnd from the system timer, so each run gives a different
                ' order.
                Randomize()

                ' Makes 10000 swaps of two randomly chosen positions; picking the same position
                ' twice leaves the array unchanged for that round. Rnd returns a value from 0 up
                ' to but not including 1, so Int(N * Rnd) + 1 lies between 1 and N. With N = 8 and
                ' Rnd = 0.99, 7.92 truncates to 7 and gives position 8.
                For k As Integer = 1 To 10000
                    TPIIndex1 = CInt(Int((M3b.Comp.TotNumTPIs() * Rnd()) + 1))
                    TPIIndex2 = CInt(Int((M3b.Comp.TotNumTPIs() * Rnd()) + 1))

                    temp = Tmp_DrawIndex(TPIIndex1)
                    Tmp_DrawIndex(TPIIndex1) = Tmp_DrawIndex(TPIIndex2)
                    Tmp_DrawIndex(TPIIndex2) = temp
                Next

                ' i walks the shuffled array in heat-then-line order across session 1, so session
                ' 1 must have no more slots than TotNumTPIs. For example, two heats of 3 lines
                ' take positions 1 to 6.
                i = 1
                For heat As Integer = 1 To M3b.Comp.NumHeats(1)
                    For line As Integer = 1 To M3b.Comp.NumLines(1, heat)
                        ' Writes session 1 only. UnitIdFromIndex turns the shuffled participant
                        ' index into the stored unit id.
                        M3b.Comp.Draw(1, heat, line) = M3b.Comp.UnitIdFromIndex(Tmp_DrawIndex(i), 1)
                        i = i + 1
                    Next

                Next
            Else
                MsgBox("Partisipant list is invalid. Not Possible to populate the first Session for Seeding!")
            End If

            ' Runs even when the list was invalid, so the user also sees the validity result for
            ' the draw as it now stands.
            Final_Validation()
            ReDisplayDraw()

        End If

        ' Forms are released only if one of the first four flags is set. In this method only
        ' open_SEEDING_Form can be, through the FormIsSaved(5) branch, and then both release calls
        ' run with all twelve flags.
        If (ConfirmedMSGValue <> Windows.Forms.DialogResult.Cancel) AndAlso (open_MASTER_Form Or open_COMPETITION_FILE_DATA_Form Or open_COMPETITION_FILE_ENTRY_Form Or open_SEEDING_Form) Then
            M4x.ReleaseOpenForms1(Me.Name, 1, open_MASTER_Form, open_COMPETITION_FILE_DATA_Form, open_COMPETITION_FILE_ENTRY_Form, open_SEEDING_Form, open_DRAW_Form, open_SETUP_Form)
            M4x.ReleaseOpenForms2(Me.Name, 1, open_NUMBER_ALLOCATION_Form, open_Score_Entry_Form, open_Abs_NumColSecKey_Form, open_Abs_NumDrawAlloc_Form, open_REPORT_SETUP_Form, open_GPC_NumInp_Form)
        End If

        If ConfirmedMSGValue <> Windows.Forms.DialogResult.Cancel Then
            If VerifyModifySheetTemplate Then
                BringForewardChangesToOSS()
            End If
        End If

        ' VerifyData and the control and menu refresh run before the competition file is written.
        ' The two Dump calls then record the form state after the change.
        If ConfirmedMSGValue <> Windows.Forms.DialogResult.Cancel Then
            VerifyData()
            EnableDisableControls2()
            F0.UpdateMainMenuItems9()
            'Write SyveVel Competition File
            M3.WriteCompFile(sp_CompFileName)

            DumpSnapShotFormInfo("DeleteAll")
            DumpNewUserInputControlInfoDraw("AFTER")

        End If

        ' Focus returns to the data panel on every path, including Cancel.
        pnl_FormData.Focus()

    End Sub

    ''' <summary>
    ''' Mixes every session on its own. For each session it numbers the slots in heat-then-line
    ''' order, shuffles them with session * 100 random swaps, and writes the result according to
    ''' DrawMode. In NormalDraw a slot gets a unit id; in IMGADraw it gets a drawn number and its
    ''' name is cleared. In Seeding neither branch writes, so the draw stays as it was.
    ''' </summary>
    Private Sub ProcessUserInputProsess1Session1Heat()

        Dim open_MASTER_Form As Boolean
        Dim open_COMPETITION_FILE_DATA_Form As Boolean
        Dim open_COMPETITION_FILE_ENTRY_Form As Boolean
        Dim open_SEEDING_Form As Boolean
        Dim open_DRAW_Form As Boolean
        Dim open_SETUP_Form As Boolean
        Dim open_NUMBER_ALLOCATION_Form As Boolean
        Dim open_Score_Entry_Form As Boolean

        Dim open_Abs_NumColSecKey_Form As Boolean
        Dim open_Abs_NumDrawAlloc_Form As Boolean
        Dim open_REPORT_SETUP_Form As Boolean
        Dim open_GPC_NumInp_Form As Boolean

        Dim ShowSaveConfirm As Boolean
        Dim BeginNewUserInputProcess As Boolean
        Dim VerifyNewUserInputProcess As Boolean
        Dim VerifyModifySheetTemplate As Boolean

        Dim ConfirmedMSGValue As System.Windows.Forms.DialogResult = Windows.Forms.DialogResult.None
        open_MASTER_Form = False
        open_COMPETITION_FILE_DATA_Form = False
        open_COMPETITION_FILE_ENTRY_Form = False
        open_SEEDING_Form = False
        open_DRAW_Form = False
        open_SETUP_Form = False
        open_NUMBER_ALLOCATION_Form = False
        open_Score_Entry_Form = False

        open_Abs_NumColSecKey_Form = False
        open_Abs_NumDrawAlloc_Form = False
        open_REPORT_SETUP_Form = False
        open_GPC_NumInp_Form = False

        ShowSaveConfirm = False
        BeginNewUserInputProcess = False
        VerifyNewUserInputProcess = False
        VerifyModifySheetTemplate = False

        Dim ShowSaveConfirmMsg(5) As String
        Dim ShowSaveConfirmMsgTitle As String = "Mixing the " & M3b.Comp.DisplayTypePlural(False)

        '1+2. Comp Exist, Not Locked (Begin/End)
        If M4.PreFormsClosed(1) Then
            M4.PreFormsClosedMsg()
            ConfirmedMSGValue = Windows.Forms.DialogResult.Cancel
        End If

        '3. OwnerID Verification (Begin/End)
        If ConfirmedMSGValue <> Windows.Forms.DialogResult.Cancel Then 'Action Confirmed
        End If

        '4a. SyveVel Draw Empty (Begin/End)
        If (ConfirmedMSGValue <> Windows.Forms.DialogResult.Cancel) AndAlso M3b.Comp.DrawIsNotEmpty Then
            Dim H1a_Titl As String = "Critical Action"
            Dim H1b_Msg As String = "This action is critical and cannot be reverted! Proceed?" & vbNewLine & vbNewLine
            Dim H1c_Msg As String = "The current Draw (if any) will be deleted and must be recreated from scratch."

            ' As in ProcessUserInputMixSeeding, the irreversible-action warning appears only when
            ' the draw is not empty.
            ConfirmedMSGValue = MessageBox.Show(H1b_Msg & H1c_Msg, H1a_Titl, MessageBoxButtons.OKCancel, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
        End If


        '5. Show SaveConfirmation Query (Begin/End)
        If ConfirmedMSGValue <> Windows.Forms.DialogResult.Cancel Then
            '5. Updates to the Online Score Sheets
            If M3b.Comp.FormIsSaved(5) Then
                open_SEEDING_Form = True
                open_Abs_NumDrawAlloc_Form = True
                ShowSaveConfirmMsg(5) = "Bringing forward updates to the Online Score Sheets is currently not supported."
            End If

            If open_NUMBER_ALLOCATION_Form Or open_Score_Entry_Form Or open_Abs_NumColSecKey_Form Or open_Abs_NumDrawAlloc_Form Then
                Dim SaveBeforeContinue As New frm_SaveConfirm1a(Me.Name, open_NUMBER_ALLOCATION_Form, open_Score_Entry_Form, open_Abs_NumColSecKey_Form, open_Abs_NumDrawAlloc_Form, ShowSaveConfirmMsg)
                ConfirmedMSGValue = SaveBeforeContinue.ShowDialog
                SaveBeforeContinue.Dispose()
            End If

        End If

        '6. Execute Action (Begin/End)
        If ConfirmedMSGValue = Windows.Forms.DialogResult.Cancel Then

        End If

        '9. Comp Write
        'EXECUTE CODE
        If ConfirmedMSGValue <> Windows.Forms.DialogResult.Cancel Then

            Dim i As Integer
            Dim j As Integer

            Dim TPIIndex1 As Integer
            Dim TPIIndex2 As Integer

            Dim temp As Integer
            ' One row per session with columns 0 to TotNumTPIs. Column 0 is not used.
            Dim Tmp_DrawIndex(M3b.Comp.NumSessions, M3b.Comp.TotNumTPIs) As Integer
            ' Read once, so the swap loops below do not call TotNumTPIs on every random pick.
            Dim TotNumTPIs As Integer = M3b.Comp.TotNumTPIs

            ' j restarts at 1 for each session, so every row starts as 1, 2, 3 up to that
            ' session's slot count. With two heats of 4 lines, a row reads 1 to 8.
            For session As Integer = 1 To M3b.Comp.NumSessions
                j = 1
                For heat As Integer = 1 To M3b.Comp.NumHeats(session)
                    For line As Integer = 1 To M3b.Comp.NumLines(session, heat)
                        Tmp_DrawIndex(session, j) = j
                        j = j + 1
                    Next
                Next
            Next

            For session As Integer = 1 To M3b.Comp.NumSessions
                ' Reseeded from the timer for each session. The swap count grows with the session
                ' number: 100 for session 1 and 300 for session 3.
                Randomize()
                For k As Integer = 1 To (session * 100)
                    ' Positions are drawn from 1 to TotNumTPIs, the same range as in the seeding
                    ' shuffle.
                    TPIIndex1 = CInt(Int((TotNumTPIs * Rnd()) + 1))
                    TPIIndex2 = CInt(Int((TotNumTPIs * Rnd()) + 1))

                    temp = Tmp_DrawIndex(session, TPIIndex1)
                    Tmp_DrawIndex(session, TPIIndex1) = Tmp_DrawIndex(session, TPIIndex2)
                    Tmp_DrawIndex(session, TPIIndex2) = temp
                Next


                ' i restarts per session and reads the shuffled row in heat-then-line order.
                i = 1
                For heat As Integer = 1 To M3b.Comp.NumHeats(session)
                    For line As Integer = 1 To M3b.Comp.NumLines(session, heat)
                        ' DrawMode is compared as a string. Any mode other than NormalDraw or
                        ' IMGADraw, such as Seeding, leaves the slot untouched.
                        If M3b.Comp.DrawMode = "NormalDraw" Then
                            M3b.Comp.Draw(session, heat, line) = M3b.Comp.UnitIdFromIndex(Tmp_DrawIndex(session, i), 1)
                        ElseIf M3b.Comp.DrawMode = "IMGADraw" Then
                            ' A number draw stores only the number. The name is cleared here and
                            ' is filled in later by btn_AllocateNames_Click.
                            M3b.Comp.DrawNumber(session, heat, line) = Tmp_DrawIndex(session, i)
                            M3b.Comp.Draw(session, heat, line) = ""
                        End If
                        i = i + 1
                    Next
                Next
            Next
            ' Final_Validation picks the check that fits the current DrawMode.
            Final_Validation()
            ReDisplayDraw()

        End If

        If (ConfirmedMSGValue <> Windows.Forms.DialogResult.Cancel) AndAlso (open_MASTER_Form Or open_COMPETITION_FILE_DATA_Form Or open_COMPETITION_FILE_ENTRY_Form Or open_SEEDING_Form) Then
            M4x.ReleaseOpenForms1(Me.Name, 1, open_MASTER_Form, open_COMPETITION_FILE_DATA_Form, open_COMPETITION_FILE_ENTRY_Form, open_SEEDING_Form, open_DRAW_Form, open_SETUP_Form)
            M4x.ReleaseOpenForms2(Me.Name, 1, open_NUMBER_ALLOCATION_Form, open_Score_Entry_Form, open_Abs_NumColSecKey_Form, open_Abs_NumDrawAlloc_Form, open_REPORT_SETUP_Form, open_GPC_NumInp_Form)
        End If

        If ConfirmedMSGValue <> Windows.Forms.DialogResult.Cancel Then
            If VerifyModifySheetTemplate Then
                BringForewardChangesToOSS()
            End If
        End If

        If ConfirmedMSGValue <> Windows.Forms.DialogResult.Cancel Then
            VerifyData()
            EnableDisableControls2()
            F0.UpdateMainMenuItems9()
            'Write SyveVel Competition File
            M3.WriteCompFile(sp_CompFileName)

            DumpSnapShotFormInfo("DeleteAll")
            DumpNewUserInputControlInfoDraw("AFTER")

        End If


        pnl_FormData.Focus()


    End Sub

    ''' <summary>
    ''' For IMGADraw it calls NumberDraw_OK without the name test; for every other mode it calls
    ''' Draw_OK. A failed check only shows a message, the draw stays as generated, and
    ''' NewDrawCompleted is set in every case.
    ''' </summary>
    Private Sub Final_Validation()

        If M3b.Comp.DrawMode = "IMGADraw" Then 'Number Draw
            If Not Me.NumberDraw_OK(TestNames:=False) Then
                MsgBox("The Number Draw produced by SyveVel is invalid! Please try again or fill in the Number Draw manually.")
            End If
        Else 'Normal Draw and Seeding
            If Not Me.Draw_OK Then
                MsgBox("The Draw produced by SyveVel is invalid! Please try again or fill in the Draw manually.")
            End If
        End If

        NewDrawCompleted = True

    End Sub

    ''' <summary>
    ''' Checks a name draw in three passes and returns True only if all three pass: no slot is
    ''' empty, every slot's name is in the participant list, and every participant appears in each
    ''' checked session. A pass runs only if the earlier ones passed, so the message lists only the
    ''' problems of the first failing pass.
    ''' </summary>
    Private Function Draw_OK() As Boolean

        ' The warning for a number draw does not stop the check; it still goes on over the name
        ' fields.
        If M3b.Comp.DrawMode = "IMGADraw" Then 'Illegal call to verify Draw. Use NumberDraw_OK instead!
            MsgBox("Illegal call to DrawOK. This is a Number Draw!")
        End If

        Dim TitlCheckDrawValidity As String = "The Draw is invalid..."
        Dim ActnErrMsgHead As String = "The Draw is invalid. Please verify the following..." & vbNewLine & vbNewLine
        Dim ErrMsg As String = ""

        Dim TextBoxDrawOK As Boolean
        Dim Session As Integer
        Dim Heat As Integer
        Dim Line As Integer
        Dim TPI_Idx As Integer
        Dim UsedOnce As Boolean
        Dim UsedOnce2 As Boolean

        ' Copy of the participant names at indexes 1 to TotNumTPIs, taken once so the nested loops
        ' below compare against a fixed list.
        Dim TmpPartisipantName(M3b.Comp.TotNumTPIs) As String

        TextBoxDrawOK = True 'Tentative. The first FailedTest (if any) overrides 
        Dim NumSessions As Integer
        NumSessions = M3b.Comp.NumSessions
        ' A seeding draw fills only session 1, so later sessions are not checked in that mode.
        If M3b.Comp.DrawMode = "Seeding" Then 'Only do the first session through
            NumSessions = 1
        End If

        For TPI_Idx = 1 To M3b.Comp.TotNumTPIs
            TmpPartisipantName(TPI_Idx) = PartisipantName(TPI_Idx)
        Next

        For Session = 1 To NumSessions
            ' The heat count is always read for session 1, while the line count is read per
            ' session and heat. Every checked session is therefore treated as having as many heats
            ' as session 1.
            For Heat = 1 To M3b.Comp.NumHeats(1)
                For Line = 1 To M3b.Comp.NumLines(Session, Heat)
                    If M3b.Comp.DrawName(Session, Heat, Line) = "" Then
                        ErrMsg &= "TextBox entry for Session " & Session & ", Heat " & Heat & ", Line " & Line & " is empty." & vbNewLine
                        TextBoxDrawOK = False
                    End If
                Next
            Next
        Next

        ' Each slot's name is searched for in the copied list, and Exit For ends the search at the
        ' first match.
        If TextBoxDrawOK Then ' check to see if the entry in the textbox is in our participant list
            UsedOnce = False
            For Session = 1 To NumSessions
                For Heat = 1 To M3b.Comp.NumHeats(1)
                    For Line = 1 To M3b.Comp.NumLines(Session, Heat)
                        UsedOnce = False
                        For TPI_Idx = 1 To M3b.Comp.TotNumTPIs
                            If M3b.Comp.DrawName(Session, Heat, Line) = TmpPartisipantName(TPI_Idx) Then
                                UsedOnce = True
                                Exit For
                            End If
                        Next
                        If Not (UsedOnce) Then
                            ' The message shows the text box contents of the slot, not the stored
                            ' draw name.
                            ErrMsg &= tbox2_DrawName(cKey(Session, Heat, Line)).Text & " in Session " & Session & ", Heat " & Heat & ", Line " & Line & " is not found in the original partisipant list. This is usually a result of misspelling." & vbNewLine
                            TextBoxDrawOK = False
                        End If
                    Next
                Next
            Next
        End If

        ' For each session and participant the slots are scanned until the name is found. Exit For
        ' leaves only the line loop, so later heats are still scanned, but UsedOnce2 stays True.
        ' With as many slots as participants, a name used twice means another participant is
        ' missing, and this pass reports it.
        If TextBoxDrawOK Then ' check to see if all entries of the participant list appear in the textboxes (competitors can not be forgotten to include in the draw).
            UsedOnce2 = False
            For Session = 1 To NumSessions
                For TPI_Idx = 1 To M3b.Comp.TotNumTPIs
                    UsedOnce2 = False
                    For Heat = 1 To M3b.Comp.NumHeats(1)
                        For Line = 1 To M3b.Comp.NumLines(Session, Heat)
                            If TmpPartisipantName(TPI_Idx) = M3b.Comp.DrawName(Session, Heat, Line) Then
                                UsedOnce2 = True
                                Exit For
                            End If
                        Next
                    Next
                    If Not (UsedOnce2) Then
                        ErrMsg &= TmpPartisipantName(TPI_Idx) & " is not found in the draw for Session " & Session & "." & vbNewLine
                        TextBoxDrawOK = False
                    End If
                Next
            Next
        End If

        ' On failure, one information box lists all collected lines under a common heading, and
        ' then False is returned.
        If TextBoxDrawOK Then
            Draw_OK = True
        Else
            MessageBox.Show(ActnErrMsgHead & ErrMsg, TitlCheckDrawValidity, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Draw_OK = False
        End If

    End Function

    ''' <summary>
    ''' Checks a number draw session by session: a session's numbers, once sorted, must read 1, 2, 3
    ''' up to TotNumTPIs. When TestNames is True it also compares the sorted text box names with
    ''' PartisipantName position by position. All sessions are checked first, and at most one
    ''' message of each kind is shown after the loop.
    ''' </summary>
    Private Function NumberDraw_OK(ByRef TestNames As Boolean) As Boolean

        ' As in Draw_OK, the warning for the wrong mode does not stop the check.
        If M3b.Comp.DrawMode = "NormalDraw" Or M3b.Comp.DrawMode = "Seeding" Then 'Illegal call to verify the Number Draw. Use Draw_OK instead!
            MsgBox("Illegal call to DrawOK. This is a Normal/Seeding Number!")
        End If

        Dim i As Integer

        NumberDraw_OK = True
        Dim NumberDraw_OK2 As Boolean = True

        ' Both arrays run from 0 to TotNumTPIs and are reused for every session. Element 0 takes
        ' part in the sort; as an Integer it starts at 0, so when the numbers are 1 to N it stays
        ' first.
        Dim NumericalDraw(M3b.Comp.TotNumTPIs) As Integer
        Dim NumericalDraw_Names(M3b.Comp.TotNumTPIs) As String

        For Predefined_Session As Integer = 1 To M3b.Comp.NumSessions
            ' i restarts per session, so each session's slots overwrite positions 1 onward.
            i = 0
            For Predefined_Heat As Integer = 1 To M3b.Comp.NumHeats(1)
                For Line As Integer = 1 To M3b.Comp.NumLines(Predefined_Session, Predefined_Heat)
                    i = i + 1
                    ' GPC_StrToInt converts the stored number, passed through CStr, to an Integer.
                    NumericalDraw(i) = GPC_StrToInt(CStr(M3b.Comp.DrawNumber(Predefined_Session, Predefined_Heat, Line)))
                    NumericalDraw_Names(i) = tbox2_DrawName(cKey(Predefined_Session, Predefined_Heat, Line)).Text
                Next
            Next

            ' Sorting puts the smallest value in element 0. With four slots drawn 3, 1, 4, 2, the
            ' array 0, 3, 1, 4, 2 sorts to 0, 1, 2, 3, 4, and every position k holds k. With 3, 1,
            ' 3, 2 it sorts to 0, 1, 2, 3, 3, and position 4 holding 3 fails the check.
            Array.Sort(NumericalDraw)
            ' The names are sorted too. The name test therefore compares them in alphabetical
            ' order against PartisipantName in its own order, and passes only if that list is in
            ' the same order.
            Array.Sort(NumericalDraw_Names)
            For k As Integer = 1 To M3b.Comp.TotNumTPIs
                If IsNumeric(LTrim(CStr(NumericalDraw(k)))) Then
                    ' Any position whose value differs from k marks the number draw as wrong. The
                    ' loop keeps going, and the result is reported once at the end.
                    If k <> CInt(LTrim(RTrim(CStr(NumericalDraw(k))))) Then
                        NumberDraw_OK = False
                    End If
                Else
                    NumberDraw_OK = False
                End If

                ' Name mismatches go into a separate flag, so they produce a notice rather than a
                ' False result.
                If TestNames Then
                    If PartisipantName(k) <> NumericalDraw_Names(k) Then
                        NumberDraw_OK2 = False
                    End If
                End If
            Next

        Next Predefined_Session

        ' The function returns NumberDraw_OK. NumberDraw_OK2 only decides whether the names notice
        ' is shown.
        If Not NumberDraw_OK Then
            MsgBox("The Numeric Draw is incorrect. Please verify.", MsgBoxStyle.Information, "IMGA Draw Information")
        End If

        If TestNames AndAlso Not NumberDraw_OK2 Then
            MsgBox("Please note that the Team/Pair/individual riders names have not yet been associated in with its drawn number.", MsgBoxStyle.Information, "IMGA Draw Information")
        End If

    End Function

    Private Sub tmr_NewDrawCompleted_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmr_NewDrawCompleted.Tick
    End Sub


    Private Sub ProcessUserInputSelectDrawOLD()
    End Sub

    Private Sub LoadSelectedSavedDraw9()
    End Sub

    Private Sub Prosess1Session1Heat(ByRef tmpSession(,) As Integer)


    End Sub


    Private Sub ProcessUserInputProsess1Session1HeatOLD()

    End Sub

    Private Sub ProcessUserInputMixSeedingOLD()

    End Sub

    ''' <summary>
    ''' Sequense_Draw runs only if Draw_OK accepts the displayed draw. For a rejected draw, Draw_OK
    ''' has already shown its details before this message. The competition file is written in both
    ''' cases.
    ''' </summary>
    Private Sub btn_Rearrange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Rearrange.Click

        If Draw_OK() Then
            Sequense_Draw()
        Else
            MsgBox("The Draw displayed is invalid and can not be rearranged. Please correct and try again.")
        End If
        'Write SyveVel Competition File
        M3.WriteCompFile(sp_CompFileName)

        pnl_FormData.Focus()


    End Sub

    ''' <summary>
    ''' Lets the user attach names to the drawn numbers of a number draw. It uses the same gates as
    ''' the draw builders, except that instead of the overwrite warning it cancels when
    ''' NumberDraw_OK rejects the numbers. Names keyed by the session 1 numbers are edited in
    ''' frm_NumDrawAlloc and, on OK, copied into every session by number.
    ''' </summary>
    Private Sub btn_AllocateNames_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_AllocateNames.Click

        Dim open_MASTER_Form As Boolean
        Dim open_COMPETITION_FILE_DATA_Form As Boolean
        Dim open_COMPETITION_FILE_ENTRY_Form As Boolean
        Dim open_SEEDING_Form As Boolean
        Dim open_DRAW_Form As Boolean
        Dim open_SETUP_Form As Boolean
        Dim open_NUMBER_ALLOCATION_Form As Boolean
        Dim open_Score_Entry_Form As Boolean

        Dim open_Abs_NumColSecKey_Form As Boolean
        Dim open_Abs_NumDrawAlloc_Form As Boolean
        Dim open_REPORT_SETUP_Form As Boolean
        Dim open_GPC_NumInp_Form As Boolean

        Dim ShowSaveConfirm As Boolean
        Dim BeginNewUserInputProcess As Boolean
        Dim VerifyNewUserInputProcess As Boolean
        Dim VerifyModifySheetTemplate As Boolean

        Dim ConfirmedMSGValue As System.Windows.Forms.DialogResult = Windows.Forms.DialogResult.None
        open_MASTER_Form = False
        open_COMPETITION_FILE_DATA_Form = False
        open_COMPETITION_FILE_ENTRY_Form = False
        open_SEEDING_Form = False
        open_DRAW_Form = False
        open_SETUP_Form = False
        open_NUMBER_ALLOCATION_Form = False
        open_Score_Entry_Form = False

        open_Abs_NumColSecKey_Form = False
        open_Abs_NumDrawAlloc_Form = False
        open_REPORT_SETUP_Form = False
        open_GPC_NumInp_Form = False

        ShowSaveConfirm = False
        BeginNewUserInputProcess = False
        VerifyNewUserInputProcess = False
        VerifyModifySheetTemplate = False

        Dim ShowSaveConfirmMsg(5) As String
        Dim ShowSaveConfirmMsgTitle As String = "Allocate Names to the Numbers (IMGA Draw)"

        '1+2. Comp Exist, Not Locked (Begin/End)
        If M4.PreFormsClosed(1) Then
            ' Same gate as in the builders: if earlier forms still block the action, the message
            ' is shown and the value becomes Cancel.
            M4.PreFormsClosedMsg()
            ConfirmedMSGValue = Windows.Forms.DialogResult.Cancel
        End If

        '3. OwnerID Verification (Begin/End)
        If ConfirmedMSGValue <> Windows.Forms.DialogResult.Cancel Then 'Action Confirmed

        End If

        '4a. SyveVel Draw Empty (Begin/End)
        If ConfirmedMSGValue <> Windows.Forms.DialogResult.Cancel Then
            ' Names are matched through session 1's numbers, so each session must hold every
            ' number once.
            If Not Me.NumberDraw_OK(TestNames:=False) Then ConfirmedMSGValue = Windows.Forms.DialogResult.Cancel

        End If


        '5. Show SaveConfirmation Query (Begin/End)
        If ConfirmedMSGValue <> Windows.Forms.DialogResult.Cancel Then
            '5. Updates to the Online Score Sheets
            If M3b.Comp.FormIsSaved(5) Then
                ' As in the builders, a saved form 5 forces the save dialog and the later form
                ' release.
                open_SEEDING_Form = True
                open_Abs_NumDrawAlloc_Form = True
                ShowSaveConfirmMsg(5) = "Bringing forward updates to the Online Score Sheets is currently not supported."
            End If

            If open_NUMBER_ALLOCATION_Form Or open_Score_Entry_Form Or open_Abs_NumColSecKey_Form Or open_Abs_NumDrawAlloc_Form Then
                Dim SaveBeforeContinue As New frm_SaveConfirm1a(Me.Name, open_NUMBER_ALLOCATION_Form, open_Score_Entry_Form, open_Abs_NumColSecKey_Form, open_Abs_NumDrawAlloc_Form, ShowSaveConfirmMsg)
                ConfirmedMSGValue = SaveBeforeContinue.ShowDialog
                SaveBeforeContinue.Dispose()
            End If
        End If

        '6. Execute Action (Begin/End)
        If ConfirmedMSGValue = Windows.Forms.DialogResult.Cancel Then
        End If

        ' The allocation runs only if the number check and the save dialog both let it through.
        If ConfirmedMSGValue <> Windows.Forms.DialogResult.Cancel Then

            Dim H As frm_NumDrawAlloc

            ' Keyed by drawn number from session 1. NumberDraw_OK above has checked that each
            ' number occurs once.
            Dim TempDic As New SortedDictionary(Of Integer, String)
            Dim AllocateResult As System.Windows.Forms.DialogResult
            Dim i As Integer
            For heat As Integer = 1 To M3b.Comp.NumHeats(1)
                For line As Integer = 1 To M3b.Comp.NumLines(1, heat)
                    ' Adds the current name of each session 1 slot under its number.
                    ' SortedDictionary keeps the keys ascending, so the dialog receives them as 1,
                    ' 2, 3 and so on. Add throws on a repeated key.
                    TempDic.Add(M3b.Comp.DrawNumber(1, heat, line), M3b.Comp.Draw(1, heat, line))
                Next
            Next

            ' The dialog gets this dictionary object. After it closes, names are read back only
            ' from TempDic, so an allocation reaches the draw only through changes made to this
            ' same object.
            H = New frm_NumDrawAlloc(TempDic)

            AllocateResult = H.ShowDialog

            ' On any result other than OK the draw is left as it was.
            If AllocateResult = Windows.Forms.DialogResult.OK Then

                i = 1
                For Session As Integer = 1 To M3b.Comp.NumSessions
                    For heat As Integer = 1 To M3b.Comp.NumHeats(Session)
                        For line As Integer = 1 To M3b.Comp.NumLines(Session, heat)
                            ' Every session looks up session 1's map, which holds every number.
                            M3b.Comp.Draw(Session, heat, line) = TempDic(M3b.Comp.DrawNumber(Session, heat, line))
                        Next
                    Next
                Next
            End If
            ' Disposed whatever the result, because a form shown with ShowDialog is not disposed
            ' when it closes.
            H.Dispose()

            For Session As Integer = 1 To M3b.Comp.NumSessions
                For heat As Integer = 1 To M3b.Comp.NumHeats(Session)
                    For line As Integer = 1 To M3b.Comp.NumLines(Session, heat)
                    Next
                Next
            Next

            ' Redisplayed even after a cancelled allocation. The file is then written by the
            ' common final step below.
            ReDisplayDraw()


        End If

        ' Same release rule as in the builders: it applies only when the FormIsSaved(5) branch set
        ' open_SEEDING_Form.
        If (ConfirmedMSGValue <> Windows.Forms.DialogResult.Cancel) AndAlso (open_MASTER_Form Or open_COMPETITION_FILE_DATA_Form Or open_COMPETITION_FILE_ENTRY_Form Or open_SEEDING_Form) Then
            M4x.ReleaseOpenForms1(Me.Name, 1, open_MASTER_Form, open_COMPETITION_FILE_DATA_Form, open_COMPETITION_FILE_ENTRY_Form, open_SEEDING_Form, open_DRAW_Form, open_SETUP_Form)
            M4x.ReleaseOpenForms2(Me.Name, 1, open_NUMBER_ALLOCATION_Form, open_Score_Entry_Form, open_Abs_NumColSecKey_Form, open_Abs_NumDrawAlloc_Form, open_REPORT_SETUP_Form, open_GPC_NumInp_Form)
        End If

        If ConfirmedMSGValue <> Windows.Forms.DialogResult.Cancel Then
            If VerifyModifySheetTemplate Then
                BringForewardChangesToOSS()
            End If
        End If

        ' As in the builders, data and controls are refreshed before the competition file is
        ' written and the snapshot is recorded.
        If ConfirmedMSGValue <> Windows.Forms.DialogResult.Cancel Then
            VerifyData()
            EnableDisableControls2()
            F0.UpdateMainMenuItems9()
            'Write SyveVel Competition File
            M3.WriteCompFile(sp_CompFileName)

            DumpSnapShotFormInfo("DeleteAll")
            DumpNewUserInputControlInfoDraw("AFTER")

        End If


        ' Focus returns to the data panel on every path.
        pnl_FormData.Focus()


    End Sub

    Private Sub btn_AllocateNames_ClickOLD2(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub btn_AllocateNames_Click_OLD(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' Switches the draw mode when a mode button is clicked. The button's AccessibleName holds the
    ''' mode name and is compared with DrawMode. Only a different mode calls
    ''' ProcessUserInputDrawMode with N, S or I, and the matching ExecuteCode2 flag is True for
    ''' exactly the span of that call.
    ''' </summary>
    Private Sub rbtn_DrawMode_MouseClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtn_DrawModeIMGADraw.MouseClick, rbtn_DrawModeSeeding.MouseClick, rbtn_DrawModeNormalDraw.MouseClick

        'ACCESSIBLE NAME 'MIXTURE'
        Dim sTagName As String = CType(sender, RadioButton).AccessibleName
        ' Clicking the button of the current mode only sets the arrow-message flag below.
        If sTagName <> M3b.Comp.DrawMode Then
            Me.rbtn_DrawModeNormalDraw_ExecuteCode2 = False
            Me.rbtn_DrawModeSeeding_ExecuteCode2 = False
            Me.rbtn_DrawModeIMGADraw_ExecuteCode2 = False
            ' An AccessibleName that matches none of the three names leaves all flags False and
            ' calls nothing.
            Select Case sTagName
                Case "NormalDraw"
                    Me.rbtn_DrawModeNormalDraw_ExecuteCode2 = True
                    ProcessUserInputDrawMode("N")
                    Me.rbtn_DrawModeNormalDraw_ExecuteCode2 = False
                Case "Seeding"
                    Me.rbtn_DrawModeSeeding_ExecuteCode2 = True
                    ProcessUserInputDrawMode("S")
                    Me.rbtn_DrawModeSeeding_ExecuteCode2 = False
                Case "IMGADraw"
                    Me.rbtn_DrawModeIMGADraw_ExecuteCode2 = True
                    ProcessUserInputDrawMode("I")
                    Me.rbtn_DrawModeIMGADraw_ExecuteCode2 = False
            End Select
        End If
        ' Set after every click, whether or not the mode changed.
        Me.rbtnArrowPressedMsg = True

    End Sub

    'Pressing up, down, arrow, space or enter
    Private Sub rbtn_DrawMode_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles rbtn_DrawModeIMGADraw.PreviewKeyDown, rbtn_DrawModeSeeding.PreviewKeyDown, rbtn_DrawModeNormalDraw.PreviewKeyDown

        'ACCESSIBLE NAME 'MIXTURE'
        Dim sTagName As String = CType(sender, RadioButton).AccessibleName
        ' Arrow keys change nothing here. They only show the hint, and only while
        ' rbtnArrowPressedMsg is True; the flag is passed to M4.RadioButtonArrowKeyMessage.
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right Then
            If Me.rbtnArrowPressedMsg Then M4.RadioButtonArrowKeyMessage(Me.rbtnArrowPressedMsg)
        ElseIf e.KeyCode = Keys.Space Or e.KeyCode = Keys.Enter Then
            ' Space and Enter act like a click, except that rbtnArrowPressedMsg is set only when
            ' the mode actually changed.
            If sTagName <> M3b.Comp.DrawMode Then
                Me.rbtn_DrawModeNormalDraw_ExecuteCode2 = False
                Me.rbtn_DrawModeSeeding_ExecuteCode2 = False
                Me.rbtn_DrawModeIMGADraw_ExecuteCode2 = False
                Select Case sTagName
                    Case "NormalDraw"
                        Me.rbtn_DrawModeNormalDraw_ExecuteCode2 = True
                        ProcessUserInputDrawMode("N")
                        Me.rbtn_DrawModeNormalDraw_ExecuteCode2 = False
                    Case "Seeding"
                        Me.rbtn_DrawModeSeeding_ExecuteCode2 = True
                        ProcessUserInputDrawMode("S")
                        Me.rbtn_DrawModeSeeding_ExecuteCode2 = False
                    Case "IMGADraw"
                        Me.rbtn_DrawModeIMGADraw_ExecuteCode2 = True
                        ProcessUserInputDrawMode("I")
                        Me.rbtn_DrawModeIMGADraw_ExecuteCode2 = False
                End Select
                Me.rbtnArrowPressedMsg = True
            End If
        End If

    End Sub


End Class
