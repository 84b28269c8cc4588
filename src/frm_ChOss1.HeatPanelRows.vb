' Builds and refreshes the per-line rows of the heat panel, and handles adding a new name to the
' competition. CCR creates one row: a panel holding its buttons, labels and combo boxes. It stacks
' each row below the last by advancing the shared YYY position. ReDisplayHeatPanel then shows,
' labels, tags and sizes the rows needed by one session and heat, and hides the rest.
' DisableAllControls switches off the same buttons and rows that ReDisplayHeatPanel switches back
' on. The add handler updates the M3b.ChOss data for heat 1 of every session, grows the row
' controls if needed, and redisplays session 1, heat 1.
Imports GemBox.Spreadsheet

Partial Public Class frm_ChOss1
    Inherits System.Windows.Forms.Form

    'To reserve places for seeded TPIs

    'Dynamically created and dimensioned controls

    'Variable to hold the message box responce
    'To pass text to the message form including an option for accepting not seeing again
    'To avoid tedious re-writing of the message

    Private Sub CCR(ByVal RowIndex As Integer)
        ' Each row panel starts at the left margin; YYY is not reset here, so the caller must set
        ' it before the first row and build rows in increasing RowIndex order.
        XXX = MarginXXX

        pnl_TPIName(RowIndex) = New System.Windows.Forms.Panel
        pnl_TPIName(RowIndex).Location = New System.Drawing.Point(XXX, YYY)
        pnl_TPIName(RowIndex).BackColor = PanelBackColor
        pnl_TPIName(RowIndex).BorderStyle = BorderStyle.Fixed3D
        pnl_Heat.Controls.Add(pnl_TPIName(RowIndex))

        ' Positions inside the row panel are relative to that panel, so XXXX and YYYY restart at
        ' the inner margins for every row.
        XXXX = MarginXXXX
        YYYY = MarginYYYY
        lbl_LineNum(RowIndex) = New System.Windows.Forms.Label
        lbl_LineNum(RowIndex).Location = New System.Drawing.Point(XXXX, YYYY)
        lbl_LineNum(RowIndex).Font = New System.Drawing.Font(spScreenFontName, FontSizeLineNum, FontStyle.Bold Or FontStyle.Italic)
        lbl_LineNum(RowIndex).AutoSize = True
        lbl_LineNum(RowIndex).Text = "Line " & RowIndex
        pnl_TPIName(RowIndex).Controls.Add(lbl_LineNum(RowIndex))

        ' Each control's X is the previous control's X plus that control's width plus a gap; for
        ' example, with MarginXXXX 5, LengthLabelLineNum 50 and a gap of 5, the delete button
        ' lands at 60.
        XXXX = XXXX + LengthLabelLineNum + SpaceBetweenControlsXXXX
        btn_DelTPI(RowIndex) = New System.Windows.Forms.Button
        btn_DelTPI(RowIndex).Location = New System.Drawing.Point(XXXX, YYYY)
        btn_DelTPI(RowIndex).Font = New System.Drawing.Font("Arial", FontSizeButtonText)
        btn_DelTPI(RowIndex).Width = DeleteButtonWidth
        btn_DelTPI(RowIndex).Text = ButtonTextDelete
        AddHandler btn_DelTPI(RowIndex).Click, AddressOf Me.Handler_btn_DelTPI_Click
        pnl_TPIName(RowIndex).Controls.Add(btn_DelTPI(RowIndex))

        XXXX = XXXX + DeleteButtonWidth + SpaceBetweenControlsXXXX
        btn_MoveTPItoHeat(RowIndex) = New System.Windows.Forms.Button
        btn_MoveTPItoHeat(RowIndex).Location = New System.Drawing.Point(XXXX, YYYY)
        btn_MoveTPItoHeat(RowIndex).Font = New System.Drawing.Font("Arial", FontSizeButtonText)
        btn_MoveTPItoHeat(RowIndex).Width = MoveToHeatButtonWidth
        btn_MoveTPItoHeat(RowIndex).Text = ButtonTextMoveToHeat
        AddHandler btn_MoveTPItoHeat(RowIndex).Click, AddressOf Me.Handler_btn_MoveTPI_Click
        pnl_TPIName(RowIndex).Controls.Add(btn_MoveTPItoHeat(RowIndex))

        XXXX = XXXX + MoveToHeatButtonWidth + SpaceBetweenControlsXXXX
        btn_MoveTPItoLine(RowIndex) = New System.Windows.Forms.Button
        btn_MoveTPItoLine(RowIndex).Location = New System.Drawing.Point(XXXX, YYYY)
        btn_MoveTPItoLine(RowIndex).Font = New System.Drawing.Font("Arial", FontSizeButtonText)
        btn_MoveTPItoLine(RowIndex).Width = MoveToLineButtonWidth
        btn_MoveTPItoLine(RowIndex).Text = ButtonTextMoveToLine
        AddHandler btn_MoveTPItoLine(RowIndex).Click, AddressOf Me.Handler_btn_MoveTPItoLine_Click
        pnl_TPIName(RowIndex).Controls.Add(btn_MoveTPItoLine(RowIndex))

        XXXX = XXXX + MoveToLineButtonWidth + SpaceBetweenControlsXXXX
        ' The name label is left with no text; ReDisplayHeatPanel fills it from the data for the
        ' heat being shown.
        lbl_TPIName(RowIndex) = New System.Windows.Forms.Label
        lbl_TPIName(RowIndex).Location = New System.Drawing.Point(XXXX, YYYY)
        lbl_TPIName(RowIndex).Font = New System.Drawing.Font(spScreenFontName, FontSizeTPIName, FontStyle.Bold Or FontStyle.Italic)
        lbl_TPIName(RowIndex).AutoSize = True
        lbl_TPIName(RowIndex).Visible = True
        pnl_TPIName(RowIndex).Controls.Add(lbl_TPIName(RowIndex))

        ' X rewinds to just after the line-number label, so the hidden cancel-move-to-heat group
        ' overlays the delete and move buttons in the same place.
        XXXX = MarginXXXX + LengthLabelLineNum + SpaceBetweenControlsXXXX
        btn_CancelMoveTPItoHeat(RowIndex) = New System.Windows.Forms.Button
        btn_CancelMoveTPItoHeat(RowIndex).Location = New System.Drawing.Point(XXXX, YYYY)
        btn_CancelMoveTPItoHeat(RowIndex).Font = New System.Drawing.Font("Arial", FontSizeButtonText)
        btn_CancelMoveTPItoHeat(RowIndex).Width = CancelMoveToHeatButtonWidth
        btn_CancelMoveTPItoHeat(RowIndex).Text = ButtonTextCancelMoveToHeat
        btn_CancelMoveTPItoHeat(RowIndex).Visible = False
        AddHandler btn_CancelMoveTPItoHeat(RowIndex).Click, AddressOf Me.Handler_btn_CancelMoveTPI_Click
        pnl_TPIName(RowIndex).Controls.Add(btn_CancelMoveTPItoHeat(RowIndex))

        XXXX = XXXX + CancelMoveToHeatButtonWidth + SpaceBetweenControlsXXXX
        lbl_MoveToHeatLeadText(RowIndex) = New System.Windows.Forms.Label
        lbl_MoveToHeatLeadText(RowIndex).Location = New System.Drawing.Point(XXXX, YYYY)
        lbl_MoveToHeatLeadText(RowIndex).Font = New System.Drawing.Font("Arial", FontSizeMoveLeadText, FontStyle.Bold Or FontStyle.Italic)
        lbl_MoveToHeatLeadText(RowIndex).Visible = False
        lbl_MoveToHeatLeadText(RowIndex).AutoSize = True
        pnl_TPIName(RowIndex).Controls.Add(lbl_MoveToHeatLeadText(RowIndex))

        ' The combo box sits a fixed 100 pixels after the start of its lead-text label, whatever
        ' that label's text length.
        XXXX = XXXX + 100
        cbox_NewHeatNum(RowIndex) = New System.Windows.Forms.ComboBox
        cbox_NewHeatNum(RowIndex).Text = ""
        cbox_NewHeatNum(RowIndex).Location = New System.Drawing.Point(XXXX, YYYY)
        cbox_NewHeatNum(RowIndex).Font = New System.Drawing.Font("Arial", 8)
        cbox_NewHeatNum(RowIndex).Size = New System.Drawing.Size(ComboBoxHeatNumWidth, cbox_NewHeatNum(RowIndex).Height)
        cbox_NewHeatNum(RowIndex).Visible = False
        ' DropDownList lets the user pick only from the listed items and not type a value.
        cbox_NewHeatNum(RowIndex).DropDownStyle = ComboBoxStyle.DropDownList
        AddHandler cbox_NewHeatNum(RowIndex).SelectedIndexChanged, AddressOf Me.Handler_cbox_NewHeatNum_SelectedIndexChanged
        pnl_TPIName(RowIndex).Controls.Add(cbox_NewHeatNum(RowIndex))

        ' X rewinds again, so the cancel-move-to-line group shares the same overlay position as
        ' the cancel-move-to-heat group.
        XXXX = MarginXXXX + LengthLabelLineNum + SpaceBetweenControlsXXXX
        btn_CancelMoveTPItoLine(RowIndex) = New System.Windows.Forms.Button
        btn_CancelMoveTPItoLine(RowIndex).Location = New System.Drawing.Point(XXXX, YYYY)
        btn_CancelMoveTPItoLine(RowIndex).Font = New System.Drawing.Font("Arial", FontSizeButtonText)
        btn_CancelMoveTPItoLine(RowIndex).Width = CancelMoveToLineButtonWidth
        btn_CancelMoveTPItoLine(RowIndex).Text = ButtonTextCancelMoveToLine
        btn_CancelMoveTPItoLine(RowIndex).Visible = False
        AddHandler btn_CancelMoveTPItoLine(RowIndex).Click, AddressOf Me.Handler_btn_CancelMoveTPItoLine_Click
        pnl_TPIName(RowIndex).Controls.Add(btn_CancelMoveTPItoLine(RowIndex))

        XXXX = XXXX + CancelMoveToLineButtonWidth + SpaceBetweenControlsXXXX
        lbl_MoveToLineLeadText(RowIndex) = New System.Windows.Forms.Label
        lbl_MoveToLineLeadText(RowIndex).Location = New System.Drawing.Point(XXXX, YYYY)
        lbl_MoveToLineLeadText(RowIndex).Font = New System.Drawing.Font("Arial", FontSizeMoveLeadText, FontStyle.Bold Or FontStyle.Italic)
        lbl_MoveToLineLeadText(RowIndex).Visible = False
        lbl_MoveToLineLeadText(RowIndex).AutoSize = True
        pnl_TPIName(RowIndex).Controls.Add(lbl_MoveToLineLeadText(RowIndex))

        XXXX = XXXX + 100
        cbox_NewLineNum(RowIndex) = New System.Windows.Forms.ComboBox
        cbox_NewLineNum(RowIndex).Text = ""
        cbox_NewLineNum(RowIndex).Location = New System.Drawing.Point(XXXX, YYYY)
        cbox_NewLineNum(RowIndex).Font = New System.Drawing.Font("Arial", 8)
        cbox_NewLineNum(RowIndex).Size = New System.Drawing.Size(ComboBoxLineNumWidth, cbox_NewLineNum(RowIndex).Height)
        cbox_NewLineNum(RowIndex).Visible = False
        cbox_NewLineNum(RowIndex).DropDownStyle = ComboBoxStyle.DropDownList
        AddHandler cbox_NewLineNum(RowIndex).SelectedIndexChanged, AddressOf Me.Handler_cbox_NewLineNum_SelectedIndexChanged
        pnl_TPIName(RowIndex).Controls.Add(cbox_NewLineNum(RowIndex))

        ' Row height comes from the delete button's height plus the top and bottom margins; no
        ' width is set here, since ReDisplayHeatPanel sizes the width of each visible row.
        pnl_TPIName(RowIndex).Height = MarginYYYY + btn_DelTPI(RowIndex).Height + MarginYYYY

        ' Advancing YYY here lets the next CCR call place its row directly below this one, with
        ' SpaceBetweenTpiPanels between them.
        YYY = YYY + pnl_TPIName(RowIndex).Height + SpaceBetweenTpiPanels
    End Sub

    ''' <summary>
    ''' Rebuilds the heat panel for session cS and heat cH using row controls already created by CCR
    ''' for rows 1 to MaxUsedControlRows, and re-enables what DisableAllControls turned off.
    ''' </summary>
    Private Sub ReDisplayHeatPanel(ByVal cS As Integer, ByVal cH As Integer)
        Dim cL As Integer
        Dim q As Integer
        Dim winX As Integer
        Dim winY As Integer
        Dim u As Integer
        Dim v As Integer
        Dim outfile As String

        InitDisabledFunctionsGroups()

        lbl_Session.Text = M3b.Comp.SessionDesc(cS, False, False)
        ' Both branches produce the same heat label; a first double final changes only the session
        ' label.
        lbl_Heat.Text = M3b.Comp.HeatDesc(cS, cH, M3b.ChOss.NumHeats(cS), True, False, False, False)
        If M3b.Comp.isFirstDblFinal(cS) Then
            lbl_Session.Text = "1st. / 2nd."
            lbl_Heat.Text = M3b.Comp.HeatDesc(cS, cH, M3b.ChOss.NumHeats(cS), True, False, False, False)
        End If
        ' In auto-test mode both labels get an "x" prefix.
        If tpAutoTest Then lbl_Session.Text = "x" & lbl_Session.Text
        If tpAutoTest Then lbl_Heat.Text = "x" & lbl_Heat.Text

        btn_Save.Enabled = True
        btn_Close.Enabled = True
        btn_RenameTPI.Enabled = True
        btn_AddNewTPI.Enabled = True
        btn_AddExistingTPI.Enabled = True
        btn_AddHeat.Enabled = True
        btn_DelHeat.Enabled = True
        btn_AddLine.Enabled = True
        btn_DelLine.Enabled = True

        'Re-enable buttons
        For u = 1 To NumSessionsToDisplay
            btn_Session(u).Enabled = True
            ' The inner loop runs to each session's own heat count, so only heat buttons that
            ' exist for that session are touched.
            For v = 1 To M3b.ChOss.NumHeats(u)
                btn_Heat(u, v).Enabled = True
            Next
        Next

        'Make the relevant trial button on the heat panel visible
        For cL = 1 To M3b.ChOss.NumLines(cS, cH)
            pnl_TPIName(cL).Visible = True
            btn_DelTPI(cL).Visible = True
            btn_DelTPI(cL).Enabled = True
            btn_DelTPI(cL).Name = cS & "." & cH & "." & cL

            btn_MoveTPItoHeat(cL).Visible = True
            btn_MoveTPItoHeat(cL).Enabled = True
            btn_MoveTPItoHeat(cL).Name = cS & "." & cH & "." & cL

            btn_MoveTPItoLine(cL).Visible = True
            btn_MoveTPItoLine(cL).Enabled = True
            btn_MoveTPItoLine(cL).Name = cS & "." & cH & "." & cL

            btn_CancelMoveTPItoHeat(cL).Name = cS & "." & cH & "." & cL
            ' Any cancel button, combo box or lead-text label left showing from an earlier move is
            ' hidden again, so each row returns to its normal button layout.
            btn_CancelMoveTPItoHeat(cL).Visible = False

            btn_CancelMoveTPItoLine(cL).Name = cS & "." & cH & "." & cL
            btn_CancelMoveTPItoLine(cL).Visible = False

            cbox_NewHeatNum(cL).Name = cS & "." & cH & "." & cL
            cbox_NewHeatNum(cL).Visible = False

            cbox_NewLineNum(cL).Name = cS & "." & cH & "." & cL
            cbox_NewLineNum(cL).Visible = False

            'Make the group for the relevant trial on the heat panel visible
            lbl_TPIName(cL).Visible = True
            lbl_TPIName(cL).Enabled = True
            lbl_TPIName(cL).Text = M3b.ChOss.UnitName(cS, cH, cL)
            lbl_MoveToHeatLeadText(cL).Visible = False
            lbl_MoveToLineLeadText(cL).Visible = False
        Next
        'Make the remaining trial buttons on the heat panel invisible
        For cL = M3b.ChOss.NumLines(cS, cH) + 1 To MaxUsedControlRows
            pnl_TPIName(cL).Visible = False
        Next

        ' With no lines the panel keeps only one margin of height; otherwise it ends one margin
        ' below the bottom edge of the last visible row.
        If M3b.ChOss.NumLines(cS, cH) = 0 Then
            pnl_Heat.Height = 1 * MarginYYY
        Else                                            '<----- possibly unnneccessary here
            pnl_Heat.Height = pnl_TPIName(M3b.ChOss.NumLines(cS, cH)).Location.Y + pnl_TPIName(M3b.ChOss.NumLines(cS, cH)).Height + MarginYYY
        End If
        'Adjust all visible heat text boxes to be the same width as the heat control panel
        For cL = 1 To M3b.ChOss.NumLines(cS, cH)
            ' Each visible row is as wide as the heat panel's client area, minus MarginXXX on each
            ' side.
            pnl_TPIName(cL).Width = pnl_Heat.ClientRectangle.Width - MarginXXX - MarginXXX
        Next

        ' GreyOutControls runs after the rows are re-enabled above.
        GreyOutControls(cS, cH)

        ' AutoScrollPosition reads back negative offsets but takes positive ones when set, so
        ' Math.Abs turns a stored negative value into a valid setting.
        Me.AutoScrollPosition = New Point(0, Math.Abs(VScrollPos))

        '--- TESTING code ---
        If tpAutoTest Then
            ' The form's screen location, a fixed title-bar allowance and the heat panel's offset
            ' together give the screen origin used for the control coordinates below.
            winY = 22 ' Top value for mouse - make equal to one of panel title bar heigth(22 for chperf, 30 for chcomp forms)
            winX = Me.Location.X + pnl_Heat.Location.X                 ' LHS
            winY = Me.Location.Y + winY + pnl_Heat.Location.Y                        ' Top

            ' The array holds one output line for every built row, including hidden rows, with row
            ' q stored at index q - 1.
            Dim ln(MaxUsedControlRows - 1) As String

            For q = 1 To MaxUsedControlRows
                ' Each value gets five trailing spaces and is then cut back to fixed
                ' five-character columns; for example 312 becomes "312  ". Each line holds X, Y,
                ' width and height for the delete, move-to-heat and move-to-line buttons in turn.
                ln(q - 1) = (winX + pnl_TPIName(q).Location.X + btn_DelTPI(q).Location.X) & "     "             ' winX
                ln(q - 1) = Strings.Left(ln(q - 1), 5) & (winY + pnl_TPIName(q).Location.Y + btn_DelTPI(q).Location.Y) & "     "              ' + Top Scroll amount - need to retain this until complete
                ln(q - 1) = Strings.Left(ln(q - 1), 10) & btn_DelTPI(q).Width & "     "                                           'Width
                ln(q - 1) = Strings.Left(ln(q - 1), 15) & btn_DelTPI(q).Height & "     "                                        'Heigth
                ln(q - 1) = Strings.Left(ln(q - 1), 20) & (winX + pnl_TPIName(q).Location.X + btn_MoveTPItoHeat(q).Location.X) & "     "             ' winX
                ln(q - 1) = Strings.Left(ln(q - 1), 25) & (winY + pnl_TPIName(q).Location.Y + btn_MoveTPItoHeat(q).Location.Y) & "     "
                ln(q - 1) = Strings.Left(ln(q - 1), 30) & btn_MoveTPItoHeat(q).Width & "     "
                ln(q - 1) = Strings.Left(ln(q - 1), 35) & btn_MoveTPItoHeat(q).Height & "     "
                ln(q - 1) = Strings.Left(ln(q - 1), 40) & (winX + pnl_TPIName(q).Location.X + btn_MoveTPItoLine(q).Location.X) & "     "             ' winX
                ln(q - 1) = Strings.Left(ln(q - 1), 45) & (winY + pnl_TPIName(q).Location.Y + btn_MoveTPItoLine(q).Location.Y) & "     "
                ln(q - 1) = Strings.Left(ln(q - 1), 50) & btn_MoveTPItoLine(q).Width & "     "
                ln(q - 1) = Strings.Left(ln(q - 1), 55) & btn_MoveTPItoLine(q).Height
            Next
            outfile = "D:\AutoTestTemp\AutoHotKeyInput1.txt"
            System.IO.File.WriteAllLines(outfile, ln)
        End If
    End Sub

    ''' <summary>
    ''' Turns off the form's main buttons, every session and heat button, and the action buttons and
    ''' name labels of rows 1 to the line count of cS and cH. ReDisplayHeatPanel turns all of these
    ''' back on.
    ''' </summary>
    Private Sub DisableAllControls(ByVal cS As Integer, ByVal cH As Integer)
        Dim cL As Integer
        Dim q As Integer
        Dim h As Integer

        btn_Save.Enabled = False
        btn_Close.Enabled = False
        btn_RenameTPI.Enabled = False
        btn_AddNewTPI.Enabled = False
        btn_AddExistingTPI.Enabled = False
        btn_AddHeat.Enabled = False
        btn_DelHeat.Enabled = False
        btn_AddLine.Enabled = False
        btn_DelLine.Enabled = False

        'Disable buttons
        For q = 1 To NumSessionsToDisplay
            btn_Session(q).Enabled = False
            For h = 1 To M3b.ChOss.NumHeats(q)
                btn_Heat(q, h).Enabled = False
            Next
        Next

        ' Only rows in use for this heat are disabled; rows past the line count are already hidden
        ' by ReDisplayHeatPanel.
        For cL = 1 To M3b.ChOss.NumLines(cS, cH)
            btn_DelTPI(cL).Enabled = False
            btn_MoveTPItoHeat(cL).Enabled = False
            btn_MoveTPItoLine(cL).Enabled = False
            lbl_TPIName(cL).Enabled = False
        Next
    End Sub

    ''' <summary>
    ''' Adds a new named entry to the competition: it gets a new unit ID and is appended as the last
    ''' line of heat 1 in session 1, and in other sessions when not seeding.
    ''' </summary>
    Private Sub btn_AddNewTPI_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles btn_AddNewTPI.Click
        ' When this function group is disabled for the active session and heat, a message is shown
        ' and nothing changes.
        If Not ControlEnabled(GroupID("AddNewTPI"), ActiveSession, ActiveHeat) Then
            Dim q = New frm_ChOssMsg(1, newSpecificText, 1)
            q.ShowDialog()
            q.Dispose()
            Exit Sub
        End If
        'display Input Box to capture <TPI/CO> name
        Dim inp As String = InputBox("Write the name of the new " & ButtonWord & " in the box and press OK", "Adding a new " & ButtonWord & "...", "")
        'exit if cancel clicked
        If inp = "" Then Exit Sub
        UserResponce = DialogResult.Yes
        'if no failure in one of above cases then if message level high then display Yes/No msg
        If Not spDisSaveMsg2 Then
            ReDim MsgLine(5)
            MsgLine(0) = "Confirmation - Adding a new " & ButtonWord
            MsgLine(1) = "You have chosen to add the " & ButtonWord & " named '" & inp & "' to the competition." & vbCrLf & vbCrLf
            MsgLine(2) = "The new " & ButtonWord & " will be added as the last line in the first Heat in all the Sessions." & vbCrLf
            MsgLine(3) = "If this is a competition using seeding then an extra empty line will instead be added to the remaining sessions." & vbCrLf & vbCrLf
            MsgLine(4) = "The number of lines in the final (and semi-finals if used) will not be altered." & vbCrLf & vbCrLf
            MsgLine(5) = "After the " & ButtonWord & " has been added you should review all the sessions and consider moving the new " & ButtonWord & " to another heat and adjust the number of lines in the finals and semi-finals if used." & vbCrLf & vbCrLf
            ' The suppress flag is cleared before the dialog, so only a tick in this dialog can
            ' set spDisSaveMsg2 and skip the confirmation on later adds.
            tmpDisFutureSaveMsgs(0) = False
            Dim f2 = New frm_ChOssConf2(MsgLine, tmpDisFutureSaveMsgs)
            UserResponce = f2.ShowDialog()
            f2.Dispose()
            If tmpDisFutureSaveMsgs(0) Then spDisSaveMsg2 = True
        Else
            UserResponce = DialogResult.Yes
        End If
        If UserResponce = System.Windows.Forms.DialogResult.Yes Then
            ' The new ID is taken and registered before the name is stored under it.
            Dim NewInternalUnitID As String = M3b.ChOss.NextFreeUnitID()
            M3b.ChOss.AddNewUniqueUnitID(NewInternalUnitID)
            M3b.ChOss.UnitName(NewInternalUnitID) = inp

            'Add a new empty line to all Sessions in Heat 1
            For q = 1 To M3b.Comp.NumSessions
                ' Heat 1 of every session gets one extra line, so the new line's index is the new
                ' NumLines for that session.
                M3b.ChOss.NumLines(q, 1) = M3b.ChOss.NumLines(q, 1) + 1
            Next
            'Deal with races, pps and draw
            For q = 1 To M3b.Comp.NumSessions
                For r = 1 To M3b.ChOss.NumRaces(q, 1)
                    ' For every race in heat 1, the new line's RRE and RRS entries are set to
                    ' empty strings, as is its PP entry.
                    M3b.ChOss.RRE(q, 1, r, M3b.ChOss.NumLines(q, 1)) = ""
                    M3b.ChOss.RRS(q, 1, r, M3b.ChOss.NumLines(q, 1)) = ""
                Next
                M3b.ChOss.PP(q, 1, M3b.ChOss.NumLines(q, 1)) = ""
            Next
            For q = 1 To M3b.Comp.NumSessions
                ' Session 1 always draws the new unit into its new line. Other sessions do only
                ' when DrawMode is not "Seeding", so with seeding their new line gets no unit.
                If q = 1 Then
                    M3b.ChOss.Draw(q, 1, M3b.ChOss.NumLines(q, 1)) = NewInternalUnitID
                Else
                    If M3b.ChOss.DrawMode <> "Seeding" Then
                        'add the TPI name to the drawn positions vector
                        M3b.ChOss.Draw(q, 1, M3b.ChOss.NumLines(q, 1)) = NewInternalUnitID
                    End If
                End If
            Next

            'Adjust the number of lines in spreadsheet to take into account the added line
            ReDim Preserve wrk_TBeFPos(M3b.ChOss.MaxUsedHeats, M3b.ChOss.MaxUsedLines)
            ReDim Preserve wrk_TBeFGroup(M3b.ChOss.MaxUsedHeats, M3b.ChOss.MaxUsedLines)

            'Set Control Redraw Options
            If MaxUsedControlRows < M3b.ChOss.MaxUsedLines Then
                MaxUsedControlRows = M3b.ChOss.MaxUsedLines
                ReDimPreserveControls()
                CCR(MaxUsedControlRows)
            End If

            ' The panel is redrawn for session 1, heat 1, where the new line was added, before the
            ' input is registered and a re-seed is flagged.
            ReDisplayHeatPanel(1, 1)
            RegisterUserInput(ActiveHeat, False)
            tmpReSeed = True
        End If
    End Sub

End Class
