' Handles a form's per-session and per-heat function groups, the row of session and heat selector
' buttons, and the validation and saving of edits. Boolean group arrays indexed by session (and
' heat) are first set by the InitDisabledFunctions routines, then read by GreyOutControls to
' colour buttons and by ControlEnabled to answer lookups by group code. CreateSHButtons builds the
' selector buttons, RePosSHBP sizes and places them through ReCalcSHBP, and their click handlers
' set ActiveSession and ActiveHeat before redrawing the heat panel. Edits call RegisterUserInput
' to raise pending flags. The Save button runs ValidateAllData, shows errors or warnings or asks
' for confirmation, and then SaveAllData copies the pending flags into ChOss and clears them.
Imports System.Drawing
Imports System.Math
Imports BralaRa.My.Resources
Partial Public Class frm_ChOss1
    Inherits System.Windows.Forms.Form


#Region "Sub Handling Disabled Functions"

    ''' <summary>
    ''' Baseline that sets every cell for sessions 1 to TotNumSessions and heats 1 to MaxUsedHeats
    ''' to True; index 0 is never touched, and the array must already be dimensioned at least that
    ''' large.
    ''' </summary>
    Private Sub InitDisabledFunctionsDefault1b(ByRef EnabledFunctionGroup(,) As Boolean)
        Dim cS, cH As Integer
        For cS = 1 To Comp.TotNumSessions
            For cH = 1 To ChOss.MaxUsedHeats
                EnabledFunctionGroup(cS, cH) = True
            Next
        Next
    End Sub

    ''' <summary>
    ''' One-dimensional variant that only ever sets False, so it must run after a baseline that
    ''' enabled the slots. Example: with NumSessions 3 and one semifinal that has started, slots 1
    ''' to 3 go False; if finals have also started and there are no lower finals, slot 4 goes False
    ''' too.
    ''' </summary>
    Private Sub InitDisabledFunctionsDefault2(ByRef EnabledFunctionGroup() As Boolean)
        'Disabling functions if no valid session (esp. final) exists
        Dim cS As Integer
        ' When CFtoFinals is True nothing is disabled, whatever stage has started.
        If ChOss.CFtoFinals = False Then
            If Comp.NumSemiFinals = 0 Then
                If ChOss.FinalsStarted = True Then
                    For cS = 1 To Comp.NumSessions
                        EnabledFunctionGroup(cS) = False
                    Next
                End If
            ElseIf Comp.NumSemiFinals = 1 Then
                If ChOss.SemiFinalsStarted = True Then
                    For cS = 1 To Comp.NumSessions
                        EnabledFunctionGroup(cS) = False
                    Next
                End If
                If Comp.LowerFinals = False Then
                    If ChOss.FinalsStarted = True Then
                        EnabledFunctionGroup(Comp.NumSessions + 1) = False
                    End If
                ElseIf Comp.LowerFinals = True Then
                    If ChOss.FinalStarted(1) = True Then
                        EnabledFunctionGroup(Comp.NumSessions + 1) = False
                    End If
                End If
            Else
                ' A semifinal count other than 0 or 1 only shows a message and leaves the array
                ' unchanged.
                MsgBox("Internal ERROR!")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same rules as InitDisabledFunctionsDefault2, applied per heat: regular session rows are
    ''' cleared across all MaxUsedHeats columns, but the semifinal row only across its own
    ''' NumHeats(NumSessions + 1) heats.
    ''' </summary>
    Private Sub InitDisabledFunctionsDefault2b(ByRef EnabledFunctionGroup(,) As Boolean)
        'Disabling functions if no valid session (esp. final) exists
        Dim cS, cH As Integer
        If ChOss.CFtoFinals = False Then
            If Comp.NumSemiFinals = 0 Then
                If ChOss.FinalsStarted = True Then
                    For cS = 1 To Comp.NumSessions
                        For cH = 1 To ChOss.MaxUsedHeats
                            EnabledFunctionGroup(cS, cH) = False
                        Next
                    Next
                End If
            ElseIf Comp.NumSemiFinals = 1 Then
                If ChOss.SemiFinalsStarted = True Then
                    For cS = 1 To Comp.NumSessions
                        For cH = 1 To ChOss.MaxUsedHeats
                            EnabledFunctionGroup(cS, cH) = False
                        Next
                    Next
                End If
                If Comp.LowerFinals = False Then
                    If ChOss.FinalsStarted = True Then
                        For cH = 1 To ChOss.NumHeats(Comp.NumSessions + 1)
                            EnabledFunctionGroup(Comp.NumSessions + 1, cH) = False
                        Next
                    End If
                ElseIf Comp.LowerFinals = True Then
                    ' With lower finals, only the start of final 1 locks the semifinal row.
                    If ChOss.FinalStarted(1) = True Then
                        For cH = 1 To ChOss.NumHeats(Comp.NumSessions + 1)
                            EnabledFunctionGroup(Comp.NumSessions + 1, cH) = False
                        Next
                    End If
                End If
            Else
                MsgBox("Internal ERROR!")
            End If
        End If
    End Sub

#End Region

#Region "Sub GreyOutControls"

    ''' <summary>
    ''' Only ForeColor changes, so the buttons stay clickable. Groups 1 and 4 are looked up by
    ''' session alone, and the others by session and heat.
    ''' </summary>
    Private Sub GreyOutControls(ByVal cS As Integer, ByVal cH As Integer)

        Dim cL As Integer
        If EnabledFunctionGroup1(cS) Then
            btn_AddNewTPI.ForeColor = EnabledButtonForeColor
        Else
            btn_AddNewTPI.ForeColor = DisabledButtonForeColor
        End If

        If EnabledFunctionGroup2(cS, cH) Then
            btn_AddExistingTPI.ForeColor = EnabledButtonForeColor
        Else
            btn_AddExistingTPI.ForeColor = DisabledButtonForeColor
        End If

        For cL = 1 To ChOss.NumLines(cS, cH)
            If EnabledFunctionGroup3(cS, cH) Then
                btn_DelTPI(cL).ForeColor = EnabledButtonForeColor
            Else
                btn_DelTPI(cL).ForeColor = DisabledButtonForeColor
            End If
        Next

        If EnabledFunctionGroup4(cS) Then
            btn_RenameTPI.ForeColor = EnabledButtonForeColor
        Else
            btn_RenameTPI.ForeColor = DisabledButtonForeColor
        End If

        For cL = 1 To ChOss.NumLines(cS, cH)
            If EnabledFunctionGroup5(cS, cH) Then
                btn_MoveTPItoLine(cL).ForeColor = EnabledButtonForeColor
            Else
                btn_MoveTPItoLine(cL).ForeColor = DisabledButtonForeColor
            End If
        Next
        For cL = 1 To ChOss.NumLines(cS, cH)
            If EnabledFunctionGroup6(cS, cH) Then
                btn_MoveTPItoHeat(cL).ForeColor = EnabledButtonForeColor
            Else
                btn_MoveTPItoHeat(cL).ForeColor = DisabledButtonForeColor
            End If
        Next

        If EnabledFunctionGroup7(cS, cH) Then
            btn_AddLine.ForeColor = EnabledButtonForeColor
        Else
            btn_AddLine.ForeColor = DisabledButtonForeColor
        End If

        If EnabledFunctionGroup8(cS, cH) Then
            btn_DelLine.ForeColor = EnabledButtonForeColor
        Else
            btn_DelLine.ForeColor = DisabledButtonForeColor
        End If

        If EnabledFunctionGroup9(cS, cH) Then
            btn_AddHeat.ForeColor = EnabledButtonForeColor
        Else
            btn_AddHeat.ForeColor = DisabledButtonForeColor
        End If

        If EnabledFunctionGroup10(cS, cH) Then
            btn_DelHeat.ForeColor = EnabledButtonForeColor
        Else
            btn_DelHeat.ForeColor = DisabledButtonForeColor
        End If

    End Sub

    ''' <summary>
    ''' Maps a group code "G1" to "G10" to the same flag arrays that GreyOutControls reads, so a new
    ''' group must be added in both places. An unknown code shows a message and returns the initial
    ''' Nothing, which for a Boolean is False.
    ''' </summary>
    Private Function ControlEnabled(ByVal Type As String, ByVal cS As Integer, ByVal cH As Integer) As Boolean

        'Types: G1, G2, G3...

        ControlEnabled = Nothing

        Select Case Type
            Case "G1"
                If EnabledFunctionGroup1(cS) Then
                    ControlEnabled = True
                Else
                    ControlEnabled = False
                End If
            Case "G2"
                If EnabledFunctionGroup2(cS, cH) Then
                    ControlEnabled = True
                Else
                    ControlEnabled = False
                End If
            Case "G3"
                If EnabledFunctionGroup3(cS, cH) Then
                    ControlEnabled = True
                Else
                    ControlEnabled = False
                End If
            Case "G4"
                If EnabledFunctionGroup4(cS) Then
                    ControlEnabled = True
                Else
                    ControlEnabled = False
                End If
            Case "G5"
                If EnabledFunctionGroup5(cS, cH) Then
                    ControlEnabled = True
                Else
                    ControlEnabled = False
                End If
            Case "G6"
                If EnabledFunctionGroup6(cS, cH) Then
                    ControlEnabled = True
                Else
                    ControlEnabled = False
                End If
            Case "G7"
                If EnabledFunctionGroup7(cS, cH) Then
                    ControlEnabled = True
                Else
                    ControlEnabled = False
                End If
            Case "G8"
                If EnabledFunctionGroup8(cS, cH) Then
                    ControlEnabled = True
                Else
                    ControlEnabled = False
                End If
            Case "G9"
                If EnabledFunctionGroup9(cS, cH) Then
                    ControlEnabled = True
                Else
                    ControlEnabled = False
                End If
            Case "G10"
                If EnabledFunctionGroup10(cS, cH) Then
                    ControlEnabled = True
                Else
                    ControlEnabled = False
                End If
            Case Else
                MsgBox("Internal ERROR! Subs GreyOutControls & ControlEnabled must be expanded!")
        End Select

    End Function

#End Region

#Region "Sub handling Session & Heat Buttons"
    ''' <summary>
    ''' Rebuilds both button arrays from scratch: one session button per displayed session and
    ''' MaxUsedHeats heat buttons under each, all added to pnl_SHBP. Position, visibility and heat
    ''' names are left to RePosSHBP.
    ''' </summary>
    Private Sub CreateSHButtons()

        Dim cS, cH As Integer

        ReDim btn_Session(NumSessionsToDisplay)
        ReDim btn_Heat(NumSessionsToDisplay, ChOss.MaxUsedHeats)

        For cS = 1 To NumSessionsToDisplay

            btn_Session(cS) = New Button
            btn_Session(cS).Width = SHBPSesButWidth
            ' The session number alone becomes the Name, which Handler_btn_Session_Click parses
            ' back to an integer.
            btn_Session(cS).Name = cS
            btn_Session(cS).Text = Comp.SessionDesc(cS, False, False)
            AddHandler btn_Session(cS).Click, AddressOf Me.Handler_btn_Session_Click
            pnl_SHBP.Controls.Add(btn_Session(cS))

            For cH = 1 To ChOss.MaxUsedHeats
                btn_Heat(cS, cH) = New Button
                btn_Heat(cS, cH).Width = SHBPSesButWidth
                AddHandler btn_Heat(cS, cH).Click, AddressOf Me.Handler_btn_Heat_Click
                pnl_SHBP.Controls.Add(btn_Heat(cS, cH))
            Next

            ' When the last displayed slot is the first of a double final, that button stands for
            ' two sessions, and its text joins the descriptions of NumSessionsToDisplay and the
            ' session after it.
            If Comp.isFirstDblFinal(NumSessionsToDisplay) Then
                If cS = NumSessionsToDisplay Then
                    btn_Session(cS).Text = Comp.SessionDesc(cS, False, False) & " - " & Comp.SessionDesc(cS + 1, False, False)
                End If
            End If

        Next

    End Sub
    ''' <summary>
    ''' Call this after ChOss.MaxUsedHeats has grown by one. ReDim Preserve keeps the existing
    ''' buttons; VB allows only the last dimension to change, and here that is the heat dimension. A
    ''' new button is then created in column MaxUsedHeats for each session.
    ''' </summary>
    Private Sub CreateOneMoreHeatButton(ByVal cH As Integer)

        Dim cS As Integer

        ReDim Preserve btn_Session(NumSessionsToDisplay)
        ReDim Preserve btn_Heat(NumSessionsToDisplay, ChOss.MaxUsedHeats)

        For cS = 1 To NumSessionsToDisplay

            btn_Heat(cS, ChOss.MaxUsedHeats) = New Button
            btn_Heat(cS, ChOss.MaxUsedHeats).Width = SHBPSesButWidth
            AddHandler btn_Heat(cS, ChOss.MaxUsedHeats).Click, AddressOf Me.Handler_btn_Heat_Click
            pnl_SHBP.Controls.Add(btn_Heat(cS, ChOss.MaxUsedHeats))

        Next

    End Sub
    ''' <summary>
    ''' Lays the session buttons out in one row and each session's heat buttons in a second row
    ''' starting at that session's X. Final heats are placed in reverse order, and the panel height
    ''' is set to fit exactly two rows.
    ''' </summary>
    Private Sub RePosSHBP()

        'Positions Session/Heat Buttons

        Dim cS, cH, qh As Integer 'circular session, circular heat, quantitative heat
        Dim startH, endH, stepH As Integer
        Dim thisX, heatX, thisY As Integer

        ' ReCalcSHBP writes SHBPSesButWidth and SHBPHeatButWidth back through ByRef before any
        ' button is placed.
        ReCalcSHBP(SHBPMargin, pnl_SHBP.Width, NumSessionsToDisplay, SHBPSesButWidth, SHBPHeatButWidth)

        ' Hiding everything first keeps heat buttons from NumHeats(cS) + 1 up to MaxUsedHeats
        ' invisible, because the placement loop only shows the heats that exist.
        For cS = 1 To NumSessionsToDisplay
            btn_Session(cS).Visible = False
            For cH = 1 To ChOss.MaxUsedHeats
                btn_Heat(cS, cH).Visible = False
            Next
        Next

        thisX = SHBPMargin
        heatX = SHBPMargin
        thisY = SHBPMargin 'Move to row

        For cS = 1 To NumSessionsToDisplay
            startH = 1
            endH = ChOss.NumHeats(cS)
            stepH = 1
            ' For finals the heats run backwards. With NumHeats 3, heats 3, 2 and 1 are placed
            ' left to right, and qh counts the placement position independently of cH.
            If Comp.isFinal(cS) Then
                startH = ChOss.NumHeats(cS)
                endH = 1
                stepH = -1
            End If
            btn_Session(cS).Visible = True
            btn_Session(cS).Location = New Drawing.Point(thisX, thisY)
            btn_Session(cS).Width = SHBPSesButWidth
            ' Precomputes the next session's X. With a margin of 5 and a width of 100, session 1
            ' sits at 5 and session 2 at 110.
            thisX = SHBPMargin + cS * (SHBPSesButWidth + SHBPMargin)
            heatX = btn_Session(cS).Location.X
            qh = 0
            For cH = startH To endH Step stepH
                qh += 1
                btn_Heat(cS, cH).Visible = True
                ' The "session.heat" Name is what Handler_btn_Heat_Click splits to recover both
                ' indices.
                btn_Heat(cS, cH).Name = cS & "." & cH
                ' In auto-test mode, regular session and semifinal heats get short labels; session
                ' 2 heat 3 becomes "H23". Finals keep their full description.
                If tpAutoTest Then
                    If Comp.isSession(cS) Or Comp.isSemiFinal(cS) Then
                        btn_Heat(cS, cH).Text = "H" & cS & cH
                    Else
                        btn_Heat(cS, cH).Text = Comp.HeatDesc(cS, cH, ChOss.NumHeats(cS), True, False, False, False)
                    End If
                Else
                    btn_Heat(cS, cH).Text = Comp.HeatDesc(cS, cH, ChOss.NumHeats(cS), True, False, False, False)
                End If

                ' The heat row's Y uses btn_Session(1).Height, which assumes every session button
                ' has the same height and that at least one session exists.
                btn_Heat(cS, cH).Location = New Drawing.Point(heatX, thisY + btn_Session(1).Height + SHBPMargin)
                btn_Heat(cS, cH).Width = SHBPHeatButWidth(cS)
                ' X of the next heat is the session's X plus qh slots. With session X 110, heat
                ' width 30 and margin 5, qh = 1 gives 145.
                heatX = btn_Session(cS).Location.X + qh * (SHBPHeatButWidth(cS) + SHBPMargin)
            Next
        Next
        ' Panel height is three margins plus one session button and one heat button, so it fits
        ' only the two rows.
        pnl_SHBP.Height = SHBPMargin + btn_Session(1).Height + SHBPMargin + btn_Heat(1, 1).Height + SHBPMargin
    End Sub

    ''' <summary>
    ''' Divides the panel width, minus the two outer margins and the NumSes - 1 gaps, evenly among
    ''' the sessions, then divides each session width among its heats in the same way. NumSes and
    ''' every NumHeats(cS) must be at least 1.
    ''' </summary>
    Private Sub ReCalcSHBP(ByVal SHBPMargin As Integer, ByVal PnlWidth As Integer, ByVal NumSes As Integer, ByRef SesWidth As Integer, ByRef HeatWidth() As Integer)

        Dim cS As Integer

        ' The / gives a Double that is rounded when stored in an Integer. With PnlWidth 500,
        ' margin 5 and NumSes 4: (500 - 10 - 15) / 4 = 118.75, stored as 119.
        SesWidth = (PnlWidth - 2 * SHBPMargin - (NumSes - 1) * SHBPMargin) / NumSes

        For cS = 1 To NumSes
            ' Continuing the example with 3 heats: (119 - 2 * 5) / 3 = 36.33, stored as 36.
            HeatWidth(cS) = (SesWidth - (ChOss.NumHeats(cS) - 1) * SHBPMargin) / ChOss.NumHeats(cS)
        Next

    End Sub

    ''' <summary>
    ''' Selecting a session always activates its heat 1; for a final that button sits rightmost,
    ''' because RePosSHBP reverses final heats.
    ''' </summary>
    Private Sub Handler_btn_Session_Click(ByVal Sender As Object, ByVal e As EventArgs)
        Dim tmpStr() As String
        Dim cS, cH As Integer
        Dim c As Control
        ' A session button's Name has no dot, so Split returns one element holding the session
        ' number.
        tmpStr = CType(Sender, Button).Name.Split(".")
        cS = CInt(tmpStr(0))
        ActiveSession = cS
        cH = 1
        ActiveHeat = 1

        ' Resetting every control in the panel clears the previous highlight before the new
        ' session and heat are marked.
        For Each c In pnl_SHBP.Controls
            c.BackColor = System.Drawing.Color.FromKnownColor(KnownColor.Control)
        Next


        btn_Session(cS).BackColor = Color.LightBlue
        btn_Heat(cS, cH).BackColor = Color.LightBlue
        ReDisplayHeatPanel(cS, cH)

    End Sub
    ''' <summary>
    ''' Parses the "session.heat" Name set in RePosSHBP, makes that heat active, re-highlights the
    ''' buttons and redraws the heat panel.
    ''' </summary>
    Private Sub Handler_btn_Heat_Click(ByVal Sender As Object, ByVal e As EventArgs)
        Dim tmpStr() As String
        Dim cS, cH As Integer
        Dim c As Control
        tmpStr = CType(Sender, Button).Name.Split(".")
        cS = CInt(tmpStr(0))
        cH = CInt(tmpStr(1))
        ActiveSession = cS
        ActiveHeat = cH

        For Each c In pnl_SHBP.Controls
            c.BackColor = System.Drawing.Color.FromKnownColor(KnownColor.Control)
        Next

        btn_Session(cS).BackColor = Color.LightBlue
        btn_Heat(cS, cH).BackColor = Color.LightBlue
        ReDisplayHeatPanel(cS, cH)

    End Sub
#End Region

    ''' <summary>
    ''' Moving focus to the heading label takes the caret out of the info box when it is clicked.
    ''' </summary>
    Private Sub rtbox_Info_Click(ByVal sender As Object, ByVal e As EventArgs) Handles rtbox_Info.Click
        'Clears cursor frome  beeing in textbox
        Me.lbl_Heading.Focus()
    End Sub

    ''' <summary>
    ''' Sorts the active session into a unit: 1 for regular sessions, 2 for the single semifinal, 3
    ''' for finals. Example: with NumSessions 3 and one semifinal, session 4 is unit 2 and session 5
    ''' is unit 3; with no semifinal, session 4 is unit 3.
    ''' </summary>
    Private Sub RegisterUserInput(ByVal _activeHeat As Integer, ByVal _recalcFinal As Boolean)

        ThisFormHavePendingChanges = True

        If ActiveSession <= Comp.NumSessions Then
            PendingUpdatesInUnit(1) = True
        ElseIf Comp.NumSemiFinals = 1 AndAlso ActiveSession = Comp.NumSessions + 1 Then
            PendingUpdatesInUnit(2) = True
        ElseIf ActiveSession >= Comp.NumSessions + Comp.NumSemiFinals + 1 Then
            PendingUpdatesInUnit(3) = True
            ' Only finals track pending changes and recalculation requests per heat; SaveAllData
            ' later copies these per-heat flags.
            PendingUpdatesInFinal(_activeHeat) = True
            If _recalcFinal = True Then RecalcFinal(_activeHeat) = True
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds Errors and Warnings so that element 0 is a Boolean flag, True when any message
    ''' follows, and messages start at index 1.
    ''' </summary>
    Private Sub ValidateAllData()

        Dim cS, cH, maxNumLines, minNumLines As Integer
        Dim NumLinesS() As Integer
        Errors.Clear()
        Errors.Add(False) 'dummy
        Warnings.Clear()
        Warnings.Add(False) 'dummy

        'Check so that zero lines does not exist
        For cS = 1 To Comp.TotNumSessions
            For cH = 1 To ChOss.NumHeats(cS)
                If ChOss.NumLines(cS, cH) = 0 Then
                    If Comp.isSession(cS) Then
                        Errors.Add(Comp.SessionDesc(cS, False, False) & ", " & Comp.HeatDesc(cS, cH, ChOss.NumHeats(cS), True, False, False, False) & " has no lines.")
                    ElseIf Comp.isSemiFinal(cS) Or Comp.isFinal(cS) Then
                        Errors.Add(Comp.HeatDesc(cS, cH, ChOss.NumHeats(cS), True, False, False, False) & " has no lines.")
                    End If
                End If
            Next
        Next

        'Check so that the number of lines does not exceed gp461 limit
        For cS = 1 To Comp.TotNumSessions
            For cH = 1 To ChOss.NumHeats(cS)
                ' More lines than GP_MaxNumLines in any heat is an error.
                If ChOss.NumLines(cS, cH) > GP_MaxNumLines Then
                    If Comp.isSession(cS) Then
                        Errors.Add(Comp.SessionDesc(cS, False, False) & ", " & Comp.HeatDesc(cS, cH, ChOss.NumHeats(cS), True, False, False, False) & " has to many lines. Maximum " & GP_MaxNumLines & " allowed.")
                    ElseIf Comp.isSemiFinal(cS) Or Comp.isFinal(cS) Then
                        Errors.Add(Comp.HeatDesc(cS, cH, ChOss.NumHeats(cS), True, False, False, False) & " has to many lines. Maximum " & GP_MaxNumLines & " allowed.")
                    End If
                End If
            Next
        Next

        'Check TPI distribution so each level has less or equal number of lines then previous level and nizzy checks
        ReDim NumLinesS(6)
        ' Totals lines per session across its heats. NumLinesS covers indices 0 to 6, so
        ' TotNumSessions must not exceed 6.
        For cS = 1 To Comp.TotNumSessions
            For cH = 1 To ChOss.NumHeats(cS)
                NumLinesS(cS) += ChOss.NumLines(cS, cH)
            Next
        Next
        ' Line totals must not grow from one regular session to the next; totals 24, 20, 22 give
        ' an error for session 3.
        For cS = 2 To Comp.NumSessions
            If NumLinesS(cS) > NumLinesS(cS - 1) Then
                Errors.Add(Comp.SessionDesc(cS, False, False) & " has more lines than " & Comp.SessionDesc(cS - 1, False, False) & ".")
            End If
        Next
        ' With no semifinal, slot NumSessions + 1 is the finals. With one, that slot is the
        ' semifinal and the next slot is the final.
        If Comp.NumSemiFinals = 0 Then
            If NumLinesS(Comp.NumSessions + 1) > NumLinesS(Comp.NumSessions) Then
                Errors.Add("The finals has more lines than the last session.")
            End If
        ElseIf Comp.NumSemiFinals = 1 Then
            If NumLinesS(Comp.NumSessions + 1) > NumLinesS(Comp.NumSessions) Then
                Errors.Add("The Semi finals has more lines than the last session")
            End If
            ' The final is checked against the semifinal only without lower finals.
            If NumLinesS(Comp.NumSessions + Comp.NumSemiFinals + 1) > NumLinesS(Comp.NumSessions + Comp.NumSemiFinals) Then
                If Comp.LowerFinals = False Then Errors.Add("The final has more lines than the Semi-Final")
            End If

            ' With lower finals, the final's total is checked against the last regular session
            ' instead.
            If Comp.LowerFinals = True Then
                If NumLinesS(Comp.NumSessions + Comp.NumSemiFinals + 1) > NumLinesS(Comp.NumSessions) Then
                    Errors.Add("The finals have more lines than the Sessions")
                End If
            End If
        End If

        'Check with user that only one line is OK
        For cS = 1 To Comp.TotNumSessions
            For cH = 1 To ChOss.NumHeats(cS)
                ' A heat with exactly one line is only a warning, so the user can still choose to
                ' save.
                If ChOss.NumLines(cS, cH) = 1 Then
                    If Comp.isSession(cS) Then
                        Warnings.Add(Comp.SessionDesc(cS, False, False) & ", " & Comp.HeatDesc(cS, cH, ChOss.NumHeats(cS), True, False, False, False) & " has only one line.")
                    ElseIf Comp.isSemiFinal(cS) Then
                        Warnings.Add(Comp.HeatDesc(cS, cH, ChOss.NumHeats(cS), True, False, False, False) & " has only one line.")
                    ElseIf Comp.isFinal(cS) Then
                        Warnings.Add(Comp.HeatDesc(cS, cH, ChOss.NumHeats(cS), True, False, False, False) & " has only one line.")
                    End If
                End If
            Next
        Next

        'Check with user that if max-min lines diff >1 then it is a OK
        For cS = 1 To Comp.TotNumSessions
            If (Comp.isSession(cS) Or Comp.isSemiFinal(cS)) Then
                ' Starting min at 1000 and max at -1 makes the first heat set both. Finals are
                ' skipped. Heats with 4, 6 and 5 lines give 6 > 4 + 1 and a warning.
                minNumLines = 1000
                maxNumLines = -1
                For cH = 1 To ChOss.NumHeats(cS)
                    If minNumLines > ChOss.NumLines(cS, cH) Then minNumLines = ChOss.NumLines(cS, cH)
                    If maxNumLines < ChOss.NumLines(cS, cH) Then maxNumLines = ChOss.NumLines(cS, cH)
                Next
                If maxNumLines > minNumLines + 1 Then
                    If Comp.isSession(cS) Then
                        Warnings.Add(Comp.SessionDesc(cS, False, False) & ": A heat have more than 1 line more/less than another heat.")
                    ElseIf Comp.isSemiFinal(cS) Then
                        Warnings.Add("Semi-finals: A semi-final have more than 1 line more/less than another semi-final.")
                    End If
                End If
            End If
        Next

        'Update dummys
        If Errors.Count > 1 Then Errors(0) = True
        ' Flags are set only after all checks, so element 0 reflects every message added above.
        If Warnings.Count > 1 Then Warnings(0) = True

    End Sub

    ''' <summary>
    ''' Only raises flags in ChOss and never clears them there, then resets the form's own pending
    ''' flags. Final heats are walked up to NumHeats(TotNumSessions), the heat count of the last
    ''' session.
    ''' </summary>
    Private Sub SaveAllData()

        Dim cH As Integer
        Dim cU As Integer

        ' A pending re-seed request is moved to ChOss once and then cleared locally.
        If tmpReSeed = True Then
            ChOss.ReSeed = True
            tmpReSeed = False
        End If

        ' Units 1 to 3 match the unit numbers assigned in RegisterUserInput.
        For cU = 1 To 3
            If PendingUpdatesInUnit(cU) Then ChOss.SavedUpdatesInUnit(cU) = True
            PendingUpdatesInUnit(cU) = False
        Next
        For cH = 1 To ChOss.NumHeats(Comp.TotNumSessions)
            If PendingUpdatesInFinal(cH) Then ChOss.SavedUpdatesInFinal(cH) = True
            PendingUpdatesInFinal(cH) = False
            If RecalcFinal(cH) = True Then ChOss.RecalcFinal(cH) = True
            RecalcFinal(cH) = False
        Next
        ThisFormHavePendingChanges = False
        ThisFormHaveSavedChanges = True

    End Sub

    'Old
    Private Sub SaveAllDataOLD()

    End Sub

    ''' <summary>
    ''' Validation runs first so that Errors(0) and Warnings(0) exist. Errors block saving, warnings
    ''' need a Yes from frm_ChOss1Msg, and a clean edit still needs confirmation, with No as the
    ''' default button.
    ''' </summary>
    Private Sub btn_Save_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Save.Click

        Dim tmpRes As DialogResult
        'Handles saving

        ValidateAllData()

        'Check if any pending changes here
        If ThisFormHavePendingChanges Then
            'Save data
            If Errors(0) Then
                'Show errors
                Dim tmpForm As New frm_ChOss1Msg(1, Errors, Warnings)
                ' After the error dialog nothing is saved, and the pending flags stay set for a
                ' later attempt.
                tmpForm.ShowDialog()

            ElseIf Warnings(0) Then
                'Show warnings
                Dim tmpForm As New frm_ChOss1Msg(2, Errors, Warnings)
                ' Mode 2 of the message form is expected to return Yes or No; any other result
                ' only shows a message, and nothing is saved.
                tmpRes = tmpForm.ShowDialog()
                If tmpRes = Windows.Forms.DialogResult.Yes Then
                    SaveAllData()
                ElseIf tmpRes = Windows.Forms.DialogResult.No Then
                    'Don't save changes
                Else
                    MsgBox("Internal Error 1")
                End If

            Else
                'Save data
                tmpRes = MessageBox.Show("Do you want to save your changes?", "Saving Changes...", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                If tmpRes = Windows.Forms.DialogResult.Yes Then
                    SaveAllData()
                ElseIf tmpRes = Windows.Forms.DialogResult.No Then
                    'Don't save changes
                Else
                    MsgBox("Internal Error 2")
                End If
            End If
        Else
            'No changes pending
            MsgBox("No changes found. Nothing to save.")
        End If

    End Sub

End Class
