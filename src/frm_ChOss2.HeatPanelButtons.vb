' Refreshes the heat view of the form by showing, hiding, enabling and renaming per-race control
' rows that already exist, rather than rebuilding them. Layout rests on widths measured once by
' creating auto-sized probe controls, which set the x offset of each race name label. The per-row
' control arrays are grown to MaxUsedControlRows before rows are used. DisableAllControls greys
' out navigation and the current view's rows during an edit, and ReDisplayHeatPanel turns them
' back on and then applies GreyOutControls. In automatic test mode it also writes on-screen button
' rectangles to a text file.
Imports System.Math
Imports BralaRa.M1
Imports BralaRa.M3b
Imports BralaRa.M3b.ChOss
Imports BralaRa.M9
Imports BralaRa.M12
Imports System.IO
Partial Public Class frm_ChOss2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' cS and cH are the session and heat indexes; every control array indexed by race must hold at
    ''' least MaxUsedControlRows elements, because rows past the race count are hidden rather than
    ''' removed.
    ''' </summary>
    Private Sub ReDisplayHeatPanel(ByVal cS As Integer, ByVal cH As Integer)
        '----------------------------------------------------------------------------------------------
        'NOTE:  Subsequent operations simply 'make visible' or 'grey out' existing controls.
        '       This is much faster than first deleting (lost) and then regenerating (new) controls.
        '----------------------------------------------------------------------------------------------
        InitDisabledFunctionsGroups()

        lbl_Session.Text = Comp.SessionDesc(cS, False, False)
        lbl_Heat.Text = Comp.HeatDesc(cS, cH, NumHeats(cS), True, False, False, False)

        ' Special option for automatic testing
        If tpAutoTest Then
            ' The "x" prefix marks both captions while automatic testing is on; it is added after
            ' the descriptions are built, so it is not part of them.
            lbl_Session.Text = "x" & lbl_Session.Text
        End If

        If tpAutoTest Then
            lbl_Heat.Text = "x" & lbl_Heat.Text
        End If

        pnl_Heat.Visible = True
        pnl_Session.Visible = False
        btn_Save.Enabled = True
        btn_Close.Enabled = True

        ' Sessions and semi-finals show the session-level add button, and finals show the
        ' heat-level one; for any other session type neither button's visibility is changed, so it
        ' keeps its previous state.
        If Comp.isSession(cS) Or Comp.isSemiFinal(cS) Then
            btn_AddRaceH.Visible = False
            btn_AddRaceS.Visible = True
            btn_AddRaceS.Enabled = True

        ElseIf Comp.isFinal(cS) Then
            btn_AddRaceS.Visible = False
            btn_AddRaceH.Visible = True
            btn_AddRaceH.Enabled = True
        End If

        btn_SwapFirstLastRacesH.Enabled = True
        btn_ReverseAllRacesH.Enabled = True

        ' This undoes the navigation disabling done by DisableAllControls, re-enabling every
        ' session button and every heat button of every session.
        For k As Integer = 1 To Comp.TotNumSessions()
            btn_Session(k).Enabled = True
            For kk As Integer = 1 To NumHeats(k)
                btn_Heat(k, kk).Enabled = True
            Next   ' kk = 1 To NumHeats(k)
        Next      ' k = 1 To TotNumSessions()

        For k As Integer = 1 To NumRaces(cS, cH)   ' k = race
            pnl_RaceH(k).Visible = True

            btn_ChangeRaceH(k).Visible = True
            btn_ChangeRaceH(k).Enabled = True
            ' Each row control's Name encodes session, heat and race as "cS.cH.k"; for session 2,
            ' heat 1, race 3 the name is "2.1.3".
            btn_ChangeRaceH(k).Name = cS & "." & cH & "." & k

            btn_MoveRaceToPosH(k).Visible = True
            btn_MoveRaceToPosH(k).Enabled = True
            btn_MoveRaceToPosH(k).Name = cS & "." & cH & "." & k

            btn_CancelChangeH(k).Name = cS & "." & cH & "." & k
            btn_CancelChangeH(k).Visible = False

            btn_CancelMoveRaceToPosH(k).Name = cS & "." & cH & "." & k
            btn_CancelMoveRaceToPosH(k).Visible = False

            cbox_NewRaceNameH(k).Name = cS & "." & cH & "." & k
            ' Clearing the combo text stops a value typed in an earlier edit from showing when the
            ' row is opened again.
            cbox_NewRaceNameH(k).Text = ""
            cbox_NewRaceNameH(k).Visible = False

            cbox_NewPosNumH(k).Name = cS & "." & cH & "." & k
            cbox_NewPosNumH(k).Visible = False

            lbl_MoveRaceToPosLeadTextH(k).Visible = False

            lbl_RaceNameH(k).Visible = True
            lbl_RaceNameH(k).Enabled = True
            lbl_RaceNameH(k).Text = Races(cS, cH, k)

            ' The race name label sits to the right of the visible buttons. With MarginXXX 5,
            ' label width 50, spacing 4, change button 60 and move button 70, the x offset is
            ' 5+50+4+60+4+70+4 = 197. Finals also show the delete button, so a width of 40 moves
            ' the label to 241.
            If Comp.isSession(cS) Or Comp.isSemiFinal(cS) Then
                btn_DelRaceH(k).Visible = False
                btn_DelRaceH(k).Enabled = False
                lbl_RaceNameH(k).Location = New Point(
                    (MarginXXX + LengthLabelRaceNum + SpaceBetweenControlsXXX _
                    + LengthButton2 + SpaceBetweenControlsXXX + LengthButton3 +
                    SpaceBetweenControlsXXX), lbl_RaceNameH(k).Location.Y)

            ElseIf Comp.isFinal(cS) Then
                btn_DelRaceH(k).Visible = True
                btn_DelRaceH(k).Enabled = True
                btn_DelRaceH(k).Name = cS & "." & cH & "." & k
                lbl_RaceNameH(k).Location = New Point(
                MarginXXX + LengthLabelRaceNum + SpaceBetweenControlsXXX _
                + LengthButton1 + SpaceBetweenControlsXXX + LengthButton2 +
                SpaceBetweenControlsXXX + LengthButton3 + SpaceBetweenControlsXXX,
                lbl_RaceNameH(k).Location.Y)

            Else
                MsgBox("Internal ERROR in ReDisplayHeatPanel")
            End If   ' isSession(cS) or isSemiFinal(cS)

        Next  ' 'RACES

        ' Rows from NumRaces+1 up to MaxUsedControlRows are hidden, so a heat with fewer races
        ' than the previous one shows no leftover rows.
        For k As Integer = NumRaces(cS, cH) + 1 To MaxUsedControlRows
            pnl_RaceH(k).Visible = False

        Next  ' 'RACES

        ' The panel height ends at the bottom of the last visible race row plus MarginYY.
        pnl_Heat.Height = pnl_RaceH(NumRaces(cS, cH)).Location.Y + pnl_RaceH(NumRaces(cS, cH)).Height + MarginYY
        For k As Integer = 1 To NumRaces(cS, cH)
            ' Each row's width is the panel's client width minus MarginYY on both sides.
            pnl_RaceH(k).Width = pnl_Heat.ClientRectangle.Width - MarginYY - MarginYY
        Next

        ' GreyOutControls runs after all the enabling above, so whatever it disables stays
        ' disabled.
        GreyOutControls(cS, cH)

        ' Reading AutoScrollPosition gives negative values but setting it needs positive ones, so
        ' Abs turns the stored VScrollPos back into a settable offset.
        Me.AutoScrollPosition = New System.Drawing.Point(0, Abs(VScrollPos))

        '' WRITE AutoHotKey TEST FILE ''
        If tpAutoTest Then
            ' The screen position of each button is built from the form location, a fixed 22-pixel
            ' menu height, the panel location, the row location and the button location.
            Dim MenuHeight As Integer = 22
            Dim RowLocX As Integer = Me.Location.X + pnl_Heat.Location.X
            Dim RowLocY As Integer = Me.Location.Y + MenuHeight + pnl_Heat.Location.Y
            Dim JC As Integer
            Dim AutoFilePath As String
            Dim LineX(MaxUsedControlRows - 1) As String
            ' Each line holds twelve 5-character columns: x, y, width and height of the delete,
            ' change and move buttons. Strings.Left cuts the line to the start of the next column
            ' before the value and its space padding are appended. Hidden rows are written too, so
            ' the file always has MaxUsedControlRows lines.
            For JC = 1 To MaxUsedControlRows
                LineX(JC - 1) = Strings.Left(LineX(JC - 1), 0) & CStr(RowLocX + pnl_RaceH(JC).Location.X + btn_DelRaceH(JC).Location.X) & "     "
                LineX(JC - 1) = Strings.Left(LineX(JC - 1), 5) & CStr(RowLocY + pnl_RaceH(JC).Location.Y + btn_DelRaceH(JC).Location.Y) & "     "
                LineX(JC - 1) = Strings.Left(LineX(JC - 1), 10) & CStr(btn_DelRaceH(JC).Width) & "     "
                LineX(JC - 1) = Strings.Left(LineX(JC - 1), 15) & CStr(btn_DelRaceH(JC).Height) & "     "
                LineX(JC - 1) = Strings.Left(LineX(JC - 1), 20) & CStr(RowLocX + pnl_RaceH(JC).Location.X + btn_ChangeRaceH(JC).Location.X) & "     "
                LineX(JC - 1) = Strings.Left(LineX(JC - 1), 25) & CStr(RowLocY + pnl_RaceH(JC).Location.Y + btn_ChangeRaceH(JC).Location.Y) & "     "
                LineX(JC - 1) = Strings.Left(LineX(JC - 1), 30) & CStr(btn_ChangeRaceH(JC).Width) & "     "
                LineX(JC - 1) = Strings.Left(LineX(JC - 1), 35) & CStr(btn_ChangeRaceH(JC).Height) & "     "
                LineX(JC - 1) = Strings.Left(LineX(JC - 1), 40) & CStr(RowLocX + pnl_RaceH(JC).Location.X + btn_MoveRaceToPosH(JC).Location.X) & "     "
                LineX(JC - 1) = Strings.Left(LineX(JC - 1), 45) & CStr(RowLocY + pnl_RaceH(JC).Location.Y + btn_MoveRaceToPosH(JC).Location.Y) & "     "
                LineX(JC - 1) = Strings.Left(LineX(JC - 1), 50) & CStr(btn_MoveRaceToPosH(JC).Width) & "     "
                LineX(JC - 1) = Strings.Left(LineX(JC - 1), 55) & CStr(btn_MoveRaceToPosH(JC).Height) & "     "
            Next  ' JC  = 1 to MaxUsedControlRows
            AutoFilePath = "D:\AutoTestTemp\AutoHotKeyInput1.txt"
            ' WriteAllLines replaces the file on each redisplay, so it only reflects the latest
            ' layout.
            File.WriteAllLines(AutoFilePath, LineX)

        End If   ' tpAutoTest

        ' Focus moves to the heat panel once the layout is complete.
        pnl_Heat.Focus()

    End Sub  ' ReDisplayHeatPanel

    ''' <summary>
    ''' Greys out Save, Close, the add, swap and reverse buttons, every session and heat button, and
    ''' the first NumRaces(cS, cH) rows of the view named by DisplayView. ReDisplayHeatPanel
    ''' re-enables these same controls.
    ''' </summary>
    Private Sub DisableAllControls(ByVal cS As Integer, ByVal cH As Integer)
        btn_Save.Enabled = False
        btn_Close.Enabled = False
        btn_AddRaceS.Enabled = False
        btn_AddRaceH.Enabled = False
        btn_SwapFirstLastRacesH.Enabled = False
        btn_ReverseAllRacesH.Enabled = False

        For k As Integer = 1 To Comp.TotNumSessions()
            btn_Session(k).Enabled = False
            For kk As Integer = 1 To NumHeats(k)
                btn_Heat(k, kk).Enabled = False
            Next   ' kk = 1 To NumHeats(k)
        Next      ' k = 1 To TotNumSessions()

        ' The row count comes from NumRaces(cS, cH) in both views; any other DisplayView value
        ' only shows a message and leaves the rows enabled.
        Select Case DisplayView
            Case "SessionView"
                For k As Integer = 1 To NumRaces(cS, cH)
                    btn_DelRaceS(k).Enabled = False
                    btn_ChangeRaceS(k).Enabled = False
                    btn_MoveRaceToPosS(k).Enabled = False
                    lbl_RaceNameS(k).Enabled = False
                Next   ' K = 1 to Races

            Case "HeatView"
                For k As Integer = 1 To NumRaces(cS, cH)      ' k = race
                    btn_ChangeRaceH(k).Enabled = False
                    btn_MoveRaceToPosH(k).Enabled = False
                    lbl_RaceNameH(k).Enabled = False
                    btn_DelRaceH(k).Enabled = False
                    ' SendToBack lowers the disabled delete button in z-order beneath any
                    ' overlapping control in its row.
                    btn_DelRaceH(k).SendToBack()
                Next  ' 'RACES

            Case Else
                MsgBox("Internal Error")
        End Select
    End Sub  ' DisableAllControls

    ''' <summary>
    ''' Grows each one-dimensional Session View array to MaxUsedControlRows as its upper bound while
    ''' keeping existing controls; new slots are Nothing until controls are created for them.
    ''' </summary>
    Private Sub ReDimPreserveControlsS()
        ' Workaround for REDIM PRESERVE as it can't handle arrays with more than one dimension
        ReDim Preserve pnl_RaceS(MaxUsedControlRows)                      ' S: Session View
        ReDim Preserve lbl_RaceNumS(MaxUsedControlRows)
        ReDim Preserve btn_DelRaceS(MaxUsedControlRows)
        ReDim Preserve btn_ChangeRaceS(MaxUsedControlRows)
        ReDim Preserve btn_CancelChangeS(MaxUsedControlRows)
        ReDim Preserve cbox_NewRaceNameS(MaxUsedControlRows)
        ReDim Preserve btn_MoveRaceToPosS(MaxUsedControlRows)
        ReDim Preserve btn_CancelMoveRaceToPosS(MaxUsedControlRows)
        ReDim Preserve lbl_MoveRaceToPosLeadTextS(MaxUsedControlRows)
        ReDim Preserve cbox_NewPosNumS(MaxUsedControlRows)
        ReDim Preserve lbl_RaceNameS(MaxUsedControlRows)

    End Sub  ' ReDimPreserveControlsS( )

    ''' <summary>
    ''' Heat View counterpart of ReDimPreserveControlsS; it includes the delete button array, which
    ''' the Heat View also positions and renames.
    ''' </summary>
    Private Sub ReDimPreserveControlsH()
        ' Workaround for REDIM PRESERVE as it can't handle arrays with more than one dimension
        ReDim Preserve pnl_RaceH(MaxUsedControlRows)                      ' H: Heat View
        ReDim Preserve lbl_RaceNumH(MaxUsedControlRows)
        ReDim Preserve btn_ChangeRaceH(MaxUsedControlRows)
        ReDim Preserve btn_CancelChangeH(MaxUsedControlRows)
        ReDim Preserve cbox_NewRaceNameH(MaxUsedControlRows)
        ReDim Preserve btn_MoveRaceToPosH(MaxUsedControlRows)
        ReDim Preserve btn_CancelMoveRaceToPosH(MaxUsedControlRows)
        ReDim Preserve lbl_MoveRaceToPosLeadTextH(MaxUsedControlRows)
        ReDim Preserve cbox_NewPosNumH(MaxUsedControlRows)
        ReDim Preserve btn_DelRaceH(MaxUsedControlRows)
        ReDim Preserve lbl_RaceNameH(MaxUsedControlRows)

    End Sub  ' ReDimPreserveControlsH( )

    ''' <summary>
    ''' Measures text-dependent sizes by briefly adding each auto-sized probe control to the form,
    ''' reading its size, then removing and disposing it. The results feed the label offsets in
    ''' ReDisplayHeatPanel.
    ''' </summary>
    Private Sub DefineButtons()
        lbl_RaceNumS(0) = New Label
        lbl_RaceNumS(0).Location = New Point(1, 1)
        lbl_RaceNumS(0).Font = New Font("Arial", FontSizeRaceNum)
        lbl_RaceNumS(0).AutoSize = True
        lbl_RaceNumS(0).Text = "Race 88"
        Me.Controls.Add(lbl_RaceNumS(0))
        ' "Race 88" serves as a two-digit sample, and its width sets both the race number column
        ' and IndentAddRaceButton.
        LengthLabelRaceNum = lbl_RaceNumS(0).Width
        IndentAddRaceButton =
        MarginXXX + lbl_RaceNumS(0).Width + SpaceBetweenControlsXXX
        Me.Controls.Remove(lbl_RaceNumS(0))
        lbl_RaceNumS(0).Dispose()

        btn_Test = New Button
        btn_Test.Font = New Font("Arial", FontSizeButtonText)
        btn_Test.AutoSize = True
        btn_Test.Text = ButtonTextDeleteRace
        Me.Controls.Add(btn_Test)
        LengthButton1 = btn_Test.Width
        ' ButtonHeight is taken only from the delete-race probe, on the basis that every button
        ' uses the same font.
        ButtonHeight = btn_Test.Height
        Me.Controls.Remove(btn_Test)
        btn_Test.Dispose()

        btn_Test = New Button
        btn_Test.Font = New Font("Arial", FontSizeButtonText)
        btn_Test.AutoSize = True
        btn_Test.Text = ButtonTextChangeRace
        Me.Controls.Add(btn_Test)
        LengthButton2 = btn_Test.Width
        Me.Controls.Remove(btn_Test)
        btn_Test.Dispose()

        btn_Test = New Button
        btn_Test.Font = New Font("Arial", FontSizeButtonText)
        btn_Test.AutoSize = True
        btn_Test.Text = ButtonTextMoveRaceToPos
        Me.Controls.Add(btn_Test)
        LengthButton3 = btn_Test.Width
        Me.Controls.Remove(btn_Test)
        btn_Test.Dispose()

        btn_Test = New Button
        btn_Test.Font = New Font("Arial", FontSizeButtonText)
        btn_Test.AutoSize = True
        btn_Test.Text = ButtonTextCancelChangeRace
        Me.Controls.Add(btn_Test)
        LengthButton4 = btn_Test.Width
        Me.Controls.Remove(btn_Test)
        btn_Test.Dispose()

        btn_Test = New Button
        btn_Test.Font = New Font("Arial", FontSizeButtonText)
        btn_Test.AutoSize = True
        btn_Test.Text = ButtonTextCancelMoveRace
        Me.Controls.Add(btn_Test)
        LengthButton5 = btn_Test.Width
        Me.Controls.Remove(btn_Test)
        btn_Test.Dispose()

    End Sub  ' DefineButtons( )

End Class  ' frm_ChOss2
