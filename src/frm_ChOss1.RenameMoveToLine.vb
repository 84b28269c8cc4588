' Renames a unit through a picker dialog and an input box, and moves a unit to another line of its
' heat in two steps. The move button switches the clicked row to a line-number combo box and arms
' the shared ComboBoxExecute flag. Picking a number runs the combo's SelectedIndexChanged handler,
' which disarms the flag, rearranges the heat's line data in ChOss and rebuilds the panel; the
' cancel button instead disarms the flag and rebuilds. Each row button and combo carries a Name of
' the form session.heat.line, which every move handler splits to find its row. VScrollPos, saved
' when a move starts, restores the panel's scroll after each rebuild.
Imports System.IO
Partial Public Class frm_ChOss1
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Lets the user pick one unit and give it a new name. The permission check passes session 1 to
	''' ControlEnabled, not ActiveSession. The new name must differ from every current unit name,
	''' the chosen unit's own included, so confirming the unchanged prefilled name ends in the
	''' duplicate message. Nothing changes unless the user confirms, or has turned confirmations
	''' off.
	''' </summary>
	Private Sub btn_RenameTPI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_RenameTPI.Click
		Dim aa As frm_ChOss1Add
		Dim myNewName As String
		Dim toChangeThis As String
		Dim myUnits() As String
		Dim loopX As Integer

		If ControlEnabled(GroupID("RenameTPI"), 1, ActiveHeat) = False Then
			Dim aa2 As New frm_ChOssMsg(1, newSpecificText, 1)
			aa2.ShowDialog()
			aa2.Dispose()
			Exit Sub
		End If

		' Slot 0 is left empty; slots 1 to TotNumTPIs hold the unit ids in index order.
		ReDim myUnits(ChOss.TotNumTPIs)
		For loopX = 1 To ChOss.TotNumTPIs
			myUnits(loopX) = ChOss.UnitIdFromIndex(loopX, 1)
		Next

		aa = New frm_ChOss1Add(3, myUnits, Comp.Type, Nothing, 0, 0)
		UserResponce = aa.ShowDialog
		aa.Dispose()

		' The unit to rename is read from slot 0, the one slot the loop above never writes; the
		' dialog received this same array object, so any value there can only come from it.
		toChangeThis = myUnits(0)

		If UserResponce <> Windows.Forms.DialogResult.OK Then Exit Sub
		' The box is prefilled with the current name; InputBox returns an empty string when
		' cancelled, which the check further down turns into a silent exit.
		myNewName = InputBox("Write (or update) the new name of the " & ButtonWord & " in the box and press OK", _
		 "Rename a " & ButtonWord, ChOss.UnitName(toChangeThis))

		' A linear scan over all units; a match on any of them aborts before anything is changed.
		For loopX = 1 To ChOss.TotNumTPIs
			If myNewName = ChOss.UnitName(myUnits(loopX)) Then
				LineC = "Duplicate Names"
				Line1 = "The name you have chosen <" & myNewName & "> is already in use." & ControlChars.CrLf & ControlChars.CrLf
				Line2 = "Please retry the rename and use a different unique name."
				MsgBox(Line1 & Line2, MsgBoxStyle.Information, LineC)
				Exit Sub
			End If
		Next

		If UserResponce <> Windows.Forms.DialogResult.OK Then Exit Sub

		If myNewName = "" Then Exit Sub

		If UserResponce = Windows.Forms.DialogResult.OK Then
			' Once the user asks the confirmation dialog to stop showing, tmpDisFutureSaveMsgs(0)
			' is copied into spDisSaveMsg2 and later renames assume Yes.
			If spDisSaveMsg2 = False Then
				ReDim MsgLine(3)
				MsgLine(0) = "Confirmation - Rename a " & ButtonWord
				MsgLine(1) = "You have chosen to rename the " & ButtonWord & " named '" & ChOss.UnitName(toChangeThis) & "'." & ControlChars.CrLf & ControlChars.CrLf
				MsgLine(2) = "The " & ButtonWord & " will be renamed to '" & myNewName & "'." & ControlChars.CrLf

				tmpDisFutureSaveMsgs(0) = False
				Dim aa2 As New frm_ChOssConf2(MsgLine, tmpDisFutureSaveMsgs)
				UserResponce = aa2.ShowDialog()
				aa2.Dispose()
				If tmpDisFutureSaveMsgs(0) = True Then spDisSaveMsg2 = True
			Else
				UserResponce = Windows.Forms.DialogResult.Yes
			End If

			' Only Yes applies the rename; the redraw is what makes the new name visible.
			If UserResponce = Windows.Forms.DialogResult.Yes Then
				ChOss.UnitName(toChangeThis) = myNewName
				ReDisplayHeatPanel(ActiveSession, ActiveHeat)
				RegisterUserInput(ActiveHeat, False)
			End If
		End If
	End Sub

	Private Sub Handler_btn_MoveTPItoLine_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs)
		Dim SenderName As String = CType(Sender, Button).Name
		Dim SubStr As String() = SenderName.Split(".")
		Dim utSession As Integer
		Dim utHeat As Integer
		Dim utLine As Integer
		Dim loopt As Integer
		Dim tmpLineName As String
		Dim aa As frm_ChOssMsg

		utSession = CInt(SubStr(0))
		utHeat = CInt(SubStr(1))
		utLine = CInt(SubStr(2))
		If ControlEnabled(GroupID("MoveTPILine"), ActiveSession, ActiveHeat) = False Then
			aa = New frm_ChOssMsg(1, newSpecificText, 1)
			aa.ShowDialog()
			aa.Dispose()
			Exit Sub
		End If

		If Comp.isSecondDblFinal(utSession) AndAlso utSession = Comp.TotNumSessions Then
			MsgBox("Internal ERROR! cS is 2nd. Dbl. final!")
			Exit Sub
		End If

		' Saved before controls are hidden and shown so later steps can return to this offset; the
		' getter reports a negative Y, hence Math.Abs when it is set back.
		VScrollPos = AutoScrollPosition.Y

		DisableAllControls(utSession, utHeat)

		' The row's normal controls are hidden and its move controls shown in their place, so the
		' row reads as the lead text followed by the combo.
		btn_DelTPI(utLine).Visible = False
		btn_MoveTPItoHeat(utLine).Visible = False
		btn_MoveTPItoLine(utLine).Visible = False
		lbl_TPIName(utLine).Visible = False

		btn_CancelMoveTPItoLine(utLine).Visible = True
		lbl_MoveToLineLeadText(utLine).Visible = True
		cbox_NewLineNum(utLine).Visible = True

		tmpLineName = lbl_TPIName(utLine).Text
		' Long names are cut to 40 characters plus an ellipsis, e.g. a 55-character name shows its
		' first 40 then "...", keeping the lead text and the combo beside it to a bounded width.
		If tmpLineName.Length > 40 Then tmpLineName = Strings.Left(tmpLineName, 40) & "..."

		lbl_MoveToLineLeadText(utLine).Text = "Move <" & tmpLineName & "> to line #"

		' The combo sits right after the lead label's measured width plus the spacing constant,
		' keeping its own Y.
		cbox_NewLineNum(utLine).Location = New Point(lbl_MoveToLineLeadText(utLine).Location.X + lbl_MoveToLineLeadText(utLine).Width + _
		 SpaceBetweenControlsXXXX, cbox_NewLineNum(utLine).Location.Y)
		' The list offers every line of this heat except the row's own, so the selection handler
		' never sees a move onto the same line; with 5 lines and row 3 the items are 1, 2, 4, 5.
		cbox_NewLineNum(utLine).Text = ""
		cbox_NewLineNum(utLine).Items.Clear()
		For loopt = 1 To ChOss.NumLines(utSession, utHeat)
			If loopt <> utLine Then cbox_NewLineNum(utLine).Items.Add(loopt)
		Next
		cbox_NewLineNum(utLine).MaxDropDownItems = ChOss.NumLines(utSession, utHeat)

		' Armed only after the combo is cleared and filled, so any SelectedIndexChanged raised by
		' those steps returns at once; the selection handler disarms it again on entry.
		ComboBoxExecute = True

		' Focusing a control can scroll the panel, so the saved offset is applied after focusing.
		pnl_TPIName(utLine).Focus()
		AutoScrollPosition = New Point(0, Math.Abs(VScrollPos))

		' In automatic test mode the combo's position and size are written as one line of fixed
		' 5-character columns: X, Y, width, height. Each value is padded with spaces and cut to
		' five characters, e.g. X 312 and Y 87 start the line as "312  87   ". X and Y sum the
		' form, heat panel, row panel and combo offsets, with 22 added to Y.
		If tpAutoTest Then
			Dim CompZeroX As Integer = 22
			Dim l_XX As Integer = Me.Location.X + pnl_Heat.Location.X
			Dim l_YY As Integer = Me.Location.Y + CompZeroX + pnl_Heat.Location.Y
			Dim OutputLines(0) As String
			Dim fileName As String
			OutputLines(0) = CStr(l_XX + pnl_TPIName(utLine).Location.X + cbox_NewLineNum(utLine).Location.X) & "     "
			OutputLines(0) = Strings.Left(OutputLines(0), 5) & CStr(l_YY + pnl_TPIName(utLine).Location.Y + cbox_NewLineNum(utLine).Location.Y) & "     "
			OutputLines(0) = Strings.Left(OutputLines(0), 10) & CStr(cbox_NewLineNum(utLine).Width) & "     "
			OutputLines(0) = Strings.Left(OutputLines(0), 15) & CStr(cbox_NewLineNum(utLine).Height)
			fileName = "D:\AutoTestTemp\AutoHotKeyInput2.txt"
			' File.WriteAllLines replaces any existing file and throws if the folder does not
			' exist.
			File.WriteAllLines(fileName, OutputLines)
		End If

		' Focus ends on the combo so a line number can be picked or typed straight away.
		cbox_NewLineNum(utLine).Focus()

	End Sub

	''' <summary>
	''' Leaves move mode without changing data; it also runs through PerformClick when the points
	''' question is cancelled. Disarming ComboBoxExecute first makes any SelectedIndexChanged raised
	''' during the rebuild return at once. The row is found from the button's session.heat.line
	''' Name, and the offset saved when the move started is restored after focusing.
	''' </summary>
	Private Sub Handler_btn_CancelMoveTPItoLine_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs)
		Dim SenderName As String = CType(Sender, Button).Name
		Dim SubStr As String() = SenderName.Split(".")
		Dim utSession As Integer
		Dim utHeat As Integer
		Dim utLine As Integer

		utSession = CInt(SubStr(0))
		utHeat = CInt(SubStr(1))
		utLine = CInt(SubStr(2))

		ComboBoxExecute = False
		ReDisplayHeatPanel(utSession, utHeat)
		pnl_TPIName(utLine).Focus()
		AutoScrollPosition = New Point(0, Math.Abs(VScrollPos))
	End Sub

	''' <summary>
	''' Second step of a move: places the chosen line's data at the picked line number, shifts the
	''' lines between by one place, and writes all lines back to ChOss. Every field of every line is
	''' copied into 1-based temporary arrays, races by lines for RRE and RRS; the moving row is
	''' lifted out, the range between old and new position slides toward the gap, and the lifted row
	''' is dropped at the target. For a first double final, session utSession + 1 of the same heat
	''' is moved alongside; for EF sessions the TBeF values move too. Draw always moves; point
	''' fields move only when hasPoints ends up True.
	''' </summary>
	Private Sub Handler_cbox_NewLineNum_SelectedIndexChanged(ByVal Sender As System.Object, ByVal e As System.EventArgs)
		Dim SenderName As String
		Dim SubStr As String()
		Dim utSession As Integer
		Dim utHeat As Integer
		Dim utLine As Integer
		Dim hasPoints As Boolean
		Dim newLineNum As Integer
		Dim ttLine As Integer
		Dim loopR As Integer
		Dim loopt As Integer
		Dim Draw As String, TPIName As String
		Dim RoundRobinEvent() As String
		Dim RoundRobinScore() As String
		Dim NextRoundRobinEvent() As String
		Dim NextRoundRobinScore() As String
		Dim PP As String
		Dim Total As String
		Dim CF As String
		Dim GT As String
		Dim Pos As String
		Dim NextPP As String
		Dim NextTotal As String
		Dim NextCF As String
		Dim NextGT As String
		Dim NextPos As String
		Dim TBeFPos As String
		Dim TBeFGroup As String
		Dim tmpDraw As String()
		Dim tmpRoundRobinEvent(,) As String
		Dim tmpRoundRobinScore(,) As String
		Dim tmpPP As String()
		Dim tmpTotal As String()
		Dim tmpCF As String()
		Dim tmpGT As String()
		Dim tmpPos As String()
		Dim tmpTBeFPos As String()
		Dim tmpTBeFGroup As String()

		Dim NextDrawX As String()
		Dim NextRoundRobinEventX(,) As String
		Dim NextRoundRobinScoreX(,) As String
		Dim NextPPX() As String
		Dim NextTotalX() As String
		Dim NextCFX() As String
		Dim NextGTX() As String
		Dim NextPosX() As String

		' Makes the handler act once per armed move: it returns unless the move button armed it,
		' and disarming at once keeps the rebuilds and PerformClick below from re-entering.
		If ComboBoxExecute = False Then Exit Sub

		ComboBoxExecute = False

		SenderName = CType(Sender, ComboBox).Name
		SubStr = SenderName.Split(".")
		utSession = CInt(SubStr(0))
		utHeat = CInt(SubStr(1))
		utLine = CInt(SubStr(2))

		ttLine = utHeat
		newLineNum = 0

		Draw = Nothing
		TPIName = Nothing

		ReDim RoundRobinEvent(ChOss.NumRaces(utSession, utHeat))
		ReDim RoundRobinScore(ChOss.NumRaces(utSession, utHeat))
		PP = Nothing
		NextPP = Nothing
		Total = Nothing
		NextTotal = Nothing
		CF = Nothing
		NextCF = Nothing
		GT = Nothing
		NextGT = Nothing
		Pos = Nothing
		NextPos = Nothing

		TBeFPos = Nothing
		TBeFGroup = Nothing

		hasPoints = True

		If Comp.isFirstDblFinal(utSession) Then
			ReDim NextRoundRobinEvent(ChOss.NumRaces(utSession + 1, utHeat))
			ReDim NextRoundRobinScore(ChOss.NumRaces(utSession + 1, utHeat))
		End If

		' The heat counts as having points when any RRE value of any race and line parses above
		' zero; the inner Exit For leaves only the line loop, so the outer check stops the race
		' loop as well.
		Dim tmpHasPoints As Boolean
		tmpHasPoints = False
		' Starts False, so when no points are found only the Draw column is moved.
		hasPoints = False
		For loopt = 1 To ChOss.NumRaces(utSession, utHeat)
			For loopr = 1 To ChOss.NumLines(utSession, utHeat)
				If GPC_StrToDbl(ChOss.RRE(utSession, utHeat, loopt, loopr)) > 0 Then
					tmpHasPoints = True
					Exit For
				End If
			Next
			If tmpHasPoints = True Then Exit For
		Next

		If tmpHasPoints Then
			ReDim MsgLine(7)
			MsgLine(0) = "This Heat has Points"
			MsgLine(1) = "This final has already received points" & ControlChars.CrLf & ControlChars.CrLf
			MsgLine(2) = "Do you also want to move the points?" & ControlChars.CrLf & ControlChars.CrLf
			MsgLine(3) = "It is most common to move the points along with the " & ButtonWord & _
			 " that you intend to move. However, in some rare cases the points may already have been written correctly and you " & _
			 "only want to move the " & ButtonWord & " name in the Score Sheet." & ControlChars.CrLf & ControlChars.CrLf
			MsgLine(4) = "After the move all points in this final must be verified and manually corrected if neccessary." & _
			  ControlChars.CrLf & ControlChars.CrLf
			MsgLine(5) = "Press the Yes button to move the " & ButtonWord & " and it's points." & ControlChars.CrLf & ControlChars.CrLf
			MsgLine(6) = "Press the No button to only move the " & ButtonWord & " and leave the points as they are." & ControlChars.CrLf & ControlChars.CrLf
			MsgLine(7) = "Press the Cancel button to abort the action."

			Me.UserResponce = MessageBox.Show(MsgLine(1) & MsgLine(2) & MsgLine(3) & MsgLine(4) & MsgLine(5) & _
			  MsgLine(6) & MsgLine(7), MsgLine(0), MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, _
			  MessageBoxDefaultButton.Button1)

			' Yes moves the points with the row, No leaves every point field on its line, and
			' Cancel or closing the box runs the cancel button's handler, which rebuilds the
			' panel, then stops.
			If Me.UserResponce = Windows.Forms.DialogResult.Yes Then
				hasPoints = True
			ElseIf Me.UserResponce = Windows.Forms.DialogResult.No Then
				hasPoints = False
			Else
				btn_CancelMoveTPItoLine(utLine).PerformClick()
				Exit Sub
			End If
		End If

		TPIName = lbl_TPIName(utLine).Text
		' newLineNum stays 0 if the text is not a whole number; here it only feeds the message,
		' and it is parsed again with CInt before any data changes.
		Integer.TryParse(cbox_NewLineNum(utLine).Text, newLineNum)

		' Same opt-out as the rename: once spDisSaveMsg2 is set the confirmation is skipped and
		' Yes assumed. The three message variants differ only in the flags passed to HeatDesc, the
		' final passing False as the third flag.
		If spDisSaveMsg2 = False Then
			ReDim MsgLine(4)
			MsgLine(0) = "Confirmation - Move a " & ButtonWord & " to another Line"
			If Comp.isSession(utSession) Then
				MsgLine(1) = "You have chosen to move the " & ButtonWord & " named '" & TPIName & "' to another Line." & _
				  ControlChars.CrLf & ControlChars.CrLf
				MsgLine(2) = "The new line will be line # " & CStr(newLineNum) & "." & ControlChars.CrLf & ControlChars.CrLf
				MsgLine(3) = "This move will only be done for " & Comp.HeatDesc(utSession, utHeat, ChOss.NumHeats(utSession), _
				  True, True, True, True) & "." & ControlChars.CrLf & ControlChars.CrLf
			ElseIf Comp.isSemiFinal(utSession) Then
				MsgLine(1) = "You have chosen to move the " & ButtonWord & " named '" & TPIName & "' to another Line." & _
				  ControlChars.CrLf & ControlChars.CrLf
				MsgLine(2) = "The new line will be line # " & CStr(newLineNum) & "." & ControlChars.CrLf & ControlChars.CrLf
				MsgLine(3) = "This move will only be done for " & Comp.HeatDesc(utSession, utHeat, ChOss.NumHeats(utSession), _
				  True, True, True, True) & "." & ControlChars.CrLf & ControlChars.CrLf
			ElseIf Comp.isFinal(utSession) Then
				MsgLine(1) = "You have chosen to move the " & ButtonWord & " named '" & TPIName & "' to another Line." & _
				  ControlChars.CrLf & ControlChars.CrLf
				MsgLine(2) = "The new line will be line # " & CStr(newLineNum) & "." & ControlChars.CrLf & ControlChars.CrLf
				MsgLine(3) = "This move will only be done for " & Comp.HeatDesc(utSession, utHeat, ChOss.NumHeats(utSession), _
				  True, True, False, True) & "." & ControlChars.CrLf & ControlChars.CrLf
			Else
				MsgBox("Internal Error: Invalid output from WhatSessionIsIt")
			End If

			tmpDisFutureSaveMsgs(0) = False
			Dim aa2 As New frm_ChOssConf2(MsgLine, tmpDisFutureSaveMsgs)
			UserResponce = aa2.ShowDialog()
			aa2.Dispose()

			If tmpDisFutureSaveMsgs(0) = True Then spDisSaveMsg2 = True
		Else
			UserResponce = Windows.Forms.DialogResult.Yes
		End If

		' Anything but Yes skips the data change and only rebuilds the panel, which leaves move
		' mode.
		If UserResponce = Windows.Forms.DialogResult.Yes Then
			ReDim tmpDraw(ChOss.NumLines(utSession, utHeat))
			ReDim tmpRoundRobinEvent(ChOss.NumRaces(utSession, utHeat), ChOss.NumLines(utSession, utHeat))
			ReDim tmpRoundRobinScore(ChOss.NumRaces(utSession, utHeat), ChOss.NumLines(utSession, utHeat))
			ReDim tmpPP(ChOss.NumLines(utSession, utHeat))
			ReDim tmpTotal(ChOss.NumLines(utSession, utHeat))
			ReDim tmpCF(ChOss.NumLines(utSession, utHeat))
			ReDim tmpGT(ChOss.NumLines(utSession, utHeat))
			ReDim tmpPos(ChOss.NumLines(utSession, utHeat))
			ReDim tmpTBeFPos(ChOss.NumLines(utSession, utHeat))
			ReDim tmpTBeFGroup(ChOss.NumLines(utSession, utHeat))

			' The next session's arrays are sized every time but filled and used only for a first
			' double final.
			ReDim NextDrawX(ChOss.NumLines(utSession + 1, utHeat))
			ReDim NextRoundRobinEventX(ChOss.NumRaces(utSession + 1, utHeat), ChOss.NumLines(utSession + 1, utHeat))
			ReDim NextRoundRobinScoreX(ChOss.NumRaces(utSession + 1, utHeat), ChOss.NumLines(utSession + 1, utHeat))
			ReDim NextPPX(ChOss.NumLines(utSession + 1, utHeat))
			ReDim NextTotalX(ChOss.NumLines(utSession + 1, utHeat))
			ReDim NextCFX(ChOss.NumLines(utSession + 1, utHeat))
			ReDim NextGTX(ChOss.NumLines(utSession + 1, utHeat))
			ReDim NextPosX(ChOss.NumLines(utSession + 1, utHeat))

			For loopr = 1 To ChOss.NumLines(utSession, utHeat)
				tmpDraw(loopr) = ChOss.Draw(utSession, utHeat, loopr)
				For loopt = 1 To ChOss.NumRaces(utSession, utHeat)
					tmpRoundRobinEvent(loopt, loopr) = ChOss.RRE(utSession, utHeat, loopt, loopr)
					tmpRoundRobinScore(loopt, loopr) = ChOss.RRS(utSession, utHeat, loopt, loopr)
				Next
				tmpPP(loopr) = ChOss.PP(utSession, utHeat, loopr)
				tmpTotal(loopr) = ChOss.Total(utSession, utHeat, loopr)
				tmpCF(loopr) = ChOss.CF(utSession, utHeat, loopr)
				tmpGT(loopr) = ChOss.GT(utSession, utHeat, loopr)
				tmpPos(loopr) = ChOss.Pos(utSession, utHeat, loopr)

				If Comp.isEF(utSession) Then
					tmpTBeFPos(loopr) = ChOss.TBeFPos(utHeat, loopr)
					tmpTBeFGroup(loopr) = ChOss.TBeFGroup(utHeat, loopr)
				End If
			Next

			If Comp.isFirstDblFinal(utSession) Then
				For loopr = 1 To ChOss.NumLines(utSession + 1, utHeat)
					NextDrawX(loopr) = ChOss.Draw(utSession + 1, utHeat, loopr)
					For loopt = 1 To ChOss.NumRaces(utSession + 1, utHeat)
						NextRoundRobinEventX(loopt, loopr) = ChOss.RRE(utSession + 1, utHeat, loopt, loopr)
						NextRoundRobinScoreX(loopt, loopr) = ChOss.RRS(utSession + 1, utHeat, loopt, loopr)
					Next
					NextPPX(loopr) = ChOss.PP(utSession + 1, utHeat, loopr)
					NextTotalX(loopr) = ChOss.Total(utSession + 1, utHeat, loopr)
					NextCFX(loopr) = ChOss.CF(utSession + 1, utHeat, loopr)
					NextGTX(loopr) = ChOss.GT(utSession + 1, utHeat, loopr)
					NextPosX(loopr) = ChOss.Pos(utSession + 1, utHeat, loopr)

					' TBeF values are indexed by heat and line with no session, so this path reads
					' them over the next session's line count.
					tmpTBeFPos(loopr) = ChOss.TBeFPos(utHeat, loopr)
					tmpTBeFGroup(loopr) = ChOss.TBeFGroup(utHeat, loopr)

				Next
			End If

			' From here the move is a remove-then-insert on the temporary arrays.
			newLineNum = CInt(cbox_NewLineNum(utLine).Text)

			' The moving row is lifted into the scalar variables before any shifting overwrites
			' its slot.
			Draw = tmpDraw(utLine)
			For loopt = 1 To ChOss.NumRaces(utSession, utHeat)
				RoundRobinEvent(loopt) = tmpRoundRobinEvent(loopt, utLine)
				RoundRobinScore(loopt) = tmpRoundRobinScore(loopt, utLine)
			Next
			PP = tmpPP(utLine)
			Total = tmpTotal(utLine)
			CF = tmpCF(utLine)
			GT = tmpGT(utLine)
			Pos = tmpPos(utLine)

			If Comp.isEF(utSession) Then
				TBeFPos = tmpTBeFPos(utLine)
				TBeFGroup = tmpTBeFGroup(utLine)
			End If

			If Comp.isFirstDblFinal(utSession) Then
				For loopt = 1 To ChOss.NumRaces(utSession + 1, utHeat)
					NextRoundRobinEvent(loopt) = NextRoundRobinEventX(loopt, utLine)
					NextRoundRobinScore(loopt) = NextRoundRobinScoreX(loopt, utLine)
				Next
				NextPP = NextPPX(utLine)
				NextTotal = NextTotalX(utLine)
				NextCF = NextCFX(utLine)
				NextGT = NextGTX(utLine)
				NextPos = NextPosX(utLine)

				TBeFPos = tmpTBeFPos(utLine)
				TBeFGroup = tmpTBeFGroup(utLine)
			End If

			' The vacated slot is blanked; with hasPoints False only Draw is blanked, so the point
			' fields stay with the line number rather than following the unit.
			tmpDraw(utLine) = ""

			If hasPoints = True Then
				For loopt = 1 To ChOss.NumRaces(utSession, utHeat)
					tmpRoundRobinEvent(loopt, utLine) = ""
					tmpRoundRobinScore(loopt, utLine) = ""
				Next
				tmpPP(utLine) = ""
				tmpTotal(utLine) = ""
				tmpCF(utLine) = ""
				tmpGT(utLine) = ""
				tmpPos(utLine) = ""

				If Comp.isEF(utSession) Then
					tmpTBeFPos(utLine) = ""
					tmpTBeFGroup(utLine) = ""
				End If
			End If

			If Comp.isFirstDblFinal(utSession) Then
				NextDrawX(utLine) = ""

				If hasPoints = True Then
					For loopt = 1 To ChOss.NumRaces(utSession + 1, utHeat)
						NextRoundRobinEventX(loopt, utLine) = ""
						NextRoundRobinScoreX(loopt, utLine) = ""
					Next
					NextPPX(utLine) = ""
					NextTotalX(utLine) = ""
					NextCFX(utLine) = ""
					NextGTX(utLine) = ""
					NextPosX(utLine) = ""
					tmpTBeFPos(utLine) = ""
					tmpTBeFGroup(utLine) = ""
				End If
			End If

			If utLine < newLineNum Then
				For loopr = utLine To newLineNum - 1
					tmpDraw(loopr) = tmpDraw(loopr + 1)
					If hasPoints = True Then
						For loopt = 1 To ChOss.NumRaces(utSession, utHeat)
							tmpRoundRobinEvent(loopt, loopr) = tmpRoundRobinEvent(loopt, loopr + 1)
							tmpRoundRobinScore(loopt, loopr) = tmpRoundRobinScore(loopt, loopr + 1)
						Next
						tmpPP(loopr) = tmpPP(loopr + 1)
						tmpTotal(loopr) = tmpTotal(loopr + 1)
						tmpCF(loopr) = tmpCF(loopr + 1)
						tmpGT(loopr) = tmpGT(loopr + 1)
						tmpPos(loopr) = tmpPos(loopr + 1)

						If Comp.isEF(utSession) Then
							tmpTBeFPos(loopr) = tmpTBeFPos(loopr + 1)
							tmpTBeFGroup(loopr) = tmpTBeFGroup(loopr + 1)
						End If
					End If

					If Comp.isFirstDblFinal(utSession) Then
						NextDrawX(loopr) = NextDrawX(loopr + 1)
						If hasPoints = True Then
							For loopt = 1 To ChOss.NumRaces(utSession + 1, utHeat)
								NextRoundRobinEventX(loopt, loopr) = NextRoundRobinEventX(loopt, loopr + 1)
								NextRoundRobinScoreX(loopt, loopr) = NextRoundRobinScoreX(loopt, loopr + 1)
							Next
							NextPPX(loopr) = NextPPX(loopr + 1)
							NextTotalX(loopr) = NextTotalX(loopr + 1)
							NextCFX(loopr) = NextCFX(loopr + 1)
							NextGTX(loopr) = NextGTX(loopr + 1)
							NextPosX(loopr) = NextPosX(loopr + 1)

							tmpTBeFPos(loopr) = tmpTBeFPos(loopr + 1)
							tmpTBeFGroup(loopr) = tmpTBeFGroup(loopr + 1)
						End If
					End If
				Next
			End If

			If utLine > newLineNum Then
				For loopr = utLine To newLineNum + 1 Step -1
					tmpDraw(loopr) = tmpDraw(loopr - 1)
					If hasPoints = True Then
						For loopt = 1 To ChOss.NumRaces(utSession, utHeat)
							tmpRoundRobinEvent(loopt, loopr) = tmpRoundRobinEvent(loopt, loopr - 1)
							tmpRoundRobinScore(loopt, loopr) = tmpRoundRobinScore(loopt, loopr - 1)
						Next
						tmpPP(loopr) = tmpPP(loopr - 1)
						tmpTotal(loopr) = tmpTotal(loopr - 1)
						tmpCF(loopr) = tmpCF(loopr - 1)
						tmpGT(loopr) = tmpGT(loopr - 1)
						tmpPos(loopr) = tmpPos(loopr - 1)

						If Comp.isEF(utSession) Then
							tmpTBeFPos(loopr) = tmpTBeFPos(loopr - 1)
							tmpTBeFGroup(loopr) = tmpTBeFGroup(loopr - 1)
						End If
					End If

					If Comp.isFirstDblFinal(utSession) Then
						NextDrawX(loopr) = NextDrawX(loopr - 1)
						If hasPoints = True Then
							For loopt = 1 To ChOss.NumRaces(utSession + 1, utHeat)
								NextRoundRobinEventX(loopt, loopr) = NextRoundRobinEventX(loopt, loopr - 1)
								NextRoundRobinScoreX(loopt, loopr) = NextRoundRobinScoreX(loopt, loopr - 1)
							Next
							NextPPX(loopr) = NextPPX(loopr - 1)
							NextTotalX(loopr) = NextTotalX(loopr - 1)
							NextCFX(loopr) = NextCFX(loopr - 1)
							NextGTX(loopr) = NextGTX(loopr - 1)
							NextPosX(loopr) = NextPosX(loopr - 1)

							tmpTBeFPos(loopr) = tmpTBeFPos(loopr - 1)
							tmpTBeFGroup(loopr) = tmpTBeFGroup(loopr - 1)
						End If
					End If
				Next
			End If

			' The lifted row lands at the target; its point fields are placed only when the others
			' were shifted too, otherwise the target keeps its own.
			tmpDraw(newLineNum) = Draw
			If hasPoints = True Then
				For loopt = 1 To ChOss.NumRaces(utSession, utHeat)
					tmpRoundRobinEvent(loopt, newLineNum) = RoundRobinEvent(loopt)
					tmpRoundRobinScore(loopt, newLineNum) = RoundRobinScore(loopt)
				Next
				tmpPP(newLineNum) = PP
				tmpTotal(newLineNum) = Total
				tmpCF(newLineNum) = CF
				tmpGT(newLineNum) = GT
				tmpPos(newLineNum) = Pos
				If Comp.isEF(utSession) Then
					tmpTBeFPos(newLineNum) = TBeFPos
					tmpTBeFGroup(newLineNum) = TBeFGroup
				End If
			End If

			If Comp.isFirstDblFinal(utSession) Then
				' The next session's target row gets this session's Draw, so both sessions show
				' the same entry at the target line.
				NextDrawX(newLineNum) = Draw
				If hasPoints = True Then
					For loopt = 1 To ChOss.NumRaces(utSession + 1, utHeat)
						NextRoundRobinEventX(loopt, newLineNum) = NextRoundRobinEvent(loopt)
						NextRoundRobinScoreX(loopt, newLineNum) = NextRoundRobinScore(loopt)
					Next
					NextPPX(newLineNum) = NextPP
					NextTotalX(newLineNum) = NextTotal
					NextCFX(newLineNum) = NextCF
					NextGTX(newLineNum) = NextGT
					NextPosX(newLineNum) = NextPos
					tmpTBeFPos(newLineNum) = TBeFPos
					tmpTBeFGroup(newLineNum) = TBeFGroup
				End If
			End If

			' Every line of the heat is written back, not only the touched range; lines outside
			' the range get their own values back unchanged.
			For loopr = 1 To ChOss.NumLines(utSession, utHeat)
				ChOss.Draw(utSession, utHeat, loopr) = tmpDraw(loopr)
				For loopt = 1 To ChOss.NumRaces(utSession, utHeat)
					ChOss.RRE(utSession, utHeat, loopt, loopr) = tmpRoundRobinEvent(loopt, loopr)
					ChOss.RRS(utSession, utHeat, loopt, loopr) = tmpRoundRobinScore(loopt, loopr)
				Next
				ChOss.PP(utSession, utHeat, loopr) = tmpPP(loopr)
				ChOss.Total(utSession, utHeat, loopr) = tmpTotal(loopr)
				ChOss.CF(utSession, utHeat, loopr) = tmpCF(loopr)
				ChOss.GT(utSession, utHeat, loopr) = tmpGT(loopr)
				ChOss.Pos(utSession, utHeat, loopr) = tmpPos(loopr)

				If Comp.isEF(utSession) Then
					ChOss.TBeFPos(utHeat, loopr) = tmpTBeFPos(loopr)
					ChOss.TBeFGroup(utHeat, loopr) = tmpTBeFGroup(loopr)
				End If
			Next

			' The next session is written back the same way, and TBeF is written again from the
			' same arrays over the next session's line count.
			If Comp.isFirstDblFinal(utSession) Then
				For loopr = 1 To ChOss.NumLines(utSession + 1, utHeat)
					ChOss.Draw(utSession + 1, utHeat, loopr) = NextDrawX(loopr)
					For loopt = 1 To ChOss.NumRaces(utSession + 1, utHeat)
						ChOss.RRE(utSession + 1, utHeat, loopt, loopr) = NextRoundRobinEventX(loopt, loopr)
						ChOss.RRS(utSession + 1, utHeat, loopt, loopr) = NextRoundRobinScoreX(loopt, loopr)
					Next
					ChOss.PP(utSession + 1, utHeat, loopr) = NextPPX(loopr)
					ChOss.Total(utSession + 1, utHeat, loopr) = NextTotalX(loopr)
					ChOss.CF(utSession + 1, utHeat, loopr) = NextCFX(loopr)
					ChOss.GT(utSession + 1, utHeat, loopr) = NextGTX(loopr)
					ChOss.Pos(utSession + 1, utHeat, loopr) = NextPosX(loopr)

					ChOss.TBeFPos(utHeat, loopr) = tmpTBeFPos(loopr)
					ChOss.TBeFGroup(utHeat, loopr) = tmpTBeFGroup(loopr)

				Next
			End If

			' The rebuild shows the new order; RegisterUserInput is called for ActiveHeat, not the
			' parsed heat.
			ReDisplayHeatPanel(utSession, utHeat)
			pnl_TPIName(utLine).Focus()
			RegisterUserInput(ActiveHeat, False)
		Else
			ReDisplayHeatPanel(utSession, utHeat)
		End If

		' Runs for both outcomes: focus goes to the row panel first, then the offset saved when
		' the move began is restored.
		pnl_TPIName(utLine).Focus()
		AutoScrollPosition = New Point(0, Math.Abs(VScrollPos))

	End Sub

End Class
