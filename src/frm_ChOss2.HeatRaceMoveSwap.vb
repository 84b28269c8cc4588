' Handles heat-level edits to the race list: renaming one race, moving a race to another position,
' swapping the first and last races, and reversing the whole order. It also holds shared routines
' that delete or append a race across a range of heats, and one that builds the first enable
' table. Row handlers read session, heat and race position from the sender's dotted Name. Unless
' spDisSaveMsg2 is set, each asks for confirmation through frm_ChOssConf2. On Yes they write
' ChOss.Races (and ChOss.RRE where their point flag allows), set SessionViewDisabled and call
' RegisterUserInput(False). A move takes two steps: the button click arms ComboBoxExecute and
' shows a position picker, and the combobox handler clears the flag and applies the move,
' restoring the scroll offset saved in VScrollPos.
Partial Public Class frm_ChOss2
    Inherits System.Windows.Forms.Form

    '---------------------------------------------
    ' H   E   A   D   I   N   G with SESSION SEL
    ' Place at pos (0, 0)

    '--------------------------------------

    '---------------------------------------------
    ' P A N E L   H E A T

    '---------------------------------------------
    ' P A N E L   O N E   R A C E 
    ' One panel for each race
    ' All panels will have identical top-left corner position
    '     - i.e. Points.Empty
    ' This panel will hold one set of all the H-Controls

    '-----------------------------------------------------------
    ' Race Panel, Position 0, 1 and 2


    '###############################################################################################################################
    '##############################################################################################################################
    '######
    '######  HANDLERS
    '######
    '##############################################################################################################################
    '###############################################################################################################################

    '##################################################
    '##### Handler for HEAT-level (End of Specific Text)
    '##################################################
    Private Sub Handler_cbox_NewRaceNameH_SelectedIndexChanged( _
    ByVal Sender As System.Object, _
    ByVal e As System.EventArgs)
        ' Acts only while ComboBoxExecute is True and clears it before any other step, so the edit
        ' runs once per arming and any further change event is ignored until the flag is set True
        ' again.
        If ComboBoxExecute = False Then Exit Sub
        ComboBoxExecute = False

        ' The control's Name holds three dot-separated integers: session, heat and race position.
        ' For example, "2.1.3" gives session 2, heat 1 and race 3. A Name not in that form makes
        ' the CType conversion throw.
        Dim tmpStr1 As String = CType(Sender, ComboBox).Name
        Dim tmpStr2() As String = tmpStr1.Split(".")
        Dim ActiveSess As Integer = CType(tmpStr2(0), Integer)
        Dim ActiveH As Integer = CType(tmpStr2(1), Integer)
        Dim RaceLowPos As Integer = CType(tmpStr2(2), Integer)
        Dim R As String
        Dim RNewName As String
        Dim i As Integer

        ' R is the name now on the row's label and RNewName the text chosen in that row's
        ' combobox; both controls are indexed by race position only, not by session or heat.
        R = lbl_RaceNameH(RaceLowPos).Text
        RNewName = cbox_NewRaceNameH(RaceLowPos).Text

        ' When spDisSaveMsg2 is True the confirmation is skipped and treated as Yes. Otherwise
        ' element 0 of tmpDisFutureSaveMsgs is cleared and the array is handed to frm_ChOssConf2.
        ' If the dialog leaves that element True, spDisSaveMsg2 is set, so later confirmations
        ' that check it are skipped as well.
        If spDisSaveMsg2 = False Then
            ReDim MsgLine(4)
            MsgLine(0) = "Confirmation - Race Change"
            MsgLine(1) = "You have chosen to change the " & R & " race." & vbCrLf & vbCrLf
            MsgLine(2) = "The new race will be " & RNewName & "." & vbCrLf & vbCrLf
            ' Comp.HeatDesc supplies the text naming this session and heat, so the user sees that
            ' the change is limited to that one heat.
            MsgLine(3) = "IMPORTANT! This Race Change is ONLY for " _
                & Comp.HeatDesc(ActiveSess, ActiveH, ChOss.NumHeats(ActiveSess), True, True, True, True) & "." & vbCrLf & vbCrLf
            tmpDisFutureSaveMsgs(0) = False
            Dim newForm As New frm_ChOssConf2(MsgLine, tmpDisFutureSaveMsgs)
            UserResponce = newForm.ShowDialog()
            newForm.Dispose()
            If tmpDisFutureSaveMsgs(0) = True Then
                spDisSaveMsg2 = True
            End If
        Else
            UserResponce = Windows.Forms.DialogResult.Yes
        End If


        ' On Yes the label and ChOss.Races are updated together so the display and the data agree;
        ' SessionViewDisabled marks the session and RegisterUserInput(False) records the edit.
        ' Both branches call ReDisplayHeatPanel, and on No ChOss.Races is left unchanged before
        ' that call.
        If UserResponce = Windows.Forms.DialogResult.Yes Then

            lbl_RaceNameH(RaceLowPos).Text = RNewName
            ChOss.Races(ActiveSess, ActiveH, RaceLowPos) = RNewName
            SessionViewDisabled(ActiveSess) = True
            RegisterUserInput(False)
            ReDisplayHeatPanel(ActiveSess, ActiveH)
        Else
            ReDisplayHeatPanel(ActiveSess, ActiveH)
        End If

        ' Focus goes to the heading and the offset saved in VScrollPos is restored.
        ' AutoScrollPosition reads back negative offsets but is set with positive ones, hence
        ' Math.Abs; for example, a saved Y of -340 is set as 340.
        lbl_Heading.Focus()
        Me.AutoScrollPosition = New Point(0, Math.Abs(VScrollPos))

    End Sub

    ''' <summary>
    ''' First step of a move. It turns the clicked row into a position picker and arms
    ''' ComboBoxExecute, so the next selection in cbox_NewPosNumH is handled by
    ''' Handler_cbox_NewPosNumH_SelectedIndexChanged.
    ''' </summary>
    Private Sub Handler_btn_MoveRaceToPosH_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs)

        Dim tmpStr1 As String = CType(Sender, Button).Name
        Dim tmpStr2() As String = tmpStr1.Split(".")
        Dim ActiveSess As Integer = CType(tmpStr2(0), Integer)
        Dim ActiveH As Integer = CType(tmpStr2(1), Integer)
        Dim RacePos As Integer = CType(tmpStr2(2), Integer)
        Dim i As Integer
        Dim X As Integer
        Dim tmpStr As String

        ' Move, swap and reverse share group key G8. When ControlEnabled reports that group off
        ' for this session and heat, a message form is shown and nothing changes.
        If ControlEnabled(GroupID("MoveSwapReverse"), ActiveSess, ActiveH) = False Then
            Dim newForm As New frm_ChOssMsg(2, newSpecificText, 1)
            newForm.ShowDialog()
            newForm.Dispose()
            Exit Sub
        End If

        ' The scroll offset is saved before any control changes so the later handlers can restore
        ' it. All controls are disabled, then this row hides its name, change and move controls
        ' and shows the cancel button, lead text and position combobox.
        VScrollPos = Me.AutoScrollPosition.Y
        DisableAllControls(ActiveSess, ActiveH)
        btn_ChangeRaceH(RacePos).Visible = False
        btn_MoveRaceToPosH(RacePos).Visible = False
        lbl_RaceNameH(RacePos).Visible = False
        btn_CancelMoveRaceToPosH(RacePos).Visible = True
        lbl_MoveRaceToPosLeadTextH(RacePos).Visible = True
        cbox_NewPosNumH(RacePos).Visible = True

        tmpStr = lbl_RaceNameH(RacePos).Text
        ' Names longer than 40 characters are cut to 40 and given "..."; for example, a
        ' 45-character name shows as 43 characters.
        If tmpStr.Length > 40 Then
            tmpStr = Strings.Left(tmpStr, 40) & "..."
        End If
        lbl_MoveRaceToPosLeadTextH(RacePos).Text = "Move <" & tmpStr & "> to position # "
        ' The combobox is placed to the right of the lead text, whose width varies with the name,
        ' plus SpaceBetweenControlsXXX; its Y position stays unchanged.
        cbox_NewPosNumH(RacePos).Location() _
          = New System.Drawing.Point(lbl_MoveRaceToPosLeadTextH(RacePos).Location.X + lbl_MoveRaceToPosLeadTextH(RacePos).Width + SpaceBetweenControlsXXX, cbox_NewPosNumH(RacePos).Location.Y)
        ' The list is emptied and refilled with every position except the current one. For
        ' example, with 5 races and RacePos 2 it holds 1, 3, 4 and 5. MaxDropDownItems is
        ' NumRaces, one more than the item count, so the whole list shows without scrolling.
        cbox_NewPosNumH(RacePos).Text = ""
        cbox_NewPosNumH(RacePos).Items.Clear()
        For i = 1 To ChOss.NumRaces(ActiveSess, ActiveH)
            If i <> RacePos Then
                cbox_NewPosNumH(RacePos).Items.Add(i)
            End If
        Next
        cbox_NewPosNumH(RacePos).MaxDropDownItems = ChOss.NumRaces(ActiveSess, ActiveH)
        ' The flag is set only after the list has been rebuilt, so the next selection the user
        ' makes is acted on by the move handler.
        ComboBoxExecute = True
        lbl_Heading.Focus()
        Me.AutoScrollPosition = New Point(0, Math.Abs(VScrollPos))

        ' When tpAutoTest is True, the combobox's screen position and size are written to a text
        ' file for an external input-automation tool. X adds the form, heat panel, row panel and
        ' combobox offsets. Y adds the same offsets plus a fixed ControlHeight of 22.
        If tpAutoTest = True Then
            '###########################################################################################################
            '------ D U M M Y   C O D E   I S   S T A R T I N G  ------------
            '###########################################################################################################
            Dim ControlHeight As Integer = 22
            Dim PosX As Integer = Me.Location.X + pnl_Heat.Location.X
            Dim PosY As Integer = Me.Location.Y + ControlHeight + pnl_Heat.Location.Y
            Dim OutputLines() As String
            ReDim OutputLines(0)
            ' The line is built in fixed five-character columns: each value is followed by five
            ' spaces, and the next step cuts the string back to 5, 10 or 15 characters before
            ' appending. For example, X 312, Y 480, width 40 and height 21 give "312  480  40
            ' 21".
            OutputLines(0) = Strings.Left(OutputLines(0), 0) & CType(PosX + pnl_RaceH(RacePos).Location.X + cbox_NewPosNumH(RacePos).Location.X, String) & "     "
            OutputLines(0) = Strings.Left(OutputLines(0), 5) & CType(PosY + pnl_RaceH(RacePos).Location.Y + cbox_NewPosNumH(RacePos).Location.Y, String) & "     "
            OutputLines(0) = Strings.Left(OutputLines(0), 10) & CType(cbox_NewPosNumH(RacePos).Width, String) & "     "
            OutputLines(0) = Strings.Left(OutputLines(0), 15) & CType(cbox_NewPosNumH(RacePos).Height, String)
            Dim AutoHotKeyIoFile As String = "D:\AutoTestTemp\AutoHotKeyInput2.txt"
            ' WriteAllLines replaces any earlier content of the file, so after this call it holds
            ' only this one line.
            System.IO.File.WriteAllLines(AutoHotKeyIoFile, OutputLines)
            '###########################################################################################################
            '------ D U M M Y   C O D E   I S   E N D I N G ------------
            '###########################################################################################################
        End If

    End Sub

    ''' <summary>
    ''' Leaves move mode. It clears ComboBoxExecute so no pending position choice is acted on, calls
    ''' ReDisplayHeatPanel for the heat and restores the scroll offset saved when move mode began.
    ''' </summary>
    Private Sub Handler_btn_CancelMoveRaceToPosH_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs)

        Dim tmpStr1 As String = CType(Sender, Button).Name
        Dim tmpStr2() As String = tmpStr1.Split(".")
        Dim ActiveSess As Integer = CType(tmpStr2(0), Integer)
        Dim ActiveH As Integer = CType(tmpStr2(1), Integer)
        Dim RacePos As Integer = CType(tmpStr2(2), Integer)

        ComboBoxExecute = False
        ReDisplayHeatPanel(ActiveSess, ActiveH)
        lbl_Heading.Focus()
        Me.AutoScrollPosition = New Point(0, Math.Abs(VScrollPos))

    End Sub

    ''' <summary>
    ''' Second step of a move, acted on only after Handler_btn_MoveRaceToPosH_Click armed
    ''' ComboBoxExecute; the flag is cleared at once so the move runs once per arming.
    ''' </summary>
    Private Sub Handler_cbox_NewPosNumH_SelectedIndexChanged( _
    ByVal Sender As System.Object, _
    ByVal e As System.EventArgs)
        If ComboBoxExecute = False Then Exit Sub
        ComboBoxExecute = False

        ' The Name is parsed as in the other row handlers; here the third part is the race's
        ' position before the move.
        Dim tmpStr1 As String = CType(Sender, ComboBox).Name
        Dim tmpStr2() As String = tmpStr1.Split(".")
        Dim ActiveSess As Integer = CType(tmpStr2(0), Integer)
        Dim ActiveH As Integer = CType(tmpStr2(1), Integer)
        Dim RacePosOld As Integer = CType(tmpStr2(2), Integer)
        Dim RacePosNew As Integer
        Dim i As Integer
        Dim j As Integer
        Dim R As String
        Dim RNewPos As Integer
        Dim SaveRare() As String
        Dim SaveRace(,) As String
        Dim SaveRaceName() As String
        Dim X As Boolean
        Dim MovePoints As Boolean


        ' The new position is read from the combobox text, which holds one of the numbers added
        ' when move mode began. The moved race's results are copied into SaveRare, indexed 1 to
        ' NumLines, before anything in ChOss changes.
        RacePosNew = CType(cbox_NewPosNumH(RacePosOld).Text, Integer)
        R = lbl_RaceNameH(RacePosOld).Text
        ReDim SaveRare(ChOss.NumLines(ActiveSess, ActiveH))
        For j = 1 To ChOss.NumLines(ActiveSess, ActiveH)
            SaveRare(j) = ChOss.RRE(ActiveSess, ActiveH, RacePosOld, j)
        Next
        ' The confirmation works as in the rename handler, with an extra line saying that results
        ' already given stay where they are.
        If spDisSaveMsg2 = False Then
            ReDim MsgLine(5)
            MsgLine(0) = "Confirmation - Move a Race"
            MsgLine(1) = "You have chosen to move the " & R & " race to another position." & vbCrLf & vbCrLf
            MsgLine(2) = "The race will be moved to position " & RacePosNew & "." & vbCrLf & vbCrLf
            MsgLine(3) = "IMPORTANT! This move is ONLY for " _
                & Comp.HeatDesc(ActiveSess, ActiveH, ChOss.NumHeats(ActiveSess), True, True, True, True) & "." & vbCrLf & vbCrLf
            MsgLine(4) = "Important! Any points already given for the races will NOT be moved (reversed)." & vbCrLf & vbCrLf
            tmpDisFutureSaveMsgs(0) = False
            Dim newForm As New frm_ChOssConf2(MsgLine, tmpDisFutureSaveMsgs)
            UserResponce = newForm.ShowDialog()
            newForm.Dispose()
            If tmpDisFutureSaveMsgs(0) = True Then
                spDisSaveMsg2 = True
            End If
        Else
            UserResponce = Windows.Forms.DialogResult.Yes
        End If


        If UserResponce = Windows.Forms.DialogResult.Yes Then

            '===================================================================================================
            MovePoints = False
            For i = 1 To ChOss.NumRaces(ActiveSess, ActiveH)
                For j = 1 To ChOss.NumLines(ActiveSess, ActiveH)
                    If ChOss.RRE(ActiveSess, ActiveH, i, j) <> "" Then
                        MovePoints = True
                    End If
                Next
            Next
            MovePoints = False
            X = False
            If MovePoints = True Then
                LineC = "Also move Points"
                Line1 = "This heat have already received points." & vbCrLf & vbCrLf
                Line2 = "Do you also want to move the points along with the races?"
                Dim Answer As DialogResult
                Answer = MessageBox.Show(Line1 & Line2, LineC, MessageBoxButtons.YesNo, _
                                                                    MessageBoxIcon.Question, _
                                                                    MessageBoxDefaultButton.Button1)
                If Answer = DialogResult.Yes Then
                    X = True
                Else
                    X = False
                End If
            Else
                X = False
            End If
            '===================================================================================================

            ReDim SaveRaceName(ChOss.NumRaces(ActiveSess, ActiveH))
            ' Every race name is copied into SaveRaceName, index 0 unused, and results into
            ' SaveRace when X is True, so the new order is built on the copies before ChOss is
            ' written.
            ReDim SaveRace(ChOss.NumRaces(ActiveSess, ActiveH), ChOss.NumLines(ActiveSess, ActiveH))
            For i = 1 To ChOss.NumRaces(ActiveSess, ActiveH)
                SaveRaceName(i) = lbl_RaceNameH(i).Text
                If X = True Then
                    For j = 1 To ChOss.NumLines(ActiveSess, ActiveH)
                        SaveRace(i, j) = ChOss.RRE(ActiveSess, ActiveH, i, j)
                    Next
                End If
            Next
            ' The moved race's slot is blanked. The races between the old and new positions then
            ' shift one place toward the old position, which frees the new position for R.
            SaveRaceName(RacePosOld) = ""
            If X = True Then
                For j = 1 To ChOss.NumLines(ActiveSess, ActiveH)
                    SaveRace(RacePosOld, j) = ""
                Next
            End If
            ' Moving toward a higher position: with races A B C D E, old 2 and new 4, slots 2 and
            ' 3 take C and D, then slot 4 gets B, giving A C D B E.
            If RacePosOld < RacePosNew Then
                For i = RacePosOld To (RacePosNew - 1)
                    SaveRaceName(i) = SaveRaceName(i + 1)
                    If X = True Then
                        For j = 1 To ChOss.NumLines(ActiveSess, ActiveH)
                            SaveRace(i, j) = SaveRace(i + 1, j)
                        Next
                    End If
                Next
            End If
            ' Moving toward a lower position walks backwards so no slot is read after being
            ' overwritten. With old 4 and new 2 in A B C D E, slot 4 becomes C, slot 3 becomes B,
            ' then slot 2 gets D, giving A D B C E.
            If RacePosOld > RacePosNew Then
                For i = RacePosOld To (RacePosNew + 1) Step -1
                    SaveRaceName(i) = SaveRaceName(i - 1)
                    If X = True Then
                        For j = 1 To ChOss.NumLines(ActiveSess, ActiveH)
                            SaveRace(i, j) = SaveRace(i - 1, j)
                        Next
                    End If
                Next
            End If
            SaveRaceName(RacePosNew) = R
            ' When X is True, the results saved in SaveRare before the move are written at the
            ' moved race's new position.
            If X = True Then
                For j = 1 To ChOss.NumLines(ActiveSess, ActiveH)
                    ChOss.RRE(ActiveSess, ActiveH, RacePosNew, j) = SaveRare(j)
                Next
            End If
            ' All NumRaces names are written back, so ChOss.Races ends up holding the reordered
            ' list.
            For i = 1 To ChOss.NumRaces(ActiveSess, ActiveH)
                ChOss.Races(ActiveSess, ActiveH, i) = SaveRaceName(i)
            Next
            ' After the session is marked and the panel redrawn, focus passes to the old row's
            ' panel and the edit is registered. Focus then moves to the heading and the saved
            ' offset is restored.
            SessionViewDisabled(ActiveSess) = True
            ReDisplayHeatPanel(ActiveSess, ActiveH)
            pnl_RaceH(RacePosOld).Focus()
            RegisterUserInput(False)

        Else
            ' On No, only the redraw runs and ChOss is left unchanged.
            ReDisplayHeatPanel(ActiveSess, ActiveH)
        End If
        lbl_Heading.Focus()
        Me.AutoScrollPosition = New Point(0, Math.Abs(VScrollPos))
    End Sub

    ''' <summary>
    ''' Swaps the first race with the race at position NumRaces in the active session and heat.
    ''' These are taken from ActiveSession and ActiveHeat rather than from a control Name, since
    ''' this button isn't tied to a row.
    ''' </summary>
    Private Sub btn_SwapFirstLastRacesH_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_SwapFirstLastRacesH.Click
        Dim i As Integer
        Dim j As Integer
        Dim X As Boolean
        Dim Y As Boolean
        Dim ActiveSess, ActiveH As Integer
        Dim R1 As String
        Dim R2 As String
        Dim Answer As DialogResult
        Dim Tmp As String

        ActiveSess = Me.ActiveSession
        ActiveH = Me.ActiveHeat

        ' Same G8 check as the move button; when the group is off, a message is shown and the
        ' handler exits.
        If ControlEnabled(GroupID("MoveSwapReverse"), ActiveSess, ActiveH) = False Then
            Dim newForm As New frm_ChOssMsg(2, newSpecificText, 1)
            newForm.ShowDialog()
            newForm.Dispose()
            Exit Sub
        End If

        ' Same confirmation pattern as the row handlers, skipped and treated as Yes once
        ' spDisSaveMsg2 is set.
        If spDisSaveMsg2 = False Then
            ReDim MsgLine(5)
            MsgLine(0) = "Confirmation - Race Swap"
            MsgLine(1) = "You have chosen to swap the first and last Race." & vbCrLf & vbCrLf
            MsgLine(2) = "The Swap will only be done in " _
                & Comp.HeatDesc(ActiveSess, ActiveH, ChOss.NumHeats(ActiveSess), True, True, True, True) & "." & vbCrLf & vbCrLf
            MsgLine(3) = "The first race will become the last and the last race will become the first." & vbCrLf & vbCrLf
            MsgLine(4) = "Important! Any points already given for these two races will NOT be moved (swapped)." & vbCrLf & vbCrLf
            tmpDisFutureSaveMsgs(0) = False
            Dim newForm As New frm_ChOssConf2(MsgLine, tmpDisFutureSaveMsgs)
            UserResponce = newForm.ShowDialog()
            newForm.Dispose()
            If tmpDisFutureSaveMsgs(0) = True Then
                spDisSaveMsg2 = True
            End If
        Else
            UserResponce = Windows.Forms.DialogResult.Yes
        End If

        If UserResponce = Windows.Forms.DialogResult.Yes Then

            '===================================================================================================
            X = False
            For i = 1 To ChOss.NumRaces(ActiveSess, ActiveH)
                For j = 1 To ChOss.NumLines(ActiveSess, ActiveH)
                    If ChOss.RRE(ActiveSess, ActiveH, i, j) <> "" Then
                        X = True
                    End If
                Next
            Next
            X = False
            Y = False
            If X = True Then
                LineC = "Also move Points"
                Line1 = "This heat have already received points." & vbCrLf & vbCrLf
                Line2 = "Do you also want to move the points along with the races?"
                Answer = MessageBox.Show(Line1 & Line2, LineC, MessageBoxButtons.YesNo, _
                                                                    MessageBoxIcon.Question, _
                                                                    MessageBoxDefaultButton.Button1)
                If Answer = DialogResult.Yes Then
                    Y = True
                Else
                    Y = False
                End If
            Else
                Y = False
            End If
            '===================================================================================================

            R1 = lbl_RaceNameH(1).Text
            R2 = lbl_RaceNameH(ChOss.NumRaces(ActiveSess, ActiveH)).Text
            lbl_RaceNameH(1).Text = R2
            ChOss.Races(ActiveSess, ActiveH, 1) = R2
            lbl_RaceNameH(ChOss.NumRaces(ActiveSess, ActiveH)).Text = R1
            ChOss.Races(ActiveSess, ActiveH, ChOss.NumRaces(ActiveSess, ActiveH)) = R1
            If Y = True Then
                For j = 1 To ChOss.NumLines(ActiveSess, ActiveH)
                    Tmp = ChOss.RRE(ActiveSess, ActiveH, 1, j)
                    ChOss.RRE(ActiveSess, ActiveH, 1, j) = ChOss.RRE(ActiveSess, ActiveH, ChOss.NumRaces(ActiveSess, ActiveH), j)
                    ChOss.RRE(ActiveSess, ActiveH, ChOss.NumRaces(ActiveSess, ActiveH), j) = Tmp
                Next
            End If
            ' SessionViewDisabled and RegisterUserInput(False) run only after a Yes; this handler
            ' leaves the scroll position as it is.
            SessionViewDisabled(ActiveSess) = True
            RegisterUserInput(False)
        End If

    End Sub

    ''' <summary>
    ''' Reverses the race order of the active session and heat by swapping pairs of races from both
    ''' ends inward, after the G8 check and the usual confirmation.
    ''' </summary>
    Private Sub btn_ReverseAllRacesH_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_ReverseAllRacesH.Click

        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim KK As Integer
        Dim X As Boolean
        Dim Y As Boolean
        Dim ActiveSess, ActiveH As Integer
        Dim R1 As String
        Dim R2 As String
        Dim Answer As DialogResult
        Dim Tmp As String

        ActiveSess = Me.ActiveSession
        ActiveH = Me.ActiveHeat

        If ControlEnabled(GroupID("MoveSwapReverse"), ActiveSess, ActiveH) = False Then
            Dim newForm As New frm_ChOssMsg(2, newSpecificText, 1)
            newForm.ShowDialog()
            newForm.Dispose()
            Exit Sub
        End If

        If spDisSaveMsg2 = False Then
            ReDim MsgLine(6)
            MsgLine(0) = "Confirmation - Reverse the Race Order"
            MsgLine(1) = "You have chosen to reverse the race order." & vbCrLf & vbCrLf
            MsgLine(2) = "The reverse will only be done in " _
                & Comp.HeatDesc(ActiveSess, ActiveH, ChOss.NumHeats(ActiveSess), True, True, True, True) & "." & vbCrLf & vbCrLf
            MsgLine(3) = "The first race will become the last and the last will become the first." & vbCrLf
            MsgLine(4) = "The second race will become the second to last, and the second to last will become the second and so on." & vbCrLf & vbCrLf
            MsgLine(5) = "Important! Any points already given for the races will NOT be moved (reversed)." & vbCrLf & vbCrLf
            tmpDisFutureSaveMsgs(0) = False
            Dim newForm As New frm_ChOssConf2(MsgLine, tmpDisFutureSaveMsgs)
            UserResponce = newForm.ShowDialog()
            newForm.Dispose()
            If tmpDisFutureSaveMsgs(0) = True Then
                spDisSaveMsg2 = True
            End If
        Else
            UserResponce = Windows.Forms.DialogResult.Yes
        End If


        If UserResponce = Windows.Forms.DialogResult.Yes Then

            '===================================================================================================
            X = False
            For i = 1 To ChOss.NumRaces(ActiveSess, ActiveH)
                For j = 1 To ChOss.NumLines(ActiveSess, ActiveH)
                    If ChOss.RRE(ActiveSess, ActiveH, i, j) <> "" Then
                        X = True
                    End If
                Next
            Next
            X = False
            Y = False
            If X = True Then
                LineC = "Also move Points"
                Line1 = "This heat have already received points." & vbCrLf & vbCrLf
                Line2 = "Do you also want to move the points along with the races?"
                Answer = MessageBox.Show(Line1 & Line2, LineC, MessageBoxButtons.YesNo, _
                                                                    MessageBoxIcon.Question, _
                                                                    MessageBoxDefaultButton.Button1)
                If Answer = DialogResult.Yes Then
                    Y = True
                Else
                    Y = False
                End If
            Else
                Y = False
            End If
            '===================================================================================================

            k = ChOss.NumRaces(ActiveSess, ActiveH)
            KK = CType(Math.Floor(k / 2), Integer)
            For i = 1 To KK
                R1 = lbl_RaceNameH(i).Text
                ' The partner's name is copied into label i first and then read back from that
                ' label into ChOss.Races. R1 keeps race i's old name, which then goes to the
                ' partner's label and slot.
                lbl_RaceNameH(i).Text = lbl_RaceNameH(k - i + 1).Text
                ChOss.Races(ActiveSess, ActiveH, i) = lbl_RaceNameH(k - i + 1).Text
                lbl_RaceNameH(k - i + 1).Text = R1
                ChOss.Races(ActiveSess, ActiveH, k - i + 1) = R1
                ' When Y is True, the paired races' results are swapped line by line.
                If Y = True Then
                    For j = 1 To ChOss.NumLines(ActiveSess, ActiveH)
                        Tmp = ChOss.RRE(ActiveSess, ActiveH, i, j)
                        ChOss.RRE(ActiveSess, ActiveH, i, j) = ChOss.RRE(ActiveSess, ActiveH, k - i + 1, j)
                        ChOss.RRE(ActiveSess, ActiveH, k - i + 1, j) = Tmp
                    Next
                End If
                SessionViewDisabled(ActiveSess) = True
            Next
            ' SessionViewDisabled is set on each pass of the loop, while RegisterUserInput(False)
            ' runs once after all pairs are done.
            RegisterUserInput(False)
        End If

    End Sub


    '#########################################################
    '###  ADD and DEL Functions for both Super Session and Heat

    Private Sub CommonHandler_DelRace(ByVal cS As Integer, ByVal cR As Integer, ByVal StartH As Integer, ByVal EndH As Integer)
        ' Deletes the race at position cR from every heat StartH to EndH of session cS. Names,
        ' statuses and per-line results move one place up to fill the gap, the last slot is
        ' cleared and NumRaces drops by one. For example, races A B C D with cR 2 become A C D and
        ' a count of 3.
        Dim i, ii As Integer
        Dim j As Integer
        Dim k As Integer
        Dim X As Boolean

        ' Every shift here uses NumRaces while it still holds the old count, which is also the
        ' index of the last slot to clear; the count is reduced only in the final loop.
        For i = StartH To EndH
            For k = cR To (ChOss.NumRaces(cS, i) - 1)
                ChOss.Races(cS, i, k) = ChOss.Races(cS, i, k + 1)
            Next
        Next

        For i = StartH To EndH
            ChOss.Races(cS, i, ChOss.NumRaces(cS, i)) = ""
        Next

        X = False
        ' If the deleted race was Open, after the shift that status is put back at cR, so it
        ' passes to the race that moved up. If cR was the last race, the status goes to the race
        ' before it instead. A cR of 0 or below, or above NumRaces, shows an internal error
        ' message.
        For i = StartH To EndH
            If ChOss.RS(cS, i, cR) = RaceStatus.Open Then
                X = True
            End If
            For k = cR To (ChOss.NumRaces(cS, i) - 1)
                ChOss.RS(cS, i, k) = ChOss.RS(cS, i, k + 1)
            Next
            If X = True Then
                If cR > 0 And cR < ChOss.NumRaces(cS, i) Then
                    ChOss.RS(cS, i, cR) = RaceStatus.Open
                ElseIf cR = ChOss.NumRaces(cS, i) Then
                    ChOss.RS(cS, i, cR - 1) = RaceStatus.Open
                Else
                    MsgBox("Internal ERROR in Sub CommonHandler_DelRace!", MsgBoxStyle.Critical, "Internal ERROR!")
                End If
                ' X is cleared for each heat, so each heat's deleted race is judged on its own
                ' status.
                X = False
            End If
            ' The vacated last slot is set to NotOpenedYet after any Open status has been placed.
            ChOss.RS(cS, i, ChOss.NumRaces(cS, i)) = RaceStatus.NotOpenedYet
        Next

        ' Results move the same way for every line from 1 to NumLines, and the vacated last row is
        ' blanked.
        For i = StartH To EndH
            For j = cR To (ChOss.NumRaces(cS, i) - 1)
                For k = 1 To ChOss.NumLines(cS, i)
                    ChOss.RRE(cS, i, j, k) = ChOss.RRE(cS, i, j + 1, k)
                Next
            Next
            For k = 1 To ChOss.NumLines(cS, i)
                ChOss.RRE(cS, i, ChOss.NumRaces(cS, i), k) = ""
            Next
        Next

        For i = StartH To EndH
            ChOss.NumRaces(cS, i) = ChOss.NumRaces(cS, i) - 1
        Next

    End Sub

    ''' <summary>
    ''' Appends RaceToAdd as the new last race of each heat from StartH to EndH in session cS. The
    ''' count grows first, so the name lands at the new NumRaces; for example, 4 races become 5 with
    ''' the name at slot 5.
    ''' </summary>
    Private Sub CommonHandler_AddRace(ByVal cS As Integer, ByVal RaceToAdd As String, ByVal StartH As Integer, ByVal EndH As Integer)

        Dim i, ii As Integer

        ' Increasing NumRace by 1
        For i = StartH To EndH
            ChOss.NumRaces(cS, i) = ChOss.NumRaces(cS, i) + 1
        Next
        ' NumRaces is now 1 more than before
        ' Simple - just assign new race name
        ' The new name is already in the Combobox
        ' Not really necessary the get/set as ComBox will retain its text
        For i = StartH To EndH
            ChOss.Races(cS, i, ChOss.NumRaces(cS, i)) = RaceToAdd
        Next
        '##############################################################################################
        '### Race Status is Not Needed - since Tag is created when adding Tags
        '### The result status is automatically set to 0 when Tag is created

        '### Race Results by Line is not needed
        '### When we add a racename the results are empty by default
        '### The extra line will be 'empty'.
        '##############################################################################################

        '##############################################################################################
        If MaxUsedControlRows < ChOss.MaxUsedRaces Then
            ' When ChOss.MaxUsedRaces exceeds MaxUsedControlRows, the row count is raised to
            ' match. The S and H control arrays are then resized, and CSCR and CHCR are called
            ' with the new count.
            MaxUsedControlRows = ChOss.MaxUsedRaces
            ReDimPreserveControlsS()
            CSCR(MaxUsedControlRows)
            ReDimPreserveControlsH()
            CHCR(MaxUsedControlRows)
        End If
        '##############################################################################################


    End Sub

    '####################################################################################################################
    '###
    '### HANDLERS for ADDING and DELING RACES
    '###
    '####################################################################################################################

    '####################################################################################################################
    '###
    '### SPECIAL - GROUP OF CONTROLS
    '###

    '####################################################################################################################
    '### Special Sub for identifying a group of related controls (All controls in a panel)

    Private Function GroupID(ByVal ControlName As String) As String

        ' Maps a group name to its key, G1 to G8, which callers pass to ControlEnabled. An unknown
        ' name shows an error message, and the function then returns Nothing, the default for a
        ' String function that reaches its end without a Return.
        Select Case ControlName
            Case "AddRaceS" : Return "G1"
            Case "DelRaceS" : Return "G2"
            Case "ChangeRaceS" : Return "G3"
            Case "MoveRaceToPosS" : Return "G4"
            Case "AddRaceH" : Return "G5"
            Case "DelRaceH" : Return "G6"
            Case "ChangeRaceH" : Return "G7"
            Case "MoveSwapReverse" : Return "G8"

            Case Else
                MsgBox("Internal ERROR, - ControlName (" & ControlName & ") is unknown.")
        End Select

    End Function

    '#######################################################################################################################

    '#########################################################################################################################
    '#### First use Sub: DisabledFunctions  ###################################################################################
    '#########################################################################################################################
    Private Sub InitDisabledFunctionsGroups()

        InitDisabledFunctionsGroup1()
        InitDisabledFunctionsGroup2()
        InitDisabledFunctionsGroup3()
        InitDisabledFunctionsGroup4()
        InitDisabledFunctionsGroup5()
        InitDisabledFunctionsGroup6()
        InitDisabledFunctionsGroup7()
        InitDisabledFunctionsGroup8()

    End Sub

    ''' <summary>
    ''' Builds EnabledFunctionGroup1, indexed by session and heat. Two default routines fill it
    ''' first. Every later step here only sets entries False, so it can narrow what the defaults
    ''' allow but never widen it.
    ''' </summary>
    Private Sub InitDisabledFunctionsGroup1()
        Dim i As Integer
        Dim j As Integer

        ' ReDim without Preserve discards any earlier contents, giving a fresh table sized
        ' TotNumSessions by MaxUsedHeats.
        ReDim EnabledFunctionGroup1(Comp.TotNumSessions, ChOss.MaxUsedHeats)

        InitDisabledFunctionsDefault1(EnabledFunctionGroup1)
        InitDisabledFunctionsDefault2(EnabledFunctionGroup1)

        ' Sessions 1 to NumSessions + NumSemiFinals come first; for each of them that has points,
        ' only the entry for heat 1 is turned off.
        For i = 1 To Comp.NumSessions + Comp.NumSemiFinals
            If SessionHavePoints(i) = True Then
                EnabledFunctionGroup1(i, 1) = False
            End If
        Next
        ' The remaining sessions run up to TotNumSessions, and once ChOss.FinalsStarted is True
        ' every heat of each is turned off. For example, with 4 sessions, 2 semifinals and 8 in
        ' total, sessions 7 and 8 are checked.
        For i = Comp.NumSessions + Comp.NumSemiFinals + 1 To Comp.TotNumSessions
            For j = 1 To ChOss.NumHeats(i)
                If ChOss.FinalsStarted = True Then
                    EnabledFunctionGroup1(i, j) = False
                End If
            Next
        Next

        ' Outside the view named SessionView, every heat entry of the active session is turned
        ' off.
        If Me.DisplayView <> "SessionView" Then
            For j = 1 To ChOss.MaxUsedHeats
                EnabledFunctionGroup1(Me.ActiveSession, j) = False
            Next
        End If

    End Sub

End Class
