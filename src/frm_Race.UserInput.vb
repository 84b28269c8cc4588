Partial Public Class frm_Race
    Inherits Form

    ''' <summary>
    ''' Armed by cbox_ChooseRaceList_MouseDown and cleared as soon as the selection handler starts.
    ''' While it is False, SelectedIndexChanged on cbox_ChooseRaceList returns at once, so selection
    ''' changes made by code do not load a race list. SelectedIndexChanged is raised for changes
    ''' made by code as well as for user selections.
    ''' </summary>
    Private cbox_ChooseRaceList_ExecuteCode2 As Boolean
    ''' <summary>
    ''' One of three arming flags for the race-count boxes. Each of the three MouseDown handlers
    ''' below sets its own flag and clears the other two, so only the box the user last pressed acts
    ''' on its next SelectedIndexChanged.
    ''' </summary>
    Private cbox_NumRaceSes_ExecuteCode2 As Boolean
    ''' <summary>
    ''' Arming flag for cbox_NumRaceSemiFin. It works like the session flag: it is set only by its
    ''' own MouseDown, cleared by the other two MouseDown handlers, and consumed by its
    ''' SelectedIndexChanged handler.
    ''' </summary>
    Private cbox_NumRaceSemiFin_ExecuteCode2 As Boolean
    ''' <summary>
    ''' Arming flag for cbox_NumRaceFin. Its SelectedIndexChanged handler clears it before calling
    ''' ProcessUserInputNumRaces, so a second index change without a new mouse press is ignored.
    ''' </summary>
    Private cbox_NumRaceFin_ExecuteCode2 As Boolean

#Region "Process User Input"

    ''' <summary>
    ''' Applies a new race type after the user confirms it. NewValue reaches Comp.RaceType only on
    ''' the OK branch, so until then Comp keeps the old type, which is what the Cancel branch reads
    ''' to put the radio buttons back. NewValue is not checked here; the Cancel branch only
    ''' recognises "Int", "Dom", "Pony" and "Cust".
    ''' </summary>
    Private Sub ProcessUserInputRaceType(ByVal NewValue As String)
        ' Only Comp.FormIsSaved(5) fills a slot, Comment(5). The whole array is passed to
        ' frm_SaveConfirm1a together with the four saved flags.
        Dim Comment(5) As String
        Dim SponsorClosed As Boolean
        Dim VenueClosed As Boolean
        Dim H2O_Closed As Boolean
        Dim RaceOrgOpen As Boolean
        Dim RaceMaintOpen As Boolean
        Dim RaceMaintSaved As Boolean
        Dim EntrantsOpen As Boolean
        Dim EntrantsSaved As Boolean
        Dim RaceListOpen As Boolean
        Dim RaceSchedClosed As Boolean
        Dim FinalResultsClosed As Boolean
        Dim StartListOpen As Boolean
        Dim StartListSaved As Boolean
        Dim ResultsOSSOpen As Boolean
        Dim ResultsOSSSaved As Boolean
        Dim ChangesToOnlineScoreSheets As Boolean
        Dim TitleUserInputVerify As String
        ' Starts at 0, which is DialogResult.None and means no decision has been made yet. Every
        ' later step tests this one variable: Cancel skips the dialogs, None or OK lets them run,
        ' and only OK or Cancel at the end avoids the internal-error message.
        Dim UserResponce As DialogResult = 0

        ' All flags start False. In this routine only ResultsOSSSaved can be raised (by
        ' Comp.FormIsSaved(5)), and ResultsOSSOpen follows from it. The others go to the dialog
        ' and release calls as False.
        SponsorClosed = False
        VenueClosed = False
        H2O_Closed = False
        RaceOrgOpen = False
        RaceMaintOpen = False
        RaceMaintSaved = False
        EntrantsOpen = False
        EntrantsSaved = False
        RaceListOpen = False
        RaceSchedClosed = False
        FinalResultsClosed = False
        StartListOpen = False
        StartListSaved = False
        ResultsOSSOpen = False
        ResultsOSSSaved = False
        ChangesToOnlineScoreSheets = False

        TitleUserInputVerify = "Updating the Race Type"
        '-------------------------------------------------------------------------------------------------------------
        If PreFormsClosed(1) Then
            ' When PreFormsClosed(1) returns True, the change becomes a Cancel. The message is
            ' shown, no confirmation dialog opens, and the Cancel branch below resets the radio
            ' buttons to Comp.RaceType.
            PreFormsClosedMsg()
            UserResponce = DialogResult.Cancel
        End If

        '-------------------------------------------------------------------------------------------------------------
        '(E14*) 27c) Check Competition FileSaved Status 
        '-------------------------------------------------------------------------------------------------------------
        If UserResponce <> DialogResult.Cancel Then
            ' Slot 5 of Comp.FormIsSaved is paired with Comment(5). When it is set, the
            ' confirmation goes through frm_SaveConfirm1a, and the comment tells the user that
            ' Online Score Sheet updates are not carried forward.
            If Comp.FormIsSaved(5) Then
                ResultsOSSSaved = True
                Comment(5) = "Bringing forward updates to the Online Score Sheets is currently not supported."
            End If
            ' Because ChangesToOnlineScoreSheets is still False here, ResultsOSSOpen simply
            ' follows ResultsOSSSaved. It is the flag that later lets the release step run.
            If ChangesToOnlineScoreSheets Or ResultsOSSSaved Then
                ResultsOSSOpen = True
            End If
        End If

        '-------------------------------------------------------------------------------------------------------------
        '(E14z) 27d) Process SaveConfirmation Dialog Box
        '-------------------------------------------------------------------------------------------------------------
        If UserResponce = DialogResult.OK Or UserResponce = DialogResult.None Then
            ' The multi-flag dialog is used whenever any of the four saved flags is set. Otherwise
            ' the simple confirmation is shown, unless the user has already turned it off through
            ' spDisSaveMsg1. Either way, the user's choice is stored straight into UserResponce.
            If RaceMaintSaved Or EntrantsSaved Or StartListSaved Or ResultsOSSSaved Then
                Dim DialogBox As New frm_SaveConfirm1a(Me.Name,
                                                       RaceMaintSaved,
                                                       EntrantsSaved,
                                                       StartListSaved,
                                                       ResultsOSSSaved,
                                                       Comment)
                ' ShowDialog blocks until the dialog closes. Dispose follows right away because a
                ' form shown modally is only hidden when it closes, not disposed.
                UserResponce = DialogBox.ShowDialog()
                DialogBox.Dispose()
            Else
                ' spDisSaveMsg1 is shared by every routine in this file. Once it is set, each
                ' later simple confirmation is skipped and counted as OK without showing a dialog.
                If spDisSaveMsg1 Then
                    UserResponce = DialogResult.OK
                Else
                    ' The one-element array works as an output parameter. Arrays are reference
                    ' types, so frm_SaveConfirm2 can set element 0 and this routine sees the
                    ' change after ShowDialog returns.
                    Dim DisSaveMsg(0) As Boolean
                    Dim DialogBox As New frm_SaveConfirm2(Me.Name,
                                                          "N/A",
                                                          TitleUserInputVerify,
                                                          DisSaveMsg)
                    UserResponce = DialogBox.ShowDialog()
                    DialogBox.Dispose()
                    ' Storing the choice in spDisSaveMsg1 makes the next confirmation in any of
                    ' these routines take the auto-OK branch above.
                    If DisSaveMsg(0) Then
                        spDisSaveMsg1 = True
                    End If
                End If
            End If
        End If

        '-------------------------------------------------------------------------------------------------------------
        '(E14y) 27e) Possibly Close Various Forms (Part 2)
        '-------------------------------------------------------------------------------------------------------------
        If UserResponce = DialogResult.OK Then
            ' Forms are released only after OK, so a cancelled change leaves other forms as they
            ' were. Both release calls take their flags by position, so the argument order must
            ' match the parameter order of ReleaseOpenForms1 and ReleaseOpenForms2.
            If (SponsorClosed Or VenueClosed Or H2O_Closed Or ResultsOSSOpen) Then
                ReleaseOpenForms1(Me.Name, 1,
                                  SponsorClosed, VenueClosed, H2O_Closed,
                                  ResultsOSSOpen, RaceMaintOpen, RaceSchedClosed)
                ReleaseOpenForms2(Me.Name, 1,
                                  RaceMaintSaved, EntrantsSaved, StartListSaved, ResultsOSSSaved,
                                  EntrantsOpen, RaceListOpen)
            End If
        End If

        '-------------------------------------------------------------------------------------------------------------
        '(E15) 27f) Process User Input - Change the Race Type and (B21) Write Competition File 
        '-------------------------------------------------------------------------------------------------------------
        If UserResponce = DialogResult.OK Then
            ' Comp.RaceType must hold the new value before ReLoadRaceBoxItems runs, because the
            ' reload is given Comp.RaceType to decide which races go into the boxes.
            Comp.RaceType = NewValue
            Comp.RaceType = NewValue

            ' PleaseWait is opened with Show, not ShowDialog, so it stays on screen while this
            ' code goes on to re-read the stored race list names and reload the race boxes. It is
            ' closed as soon as both calls return.
            Dim WaitForm As New PleaseWait()
            WaitForm.Show()
            Read_All_Stored_RaceList_Names()
            ReLoadRaceBoxItems(Comp.RaceType)
            WaitForm.Close()
            WaitForm = Nothing

            ' Saving comes only after the model is updated: an optional carry-forward to the
            ' Online Score Sheets, then VerifyData, then writing the competition file to
            ' sp_CompFileName, then refreshing the main menu so its items match the new state.
            If ChangesToOnlineScoreSheets Then
                BringForewardChangesToOSS()
            End If
            VerifyData()
            WriteCompFile(sp_CompFileName)                                                         '+++3A+++
            F0.UpdateMainMenuItems9()

            '-------------------------------------------------------------------------------------------------------------
            '(E16) 27g) Restore Radio Box to Orginal value
            '-------------------------------------------------------------------------------------------------------------
        ElseIf UserResponce = DialogResult.Cancel Then
            ' Only the OK branch writes Comp.RaceType, so here it still holds the old type, and
            ' checking the matching radio button undoes the user's click. A value outside the four
            ' cases leaves the buttons as the user left them. Refresh repaints each button at
            ' once.
            Select Case Comp.RaceType
                Case "Int"
                    rbtn_RaceType_Int.Checked = True
                    rbtn_RaceType_Int.Refresh()
                Case "Dom"
                    rbtn_RaceType_Dom.Checked = True
                    rbtn_RaceType_Dom.Refresh()
                Case "Pony"
                    rbtn_RaceType_Pony.Checked = True
                    rbtn_RaceType_Pony.Refresh()
                Case "Cust"
                    rbtn_RaceType_Cust.Checked = True
                    rbtn_RaceType_Cust.Refresh()
            End Select

        Else
            ' Reached when a dialog returns anything other than OK or Cancel. The numeric
            ' DialogResult is shown so the case can be identified. Nothing is saved and no control
            ' is restored on this path.
            MsgBox("Internal Error! Invalid UserResponce in <" & TitleUserInputVerify &
                   ">" & vbNewLine & vbNewLine &
                   "UserResponce = " & UserResponce)
        End If

        '-------------------------------------------------------------------------------------------------------------
        '(E17) 27h) Write Data to the Snapshot Form's File
        '-------------------------------------------------------------------------------------------------------------
        DumpSnapShotFormInfo("RaceType")
        ' The dumps run on every outcome, including Cancel and the error case, so the "AFTER"
        ' record is written after every attempt. Refresh then repaints the whole form.
        DumpNewUserInputControlInfoRace("AFTER")
        Refresh()
    End Sub

#Region "Handle Radio Box Selection"

    ''' <summary>
    ''' Shared click handler for the two order radio buttons. Each button's AccessibleName holds its
    ''' tag: 1 for swap and 2 for reverse, the same values stored in Comp.UseSwapRacesInEvenHeats.
    ''' CInt throws if AccessibleName is not numeric, so every control wired here needs a numeric
    ''' one.
    ''' </summary>
    Private Sub rbtn_SwapReverse_MouseClick(sender As Object, e As System.EventArgs) _
        Handles rbtn_Swap.MouseClick, rbtn_ReverseOrder.MouseClick

        Dim RadioTagValue As Integer

        '-------------------------------------------------------------------------------------------------------------
        '(C01a) Make Sure User has clicked on Radio Box (in question) for the first time this session  or
        '       the last selection was made with the Arrow Keys
        '-------------------------------------------------------------------------------------------------------------
        RadioTagValue = CInt(CType(sender, RadioButton).AccessibleName)
        ' Clicking the option already in effect does nothing; only a change of option reaches the
        ' Process routines. Example: with UseSwapRacesInEvenHeats = 2, a click on the tag-1 button
        ' goes on, and a click on the tag-2 button exits here.
        If RadioTagValue = Comp.UseSwapRacesInEvenHeats Then Exit Sub
        ' Clearing this flag sends the Process routines down the interactive path, with a
        ' confirmation dialog and a file write. While it is True, they apply the option without
        ' asking and skip saving.
        chbox_UseSwapRacesInEvenHeats_ExecuteCode2 = False

        '+++3AAe+++ Peform Special Actions

        If RadioTagValue = 1 Then 'Swap Races
            ' ProcessUserInputSwap returns at once unless rbtn_Swap_ExecuteCode2 is True. The flag
            ' is raised just for this call and lowered right after, so a later call without a user
            ' action does nothing. The reverse flag is cleared first so only one routine is armed.
            rbtn_Swap_ExecuteCode2 = True
            rbtn_ReverseOrder_ExecuteCode2 = False
            ProcessUserInputSwap()
            rbtn_Swap_ExecuteCode2 = False
        End If

        ' Same arming pattern for tag 2. A tag matches at most one of the two blocks, so only one
        ' Process routine runs per click.
        If RadioTagValue = 2 Then 'Reverse Races
            rbtn_Swap_ExecuteCode2 = False
            rbtn_ReverseOrder_ExecuteCode2 = True
            ProcessUserInputReverse()
            rbtn_ReverseOrder_ExecuteCode2 = False
        End If

        ' Re-arms the arrow-key notice, so the next arrow key pressed on these buttons shows
        ' RadioButtonArrowKeyMessage again.
        rbtnArrowPressedMsg = True
    End Sub

    ''' <summary>
    ''' Keyboard version of the click handler. Arrow keys only show the arrow-key message, while
    ''' Space and Enter apply the option exactly as a click does. PreviewKeyDown is raised before
    ''' the radio button handles the key itself.
    ''' </summary>
    Private Sub rbtn_SwapReverse_PreviewKeyDown(sender As Object, e As System.Windows.Forms.PreviewKeyDownEventArgs) _
        Handles rbtn_Swap.PreviewKeyDown, rbtn_ReverseOrder.PreviewKeyDown

        Dim RadioTagValue As Integer

        '-------------------------------------------------------------------------------------------------------------
        '(C02a) Check for Arrow Keys and display message box if first time only. 
        '       Note: Both the Right and Down Arrows act as a Tab. If this is the last Radio Box
        '       within the the current Group Box, the cursor will jump to the next control on the 
        '       screen. This is done to avoid having to arrow through the other Radio Boxes within 
        '       this Group Box.
        '-------------------------------------------------------------------------------------------------------------
        RadioTagValue = CInt(CType(sender, RadioButton).AccessibleName)                                                 '+++3f+++
        ' Arrow keys never call the Process routines from here. The message is shown only while
        ' rbtnArrowPressedMsg is True, and the flag is passed to RadioButtonArrowKeyMessage as its
        ' argument.
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right Then
            If rbtnArrowPressedMsg = True Then
                RadioButtonArrowKeyMessage(rbtnArrowPressedMsg)
            End If
        ElseIf e.KeyCode = Keys.Space Or e.KeyCode = Keys.Enter Then
            '-------------------------------------------------------------------------------------------------------------
            '(C02b) Make Sure User has clicked on Radio Box (in question) for the first time this session  or
            '       the last selection was made with the Arrow Keys
            ' (*C02c') get RadioTagValue. Defined in (C02a)
            '-------------------------------------------------------------------------------------------------------------

            If RadioTagValue = Comp.UseSwapRacesInEvenHeats Then
                ' Same guard as the click path: Space or Enter on the option already stored in
                ' Comp changes nothing.
                Exit Sub
            End If
            ' Clearing the silent-mode flag makes a key-driven change go through the confirmation
            ' dialog and the file write, just like a click.
            chbox_UseSwapRacesInEvenHeats_ExecuteCode2 = False

            '+++3Ag+++ Peform Special Actions

            If RadioTagValue = 1 Then 'Swap Races
                ' The same arming as the click path: the Process routine's flag is True only while
                ' the call runs.
                rbtn_Swap_ExecuteCode2 = True
                rbtn_ReverseOrder_ExecuteCode2 = False
                ProcessUserInputSwap()
                rbtn_Swap_ExecuteCode2 = False
            End If

            If RadioTagValue = 2 Then 'Reverse Races
                rbtn_Swap_ExecuteCode2 = False
                rbtn_ReverseOrder_ExecuteCode2 = True
                ProcessUserInputReverse()
                rbtn_ReverseOrder_ExecuteCode2 = False
            End If

            ' Re-armed after Space or Enter just as after a click, so the arrow-key notice can
            ' show again.
            rbtnArrowPressedMsg = True

        End If
    End Sub

    ''' <summary>
    ''' Applies the swap option, storing 1 in Comp.UseSwapRacesInEvenHeats, or stores 2 if rbtn_Swap
    ''' is found unchecked. It has two modes, chosen by chbox_UseSwapRacesInEvenHeats_ExecuteCode2:
    ''' interactive (False) asks the user and saves the competition file; silent (True) skips the
    ''' dialogs and the save and sets every session checkbox's Checked value.
    ''' </summary>
    Private Sub ProcessUserInputSwap()

        '-------------------------------------------------------------------------------------------------------------
        '(D01a) Should User Input be processed
        '-------------------------------------------------------------------------------------------------------------
        If rbtn_Swap_ExecuteCode2 = False Then Exit Sub

        '-------------------------------------------------------------------------------------------------------------
        '(D02a) Declare Variables
        '-------------------------------------------------------------------------------------------------------------
        Dim Comment(5) As String
        ' Only ResultsOSSSaved and EntrantsOpen can become True in this routine, and silent mode
        ' clears them both again. The other flags reach the dialog and release calls as False.
        Dim EntrantsOpen As Boolean
        Dim EntrantsSaved As Boolean
        Dim StartListOpen As Boolean
        Dim StartListSaved As Boolean
        Dim ResultsOSSOpen As Boolean
        Dim ResultsOSSSaved As Boolean
        Dim RaceMaintOpen As Boolean
        Dim FlyList0Open As Boolean
        Dim FlyList1tabFontOpen As Boolean
        Dim ReleaseMemoryNeeded As Boolean
        Dim FlyList3SaveNeeded As Boolean
        Dim FlyList4SaveNeeded As Boolean
        Dim SaveSaved As Boolean
        Dim RptSS_Saved As Boolean
        Dim RptSS_Open As Boolean
        Dim ChangesToOnlineScoreSheets As Boolean

        Dim TitleUserInputVerify As String

        ' Here the dialog block runs only while this is still None, which means PreFormsClosed(1)
        ' did not force a Cancel.
        Dim UserResponce As DialogResult = 0
        Dim i As Integer

        '-------------------------------------------------------------------------------------------------------------
        '(D07a) Initialize the Variables
        '-------------------------------------------------------------------------------------------------------------
        EntrantsOpen = False
        EntrantsSaved = False
        StartListOpen = False
        StartListSaved = False
        ResultsOSSOpen = False
        ResultsOSSSaved = False
        RaceMaintOpen = False
        FlyList0Open = False
        FlyList1tabFontOpen = False
        ReleaseMemoryNeeded = False
        FlyList3SaveNeeded = False
        FlyList4SaveNeeded = False
        SaveSaved = False
        RptSS_Saved = False
        RptSS_Open = False
        ChangesToOnlineScoreSheets = False

        TitleUserInputVerify = "Swap Races in a Session"
        '-------------------------------------------------------------------------------------------------------------
        '(D08) Close All Non-Window Forms
        '-------------------------------------------------------------------------------------------------------------

        If PreFormsClosed(1) Then
            ' Forcing Cancel here means the Cancel branch below flips the radio buttons back, so
            ' the screen again matches Comp.UseSwapRacesInEvenHeats.
            PreFormsClosedMsg()
            UserResponce = DialogResult.Cancel
        End If

        '-------------------------------------------------------------------------------------------------------------
        '(D09b) Check Competition FileSaved Status 
        '-------------------------------------------------------------------------------------------------------------
        If UserResponce <> DialogResult.Cancel Then
            ' A set Comp.FormIsSaved(5) routes an interactive change through frm_SaveConfirm1a
            ' with the Online Score Sheets note in Comment(5).
            If Comp.FormIsSaved(5) Then
                ResultsOSSSaved = True
                Comment(5) = "Bringing forward updates to the Online Score Sheets is currently not supported."
            End If

            If ChangesToOnlineScoreSheets Or ResultsOSSSaved Then
                ' In this routine the Online Score Sheets state raises EntrantsOpen, which is the
                ' flag that lets the release step below run.
                EntrantsOpen = True
            End If
        End If

        '-------------------------------------------------------------------------------------------------------------
        '(D09z) Process SaveConfirmation Dialog Box
        '-------------------------------------------------------------------------------------------------------------
        If UserResponce = DialogResult.None Then
            ' Silent mode counts as confirmed without showing any dialog. The flags raised above
            ' are cleared, so no forms are released and nothing is carried forward.
            If chbox_UseSwapRacesInEvenHeats_ExecuteCode2 = True Then
                UserResponce = DialogResult.OK
                EntrantsOpen = False
                ResultsOSSSaved = False
                ChangesToOnlineScoreSheets = False
            ElseIf SaveSaved Or EntrantsSaved Or StartListSaved Or ResultsOSSSaved Then
                ' Interactive mode with saved data: the multi-flag dialog decides. SaveSaved sits
                ' in the second position, so the argument order must match the dialog's
                ' constructor.
                Dim DialogBox As New frm_SaveConfirm1a(Me.Name,
                                                       SaveSaved,
                                                       EntrantsSaved,
                                                       StartListSaved,
                                                       ResultsOSSSaved,
                                                       Comment)
                UserResponce = DialogBox.ShowDialog()
                DialogBox.Dispose()

            Else
                ' With spDisSaveMsg1 set, the change is accepted without any dialog, as in the
                ' race-type routine.
                If spDisSaveMsg1 Then
                    UserResponce = DialogResult.OK
                Else
                    ' Element 0 comes back set when the user turns the simple confirmation off,
                    ' and that choice is then stored in spDisSaveMsg1.
                    Dim DisSaveMsg(0) As Boolean
                    Dim DialogBox As New frm_SaveConfirm2(Me.Name,
                                                          "N/A",
                                                          TitleUserInputVerify,
                                                          DisSaveMsg)
                    UserResponce = DialogBox.ShowDialog()
                    DialogBox.Dispose()
                    If DisSaveMsg(0) Then
                        spDisSaveMsg1 = True
                    End If
                End If
            End If
        End If

        '-------------------------------------------------------------------------------------------------------------
        '(D09y2b) Possibly Close Various Forms (Part 2)
        '-------------------------------------------------------------------------------------------------------------
        If UserResponce = DialogResult.OK Then
            ' Forms are released only after OK and only if one of these four flags is set. In
            ' practice this is EntrantsOpen, raised by Comp.FormIsSaved(5) in interactive mode.
            ' The flags are passed by position.
            If (RaceMaintOpen Or FlyList0Open Or FlyList1tabFontOpen Or EntrantsOpen) Then
                ReleaseOpenForms1(Me.Name, 1,
                                  RaceMaintOpen, FlyList0Open, FlyList1tabFontOpen,
                                  EntrantsOpen, FlyList3SaveNeeded, FlyList4SaveNeeded)
                ReleaseOpenForms2(Me.Name, 1,
                                  SaveSaved, EntrantsSaved, StartListSaved, ResultsOSSSaved,
                                  RptSS_Saved, ResultsOSSOpen)
            End If
        End If

        '-------------------------------------------------------------------------------------------------------------
        '(D19) Process User Input
        ' instruction 'Close user input verify box and return 'done' to proc which called this routine
        '-------------------------------------------------------------------------------------------------------------
        If UserResponce = DialogResult.OK Then
            ' rbtn_Swap.Checked, not the tag that was clicked, decides the value stored: checked
            ' gives 1, unchecked gives 2.
            If rbtn_Swap.Checked = True Then
                Comp.UseSwapRacesInEvenHeats = 1 '+++3Fc+++
                ' The per-session checkboxes are indexed from 1 to TotSessions, and all of them
                ' become visible when swap is stored. With TotSessions = 0 the loops do nothing.
                For i = 1 To TotSessions
                    chbox_SwapRacesInEvenHeats(i).Visible = True
                Next i
                ' Only silent mode sets the Checked values. An interactive change leaves each
                ' session's checkbox as it was.
                If chbox_UseSwapRacesInEvenHeats_ExecuteCode2 Then
                    For i = 1 To TotSessions
                        ' The per-session flag is True only for this assignment and False again
                        ' straight after, so anything reading it sees True only for the change
                        ' made here.
                        chbox_SwapRacesInEvenHeats_ExecuteCode2(i) = True
                        ' While sp_FormIsLoading(2) is set, each checkbox takes the value stored
                        ' in Comp.SwapRacesInThisSession. Otherwise every session defaults to
                        ' checked.
                        If sp_FormIsLoading(2) Then
                            chbox_SwapRacesInEvenHeats(i).Checked = Comp.SwapRacesInThisSession(i)
                        Else
                            chbox_SwapRacesInEvenHeats(i).Checked = True
                        End If
                        chbox_SwapRacesInEvenHeats_ExecuteCode2(i) = False
                    Next i
                End If
                For i = 1 To TotSessions
                    ' With tpAutoTest set, each checkbox gets its own caption ("Swap3" for session
                    ' 3) instead of the shared txtF02T162 text.
                    If tpAutoTest Then
                        chbox_SwapRacesInEvenHeats(i).Text = "Swap" & i
                    Else
                        chbox_SwapRacesInEvenHeats(i).Text = txtF02T162
                    End If
                Next
            Else
                ' With swap unchecked, the reverse value 2 is stored, and the checkboxes'
                ' visibility and captions are left as they were.
                Comp.UseSwapRacesInEvenHeats = 2 '+++3Fc+++
            End If
            ' Only interactive mode saves. In silent mode the new value stays in Comp and the
            ' competition file and main menu are not touched.
            If chbox_UseSwapRacesInEvenHeats_ExecuteCode2 = False Then
                If ChangesToOnlineScoreSheets Then
                    BringForewardChangesToOSS()
                End If
                VerifyData()
                WriteCompFile(sp_CompFileName)

                F0.UpdateMainMenuItems9()
            End If
            ' Cleared here as well as by the caller, so this routine cannot run again until it is
            ' re-armed.
            rbtn_Swap_ExecuteCode2 = False

            '-----------------------------------------------------------------------------------------------------------
            '(D20) Process User Input - Restore Radio Button to Orginal value
            '-----------------------------------------------------------------------------------------------------------
        ElseIf UserResponce = DialogResult.Cancel Then
            ' Cancel undoes the visual change. rbtn_Swap is flipped, and rbtn_ReverseOrder is set
            ' to the opposite, so exactly one of the pair ends up checked.
            ' Comp.UseSwapRacesInEvenHeats is not changed on this path.
            rbtn_Swap_ExecuteCode2 = False
            rbtn_Swap.Checked = Not rbtn_Swap.Checked
            rbtn_ReverseOrder.Checked = Not rbtn_Swap.Checked

            '-----------------------------------------------------------------------------------------------------------
            '(D21) Process User Input - Error (should NEVER get here)
            '-----------------------------------------------------------------------------------------------------------
        Else
            ' Reached only if a dialog returned a result other than OK or Cancel. Neither the
            ' stored option nor the buttons are changed.
            MsgBox("Internal Error! Invalid UserResponce in <" & TitleUserInputVerify &
                   ">" & vbNewLine & vbNewLine &
                   "UserResponce = " & UserResponce)

        End If

        '-------------------------------------------------------------------------------------------------------------
        '(D22) Write Data to the Snapshot Form's File
        '-------------------------------------------------------------------------------------------------------------
        DumpSnapShotFormInfo("Swap")
        ' Both dumps run after every outcome that got past the entry check, including Cancel.
        DumpNewUserInputControlInfoRace("AFTER")

    End Sub
    ''' <summary>
    ''' Reverse counterpart of ProcessUserInputSwap. rbtn_ReverseOrder checked stores 2, unchecked
    ''' stores 1, and the session checkbox captions use the reverse text. The entry check, the
    ''' silent and interactive modes, and the save order are the same as in the swap routine.
    ''' </summary>
    Private Sub ProcessUserInputReverse()

        '-------------------------------------------------------------------------------------------------------------
        '(E01a) Should User Input be processed
        '-------------------------------------------------------------------------------------------------------------
        If rbtn_ReverseOrder_ExecuteCode2 = False Then Exit Sub


        '-------------------------------------------------------------------------------------------------------------
        '(E02a) Declare Variables
        '-------------------------------------------------------------------------------------------------------------
        Dim Comment(5) As String

        ' As in the swap routine, only ResultsOSSSaved and EntrantsOpen can be raised here, and
        ' silent mode clears both.
        Dim EntrantsOpen As Boolean
        Dim EntrantsSaved As Boolean
        Dim StartListOpen As Boolean
        Dim StartListSaved As Boolean
        Dim ResultsOSSOpen As Boolean
        Dim ResultsOSSSaved As Boolean
        Dim RaceMaintOpen As Boolean
        Dim FlyList0Open As Boolean
        Dim FlyList1tabFontOpen As Boolean
        Dim ReleaseMemoryNeeded As Boolean
        Dim FlyList3SaveNeeded As Boolean
        Dim FlyList4SaveNeeded As Boolean
        Dim SaveSaved As Boolean
        Dim RptSS_Saved As Boolean
        Dim RptSS_Open As Boolean
        Dim ChangesToOnlineScoreSheets As Boolean

        Dim TitleUserInputVerify As String

        ' None at this point means no Cancel has been forced, which is the only state in which the
        ' confirmation step runs.
        Dim UserResponce As DialogResult = 0
        Dim i As Integer

        EntrantsOpen = False
        EntrantsSaved = False
        StartListOpen = False
        StartListSaved = False
        ResultsOSSOpen = False
        ResultsOSSSaved = False
        RaceMaintOpen = False
        FlyList0Open = False
        FlyList1tabFontOpen = False
        ReleaseMemoryNeeded = False
        FlyList3SaveNeeded = False
        FlyList4SaveNeeded = False
        SaveSaved = False
        RptSS_Saved = False
        RptSS_Open = False
        ChangesToOnlineScoreSheets = False

        TitleUserInputVerify = "Reverse Races in a Session"
        '-------------------------------------------------------------------------------------------------------------
        '(E03b) Close All Non-Window Forms
        '-------------------------------------------------------------------------------------------------------------

        If PreFormsClosed(1) Then
            ' A forced Cancel here makes the Cancel branch flip rbtn_ReverseOrder back.
            PreFormsClosedMsg()
            UserResponce = DialogResult.Cancel
        End If

        '-------------------------------------------------------------------------------------------------------------
        '(E03c1) Check Competition FileSaved Status 
        '-------------------------------------------------------------------------------------------------------------
        If UserResponce <> DialogResult.Cancel Then
            ' Comp.FormIsSaved(5) adds the Online Score Sheets note to Comment(5) and sends an
            ' interactive change through frm_SaveConfirm1a.
            If Comp.FormIsSaved(5) Then
                ResultsOSSSaved = True
                Comment(5) = "Bringing forward updates to the Online Score Sheets is currently not supported."
            End If

            If ChangesToOnlineScoreSheets Or ResultsOSSSaved Then
                ' EntrantsOpen is the flag that lets the release step run after OK.
                EntrantsOpen = True
            End If
        End If

        '-------------------------------------------------------------------------------------------------------------
        '(E03c2) process SaveConfirmation Dialog Box
        '-------------------------------------------------------------------------------------------------------------
        If UserResponce = DialogResult.None Then
            ' Silent mode: confirmed without a dialog, with the release and carry-forward flags
            ' cleared.
            If chbox_UseSwapRacesInEvenHeats_ExecuteCode2 = True Then
                UserResponce = DialogResult.OK
                EntrantsOpen = False
                ResultsOSSSaved = False
                ChangesToOnlineScoreSheets = False
            ElseIf SaveSaved Or EntrantsSaved Or StartListSaved Or ResultsOSSSaved Then
                ' The same positional arguments as in the swap routine, with SaveSaved second.
                Dim DialogBox As New frm_SaveConfirm1a(Me.Name,
                                                       SaveSaved,
                                                       EntrantsSaved,
                                                       StartListSaved,
                                                       ResultsOSSSaved,
                                                       Comment)
                UserResponce = DialogBox.ShowDialog()
                DialogBox.Dispose()

            Else
                ' A set spDisSaveMsg1 accepts the change without showing the simple confirmation.
                If spDisSaveMsg1 Then
                    UserResponce = DialogResult.OK
                Else
                    ' The dialog sets element 0 when the user turns the simple confirmation off.
                    Dim DisSaveMsg(0) As Boolean
                    Dim DialogBox As New frm_SaveConfirm2(Me.Name,
                                                          "N/A",
                                                          TitleUserInputVerify,
                                                          DisSaveMsg)
                    UserResponce = DialogBox.ShowDialog()
                    DialogBox.Dispose()
                    If DisSaveMsg(0) Then
                        spDisSaveMsg1 = True
                    End If
                End If
            End If
        End If

        '-------------------------------------------------------------------------------------------------------------
        '(E03c3) Possibly Close Various Forms (Part 2)
        '-------------------------------------------------------------------------------------------------------------
        If UserResponce = DialogResult.OK Then
            ' The release calls run only after OK and only when a flag asks for it; the arguments
            ' are positional.
            If (RaceMaintOpen Or FlyList0Open Or FlyList1tabFontOpen Or EntrantsOpen) Then
                ReleaseOpenForms1(Me.Name, 1,
                                  RaceMaintOpen, FlyList0Open, FlyList1tabFontOpen,
                                  EntrantsOpen, FlyList3SaveNeeded, FlyList4SaveNeeded)
                ReleaseOpenForms2(Me.Name, 1,
                                  SaveSaved, EntrantsSaved, StartListSaved, ResultsOSSSaved,
                                  RptSS_Saved, ResultsOSSOpen)
            End If
        End If

        '-------------------------------------------------------------------------------------------------------------
        '(E03d) Process User Input 
        ' instruction 'Close user input verify box and return 'done' to proc which called this routine
        '-------------------------------------------------------------------------------------------------------------
        If UserResponce = DialogResult.OK Then
            ' rbtn_ReverseOrder.Checked decides the value stored: checked gives 2, unchecked gives
            ' 1.
            If rbtn_ReverseOrder.Checked = True Then
                Comp.UseSwapRacesInEvenHeats = 2 '+++3Gc+++
                ' All session checkboxes from 1 to TotSessions become visible when reverse is
                ' stored, the same as for swap.
                For i = 1 To TotSessions
                    chbox_SwapRacesInEvenHeats(i).Visible = True
                Next i
                If chbox_UseSwapRacesInEvenHeats_ExecuteCode2 Then
                    For i = 1 To TotSessions
                        ' While sp_FormIsLoading(2) is set, the stored per-session value from
                        ' Comp.SwapRacesInThisSession is used. Otherwise every session is checked.
                        If sp_FormIsLoading(2) Then
                            chbox_SwapRacesInEvenHeats(i).Checked = Comp.SwapRacesInThisSession(i)
                        Else
                            chbox_SwapRacesInEvenHeats(i).Checked = True
                        End If
                    Next i
                End If
                For i = 1 To TotSessions
                    ' With tpAutoTest set, captions read "Reverse" plus the session number (for
                    ' example "Reverse2"); otherwise they use the shared txtF02T164 text.
                    If tpAutoTest Then
                        chbox_SwapRacesInEvenHeats(i).Text = "Reverse" & i
                    Else
                        chbox_SwapRacesInEvenHeats(i).Text = txtF02T164
                    End If
                Next
            Else
                ' With reverse unchecked, the swap value 1 is stored, and the checkboxes are left
                ' unchanged.
                Comp.UseSwapRacesInEvenHeats = 1 '+++3Gc+++
            End If

            ' Only interactive mode writes the competition file and refreshes the main menu;
            ' silent mode leaves the new value in Comp only.
            If chbox_UseSwapRacesInEvenHeats_ExecuteCode2 = False Then
                If ChangesToOnlineScoreSheets Then
                    BringForewardChangesToOSS()
                End If
                VerifyData()
                WriteCompFile(sp_CompFileName)
                F0.UpdateMainMenuItems9()
            End If
            ' Cleared so the routine stays disarmed until the next click or key press.
            rbtn_ReverseOrder_ExecuteCode2 = False
            '-----------------------------------------------------------------------------------------------------------
            '(E03e) Process User Input - Restore Radio Button to Orginal value
            '-----------------------------------------------------------------------------------------------------------
        ElseIf UserResponce = DialogResult.Cancel Then
            rbtn_ReverseOrder_ExecuteCode2 = False

            ' Flipping rbtn_ReverseOrder and then setting rbtn_Swap to its opposite keeps exactly
            ' one of the pair checked. The stored option is left as it was.
            rbtn_ReverseOrder.Checked = Not rbtn_ReverseOrder.Checked
            rbtn_Swap.Checked = Not rbtn_ReverseOrder.Checked
        Else
            ' Only a dialog result other than OK or Cancel lands here. No value or control is
            ' changed.
            MsgBox("Internal Error! Invalid UserResponce in <" & TitleUserInputVerify &
                   ">" & vbNewLine & vbNewLine &
                   "UserResponce = " & UserResponce)

        End If

        '-------------------------------------------------------------------------------------------------------------
        '(E03f) Write Data to the Snapshot Form's File
        '-------------------------------------------------------------------------------------------------------------
        DumpSnapShotFormInfo("Reverse")
        ' The dumps run after OK, Cancel and the error case alike.
        DumpNewUserInputControlInfoRace("AFTER")

    End Sub
#End Region

    ''' <summary>
    ''' Arms the selection handler. MouseDown comes before the user picks from the drop-down, so a
    ''' mouse selection finds the flag True. Selection changes made by code find it False. In this
    ''' file, nothing else sets this flag to True.
    ''' </summary>
    Private Sub cbox_ChooseRaceList_MouseDown(sender As Object, e As MouseEventArgs) _
        Handles cbox_ChooseRaceList.MouseDown

        '-------------------------------------------------------------------------------------------------------------
        '(B01a) SET cbox_.._ExecuteCode2 Variable to True because SelectedIndexChanged event triggers
        '-------------------------------------------------------------------------------------------------------------
        cbox_ChooseRaceList_ExecuteCode2 = True

    End Sub

    ''' <summary>
    ''' Loads a stored race list into the competition after the user confirms. The flag is cleared
    ''' first, so selection changes made while this runs, such as the Cancel branch resetting the
    ''' box, do not start the routine again.
    ''' </summary>
    Private Sub cbox_ChooseRaceList_SelectedIndexChanged(sender As Object, e As EventArgs) _
        Handles cbox_ChooseRaceList.SelectedIndexChanged

        '-------------------------------------------------------------------------------------------------------------
        '(B03a) Should Index Changed event be processed? 
        '-------------------------------------------------------------------------------------------------------------
        If cbox_ChooseRaceList_ExecuteCode2 = False Then Exit Sub

        '-------------------------------------------------------------------------------------------------------------
        '(B03b) Set Code 2 Execute Variable to False
        '-------------------------------------------------------------------------------------------------------------
        cbox_ChooseRaceList_ExecuteCode2 = False

        '-------------------------------------------------------------------------------------------------------------
        '(B03c) Declare Needed Variables 
        '-------------------------------------------------------------------------------------------------------------
        Dim Comment(5) As String
        '(B03d) Declare Variables for Form Closure
        Dim EntrantsClosedOtherParts As Boolean
        Dim RaceMaintOpen As Boolean
        Dim RaceMaintSaveNeeded As Boolean
        Dim VenueClosedOtherParts As Boolean
        Dim SponsorClosedOtherParts As Boolean
        Dim RaceSchedClosedOtherParts As Boolean
        Dim FinalResultsClosedOtherParts As Boolean
        Dim StartListOpen As Boolean
        Dim StartListSaved As Boolean
        Dim ResultsOSSOpen As Boolean
        Dim ResultsOSSSaved As Boolean
        Dim FlyList0_ClosedOtherParts As Boolean
        Dim FlyList1tabFontClosedOtherPart As Boolean
        Dim SaveSaved As Boolean
        Dim RptSS_Saved As Boolean

        Dim TitleUserInputVerify As String

        Dim UserResponce As DialogResult = 0

        ' NumSession and NumRace drive the loops that copy race names from the boxes into Comp on
        ' the OK branch.
        Dim NumSession As Integer
        Dim NumRace As Integer
        Dim ClusterIDX(6) As Integer                            ' Position  0=PF1  1=PF2  2=PF3  3=PF4  4=PF5
        Dim ClusterName(6, 14) As String                        ' Position  0=PF1  1=PF2  2=PF3  3=PF4  4=PF5
        Dim ClusterNameX(3) As String                           ' Position  0=FF  1=S1  2=S2  3=LF
        Dim ChangesToOnlineScoreSheets As Boolean
        '-------------------------------------------------------------------------------------------------------------
        '(B03c1) Initialize Variables
        '-------------------------------------------------------------------------------------------------------------
        EntrantsClosedOtherParts = False
        RaceMaintOpen = False
        RaceMaintSaveNeeded = False
        VenueClosedOtherParts = False
        SponsorClosedOtherParts = False
        RaceSchedClosedOtherParts = False
        FinalResultsClosedOtherParts = False
        StartListOpen = False
        StartListSaved = False
        ResultsOSSOpen = False
        ResultsOSSSaved = False
        FlyList0_ClosedOtherParts = False
        FlyList1tabFontClosedOtherPart = False
        SaveSaved = False
        RptSS_Saved = False
        ChangesToOnlineScoreSheets = False

        ' The title is shown by frm_SaveConfirm2 and included in the internal-error message, so it
        ' identifies which change the user is confirming.
        TitleUserInputVerify = "Choose a Previously Saved Race List"
        '-------------------------------------------------------------------------------------------------------------
        '(B04cx) Close All Non-Window Forms
        '-------------------------------------------------------------------------------------------------------------
        If PreFormsClosed(1) Then
            ' A forced Cancel clears the combo box text in the Cancel branch; no race list is
            ' read.
            PreFormsClosedMsg()
            UserResponce = DialogResult.Cancel
        End If

        '-------------------------------------------------------------------------------------------------------------
        '(E04cx) Check Competition FileSaved Status 
        '-------------------------------------------------------------------------------------------------------------
        If UserResponce <> DialogResult.Cancel Then
            ' As in the other routines, slot 5 adds the Online Score Sheets note and sends the
            ' confirmation through frm_SaveConfirm1a.
            If Comp.FormIsSaved(5) Then
                ResultsOSSSaved = True
                Comment(5) = "Bringing forward updates to the Online Score Sheets is currently not supported."
            End If

            If ChangesToOnlineScoreSheets Or ResultsOSSSaved Then
                ' In this routine the Online Score Sheets state raises StartListOpen, which is the
                ' flag that lets the release step run.
                StartListOpen = True
            End If
        End If

        '-------------------------------------------------------------------------------------------------------------
        '(E04cy) Process SaveConfirmation Dialog Box
        '-------------------------------------------------------------------------------------------------------------
        If UserResponce = DialogResult.OK Or UserResponce = DialogResult.None Then
            ' The dialog receives RptSS_Saved in the position where the swap and reverse routines
            ' pass EntrantsSaved, so the meaning of each slot depends on the order of the
            ' constructor's parameters.
            If SaveSaved Or RptSS_Saved Or StartListSaved Or ResultsOSSSaved Then
                Dim SaveConfirmation As New frm_SaveConfirm1a(Me.Name,                                                  '+++3a+++
                                                              SaveSaved,
                                                              RptSS_Saved,
                                                              StartListSaved,
                                                              ResultsOSSSaved,
                                                              Comment)
                ' The chosen result decides whether the race list is read (OK) or the box is
                ' cleared (Cancel).
                UserResponce = SaveConfirmation.ShowDialog()
                SaveConfirmation.Dispose()
            Else
                If spDisSaveMsg1 Then
                    UserResponce = DialogResult.OK
                Else
                    ' frm_SaveConfirm2 can set element 0 to turn the simple confirmation off for
                    ' later changes.
                    Dim DisSaveMsg(0) As Boolean
                    Dim SaveConfirmation As New frm_SaveConfirm2(Me.Name,
                                                                 "N/A",
                                                                 TitleUserInputVerify,
                                                                 DisSaveMsg)
                    UserResponce = SaveConfirmation.ShowDialog()
                    SaveConfirmation.Dispose()
                    If DisSaveMsg(0) Then
                        spDisSaveMsg1 = True
                    End If
                End If
            End If
        End If

        '-------------------------------------------------------------------------------------------------------------
        '(E04cz) Possibly Close Various Forms (Part 2)
        '-------------------------------------------------------------------------------------------------------------
        If UserResponce = DialogResult.OK Then
            ' The release runs only after OK. SponsorClosedOtherParts and RaceMaintSaveNeeded go
            ' to the first call, and the race-schedule and final-results flags go to the second,
            ' all by position.
            If (EntrantsClosedOtherParts Or RaceMaintOpen Or VenueClosedOtherParts Or StartListOpen) Then

                ReleaseOpenForms1(Me.Name, 1,
                                  EntrantsClosedOtherParts, RaceMaintOpen, VenueClosedOtherParts,
                                  StartListOpen, SponsorClosedOtherParts, RaceMaintSaveNeeded)
                ReleaseOpenForms2(Me.Name, 1,
                                  SaveSaved, RptSS_Saved, StartListSaved, ResultsOSSSaved,
                                  RaceSchedClosedOtherParts, FinalResultsClosedOtherParts)
            End If
        End If

        '-------------------------------------------------------------------------------------------------------------
        '(E06) Process User Input
        '-------------------------------------------------------------------------------------------------------------
        If UserResponce = DialogResult.OK Then

            ' SelectedIndex is used directly as an index into RaceListStoreAllFilenames. The combo
            ' box's items must therefore be in the same order as that array, and an item must be
            ' selected; SelectedIndex is -1 when none is.
            RaceListStoreCurFilename = RaceListStoreAllFilenames(cbox_ChooseRaceList.SelectedIndex)
            ' After the file is read, Comp takes its race names from the cbox_Race and
            ' cbox_TieBreakRace boxes, not from the file, so Comp ends up with whatever those
            ' boxes show once ReadRacesFromFile returns.
            ReadRacesFromFile(RaceListStoreCurFilename)
            '-------------------------------------------------------------------------------------------------------------
            ' instruction 'Set Radio Box to Enter Individually (manual entering of Individual Races)
            '-------------------------------------------------------------------------------------------------------------
            Me.rbtn_NumTBRaces1.Checked = True

            '-------------------------------------------------------------------------------------------------------------
            ' instruction 'Loop Through cbox_... to update the Race Name Text Boxes
            ' reason 'so Text Box displays the Races which were read from the file.
            '-------------------------------------------------------------------------------------------------------------
            For NumSession = Comp.FirstSession To Comp.LastFinal
                ' Sessions run from Comp.FirstSession to Comp.LastFinal, and each copies races 1
                ' to Comp.NumRaces(session). Example: FirstSession 1, LastFinal 3 and NumRaces 4,
                ' 4, 2 copy ten names. A session with NumRaces 0 copies none.
                For NumRace = 1 To Comp.NumRaces(NumSession)
                    Comp.RaceName(NumSession, NumRace) = cbox_Race(NumSession, NumRace).Text
                Next
            Next
            ' Tie-break races 1 to Comp.NumTBRaces are copied the same way. With NumTBRaces 0 the
            ' loop is skipped.
            For NumRace = 1 To Comp.NumTBRaces
                Comp.TB_Race(NumRace) = cbox_TieBreakRace(NumRace).Text
            Next

            '-------------------------------------------------------------------------------------------------------------
            '(E08) Write Competition File and Update Main Form's Menu
            '-------------------------------------------------------------------------------------------------------------
            If ChangesToOnlineScoreSheets Then
                ' The save steps run after both copy loops, so the competition file is written
                ' with the complete new list.
                BringForewardChangesToOSS()
            End If

            ' VerifyData runs on the updated Comp before the file is written.
            VerifyData()

            ' The competition file goes to sp_CompFileName, the same target used by every routine
            ' here.
            WriteCompFile(sp_CompFileName)                                                         '+++3A+++

            ' The main menu is refreshed after the write.
            F0.UpdateMainMenuItems9()

            '-------------------------------------------------------------------------------------------------------------
            '(E07) Set the cbo_ChooseRaceList_... box to the previous (orginal) Text value 
            '-------------------------------------------------------------------------------------------------------------
        ElseIf UserResponce = DialogResult.Cancel Then

            ' Adding an empty item first allows Text to be set to an empty string even if the box
            ' only accepts listed values. Removing the item afterwards leaves the list as it was.
            ' Because the arming flag is already False, any SelectedIndexChanged this raises is
            ' ignored.
            cbox_ChooseRaceList.Items.Add("")
            cbox_ChooseRaceList.Text = ""
            cbox_ChooseRaceList.Items.Remove("")

        Else
            MsgBox("Internal Error! Invalid UserResponce in <" & TitleUserInputVerify &
                   ">" & vbNewLine & vbNewLine &
                   "UserResponce = " & UserResponce)

        End If

        '-------------------------------------------------------------------------------------------------------------
        '(E09) Write Data to the Snapshot Form's File
        '-------------------------------------------------------------------------------------------------------------
        DumpSnapShotFormInfo("ChooseRaceList")
        ' The "AFTER" dump is recorded after OK, Cancel and the error case alike.
        DumpNewUserInputControlInfoRace("AFTER")
        '-------------------------------------------------------------------------------------------------------------
        '(E09a) Update the Main Form's Menu Options 
        '-------------------------------------------------------------------------------------------------------------
        F0.UpdateMainMenuItems9()
        ' UpdateMainMenuItems9 runs again here on every outcome, so the menu is refreshed even
        ' after Cancel; on OK it runs a second time. Focus then moves to lbl_Heading, off the
        ' combo box.
        lbl_Heading.Focus()

    End Sub
    ''' <summary>
    ''' Arms the change handler for one box of the cbox_Race grid. The box's Name holds its indices
    ''' as "session.race": "2.3" gives RaceY 2 and RaceX 3, which index cbox_Race_ExecuteCode2 and
    ''' cbox_Race as (RaceY, RaceX). It has no Handles clause, so it runs only for boxes whose
    ''' events are attached to it at run time.
    ''' </summary>
    Public Sub Handler_cbox_Race_MouseDown(ByVal Sender As Object, ByVal e As EventArgs)
        Dim SenderName As String
        Dim SplitName() As String
        Dim RaceX As Integer
        Dim RaceY As Integer

        '-------------------------------------------------------------------------------------------------------------
        '(C04a) Get the Race Index from the name of the cbox_Race() Combo Box (calling routine)
        '-------------------------------------------------------------------------------------------------------------
        '      n = Tokenize the Name to find the Numeric Index values
        '-------------------------------------------------------------------------------------------------------------
        SenderName = CType(Sender, ComboBox).Name
        ' The name must contain a "." with a numeric part on each side. CInt throws on a part that
        ' is not numeric, and a name without "." has no element 1.
        SplitName = SenderName.Split("."c)

        RaceY = CInt(SplitName(0))                                         '+++3Ep17f+++
        RaceX = CInt(SplitName(1))                                         '+++3Ep17f+++
        '-------------------------------------------------------------------------------------------------------------
        '(C04b) Execute the rest of the After Change Code
        '       PARMS: cbox_Race() Combo Box (calling routine), orginal Text can all be interogated before update
        '-------------------------------------------------------------------------------------------------------------

        cbox_Race_ExecuteCode2(RaceY, RaceX) = True
    End Sub
    ''' <summary>
    ''' Runs the race change for one cbox_Race box, but only if that box was armed by
    ''' Handler_cbox_Race_MouseDown. Its indices are taken from the box name the same way, so the
    ''' two handlers agree on (RaceY, RaceX).
    ''' </summary>
    Public Sub Handler_cbox_Race_RaceHasChanged2(ByVal Sender As Object, ByVal e As EventArgs)
        Dim SenderName As String
        Dim SplitName() As String
        Dim RaceX As Integer
        Dim RaceY As Integer

        '-------------------------------------------------------------------------------------------------------------
        '(D05a) Get the Race Index from the name of the cbox_Race() Combo Box (calling routine)
        '-------------------------------------------------------------------------------------------------------------
        '      n = Tokenize the Name to find the Numeric Index values
        '-------------------------------------------------------------------------------------------------------------
        SenderName = CType(Sender, ComboBox).Name
        SplitName = SenderName.Split("."c)

        ' RaceY is the session index and RaceX the race index; they are passed to
        ' ProcessUserInputRaces as cS and cR and used with Comp.RaceName in that order.
        RaceY = CInt(SplitName(0))                                         '+++3Ep17f+++
        RaceX = CInt(SplitName(1))                                         '+++3Ep17f+++
        '-------------------------------------------------------------------------------------------------------------
        '(D05b1) Execute the rest of the After Change Code
        '       PARMS: Class 1st Index, Class 2nd Index, Cluster ID , orginal Text, new Text
        '       cbox_Race() Combo Box (calling routine), 
        '       orginal Text can all be interogated before update
        '-------------------------------------------------------------------------------------------------------------
        If Not cbox_Race_ExecuteCode2(RaceY, RaceX) Then Exit Sub

        ' ResetAllExecuteCode2 is called before any dialog opens. The original value comes from
        ' Comp.RaceName, which still holds the value from before the edit, and the new value comes
        ' from the box text.
        ResetAllExecuteCode2()
        ProcessUserInputRaces(RaceY, RaceX, Comp.RaceName(RaceY, RaceX), cbox_Race(RaceY, RaceX).Text)

        ' Focus moves to lbl_Heading after processing, off the race box.
        lbl_Heading.Focus()

    End Sub

    ''' <summary>
    ''' Confirms and stores a new name for race cR of session cS. Comp.RaceName(cS, cR) is written
    ''' only on OK. OrgValue is not read; the Cancel branch takes the old name from Comp instead.
    ''' </summary>
    Private Sub ProcessUserInputRaces(ByVal cS As Integer, ByVal cR As Integer,
                                      ByVal OrgValue As String, ByVal NewValue As String)
        '-------------------------------------------------------------------------------------------------------------
        '(G08a) Declare Needed Variables 
        '-------------------------------------------------------------------------------------------------------------
        Dim Comment(5) As String
        '(G08b) Declare Variables for Form Closure
        Dim EntrantsClosedOtherParts As Boolean
        ' In this routine only ResultsOSSSaved and StartListOpen can become True; the rest go to
        ' the dialog and release calls as False.
        Dim RaceMaintOpen As Boolean
        Dim RaceMaintSaveNeeded As Boolean
        Dim VenueClosedOtherParts As Boolean
        Dim SponsorClosedOtherParts As Boolean
        Dim RaceSchedClosedOtherParts As Boolean
        Dim FinalResultsClosedOtherParts As Boolean
        Dim StartListOpen As Boolean
        Dim StartListSaved As Boolean
        Dim ResultsOSSOpen As Boolean
        Dim ResultsOSSSaved As Boolean
        Dim FlyList0_ClosedOtherParts As Boolean
        Dim FlyList1tabFontClosedOtherPart As Boolean
        Dim SaveSaved As Boolean
        Dim RptSS_Saved As Boolean
        Dim ChangesToOnlineScoreSheets As Boolean
        '(G08c) Declare Variables Needed for this Routine
        Dim TitleUserInputVerify As String
        ' Starts as DialogResult.None, so the confirmation step runs unless PreFormsClosed(1)
        ' forces a Cancel.
        Dim UserResponce As DialogResult = 0

        '-------------------------------------------------------------------------------------------------------------
        '(G08d) Initialize Variables
        '-------------------------------------------------------------------------------------------------------------
        EntrantsClosedOtherParts = False
        RaceMaintOpen = False
        RaceMaintSaveNeeded = False
        VenueClosedOtherParts = False
        SponsorClosedOtherParts = False
        RaceSchedClosedOtherParts = False
        FinalResultsClosedOtherParts = False
        StartListOpen = False
        StartListSaved = False
        ResultsOSSOpen = False
        ResultsOSSSaved = False
        FlyList0_ClosedOtherParts = False
        FlyList1tabFontClosedOtherPart = False
        SaveSaved = False
        RptSS_Saved = False
        ChangesToOnlineScoreSheets = False

        TitleUserInputVerify = "Updating a Race in the Race List"
        '-------------------------------------------------------------------------------------------------------------
        '(F07a) Close All Non-Window Forms
        '-------------------------------------------------------------------------------------------------------------
        If PreFormsClosed(1) Then
            ' A forced Cancel puts the box text back to Comp.RaceName(cS, cR) without asking.
            PreFormsClosedMsg()
            UserResponce = DialogResult.Cancel
        End If

        '-------------------------------------------------------------------------------------------------------------
        '(F07b) Check Competition FileSaved Status 
        '-------------------------------------------------------------------------------------------------------------
        If UserResponce <> DialogResult.Cancel Then
            ' Slot 5 adds the Online Score Sheets note and sends the confirmation through
            ' frm_SaveConfirm1a.
            If Comp.FormIsSaved(5) Then
                ResultsOSSSaved = True
                Comment(5) = "Bringing forward updates to the Online Score Sheets is currently not supported."
            End If

            If ChangesToOnlineScoreSheets Or ResultsOSSSaved Then
                ' StartListOpen lets the release step run after OK.
                StartListOpen = True
            End If
        End If

        '-------------------------------------------------------------------------------------------------------------
        '(F07c) Process SaveConfirmation Dialog Box
        '-------------------------------------------------------------------------------------------------------------
        If UserResponce = DialogResult.OK Or UserResponce = DialogResult.None Then
            ' The multi-flag dialog is used when any saved flag is set; otherwise the simple
            ' confirmation is shown unless spDisSaveMsg1 skips it.
            If SaveSaved Or RptSS_Saved Or StartListSaved Or ResultsOSSSaved Then
                Dim SaveConfirmation As New frm_SaveConfirm1a(Me.Name,
                                                              SaveSaved,
                                                              RptSS_Saved,
                                                              StartListSaved,
                                                              ResultsOSSSaved,
                                                              Comment)
                ' ShowDialog blocks until the user answers, and the dialog is disposed straight
                ' after.
                UserResponce = SaveConfirmation.ShowDialog()
                SaveConfirmation.Dispose()
            Else
                If spDisSaveMsg1 Then
                    UserResponce = DialogResult.OK
                Else
                    ' frm_SaveConfirm2 can set element 0, which turns the simple confirmation off
                    ' for later changes.
                    Dim DisSaveMsg(0) As Boolean
                    Dim SaveConfirmation As New frm_SaveConfirm2(Me.Name,
                                                                 "N/A",
                                                                 TitleUserInputVerify,
                                                                 DisSaveMsg)
                    UserResponce = SaveConfirmation.ShowDialog()
                    SaveConfirmation.Dispose()
                    If DisSaveMsg(0) Then
                        spDisSaveMsg1 = True
                    End If
                End If
            End If
        End If

        '-------------------------------------------------------------------------------------------------------------
        '(F07y) Possibly Close Various Forms (Part 2)
        '-------------------------------------------------------------------------------------------------------------
        If UserResponce = DialogResult.OK Then
            ' Forms are released only after OK; the flags are passed by position.
            If (EntrantsClosedOtherParts Or RaceMaintOpen Or VenueClosedOtherParts Or StartListOpen) Then

                ReleaseOpenForms1(Me.Name, 1,
                                  EntrantsClosedOtherParts, RaceMaintOpen, VenueClosedOtherParts,
                                  StartListOpen, SponsorClosedOtherParts, RaceMaintSaveNeeded)
                ReleaseOpenForms2(Me.Name, 1,
                                  SaveSaved, RptSS_Saved, StartListSaved, ResultsOSSSaved,
                                  RaceSchedClosedOtherParts, FinalResultsClosedOtherParts)
            End If
        End If

        '-------------------------------------------------------------------------------------------------------------
        '(G08) Process User Input - Change the Race and (B21) Write Competition File 
        '-------------------------------------------------------------------------------------------------------------
        '+++3Kc+++
        If UserResponce = DialogResult.OK Then
            ' Only this line changes the stored race name, so on every other path Comp keeps the
            ' name from before the edit.
            Comp.RaceName(cS, cR) = NewValue

            ' The save order is the same as in the other routines: carry-forward if flagged,
            ' VerifyData, write the file, refresh the menu.
            If ChangesToOnlineScoreSheets Then
                BringForewardChangesToOSS()
            End If

            VerifyData()

            WriteCompFile(sp_CompFileName)                                                         '+++3A+++

            F0.UpdateMainMenuItems9()

            '-------------------------------------------------------------------------------------------------------------
            '(G09) Restore Race Text Box to Orginal value
            '-------------------------------------------------------------------------------------------------------------
        ElseIf UserResponce = DialogResult.Cancel Then
            ' Comp.RaceName still holds the old name here, so writing it back into the box undoes
            ' the user's edit.
            cbox_Race(cS, cR).Text = Comp.RaceName(cS, cR)

        Else
            ' A dialog result other than OK or Cancel leaves both Comp and the box text unchanged.
            MsgBox("Internal Error! Invalid UserResponce in <" & TitleUserInputVerify &
                   ">" & vbNewLine & vbNewLine &
                   "UserResponce = " & UserResponce)

        End If

        '-------------------------------------------------------------------------------------------------------------
        '(G10) Write Data to the Snapshot Form's File
        '-------------------------------------------------------------------------------------------------------------
        DumpSnapShotFormInfo("UpdateRace")
        ' The dumps run after every outcome of a race-name change.
        DumpNewUserInputControlInfoRace("AFTER")

    End Sub
    ''' <summary>
    ''' Arms the change handler for one tie-break box. Its Name holds a single index: "4" gives
    ''' RaceX 4. For a name like "a.b", only the first part is used. CInt throws if that part is not
    ''' numeric.
    ''' </summary>
    Public Sub Handler_cbox_RaceTB_MouseDown(ByVal Sender As Object, ByVal e As EventArgs)
        Dim SenderName As String
        Dim SplitName() As String
        Dim RaceX As Integer

        '-------------------------------------------------------------------------------------------------------------
        '(C04a) Get the Race Index from the name of the cbox_TB_Race() Combo Box (calling routine)
        '-------------------------------------------------------------------------------------------------------------
        '      n = Tokenize the Name to find the Numeric Index values
        '-------------------------------------------------------------------------------------------------------------
        SenderName = CType(Sender, ComboBox).Name
        SplitName = SenderName.Split("."c)

        RaceX = CInt(SplitName(0))                                         '+++3Ep8+++
        '-------------------------------------------------------------------------------------------------------------
        '(C04b) Execute the rest of the After Change Code
        '       PARMS: Class 1st Index, Class 2nd Index, Cluster ID , orginal Text, new Text
        '       cbox_TB_Race() Combo Box (calling routine), orginal Text can all be interogated before update
        '-------------------------------------------------------------------------------------------------------------

        cbox_RaceTB_ExecuteCode2(RaceX) = True

    End Sub
    ''' <summary>
    ''' Runs the tie-break change only if the box was armed by Handler_cbox_RaceTB_MouseDown. It
    ''' passes the stored Comp.TB_Race value as the original and the box text as the new value.
    ''' </summary>
    Public Sub Handler_cbox_RaceTB_RaceHasChanged2(ByVal Sender As Object, ByVal e As EventArgs)
        Dim SenderName As String
        Dim SplitName() As String
        Dim RaceX As Integer

        '-------------------------------------------------------------------------------------------------------------
        '(D05a) Get the Race Index from the name of the cbox_TB_Race() Combo Box (calling routine)
        '-------------------------------------------------------------------------------------------------------------
        '      n = Tokenize the Name to find the Numeric Index values
        '-------------------------------------------------------------------------------------------------------------
        SenderName = CType(Sender, ComboBox).Name
        SplitName = SenderName.Split("."c)

        RaceX = CInt(SplitName(0))                                         '+++3Ep8+++
        '-------------------------------------------------------------------------------------------------------------
        '(D05b1) Execute the rest of the After Change Code
        '       PARMS: Class 1st Index, Class 2nd Index, Cluster ID , orginal Text, new Text
        '       cbox_TB_Race() Combo Box (calling routine), orginal Text can all be interogated before update
        '-------------------------------------------------------------------------------------------------------------
        If Not cbox_RaceTB_ExecuteCode2(RaceX) Then Exit Sub

        ' ResetAllExecuteCode2 is called before the confirmation dialog can open.
        ResetAllExecuteCode2()
        ProcessUserInputTieBreakRaces(RaceX, Comp.TB_Race(RaceX), cbox_TieBreakRace(RaceX).Text)

        ' Focus moves to lbl_Heading once processing ends.
        lbl_Heading.Focus()

    End Sub
    ''' <summary>
    ''' Confirms and stores a new tie-break race at index cX. It follows ProcessUserInputRaces step
    ''' for step but writes Comp.TB_Race(cX). OrgValue is not read; Cancel restores the box from
    ''' Comp.TB_Race.
    ''' </summary>
    Private Sub ProcessUserInputTieBreakRaces(ByVal cX As Integer,
                                              ByVal OrgValue As String, ByVal NewValue As String)
        '-------------------------------------------------------------------------------------------------------------
        '(F08a) Declare Needed Variables 
        '-------------------------------------------------------------------------------------------------------------
        Dim Comment(5) As String
        '(F08b) Declare Variables for Form Closure
        Dim EntrantsClosedOtherParts As Boolean
        ' Only ResultsOSSSaved and StartListOpen can be raised here.
        Dim RaceMaintOpen As Boolean
        Dim RaceMaintSaveNeeded As Boolean
        Dim VenueClosedOtherParts As Boolean
        Dim SponsorClosedOtherParts As Boolean
        Dim RaceSchedClosedOtherParts As Boolean
        Dim FinalResultsClosedOtherParts As Boolean
        Dim StartListOpen As Boolean
        Dim StartListSaved As Boolean
        Dim ResultsOSSOpen As Boolean
        Dim ResultsOSSSaved As Boolean
        Dim FlyList0_ClosedOtherParts As Boolean
        Dim FlyList1tabFontClosedOtherPart As Boolean
        Dim SaveSaved As Boolean
        Dim RptSS_Saved As Boolean
        Dim ChangesToOnlineScoreSheets As Boolean
        '(F08c) Declare Variables Needed for this Routine
        Dim TitleUserInputVerify As String
        ' None until a Cancel is forced or a dialog answers.
        Dim UserResponce As DialogResult = 0

        '-------------------------------------------------------------------------------------------------------------
        '(F08d) Initialize Variables
        '-------------------------------------------------------------------------------------------------------------
        EntrantsClosedOtherParts = False
        RaceMaintOpen = False
        RaceMaintSaveNeeded = False
        VenueClosedOtherParts = False
        SponsorClosedOtherParts = False
        RaceSchedClosedOtherParts = False
        FinalResultsClosedOtherParts = False
        StartListOpen = False
        StartListSaved = False
        ResultsOSSOpen = False
        ResultsOSSSaved = False
        FlyList0_ClosedOtherParts = False
        FlyList1tabFontClosedOtherPart = False
        SaveSaved = False
        RptSS_Saved = False
        ChangesToOnlineScoreSheets = False

        TitleUserInputVerify = "Updating a Tie-Break Race"
        '-------------------------------------------------------------------------------------------------------------
        '(F07a) Close All Non-Window Forms
        '-------------------------------------------------------------------------------------------------------------
        If PreFormsClosed(1) Then
            ' A forced Cancel restores the tie-break box from Comp.TB_Race(cX).
            PreFormsClosedMsg()
            UserResponce = DialogResult.Cancel
        End If

        '-------------------------------------------------------------------------------------------------------------
        '(F07b) Check Competition FileSaved Status 
        '-------------------------------------------------------------------------------------------------------------
        If UserResponce <> DialogResult.Cancel Then
            ' Slot 5 adds the Online Score Sheets note to Comment(5).
            If Comp.FormIsSaved(5) Then
                ResultsOSSSaved = True
                Comment(5) = "Bringing forward updates to the Online Score Sheets is currently not supported."
            End If

            If ChangesToOnlineScoreSheets Or ResultsOSSSaved Then
                ' StartListOpen lets the release step run.
                StartListOpen = True
            End If
        End If

        '-------------------------------------------------------------------------------------------------------------
        '(F07c) Process SaveConfirmation Dialog Box
        '-------------------------------------------------------------------------------------------------------------
        If UserResponce = DialogResult.OK Or UserResponce = DialogResult.None Then
            ' The choice of dialog follows the same rule as for race names.
            If SaveSaved Or RptSS_Saved Or StartListSaved Or ResultsOSSSaved Then
                Dim SaveConfirmation As New frm_SaveConfirm1a(Me.Name,
                                                              SaveSaved,
                                                              RptSS_Saved,
                                                              StartListSaved,
                                                              ResultsOSSSaved,
                                                              Comment)
                ' The result decides between storing the tie-break race and restoring the box.
                UserResponce = SaveConfirmation.ShowDialog()
                SaveConfirmation.Dispose()
            Else
                If spDisSaveMsg1 Then
                    UserResponce = DialogResult.OK
                Else
                    ' Element 0 carries the user's choice to turn the simple confirmation off.
                    Dim DisSaveMsg(0) As Boolean
                    Dim SaveConfirmation As New frm_SaveConfirm2(Me.Name,
                                                                 "N/A",
                                                                 TitleUserInputVerify,
                                                                 DisSaveMsg)
                    UserResponce = SaveConfirmation.ShowDialog()
                    SaveConfirmation.Dispose()
                    If DisSaveMsg(0) Then
                        spDisSaveMsg1 = True
                    End If
                End If
            End If
        End If

        '-------------------------------------------------------------------------------------------------------------
        '(F07y) Possibly Close Various Forms (Part 2)
        '-------------------------------------------------------------------------------------------------------------
        If UserResponce = DialogResult.OK Then
            ' The release calls run only after OK, with positional flags.
            If (EntrantsClosedOtherParts Or RaceMaintOpen Or VenueClosedOtherParts Or StartListOpen) Then

                ReleaseOpenForms1(Me.Name, 1,
                                  EntrantsClosedOtherParts, RaceMaintOpen, VenueClosedOtherParts,
                                  StartListOpen, SponsorClosedOtherParts, RaceMaintSaveNeeded)
                ReleaseOpenForms2(Me.Name, 1,
                                  SaveSaved, RptSS_Saved, StartListSaved, ResultsOSSSaved,
                                  RaceSchedClosedOtherParts, FinalResultsClosedOtherParts)
            End If
        End If

        '-------------------------------------------------------------------------------------------------------------
        '(F08) Process User Input - Change the Race and (B21) Write Competition File 
        '-------------------------------------------------------------------------------------------------------------
        '+++3Kc+++
        If UserResponce = DialogResult.OK Then
            ' The only place the stored tie-break race changes, so Cancel and the error path keep
            ' the old value.
            Comp.TB_Race(cX) = NewValue

            ' The file is written only after Comp.TB_Race is updated, so the saved file includes
            ' the change.
            If ChangesToOnlineScoreSheets Then
                BringForewardChangesToOSS()
            End If

            VerifyData()

            WriteCompFile(sp_CompFileName)                                                         '+++3A+++

            F0.UpdateMainMenuItems9()

            '-------------------------------------------------------------------------------------------------------------
            '(F09) Restore Race Text Box to Original value
            '-------------------------------------------------------------------------------------------------------------
        ElseIf UserResponce = DialogResult.Cancel Then
            ' Writing the unchanged Comp.TB_Race(cX) back into the box undoes the edit.
            cbox_TieBreakRace(cX).Text = Comp.TB_Race(cX)

        Else
            ' Neither Comp nor the box is changed for an unexpected dialog result.
            MsgBox("Internal Error! Invalid UserResponce in <" & TitleUserInputVerify &
                   ">" & vbNewLine & vbNewLine &
                   "UserResponce = " & UserResponce)

        End If

        '-------------------------------------------------------------------------------------------------------------
        '(F10) Write Data to the Snapshot Form's File
        '-------------------------------------------------------------------------------------------------------------
        DumpSnapShotFormInfo("UpdateTBRace")
        ' The dumps run after every outcome of a tie-break change.
        DumpNewUserInputControlInfoRace("AFTER")

    End Sub
    ''' <summary>
    ''' Arms only the session race-count box. The semi-final and final flags are cleared, so a
    ''' leftover flag from an earlier press on another box cannot fire.
    ''' </summary>
    Private Sub cbox_NumRaceSes_MouseDown(sender As Object, e As MouseEventArgs) _
        Handles cbox_NumRaceSes.MouseDown

        cbox_NumRaceSes_ExecuteCode2 = True
        cbox_NumRaceSemiFin_ExecuteCode2 = False
        cbox_NumRaceFin_ExecuteCode2 = False

    End Sub

    ''' <summary>
    ''' Arms only the semi-final race-count box and disarms the other two.
    ''' </summary>
    Private Sub cbox_NumRaceSemiFin_MouseDown(sender As Object, e As MouseEventArgs) _
        Handles cbox_NumRaceSemiFin.MouseDown

        cbox_NumRaceSes_ExecuteCode2 = False
        cbox_NumRaceSemiFin_ExecuteCode2 = True
        cbox_NumRaceFin_ExecuteCode2 = False

    End Sub

    ''' <summary>
    ''' Arms only the final race-count box and disarms the other two.
    ''' </summary>
    Private Sub cbox_NumRaceFin_MouseDown(sender As Object, e As MouseEventArgs) _
        Handles cbox_NumRaceFin.MouseDown

        cbox_NumRaceSes_ExecuteCode2 = False
        cbox_NumRaceSemiFin_ExecuteCode2 = False
        cbox_NumRaceFin_ExecuteCode2 = True

    End Sub

    ''' <summary>
    ''' Acts only after a mouse press on this box. The flag is cleared before
    ''' ProcessUserInputNumRaces runs, so index changes that routine makes to this box are ignored.
    ''' "S" and the box text are passed exactly as shown; the text is not converted to a number
    ''' here.
    ''' </summary>
    Private Sub cbox_NumRaceSes_SelectedIndexChanged(sender As Object, e As EventArgs) _
        Handles cbox_NumRaceSes.SelectedIndexChanged

        If cbox_NumRaceSes_ExecuteCode2 = False Then Exit Sub
        cbox_NumRaceSes_ExecuteCode2 = False

        ProcessUserInputNumRaces("S", cbox_NumRaceSes.Text)

        ' Focus leaves the combo box once the change has been handled.
        lbl_Heading.Focus()

    End Sub

    ''' <summary>
    ''' Same pattern as the session box, with the "SF" code and the semi-final box's text.
    ''' </summary>
    Private Sub cbox_NumRaceSemiFin_SelectedIndexChanged(sender As Object, e As EventArgs) _
        Handles cbox_NumRaceSemiFin.SelectedIndexChanged

        If cbox_NumRaceSemiFin_ExecuteCode2 = False Then Exit Sub
        cbox_NumRaceSemiFin_ExecuteCode2 = False

        ProcessUserInputNumRaces("SF", cbox_NumRaceSemiFin.Text)

        ' Moves focus to lbl_Heading, off the semi-final box.
        lbl_Heading.Focus()

    End Sub

    ''' <summary>
    ''' Same pattern, with the "F" code and the final box's text.
    ''' </summary>
    Private Sub cbox_NumRaceFin_SelectedIndexChanged(sender As Object, e As EventArgs) _
        Handles cbox_NumRaceFin.SelectedIndexChanged

        If cbox_NumRaceFin_ExecuteCode2 = False Then Exit Sub
        cbox_NumRaceFin_ExecuteCode2 = False

        ProcessUserInputNumRaces("F", cbox_NumRaceFin.Text)

        ' Moves focus to lbl_Heading, off the final box.
        lbl_Heading.Focus()

    End Sub

#End Region

End Class
