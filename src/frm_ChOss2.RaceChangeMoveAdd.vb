' Lets the user rename or reorder a race across every heat of a session, and rename or delete a
' race within one heat, or add one to it, for finals only. Most handlers read the session, heat
' and race numbers from the clicked control's Name, check ControlEnabled, swap the race row into
' an edit state and arm the shared ComboBoxExecute flag. The matching combobox handler acts only
' while that flag is set and clears it at once. Changes are confirmed unless M12.spDisSaveMsg2 is
' set, written to M3b.ChOss, and shown by ReDisplaySessionPanel or ReDisplayHeatPanel. VScrollPos,
' captured when an edit starts, lets each later step put the view back at the same scroll offset.
Partial Public Class frm_ChOss2
   Inherits System.Windows.Forms.Form

   ' this var tell if a strange situation happend, like the race count was changed after points has been allocated

#Region "Sessions and Heats"

#Region "Session"
#Region "Session Race Delete"
   'SHOULD NOT HAPPEN, CANNOT DELETE A RACE FOR ALL HEATS!
#End Region
#Region "Change the name on a session race"
   Private Sub Handler_btn_ChangeRaceS_Click(ByVal Sender As Object, ByVal e As System.EventArgs)
      ' The button's Name carries the row as "session.race", so splitting on the dot gives the
      ' session at index 0 and the race slot at index 1; a part that is not a whole number makes
      ' CType throw.
      Dim tmpS() As String = CType(Sender, System.Windows.Forms.Button).Name.Split(".")
      Dim sess As Integer = CType(tmpS(0), Integer)
      Dim rStart As Integer = CType(tmpS(1), Integer)

      ' Heat 0 is passed because a session-level action covers every heat; when the group is
      ' disabled the user gets the explanatory message and the row is left unchanged.
      If Not ControlEnabled(GroupID("ChangeRaceS"), sess, 0) Then
         Dim frmMsg As New frm_ChOssMsg(2, newSpecificText, 1)
         frmMsg.ShowDialog()
         frmMsg.Dispose()
         Return
      End If

      'this make sure that the view will end up in the same place after it is updated
      VScrollPos = Me.AutoScrollPosition.Y

      ' All other controls are disabled so only this row's cancel button and combobox stay usable
      ' until a redisplay restores them.
      DisableAllControls(sess, 1)

      btn_DelRaceS(rStart).Visible = False
      btn_ChangeRaceS(rStart).Visible = False
      btn_MoveRaceToPosS(rStart).Visible = False
      lbl_RaceNameS(rStart).Visible = False

      btn_CancelChangeS(rStart).Visible = True
      cbox_NewRaceNameS(rStart).Visible = True

      ' Arms Handler_cbox_NewRaceNameS_SelectedIndexChanged; until this is True, selection changes
      ' raised while the combobox is filled or redrawn are ignored.
      ComboBoxExecute = True
      pnl_RaceS(rStart).Focus()

      ' Focus moves to the heading and the scroll position is rewritten afterwards, since focusing
      ' a control can scroll the form; AutoScrollPosition reads back negative but is set with
      ' positive values, hence Math.Abs.
      lbl_Heading.Focus()
      Me.AutoScrollPosition = New System.Drawing.Point(0, System.Math.Abs(VScrollPos))

      ' In automated-test mode the combobox's screen rectangle is written as one fixed-width line
      ' of four 5-character columns: X, Y plus a 22-pixel offset, width and height. Each value is
      ' appended with five spaces and the text is then cut back to the next column boundary, so an
      ' X of 312 becomes "312  " before Y is added.
      If M12.tpAutoTest Then
         Dim offSet As Integer = 22
         Dim strVal() As String = {Strings.Left("1", 0) & Location.X + pnl_Heat.Location.X + pnl_RaceS(rStart).Location.X + cbox_NewRaceNameS(rStart).Location.X & Space(5)}
         strVal(0) = Strings.Left(strVal(0), 5) & Location.Y + offSet + pnl_Heat.Location.Y + pnl_RaceS(rStart).Location.Y + cbox_NewRaceNameS(rStart).Location.Y & Space(5)
         strVal(0) = Strings.Left(strVal(0), 10) & cbox_NewRaceNameS(rStart).Width & Space(5)
         strVal(0) = Strings.Left(strVal(0), 15) & cbox_NewRaceNameS(rStart).Height
         Dim txtFileName As String = "D:\AutoTestTemp\AutoHotKeyInput2.txt"
         System.IO.File.WriteAllLines(txtFileName, strVal)
      End If

   End Sub
#End Region
#Region "Cancel Session Change button pressed"
   Private Sub Handler_btn_CancelChangeS_Click(ByVal Sender As Object, ByVal e As System.EventArgs)
      Dim tmpS() As String = CType(Sender, System.Windows.Forms.Button).Name.Split(".")
      Dim sess As Integer = CType(tmpS(0), Integer)
      Dim rStart As Integer = CType(tmpS(1), Integer)
      ' Clearing ComboBoxExecute before the redraw means a selection change raised while the panel
      ' is rebuilt does not run the rename handler.
      ComboBoxExecute = False
      ' Rebuilding the panel both drops the edit state of the row and re-enables the controls
      ' disabled when the edit began.
      ReDisplaySessionPanel(sess)

      lbl_Heading.Focus()
      Me.AutoScrollPosition = New System.Drawing.Point(0, System.Math.Abs(VScrollPos))

   End Sub
#End Region
#Region "Select New text in the cbox, ReDisplay Changed Session"
   Private Sub Handler_cbox_NewRaceNameS_SelectedIndexChanged(ByVal Sender As Object, ByVal e As System.EventArgs)
      ' The flag is checked and cleared together so one arming handles exactly one selection; the
      ' redraw at the end can change the selection again without re-entering.
      If Not ComboBoxExecute Then Exit Sub
      ComboBoxExecute = False
      Dim tmpS() As String = CType(Sender, System.Windows.Forms.ComboBox).Name.Split(".")
      Dim sess As Integer = CType(tmpS(0), Integer)
      Dim rStart As Integer = CType(tmpS(1), Integer)
      Dim NewRaceName As String
      ' The label still holds the current name here, because it is only overwritten after the user
      ' confirms.
      Dim OldRaceName As String = lbl_RaceNameS(rStart).Text
      NewRaceName = cbox_NewRaceNameS(rStart).Text

      ' Confirmation is skipped once the user has chosen to stop seeing these messages;
      ' M12.spDisSaveMsg2 is shared by every confirmation here, so suppressing one suppresses them
      ' all.
      If Not M12.spDisSaveMsg2 Then
         ReDim MsgLine(4)
         MsgLine(0) = "Confirmation - Race Change"
         MsgLine(1) = "You have chosen to change the " & OldRaceName & " race." & vbCrLf & vbCrLf
         MsgLine(2) = "The new race will be " & NewRaceName & "." & vbCrLf & vbCrLf

         If M3b.Comp.isSession(sess) Then
            MsgLine(3) = "This Race Change will be for all Heats in " & M3b.Comp.SessionDesc(sess, True, True) & "." & vbCrLf & vbCrLf
         ElseIf M3b.Comp.isSemiFinal(sess) Then
            MsgLine(3) = "This Race Change will be for all the semi-finals." & vbCrLf & vbCrLf
         ElseIf M3b.Comp.isFinal(sess) Then
            MsgLine(3) = "This Race Change will be for all the finals in " & M3b.Comp.SessionDesc(sess, False, True) & "." & vbCrLf & vbCrLf
         Else
            MsgBox("Internal Error: Invalid output from WhatSessionIsIt")
         End If


         ' Arrays are reference types, so frm_ChOssConf2 can set element 0 of this one-element
         ' array, which is then copied into the shared suppress flag.
         ReDim tmpDisFutureSaveMsgs(0)
         tmpDisFutureSaveMsgs(0) = False
         Dim frm As New frm_ChOssConf2(MsgLine, tmpDisFutureSaveMsgs)
         UserResponce = frm.ShowDialog()
         frm.Dispose()
         If tmpDisFutureSaveMsgs(0) Then M12.spDisSaveMsg2 = True
      Else
         ' With confirmations suppressed the change goes ahead as if the user had pressed Yes.
         UserResponce = System.Windows.Forms.DialogResult.Yes
      End If


      If UserResponce = System.Windows.Forms.DialogResult.Yes Then

         cbox_NewRaceNameS(rStart).Visible = False
         btn_CancelChangeS(rStart).Visible = False
         ' The delete button may not exist for every row, so it is checked for Nothing before
         ' being shown again.
         If btn_DelRaceS(rStart) IsNot Nothing Then btn_DelRaceS(rStart).Visible = True
         btn_ChangeRaceS(rStart).Visible = True
         lbl_RaceNameS(rStart).Visible = True

         lbl_RaceNameS(rStart).Text = cbox_NewRaceNameS(rStart).Text

         ' The same slot rStart is rewritten in each heat from 1 to NumHeats(sess), keeping the
         ' race at that position identical across the session; with zero heats nothing is written.
         For heat As Integer = 1 To M3b.ChOss.NumHeats(sess)
            M3b.ChOss.Races(sess, heat, rStart) = cbox_NewRaceNameS(rStart).Text
         Next

         ReDisplaySessionPanel(sess)
         ' Session-wide rename and move pass False here, while the single-heat add and delete pass
         ' True.
         RegisterUserInput(False)
      Else
         ' On any answer other than Yes the panel is just redrawn, which ends the edit state
         ' without touching data.
         ReDisplaySessionPanel(sess)
      End If

      pnl_RaceS(rStart).Focus()
      Me.AutoScrollPosition = New System.Drawing.Point(0, System.Math.Abs(VScrollPos))

   End Sub
#End Region

#Region "Move a Race For All Heats"
   Private Sub Handler_btn_MoveRaceToPosS_Click(ByVal Sender As Object, ByVal e As System.EventArgs)
      Dim frmMsg As frm_ChOssMsg
      Dim tmpS() As String = CType(Sender, System.Windows.Forms.Button).Name.Split(".")
      Dim sess As Integer = CType(tmpS(0), Integer)
      Dim rStart As Integer = CType(tmpS(1), Integer)
      ' Same gate as the rename button, checked against the move group.
      If Not ControlEnabled(GroupID("MoveRaceToPosS"), sess, 0) Then
         frmMsg = New frm_ChOssMsg(2, newSpecificText, 1)
         frmMsg.ShowDialog()
         frmMsg.Dispose()
         Return
      End If

      'this make sure that the view will end up in the same place after it is updated
      VScrollPos = Me.AutoScrollPosition.Y


      DisableAllControls(sess, 1)

      btn_DelRaceS(rStart).Visible = False
      btn_ChangeRaceS(rStart).Visible = False
      btn_MoveRaceToPosS(rStart).Visible = False
      lbl_RaceNameS(rStart).Visible = False

      btn_CancelMoveRaceToPosS(rStart).Visible = True
      lbl_MoveRaceToPosLeadTextS(rStart).Visible = True
      cbox_NewPosNumS(rStart).Visible = True


      ' Names longer than 40 characters are cut to their first 40 and followed by "...", so a
      ' 50-character name shows as 43 characters and the lead text stays bounded.
      Dim tmpRaceName As String = lbl_RaceNameS(rStart).Text
      If tmpRaceName.Length > 40 Then tmpRaceName = Strings.Left(tmpRaceName, 40) & "..."

      lbl_MoveRaceToPosLeadTextS(rStart).Text = "Move <" & tmpRaceName & "> to position # "
      ' The combobox is placed just right of the lead label, separated by SpaceBetweenControlsXXX,
      ' because the label's width changes with the race name.
      cbox_NewPosNumS(rStart).Location = New System.Drawing.Point(lbl_MoveRaceToPosLeadTextS(rStart).Location.X + lbl_MoveRaceToPosLeadTextS(rStart).Width + SpaceBetweenControlsXXX, cbox_NewPosNumS(rStart).Location.Y)

      cbox_NewPosNumS(rStart).Text = ""
      cbox_NewPosNumS(rStart).Items.Clear()
      ' The list offers every position in heat 1 except the race's own; with 5 races and rStart 2
      ' it lists 1, 3, 4 and 5.
      For x As Integer = 1 To M3b.ChOss.NumRaces(sess, 1)
         If x <> rStart Then cbox_NewPosNumS(rStart).Items.Add(x)
      Next
      ' The drop-down height is set to the full race count, one more than the items listed, so the
      ' whole list shows without scrolling.
      cbox_NewPosNumS(rStart).MaxDropDownItems = M3b.ChOss.NumRaces(sess, 1)

      ComboBoxExecute = True


      pnl_RaceS(rStart).Focus()

      Me.AutoScrollPosition = New System.Drawing.Point(0, System.Math.Abs(VScrollPos))

      ' Same fixed-width coordinate output as the rename button, here for the position combobox.
      If M12.tpAutoTest Then
         Dim offSet As Integer = 22
         Dim strVal() As String = {Strings.Left("1", 0) & Location.X + pnl_Heat.Location.X + pnl_RaceS(rStart).Location.X + cbox_NewPosNumS(rStart).Location.X & Space(5)}
         strVal(0) = Strings.Left(strVal(0), 5) & Location.Y + offSet + pnl_Heat.Location.Y + pnl_RaceS(rStart).Location.Y + cbox_NewPosNumS(rStart).Location.Y & Space(5)
         strVal(0) = Strings.Left(strVal(0), 10) & cbox_NewPosNumS(rStart).Width & Space(5)
         strVal(0) = Strings.Left(strVal(0), 15) & cbox_NewPosNumS(rStart).Height
         Dim txtFileName As String = "D:\AutoTestTemp\AutoHotKeyInput2.txt"
         System.IO.File.WriteAllLines(txtFileName, strVal)
      End If

   End Sub
#End Region
#Region "Cancel Moving a Race  For All Heats"
   Private Sub Handler_btn_CancelMoveRaceToPosS_Click(ByVal Sender As Object, ByVal e As System.EventArgs)
      Dim tmpS() As String = CType(Sender, System.Windows.Forms.Button).Name.Split(".")
      Dim sess As Integer = CType(tmpS(0), Integer)
      Dim rStart As Integer = CType(tmpS(1), Integer)

      ComboBoxExecute = False
      ReDisplaySessionPanel(sess) ' this Enable the controls again

      pnl_RaceS(rStart).Focus()
      Me.AutoScrollPosition = New System.Drawing.Point(0, System.Math.Abs(VScrollPos))


   End Sub
#End Region
#Region "Really Move Race For All Heats"
   Private Sub Handler_cbox_NewPosNumS_SelectedIndexChanged(ByVal Sender As Object, ByVal e As System.EventArgs)
      If Not ComboBoxExecute Then Exit Sub
      ComboBoxExecute = False
      Dim tmpS() As String = CType(Sender, System.Windows.Forms.ComboBox).Name.Split(".")
      Dim sess As Integer = CType(tmpS(0), Integer)
      Dim rStart As Integer = CType(tmpS(1), Integer)
      ' The text is one of the numbers added when the move began, so it converts to a target slot
      ' different from rStart.
      Dim newRaceNum As Integer = CType(cbox_NewPosNumS(rStart).Text, Integer)
      Dim offSet As Integer = rStart
      ' The name is taken from heat 1 and later written into every heat at the target slot.
      Dim movRace As String = M3b.ChOss.Races(sess, 1, rStart)

      ' save off all Race Results Entry data for latter use
      Dim RaceResult(M3b.ChOss.NumHeats(sess), M3b.ChOss.MaxUsedLines()) As String
      ' RaceResult is indexed by heat and line, with index 0 unused, and sized by MaxUsedLines so
      ' every heat's lines fit; it is filled before anything is shifted because slot rStart is
      ' overwritten below.
      For heat As Integer = 1 To M3b.ChOss.NumHeats(sess)
         For line As Integer = 1 To M3b.ChOss.NumLines(sess, heat)
            RaceResult(heat, line) = M3b.ChOss.RRE(sess, heat, offSet, line)
         Next
      Next

      If Not M12.spDisSaveMsg2 Then
         ReDim MsgLine(10)
         MsgLine(0) = "Confirmation - Move a Race"
         MsgLine(1) = "You have chosen to move the " & movRace & " race to another position." & vbCrLf & vbCrLf
         MsgLine(2) = "The race will be moved to position # " & newRaceNum & "." & vbCrLf & vbCrLf
         If M3b.Comp.isSession(sess) Then
            MsgLine(3) = "This move will be for all Heats in " & M3b.Comp.SessionDesc(sess, True, True) & "." & vbCrLf & vbCrLf
         ElseIf M3b.Comp.isSemiFinal(sess) Then
            MsgLine(3) = "This move will be for all the semi-finals." & vbCrLf & vbCrLf
         ElseIf M3b.Comp.isFinal(sess) Then
            MsgLine(3) = "This move will be for all the finals in " & M3b.Comp.SessionDesc(sess, False, True) & "." & vbCrLf & vbCrLf
         Else
            MsgBox("Internal Error: Invalid output from WhatSessionIsIt")
         End If


         ReDim tmpDisFutureSaveMsgs(0)
         tmpDisFutureSaveMsgs(0) = False
         Dim frm As New frm_ChOssConf2(MsgLine, tmpDisFutureSaveMsgs)
         UserResponce = frm.ShowDialog()
         frm.Dispose()
         If tmpDisFutureSaveMsgs(0) Then M12.spDisSaveMsg2 = True
      Else
         UserResponce = System.Windows.Forms.DialogResult.Yes
      End If

      If UserResponce = System.Windows.Forms.DialogResult.Yes Then

         'Check to see if Points have been entered
         Dim HavePoints As Boolean = False
         ' Any non-empty results entry in any heat, race or line counts as points having been
         ' entered.
         For heat As Integer = 1 To M3b.ChOss.NumHeats(sess)
            For race As Integer = 1 To M3b.ChOss.NumRaces(sess, heat)
               For line As Integer = 1 To M3b.ChOss.NumLines(sess, heat)
                  If (M3b.ChOss.RRE(sess, heat, race, line) <> "") Then
                     HavePoints = True
                  End If
               Next
            Next
         Next


         Dim MovePoints As Boolean

         HavePoints = False
         If HavePoints Then
            M12.LineC = "Also move Points"
            M12.Line1 = "This session have already received points." & vbCrLf & vbCrLf
            M12.Line2 = "Do you also want to move the points along with the races?"
            Dim response As System.Windows.Forms.DialogResult = MessageBox.Show(M12.Line1 & M12.Line2, M12.LineC, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
            If response = Windows.Forms.DialogResult.Yes Then MovePoints = True Else MovePoints = False
         Else
            MovePoints = False
         End If


         'clear out RACEX and POINTS at point offset X
         For heat As Integer = 1 To M3b.ChOss.NumHeats(sess)
            M3b.ChOss.Races(sess, heat, rStart) = ""
         Next
         ' When MovePoints is set the results at the old slot are cleared so they can travel with
         ' the race; otherwise results stay at their positions and only names move.
         If MovePoints Then
            For heat As Integer = 1 To M3b.ChOss.NumHeats(sess)
               For line As Integer = 1 To M3b.ChOss.NumLines(sess, heat)
                  M3b.ChOss.RRE(sess, heat, offSet, line) = ""
               Next
            Next
         End If


         ' Move all RACEX and POINTS above the new pos up one
         If rStart < newRaceNum Then
            ' Moving a race later: each slot from rStart to newRaceNum-1 takes the value of the
            ' slot after it, in ascending order so each value is read before it is overwritten.
            ' With races A,B,C,D,E, rStart 2 and newRaceNum 4, slots 2 and 3 become C and D, then
            ' slot 4 gets B, giving A,C,D,B,E.
            For race As Integer = rStart To newRaceNum - 1
               For heat As Integer = 1 To M3b.ChOss.NumHeats(sess)
                  M3b.ChOss.Races(sess, heat, race) = M3b.ChOss.Races(sess, heat, race + 1)
               Next
               If MovePoints Then
                  For heat As Integer = 1 To M3b.ChOss.NumHeats(sess)
                     For line As Integer = 1 To M3b.ChOss.NumLines(sess, heat)
                        M3b.ChOss.RRE(sess, heat, race, line) = M3b.ChOss.RRE(sess, heat, race + 1, line)
                     Next
                  Next
               End If
            Next
         End If

         ' Move all RACEX and POINTS below the new pos down one
         If rStart > newRaceNum Then
            ' Moving a race earlier: slots from rStart down to newRaceNum+1 take the value of the
            ' slot before, descending for the same reason. With rStart 4 and newRaceNum 2, slots 4
            ' and 3 become C and B, then slot 2 gets D, giving A,D,B,C,E.
            For race As Integer = rStart To newRaceNum + 1 Step -1
               For heat As Integer = 1 To M3b.ChOss.NumHeats(sess)
                  M3b.ChOss.Races(sess, heat, race) = M3b.ChOss.Races(sess, heat, race - 1)
               Next
               If MovePoints Then
                  For heat As Integer = 1 To M3b.ChOss.NumHeats(sess)
                     For line As Integer = 1 To M3b.ChOss.NumLines(sess, heat)
                        M3b.ChOss.RRE(sess, heat, race, line) = M3b.ChOss.RRE(sess, heat, race - 1, line)
                     Next
                  Next
               End If
            Next
         End If


         ' Put back saved off RACEX and POINTS
         For heat As Integer = 1 To M3b.ChOss.NumHeats(sess)
            ' The saved name fills the gap left at newRaceNum in every heat; saved results are
            ' restored there only when they were moved.
            M3b.ChOss.Races(sess, heat, newRaceNum) = movRace
         Next
         If MovePoints Then
            For heat As Integer = 1 To M3b.ChOss.NumHeats(sess)
               For line As Integer = 1 To M3b.ChOss.NumLines(sess, heat)
                  M3b.ChOss.RRE(sess, heat, newRaceNum, line) = RaceResult(heat, line)
               Next
            Next
         End If

         ReDisplaySessionPanel(sess)
         ' Focus goes to the panel at the old index rStart, which now shows a different race.
         pnl_RaceS(rStart).Focus()
         RegisterUserInput(False)
      Else
         ReDisplaySessionPanel(sess)
      End If


      pnl_RaceS(rStart).Focus()
      Me.AutoScrollPosition = New System.Drawing.Point(0, System.Math.Abs(VScrollPos))

   End Sub
#End Region
#Region "Add Race"
   Private Sub btn_AddRaceH_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_AddRaceH.Click
      Dim frmMsg As frm_ChOssMsg

      ' This button carries no row in its Name, so it acts on the session and heat currently
      ' selected on the form.
      Dim sess As Integer = ActiveSession
      Dim heat As Integer = ActiveHeat

      If Not ControlEnabled(GroupID("AddRaceH"), sess, heat) Then
         frmMsg = New frm_ChOssMsg(2, newSpecificText, 1)
         frmMsg.ShowDialog()
         frmMsg.Dispose()
         Return
      End If


      ' Adding a race to a single heat is allowed only for finals; for any other session the click
      ' ends here without a message.
      If Not M3b.Comp.isFinal(sess) Then Exit Sub

      Dim RaceName As String
      ' Indices 1 to tmpOrgNumRaces hold the candidate races from xRT; element 0 is left unset
      ' here and is read back as the chosen name once the dialog closes.
      Dim RaceList(tmpOrgNumRaces) As String
      For racex As Integer = 1 To tmpOrgNumRaces
         RaceList(racex) = xRT.Race(racex)
      Next


      ' With no candidates the selection dialog is not shown at all.
      If tmpOrgNumRaces > 0 Then
         Dim frmA As New frm_ChOss1Add(2, RaceList, "N/A", Nothing, 0, 0)
         UserResponce = frmA.ShowDialog()
         frmA.Dispose()
         RaceName = RaceList(0)
         If UserResponce = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
         End If
      Else
         MsgBox("There are no Races to add.")
         Exit Sub
      End If

      If Not M12.spDisSaveMsg2 Then
         ReDim MsgLine(5)
         MsgLine(0) = "Confirmation - Adding a Race"
         MsgLine(1) = "You have chosen to add the " & RaceName & " race." & vbCrLf & vbCrLf
         MsgLine(2) = "This race will only be added to " & M3b.Comp.HeatDesc(sess, heat, M3b.ChOss.NumHeats(sess), True, True, True, True) & "." & vbCrLf & vbCrLf
         MsgLine(3) = "The race will be added as the last race in " & M3b.Comp.HeatDesc(sess, heat, M3b.ChOss.NumHeats(sess), True, True, True, True) & "." & vbCrLf & vbCrLf
         MsgLine(4) = "Use the 'Move this Race' option to position the race correctly." & vbCrLf & vbCrLf
         ReDim tmpDisFutureSaveMsgs(0)
         tmpDisFutureSaveMsgs(0) = False
         Dim frm As New frm_ChOssConf2(MsgLine, tmpDisFutureSaveMsgs)
         UserResponce = frm.ShowDialog()
         frm.Dispose()
         If tmpDisFutureSaveMsgs(0) Then M12.spDisSaveMsg2 = True
      Else
         UserResponce = System.Windows.Forms.DialogResult.Yes
      End If


      If UserResponce = System.Windows.Forms.DialogResult.Yes Then
         ' The heat is passed as both ends of the range, so CommonHandler_AddRace is applied to
         ' this heat alone; the confirmation tells the user the race goes last.
         CommonHandler_AddRace(sess, RaceName, heat, heat)

         ' Once a single heat has been edited, the session-level view is marked disabled for sess
         ' and only the heat panel is redrawn.
         SessionViewDisabled(sess) = True
         ReDisplayHeatPanel(sess, heat)
         RegisterUserInput(True)
         ' tmpReSeed is raised only when SessionHavePoints reports points for the session.
         If SessionHavePoints(sess) Then tmpReSeed = True
      End If
   End Sub
#End Region
#End Region
#Region "Heat"

#Region "Heat Race Delete"
   Private Sub Handler_btn_DelRaceH_Click(ByVal Sender As Object, ByVal e As System.EventArgs)
      ' Heat rows encode "session.heat.race", so the Name splits into three parts.
      Dim tmpS() As String = CType(Sender, System.Windows.Forms.Button).Name.Split(".")
      Dim sess As Integer = CType(tmpS(0), Integer)
      Dim heat As Integer = CType(tmpS(1), Integer)
      Dim rStart As Integer = CType(tmpS(2), Integer)
      Dim frmMsg As frm_ChOssMsg

      If Not ControlEnabled(GroupID("DelRaceH"), sess, heat) Then
         frmMsg = New frm_ChOssMsg(2, newSpecificText, 1)
         frmMsg.ShowDialog()
         frmMsg.Dispose()
         Return
      End If

      Dim RaceName As String = M3b.ChOss.Races(sess, heat, rStart)

      ' RaceName is read before this check, but deleting, like adding, is limited to finals.
      If Not M3b.Comp.isFinal(sess) Then Exit Sub

      'this make sure that the view will end up in the same place after it is updated
      VScrollPos = Me.AutoScrollPosition.Y


      'Check and verify that there are enough races left to allow for a delete
      If M3b.ChOss.NumRaces(sess, heat) = M12.sp_MinNumRaces Then
         ' The heat already holds exactly M12.sp_MinNumRaces races, so a deletion would take it
         ' below the minimum.
         MsgBox("The minimum allowed races in a heat is " & M12.sp_MinNumRaces & ".", MsgBoxStyle.Information, "Minimun number of races...")
         Exit Sub
      End If


      'check with user that this is what he really wants to do
      If Not M12.spDisSaveMsg2 Then
         ReDim MsgLine(4)
         MsgLine(0) = "Confirmation - Deleting a Race"
         MsgLine(1) = "You have chosen to delete the " & RaceName & " race." & vbCrLf & vbCrLf
         MsgLine(2) = "This race will be deleted from " & M3b.Comp.HeatDesc(sess, heat, M3b.ChOss.NumHeats(sess), True, True, True, True) & "." & vbCrLf & vbCrLf
         MsgLine(3) = "If this race have received any points in any of the heats then those points will also be deleted." & vbCrLf & vbCrLf
         ReDim tmpDisFutureSaveMsgs(0)
         tmpDisFutureSaveMsgs(0) = False
         Dim frm As New frm_ChOssConf2(MsgLine, tmpDisFutureSaveMsgs)
         UserResponce = frm.ShowDialog()
         frm.Dispose()
         If tmpDisFutureSaveMsgs(0) Then M12.spDisSaveMsg2 = True
      Else
         UserResponce = System.Windows.Forms.DialogResult.Yes
      End If

      ' The scroll position is restored once after the dialog and again at the end, after the heat
      ' panel has been redrawn.
      Me.AutoScrollPosition = New System.Drawing.Point(0, System.Math.Abs(VScrollPos))

      If UserResponce = System.Windows.Forms.DialogResult.Yes Then
         ' Both heat arguments are the same, so slot rStart is removed from this heat only.
         CommonHandler_DelRace(sess, rStart, heat, heat)

         SessionViewDisabled(sess) = True
         ReDisplayHeatPanel(sess, heat)

         RegisterUserInput(True)
         If SessionHavePoints(sess) Then tmpReSeed = True
      End If

      ' The old index can now be past the end; with 4 races left in heat 1 and rStart 5, panel 4
      ' gets focus instead.
      If rStart > M3b.ChOss.NumRaces(sess, 1) Then
         pnl_RaceS(M3b.ChOss.NumRaces(sess, 1)).Focus()
      Else
         pnl_RaceS(rStart).Focus()
      End If
      lbl_Heading.Focus()
      Me.AutoScrollPosition = New System.Drawing.Point(0, System.Math.Abs(VScrollPos))
   End Sub
#End Region
#Region "Change Race Name"
   Private Sub Handler_btn_ChangeRaceH_Click(ByVal Sender As Object, ByVal e As System.EventArgs)
      Dim tmpS() As String = CType(Sender, System.Windows.Forms.Button).Name.Split(".")
      Dim sess As Integer = CType(tmpS(0), Integer)
      Dim heat As Integer = CType(tmpS(1), Integer)
      Dim rStart As Integer = CType(tmpS(2), Integer)
      Dim frmMsg As frm_ChOssMsg

      If Not ControlEnabled(GroupID("ChangeRaceH"), sess, heat) Then
         frmMsg = New frm_ChOssMsg(2, newSpecificText, 1)
         frmMsg.ShowDialog()
         frmMsg.Dispose()
         Return
      End If


      'this make sure that the view will end up in the same place after it is updated
      VScrollPos = Me.AutoScrollPosition.Y

      ' Only this heat's scope is passed to DisableAllControls, unlike the session rename, which
      ' passes heat 1.
      DisableAllControls(sess, heat)

      ' Unlike the session row, the delete button is left alone; only rename, move and the name
      ' label are swapped for the cancel button and combobox.
      btn_ChangeRaceH(rStart).Visible = False
      btn_MoveRaceToPosH(rStart).Visible = False
      lbl_RaceNameH(rStart).Visible = False

      btn_CancelChangeH(rStart).Visible = True
      cbox_NewRaceNameH(rStart).Visible = True

      ' The combobox text is cleared so no name appears preselected when editing starts.
      cbox_NewRaceNameH(rStart).Text = ""

      ' Arms the heat-level rename combobox the same way as the session rename.
      ComboBoxExecute = True

      pnl_RaceH(rStart).Focus()
      Me.AutoScrollPosition = New System.Drawing.Point(0, System.Math.Abs(VScrollPos))
      ' Same fixed-width coordinate output as the session rename, here for the heat combobox.
      If M12.tpAutoTest Then
         Dim offSet As Integer = 22
         Dim strVal() As String = {Strings.Left("1", 0) & Location.X + pnl_Heat.Location.X + pnl_RaceH(rStart).Location.X + cbox_NewRaceNameH(rStart).Location.X & Space(5)}
         strVal(0) = Strings.Left(strVal(0), 5) & Location.Y + offSet + pnl_Heat.Location.Y + pnl_RaceH(rStart).Location.Y + cbox_NewRaceNameH(rStart).Location.Y & Space(5)
         strVal(0) = Strings.Left(strVal(0), 10) & cbox_NewRaceNameH(rStart).Width & Space(5)
         strVal(0) = Strings.Left(strVal(0), 15) & cbox_NewRaceNameH(rStart).Height
         Dim txtFileName As String = "D:\AutoTestTemp\AutoHotKeyInput2.txt"
         System.IO.File.WriteAllLines(txtFileName, strVal)
      End If

   End Sub
#End Region
#Region "Cancel Change button pressed"
   Private Sub Handler_btn_CancelChangeH_Click(ByVal Sender As Object, ByVal e As System.EventArgs)
      Dim tmpS() As String = CType(Sender, System.Windows.Forms.Button).Name.Split(".")
      Dim sess As Integer = CType(tmpS(0), Integer)
      Dim heat As Integer = CType(tmpS(1), Integer)
      Dim rStart As Integer = CType(tmpS(2), Integer)

      ' Disarming before ReDisplayHeatPanel keeps the redraw from running the rename handler; the
      ' redraw restores the row and the disabled controls.
      ComboBoxExecute = False

      ReDisplayHeatPanel(sess, heat)

      lbl_Heading.Focus()
      Me.AutoScrollPosition = New System.Drawing.Point(0, System.Math.Abs(VScrollPos))
   End Sub
#End Region
#End Region
#End Region
End Class
