Imports BralaRa.M3b.ChOss
Imports System.Resources
Imports System.IO

Partial Public Class frm_ChOss1
    Inherits System.Windows.Forms.Form

#Region "Partial Handlers"
#Region "Partial Handlers for pnl_TPI controls"

    'should always be disabled when on pnl_TPI doesn't have Points
    ' -- Not neccessarily, for a semi-final, you will be able to move it back to its rere semi-final
    Private Sub Handler_btn_MoveTPI_Click(ByVal Sender As Object, ByVal e As System.EventArgs)
        Dim SenderName As String = DirectCast(Sender, System.Windows.Forms.Button).Name
        Dim SendNam() As String = SenderName.Split(CChar("."))
        Dim cS As Integer = CInt(SendNam(0))
        Dim HeatNumber As Integer = CInt(SendNam(1))
        Dim TPINumber As Integer = CInt(SendNam(2))

        'TPI Moved to Heat
        If ControlEnabled(GroupID("MoveTPIHeat"), ActiveSession, ActiveHeat) = False Then
            Dim frm As New frm_ChOssMsg(1, newSpecificText, 1)
            frm.ShowDialog()
            frm.Dispose()
            Return
        End If

        ' A second double final that is the last session is never edited from here. Changes to the
        ' first double final are copied into session cS + 1 instead.
        If (Comp.isSecondDblFinal(cS) AndAlso cS = Comp.TotNumSessions()) Then
            MsgBox("Internal ERROR! cS is 2nd. Dbl. final!")
            Exit Sub
        End If

        'this is for a heat where any TPI is moved to a different heat
        'if only have 1 heat you can not move the TPI to another heat
        Dim FoundOneAvailHeat As Boolean = False

        'If an Error Occured then don't reset the ComboBox in the sub that did the Error/Warning
        cbox_NewHeatNum(TPINumber).Text = ""
        ' The list offers every heat of this session except the current one. With a single heat
        ' the list stays empty and the move is refused below.
        Dim M As Integer
        cbox_NewHeatNum(TPINumber).Items.Clear()
        For M = 1 To ChOss.NumHeats(cS)
            If M <> HeatNumber Then
                cbox_NewHeatNum(TPINumber).Items.Add(M)
                FoundOneAvailHeat = True
            End If
        Next
        cbox_NewHeatNum(TPINumber).MaxDropDownItems = ChOss.NumHeats(cS)

        If FoundOneAvailHeat = False Then
            MsgBox("There are no available Heats you can move to from this heat.", MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "Can't move....")
            pnl_TPIName(TPINumber).Focus()
            Return
        End If


        ' Save the scroll position before controls are hidden and shown, so it can be restored
        ' afterwards.
        VScrollPos = Me.AutoScrollPosition.Y
        ' Lock the rest of the screen while this line is in move mode. Cancel or a completed move
        ' redraws the panel to leave the mode.
        DisableAllControls(cS, HeatNumber)
        btn_DelTPI(TPINumber).Visible = False
        btn_MoveTPItoHeat(TPINumber).Visible = False
        btn_MoveTPItoLine(TPINumber).Visible = False
        lbl_TPIName(TPINumber).Visible = False
        btn_CancelMoveTPItoHeat(TPINumber).Visible = True
        lbl_MoveToHeatLeadText(TPINumber).Visible = True
        cbox_NewHeatNum(TPINumber).Visible = True
        Dim FinalNameMoveFrom As String = lbl_TPIName(TPINumber).Text
        ' Long names are cut so the prompt fits. A 50-character name becomes its first 40
        ' characters plus "...", 43 in all.
        If FinalNameMoveFrom.Length > 40 Then FinalNameMoveFrom = Strings.Left(FinalNameMoveFrom, 40) & "..."
        lbl_MoveToHeatLeadText(TPINumber).Text = "Move <" & FinalNameMoveFrom & "> to heat #"
        ' Place the combo box just right of the prompt label, whose width depends on the name
        ' shown.
        cbox_NewHeatNum(TPINumber).Location = New Point(lbl_MoveToHeatLeadText(TPINumber).Location.X + lbl_MoveToHeatLeadText(TPINumber).Width + SpaceBetweenControlsXXXX, cbox_NewHeatNum(TPINumber).Location.Y)

        ComboBoxExecute = True '--- Setting this BEFORE we set the 0 point a 2nd time, 
        '                               This enables the DropDownEvent to operate the second time
        Me.AutoScrollPosition = New System.Drawing.Point(0, Math.Abs(VScrollPos))

        ' In auto-test mode the combo box's screen rectangle is written as four fixed 5-column
        ' fields: X, Y, width, height. An X of 312 is written as "312" plus two spaces.
        If tpAutoTest Then
            Dim RowHeight As Integer = 22

            Dim FormLocForCBOX_NewHeatNum As Integer
            Dim FormLocForCBOX_NewHeatNumHEIGHT As Integer
            Dim AC() As String
            Dim AC_Fn As String

            FormLocForCBOX_NewHeatNum = Location.X + pnl_Heat.Location.X
            ' The added 22 is one row height, counted in the Y field only.
            FormLocForCBOX_NewHeatNumHEIGHT = Location.Y + RowHeight + pnl_Heat.Location.Y

            ReDim AC(0)
            AC(0) = (FormLocForCBOX_NewHeatNum + pnl_TPIName(TPINumber).Location.X + cbox_NewHeatNum(TPINumber).Location.X) & "     "
            AC(0) = Strings.Left(AC(0), 5) & (FormLocForCBOX_NewHeatNumHEIGHT + pnl_TPIName(TPINumber).Location.Y + cbox_NewHeatNum(TPINumber).Location.Y) & "     "
            AC(0) = Strings.Left(AC(0), 10) & cbox_NewHeatNum(TPINumber).Width & "     "
            AC(0) = Strings.Left(AC(0), 15) & cbox_NewHeatNum(TPINumber).Height

            AC_Fn = "D:\AutoTestTemp\AutoHotKeyInput2.txt"
            ' WriteAllLines replaces the whole file on each call.
            File.WriteAllLines(AC_Fn, AC)

        End If
        pnl_TPIName(TPINumber).Focus()

    End Sub

    Private Sub Handler_btn_CancelMoveTPI_Click(ByVal Sender As Object, ByVal e As System.EventArgs)
        Dim SenderName As String = DirectCast(Sender, System.Windows.Forms.Button).Name
        Dim SendNam() As String = SenderName.Split(CChar("."))
        Dim cS As Integer = CInt(SendNam(0))
        Dim HeatNumber As Integer = CInt(SendNam(1)) 'iHeat
        Dim TPINumber As Integer = CInt(SendNam(2))

        ' Disarm the combo box so a selection change raised during the redraw cannot start a move.
        ComboBoxExecute = False
        ReDisplayHeatPanel(cS, HeatNumber)
        pnl_TPIName(TPINumber).Focus()
        ' Restore the scroll position saved when move mode began.
        Me.AutoScrollPosition = New System.Drawing.Point(0, Math.Abs(VScrollPos))

    End Sub

    Private Sub Handler_cbox_NewHeatNum_SelectedIndexChanged(ByVal Sender As Object, ByVal e As System.EventArgs)
        ' Only runs when the move button has armed it, so setting items or text in code does
        ' nothing.
        If ComboBoxExecute = False Then Return
        ComboBoxExecute = False 'This has to be done at start and end because MsgBoxes will trigger this Event

        Dim SenderName As String = DirectCast(Sender, System.Windows.Forms.ComboBox).Name
        Dim SendNam() As String = SenderName.Split(CChar("."))
        Dim cS As Integer = CInt(SendNam(0))
        Dim iHeat As Integer = CInt(SendNam(1)) 'Move FROM heat
        Dim TPINumber As Integer = CInt(SendNam(2))
        Dim i As Integer
        Dim jHeat As Integer
        Dim j As Integer
        Dim FinalHasPoints As Boolean = False
        Dim TPIName As String

        'This routine executes the user moving the TPI to the user selected heat/semi-final/final
        '   the FROM final is iHeat
        '   the TO final is jHeat 

        ' If an Error Occured then don't reset the ComboBox in the sub that did the Error/Warning
        jHeat = iHeat
        FinalHasPoints = False
        Dim FinalMoveToHasPoints As Boolean = False

        ' Same guard as the move button. In auto-test mode a plain MsgBox is used instead of the
        ' message form.
        If (Comp.isSecondDblFinal(cS) AndAlso cS = Comp.TotNumSessions()) Then
            If tpAutoTest Then
                MsgBox("Internal ERROR! cS is 2nd. Dbl. final!")
            Else
                Dim frm As New frm_ChOssMsg(1, newSpecificText, 1)
                frm.ShowDialog()
                frm.Dispose()
            End If
            Return
        End If

        ' The list holds only heat numbers, so the text converts directly to the target heat.
        jHeat = CInt(cbox_NewHeatNum(TPINumber).Text)
        TPIName = Draw(cS, iHeat, TPINumber)

        ' Point checks only apply to finals. In heats and semi-finals both flags stay False, so
        ' the results below are not shifted.
        If Comp.isFinal(cS) Then

            ' Stop at the first line with a positive result in any race. Exit For leaves only the
            ' line loop, so the flag also ends the race loop.
            For j = 1 To NumRaces(cS, iHeat)
                For i = 1 To NumLines(cS, iHeat)
                    If GPC_StrToDbl(ChOss.RRE(cS, iHeat, j, i)) > 0 Then
                        FinalHasPoints = True
                        Exit For
                    End If
                Next i
                If FinalHasPoints Then Exit For
            Next j

            ' Same scan for the target final.
            For j = 1 To NumRaces(cS, jHeat)
                For i = 1 To NumLines(cS, jHeat)
                    If GPC_StrToDbl(ChOss.RRE(cS, jHeat, j, i)) > 0 Then
                        FinalMoveToHasPoints = True
                        Exit For
                    End If
                Next i
                If FinalMoveToHasPoints Then Exit For
            Next j

            ' Points in either final need an explicit acknowledgement. Cancel leaves move mode the
            ' same way the user's own cancel does.
            If FinalHasPoints Or FinalMoveToHasPoints Then

                ReDim MsgLine(6)
                MsgLine(0) = "Some Finals have Points"
                MsgLine(1) = "Either the FROM final or the TO final of this move have received points" & vbNewLine & vbNewLine
                MsgLine(2) = "Please note this action is not a common thing to do and is in no way recomended." & vbNewLine & vbNewLine
                MsgLine(3) = "If the " & ButtonWord & " to be moved has points then those points will be deleted/removed and it will have zero points after it has been moved." & vbNewLine & vbNewLine
                MsgLine(4) = "After the move any Points in both the FROM and/or the TO final must be manually verified and corrected if neccessary." & vbNewLine & vbNewLine
                MsgLine(5) = "Please Select the CheckBox below and pres the OK button to acnowledge that it is your intention to move this " & ButtonWord & " to another final." & vbNewLine & vbNewLine
                MsgLine(6) = "Press the Cancel button to abort the move."

                Dim frm As New frm_ChOssMsg2(MsgLine)
                UserResponce = frm.ShowDialog()
                frm.Dispose()
                If UserResponce = Windows.Forms.DialogResult.Cancel Then
                    btn_CancelMoveTPItoHeat(TPINumber).PerformClick()
                    Return
                End If

            End If

        End If

        ' One setting is shared by move, add line and delete line. Once the user ticks the box,
        ' all three proceed without asking, as if Yes had been pressed.
        If spDisSaveMsg2 = False Then
            ReDim MsgLine(4)
            MsgLine(0) = "Confirmation - Move a " & ButtonWord & " to another Heat"
            If Comp.isSession(cS) Then
                MsgLine(1) = "You have chosen to move the " & ButtonWord & " named '" & ChOss.UnitName(TPIName) & "' to another Heat." & vbNewLine & vbNewLine
                MsgLine(2) = "The new heat will be " & Comp.HeatDesc(cS, CInt(jHeat), NumHeats(cS), True, False, False, True) & "." & vbNewLine & vbNewLine
                MsgLine(3) = "This move will only be done for " & Comp.SessionDesc(cS, True, True) & "." & vbNewLine & vbNewLine

            ElseIf Comp.isSemiFinal(cS) Then
                MsgLine(1) = "You have chosen to move the " & ButtonWord & " named '" & ChOss.UnitName(TPIName) & "' to another Semi-final." & vbNewLine & vbNewLine
                MsgLine(2) = "The new semi-final will be " & Comp.HeatDesc(cS, CInt(jHeat), NumHeats(cS), True, False, False, True) & "." & vbNewLine & vbNewLine
                MsgLine(3) = "This move will only be done for the semi-finals." & vbNewLine & vbNewLine

            ElseIf Comp.isFinal(cS) Then
                MsgLine(1) = "You have chosen to move the " & ButtonWord & " named '" & ChOss.UnitName(TPIName) & "' to another Final." & vbNewLine & vbNewLine
                MsgLine(2) = "The new final will be " & Comp.HeatDesc(cS, CInt(jHeat), NumHeats(cS), True, False, False, True) & "." & vbNewLine & vbNewLine
                MsgLine(3) = "This move will only be done for the finals." & vbNewLine & vbNewLine

            Else
                MsgBox("Internal Error: Invalid output from WhatSessionIsIt")
            End If

            ' Clear the tick before the dialog so only this answer can set it.
            tmpDisFutureSaveMsgs(0) = False
            Dim frm As New frm_ChOssConf2(MsgLine, tmpDisFutureSaveMsgs)
            UserResponce = frm.ShowDialog()
            frm.Dispose()
            If tmpDisFutureSaveMsgs(0) Then spDisSaveMsg2 = True
        Else : UserResponce = Windows.Forms.DialogResult.Yes
        End If

        If UserResponce = Windows.Forms.DialogResult.Yes Then

            'Copy up all the controls under the TPI that is moving up
            For j = TPINumber To (NumLines(cS, iHeat) - 1)
                Draw(cS, iHeat, j) = Draw(cS, iHeat, j + 1)
                ' A first double final has its paired final at cS + 1 mirrored so both keep the
                ' same line order.
                If Comp.isFirstDblFinal(cS) Then Draw(cS + 1, iHeat, j) = Draw(cS + 1, iHeat, j + 1)

                ' copy the RRE and TP back up the column
                If FinalHasPoints Then
                    For i = 1 To NumRaces(cS, iHeat)
                        ChOss.RRE(cS, iHeat, i, j) = ChOss.RRE(cS, iHeat, i, j + 1)
                        If Comp.isFirstDblFinal(cS) Then ChOss.RRE(cS + 1, iHeat, i, j) = ChOss.RRE(cS + 1, iHeat, i, j + 1)
                    Next i
                    PP(cS, iHeat, j) = PP(cS, iHeat, j + 1)
                    If Comp.isFirstDblFinal(cS) Then PP(cS + 1, iHeat, j) = PP(cS + 1, iHeat, j + 1)
                End If
            Next j

            ' Clear out the RRE and TP for the last row in the heat that is moving up
            Draw(cS, iHeat, NumLines(cS, iHeat)) = "" 'Reset the last line to NOTHING
            If Comp.isFirstDblFinal(cS) Then Draw(cS + 1, iHeat, NumLines(cS, iHeat)) = ""
            If FinalHasPoints Then
                For i = 1 To NumRaces(cS, iHeat)
                    ChOss.RRE(cS, iHeat, i, NumLines(cS, iHeat)) = ""
                    If Comp.isFirstDblFinal(cS) Then ChOss.RRE(cS + 1, iHeat, i, NumLines(cS, iHeat)) = ""
                Next
                PP(cS, iHeat, NumLines(cS, iHeat)) = ""
                If Comp.isFirstDblFinal(cS) Then PP(cS + 1, iHeat, NumLines(cS, iHeat)) = ""
            End If

            ' Decrement after the loop, because the loop bound used the old count.
            NumLines(cS, iHeat) = NumLines(cS, iHeat) - 1
            If Comp.isFirstDblFinal(cS) Then NumLines(cS + 1, iHeat) = NumLines(cS + 1, iHeat) - 1

            'Put the TPI in the new Heat
            NumLines(cS, jHeat) = NumLines(cS, jHeat) + 1
            If Comp.isFirstDblFinal(cS) Then NumLines(cS + 1, jHeat) = NumLines(cS + 1, jHeat) + 1
            Draw(cS, jHeat, NumLines(cS, jHeat)) = TPIName
            If Comp.isFirstDblFinal(cS) Then Draw(cS + 1, jHeat, NumLines(cS + 1, jHeat)) = TPIName

            ' The entrant carries no results into the new heat. Races not yet opened or still open
            ' get blanks. Closed races get "0" so every closed race has a value for this line.
            For i = 1 To NumRaces(cS, jHeat)
                If ChOss.RS(cS, jHeat, i) = RaceStatus.NotOpenedYet Then
                    ChOss.RRE(cS, jHeat, i, NumLines(cS, jHeat)) = ""
                    ChOss.RRS(cS, jHeat, i, NumLines(cS, jHeat)) = ""
                End If
                If ChOss.RS(cS, jHeat, i) = RaceStatus.Open Then
                    ChOss.RRE(cS, jHeat, i, NumLines(cS, jHeat)) = ""
                    ChOss.RRS(cS, jHeat, i, NumLines(cS, jHeat)) = ""
                ElseIf ChOss.RS(cS, jHeat, i) = RaceStatus.Closed Then
                    ChOss.RRE(cS, jHeat, i, NumLines(cS, jHeat)) = "0"
                    ChOss.RRS(cS, jHeat, i, NumLines(cS, jHeat)) = "0"
                End If
            Next i

            PP(cS, jHeat, NumLines(cS, jHeat)) = ""
            If Comp.isFirstDblFinal(cS) Then
                For i = 1 To NumRaces(cS + 1, jHeat)
                    If ChOss.RS(cS + 1, jHeat, i) = RaceStatus.NotOpenedYet Then
                        ChOss.RRE(cS + 1, jHeat, i, NumLines(cS + 1, jHeat)) = ""
                        ChOss.RRS(cS + 1, jHeat, i, NumLines(cS + 1, jHeat)) = ""
                    End If
                    If ChOss.RS(cS + 1, jHeat, i) = RaceStatus.Open Then
                        ChOss.RRE(cS + 1, jHeat, i, NumLines(cS + 1, jHeat)) = ""
                        ChOss.RRS(cS + 1, jHeat, i, NumLines(cS + 1, jHeat)) = ""
                    ElseIf ChOss.RS(cS + 1, jHeat, i) = RaceStatus.Closed Then
                        ChOss.RRE(cS + 1, jHeat, i, NumLines(cS + 1, jHeat)) = "0"
                        ChOss.RRS(cS + 1, jHeat, i, NumLines(cS + 1, jHeat)) = "0"
                    End If
                Next i
                PP(cS + 1, jHeat, NumLines(cS + 1, jHeat)) = ""
            End If

            If FinalMoveToHasPoints Then 'A Semi final was moved,
                'Now need to determine if final needs to be recalculated
                'hit same issue as assigning a PI or a winner in a semi-final,
                '   if move a semifinal to a Final and the Final has Points then mark it
                'If transferring from a Final to another final then then if points in original final then need to recalc
                PendingUpdatesInFinal(jHeat) = True
                If FinalHasPoints Then RecalcFinal(jHeat) = True
            End If

            ' When the largest heat now has more lines than there are control rows, the arrays
            ' must be enlarged before CCR creates the new rows.
            If MaxUsedControlRows < ChOss.MaxUsedLines Then
                MaxUsedControlRows = ChOss.MaxUsedLines
                ReDimPreserveControls()
                CCR(MaxUsedControlRows)
            End If

            ' Redraw the source heat, the one on screen. The target heat is shown when it is
            ' selected.
            ReDisplayHeatPanel(cS, iHeat)
            If FinalHasPoints Then
                RegisterUserInput(ActiveHeat, True)
            Else
                RegisterUserInput(ActiveHeat, False)
            End If

            ' A session that already has points needs reseeding after a move.
            If SessionHavePoints(cS) Then tmpReSeed = True

        Else
            ReDisplayHeatPanel(cS, iHeat)

        End If

        ' pnl under focus was lost when press the OK or cancel button
        pnl_TPIName(TPINumber).Focus()
        ' Restore the scroll position lost while the dialogs were open.
        Me.AutoScrollPosition = New System.Drawing.Point(0, Math.Abs(VScrollPos))

    End Sub

#End Region

Private Sub btn_AddLine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_AddLine.Click
        Dim cS As Integer = ActiveSession
        Dim cH As Integer = ActiveHeat

        'this routine will only need to add a line
        'all changes to the session will be done when the user clicks the save session button

        If ControlEnabled(GroupID("AddLine"), ActiveSession, ActiveHeat) = False Then
            Dim frm As New frm_ChOssMsg(1, newSpecificText, 1)
            frm.ShowDialog()
            frm.Dispose()
            Return
        End If

        ' Same guard as the move: the last-session second double final is only changed through the
        ' first.
        If (Comp.isSecondDblFinal(cS) AndAlso cS = Comp.TotNumSessions()) Then
            MsgBox("Internal ERROR! cS is 2nd. Dbl. final!")
            Exit Sub
        End If

        If spDisSaveMsg2 = False Then
            ReDim MsgLine(3)
            MsgLine(0) = "Confirmation - Adding a line"
            MsgLine(1) = "You have chosen to add an empty line." & vbNewLine & vbNewLine
            MsgLine(2) = "It will be added to " & Comp.HeatDesc(cS, CInt(cH), NumHeats(cS), True, True, False, True) & "." & vbNewLine & vbNewLine
            tmpDisFutureSaveMsgs(0) = False
            Dim frm As New frm_ChOssConf2(MsgLine, tmpDisFutureSaveMsgs)
            UserResponce = frm.ShowDialog()
            frm.Dispose()
            If tmpDisFutureSaveMsgs(0) Then spDisSaveMsg2 = True
        Else : UserResponce = Windows.Forms.DialogResult.Yes
        End If

        If UserResponce = Windows.Forms.DialogResult.Yes Then

            'need to add a line to that heat
            NumLines(cS, cH) = NumLines(cS, cH) + 1
            ' Keep the paired double final at the same line count.
            If Comp.isFirstDblFinal(cS) Then NumLines(cS + 1, cH) = NumLines(cS + 1, cH) + 1
            If Comp.isSecondDblFinal(cS) Then NumLines(cS - 1, cH) = NumLines(cS - 1, cH) + 1

            'MaxUsedLines() counts the total Rows in final
            If MaxUsedControlRows < ChOss.MaxUsedLines Then
                MaxUsedControlRows = ChOss.MaxUsedLines
                'this code is copied from screen form load
                ReDimPreserveControls()
                CCR(MaxUsedControlRows)
            End If

            'need to redisplay the panel and also mark the final panel as being changed
            'This will be done in RedisplayHeapPanel as long as there is a change in race count
            ReDisplayHeatPanel(cS, cH)
            RegisterUserInput(ActiveHeat, False)

        End If

    End Sub

Private Sub btn_DelLine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_DelLine.Click
        Dim cS As Integer = ActiveSession
        Dim cH As Integer = ActiveHeat

        'this routine will only need to delete a line
        'all changes to the session will be done when the user clicks the save button
        If NumLines(cS, cH) = 0 Then Return

        If ControlEnabled(GroupID("DelLine"), ActiveSession, ActiveHeat) = False Then
            Dim frm As New frm_ChOssMsg(1, newSpecificText, 1)
            frm.ShowDialog()
            frm.Dispose()
            Return
        End If

        If (Comp.isSecondDblFinal(cS) AndAlso cS = Comp.TotNumSessions()) Then
            MsgBox("Internal ERROR! cS is 2nd. Dbl. final!")
            Exit Sub
        End If

        If spDisSaveMsg2 = False Then
            ReDim MsgLine(3)
            MsgLine(0) = "Confirmation - Deleting a line"
            MsgLine(1) = "You have chosen to delete an empty line." & vbNewLine & vbNewLine
            MsgLine(2) = "The line will be deleted from " & Comp.HeatDesc(cS, cH, NumHeats(cS), True, True, False, True) & "." & vbNewLine & vbNewLine
            tmpDisFutureSaveMsgs(0) = False
            Dim frm As New frm_ChOssConf2(MsgLine, tmpDisFutureSaveMsgs)
            UserResponce = frm.ShowDialog()
            frm.Dispose()
            If tmpDisFutureSaveMsgs(0) Then spDisSaveMsg2 = True
        Else : UserResponce = Windows.Forms.DialogResult.Yes
        End If

        If UserResponce = Windows.Forms.DialogResult.Yes Then

            'need to remove a line from that heat
            NumLines(cS, cH) = NumLines(cS, cH) - 1
            ' As with adding a line, deleting mirrors in both directions. The first final lowers cS
            ' + 1 and the second lowers cS - 1. The guard above has already stopped the second
            ' final when it is the last session.
            If Comp.isFinal(cS) And Comp.hasDoubleFinal Then
                If Comp.isFirstDblFinal(cS) Then NumLines(cS + 1, cH) = NumLines(cS + 1, cH) - 1
                If Comp.isSecondDblFinal(cS) Then NumLines(cS - 1, cH) = NumLines(cS - 1, cH) - 1
            End If

            'need to redisplay the panel and also mark the final panel as being changed

            ReDisplayHeatPanel(cS, cH)
            RegisterUserInput(ActiveHeat, False)

        End If


    End Sub

#End Region


End Class
