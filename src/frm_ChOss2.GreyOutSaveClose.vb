' Decides, for every session and heat, which race-editing functions of the form are allowed. It
' colours the editing buttons to match, builds and lays out the row of session and heat selector
' buttons, and handles saving and closing. Each InitDisabledFunctionsGroupN fills a Boolean grid
' indexed (session, heat): it starts from all True, applies the shared round-started rules, then
' applies its own progress and view rules. GreyOutControls and ControlEnabled read those grids for
' the active session and heat. The selector click handlers set DisplayView, ActiveSession and
' ActiveHeat, which the grids read when built, so a grid built before a view change still reflects
' the old view. Edits become pending flags through RegisterUserInput and reach ChOss only through
' SaveAllData.
Option Explicit On
Option Strict On

Partial Public Class frm_ChOss2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Session-level delete rules. Rows for final sessions, those after all preliminary and
    ''' semi-final sessions, are cleared once ChOss.FinalsStarted is set. Outside Session View the
    ''' whole row of the active session is cleared, so the session-level delete buttons grey out
    ''' while a heat is shown.
    ''' </summary>
    Private Sub InitDisabledFunctionsGroup2()
        ' Index 0 of both dimensions is unused; sessions run 1..TotNumSessions and heats
        ' 1..MaxUsedHeats. ReDim discards the previous grid, so the defaults below are reapplied
        ' on every call.
        ReDim EnabledFunctionGroup2(Comp.TotNumSessions(), ChOss.MaxUsedHeats())
        InitDisabledFunctionsDefault1(EnabledFunctionGroup2)
        InitDisabledFunctionsDefault2(EnabledFunctionGroup2)
        ' Example: with 4 preliminary sessions and 1 semi-final, final sessions start at index 6.
        ' FinalsStarted depends on neither s nor h, so when it is True every heat of every final
        ' session is cleared.
        For s As Integer = Comp.NumSessions + Comp.NumSemiFinals + 1 To Comp.TotNumSessions()
            For h As Integer = 1 To ChOss.NumHeats(s)
                If ChOss.FinalsStarted Then EnabledFunctionGroup2(s, h) = False
            Next
        Next
        If DisplayView <> "SessionView" Then
            For h As Integer = 1 To ChOss.MaxUsedHeats()
                EnabledFunctionGroup2(ActiveSession, h) = False
            Next
        End If
    End Sub

    ''' <summary>
    ''' Same as group 2 but without InitDisabledFunctionsDefault2, so starting a later round does
    ''' not lock this group in earlier sessions; only started finals and the view rule clear it.
    ''' </summary>
    Private Sub InitDisabledFunctionsGroup3()
        ReDim EnabledFunctionGroup3(Comp.TotNumSessions(), ChOss.MaxUsedHeats())
        InitDisabledFunctionsDefault1(EnabledFunctionGroup3)
        For s As Integer = Comp.NumSessions + Comp.NumSemiFinals + 1 To Comp.TotNumSessions()
            For h As Integer = 1 To ChOss.NumHeats(s)
                If ChOss.FinalsStarted Then EnabledFunctionGroup3(s, h) = False
            Next
        Next
        If DisplayView <> "SessionView" Then
            For h As Integer = 1 To ChOss.MaxUsedHeats()
                EnabledFunctionGroup3(ActiveSession, h) = False
            Next
        End If
    End Sub

    ''' <summary>
    ''' Session-level move rules. Besides the shared defaults and the finals and view rules, a
    ''' preliminary or semi-final session is locked while it already has points but not all its
    ''' races are done.
    ''' </summary>
    Private Sub InitDisabledFunctionsGroup4()
        ReDim EnabledFunctionGroup4(Comp.TotNumSessions(), ChOss.MaxUsedHeats())
        InitDisabledFunctionsDefault1(EnabledFunctionGroup4)
        InitDisabledFunctionsDefault2(EnabledFunctionGroup4)
        For s As Integer = 1 To Comp.NumSessions + Comp.NumSemiFinals
            For h As Integer = 1 To ChOss.NumHeats(s)
                ' Only column 1 is written, because session-level groups are read at heat 1; the
                ' inner loop just repeats the same assignment once per heat.
                If SessionHavePoints(s) AndAlso Not SessionAllRacesDone(s) Then EnabledFunctionGroup4(s, 1) = False
            Next
        Next
        Dim FirstIndex As Integer = Comp.NumSessions + Comp.NumSemiFinals + 1
        For s As Integer = FirstIndex To Comp.TotNumSessions()
            For h As Integer = 1 To ChOss.NumHeats(s)
                If ChOss.FinalsStarted Then EnabledFunctionGroup4(s, h) = False
            Next
        Next
        If DisplayView <> "SessionView" Then
            For h As Integer = 1 To ChOss.MaxUsedHeats()
                EnabledFunctionGroup4(ActiveSession, h) = False
            Next
        End If
    End Sub

    ''' <summary>
    ''' Heat-level add-race rules. Finals are checked heat by heat: FinalStarted() and
    ''' FinalStarted2nd() give per-heat flags for the first and second final session, and only
    ''' started heats are cleared. The view rule is reversed here: the active session is cleared
    ''' whenever Heat View is not shown.
    ''' </summary>
    Private Sub InitDisabledFunctionsGroup5()
        ReDim EnabledFunctionGroup5(Comp.TotNumSessions(), ChOss.MaxUsedHeats())
        InitDisabledFunctionsDefault1(EnabledFunctionGroup5)
        InitDisabledFunctionsDefault2(EnabledFunctionGroup5)
        Dim FirstIndex As Integer
        If Comp.NumFinals > 0 Then
            FirstIndex = Comp.NumSessions + Comp.NumSemiFinals + 1
            For h As Integer = 1 To ChOss.NumHeats(FirstIndex)
                If ChOss.FinalStarted()(h) Then EnabledFunctionGroup5(FirstIndex, h) = False
            Next
        End If
        If Comp.NumFinals = 2 Then
            ' The second final session follows the first directly, so with NumSessions 4 and
            ' NumSemiFinals 1 the first final is session 6 and the second is session 7.
            FirstIndex = Comp.NumSessions + Comp.NumSemiFinals + 2
            For h As Integer = 1 To ChOss.NumHeats(FirstIndex)
                If ChOss.FinalStarted2nd()(h) Then EnabledFunctionGroup5(FirstIndex, h) = False
            Next
        End If
        If DisplayView <> "HeatView" Then
            For h As Integer = 1 To ChOss.MaxUsedHeats()
                EnabledFunctionGroup5(ActiveSession, h) = False
            Next
        End If
    End Sub

    ''' <summary>
    ''' Heat-level delete rules: only the shared defaults and the Heat View restriction apply.
    ''' </summary>
    Private Sub InitDisabledFunctionsGroup6()
        ReDim EnabledFunctionGroup6(Comp.TotNumSessions(), ChOss.MaxUsedHeats())
        InitDisabledFunctionsDefault1(EnabledFunctionGroup6)
        InitDisabledFunctionsDefault2(EnabledFunctionGroup6)
        If DisplayView <> "HeatView" Then
            For h As Integer = 1 To ChOss.MaxUsedHeats()
                EnabledFunctionGroup6(ActiveSession, h) = False
            Next
        End If
    End Sub

    ''' <summary>
    ''' Heat-level change rules, built exactly like group 6.
    ''' </summary>
    Private Sub InitDisabledFunctionsGroup7()
        ReDim EnabledFunctionGroup7(Comp.TotNumSessions(), ChOss.MaxUsedHeats())
        InitDisabledFunctionsDefault1(EnabledFunctionGroup7)
        InitDisabledFunctionsDefault2(EnabledFunctionGroup7)
        If DisplayView <> "HeatView" Then
            For h As Integer = 1 To ChOss.MaxUsedHeats()
                EnabledFunctionGroup7(ActiveSession, h) = False
            Next
        End If
    End Sub

    ''' <summary>
    ''' Heat-level move rules; GreyOutControls also uses this grid for the swap and reverse buttons.
    ''' </summary>
    Private Sub InitDisabledFunctionsGroup8()
        'Move Race
        ReDim EnabledFunctionGroup8(Comp.TotNumSessions(), ChOss.MaxUsedHeats())
        InitDisabledFunctionsDefault1(EnabledFunctionGroup8)
        InitDisabledFunctionsDefault2(EnabledFunctionGroup8)
        If DisplayView <> "HeatView" Then
            For h As Integer = 1 To ChOss.MaxUsedHeats()
                EnabledFunctionGroup8(ActiveSession, h) = False
            Next
        End If
    End Sub

    ''' <summary>
    ''' Sets every used cell to True, the permissive starting point that the later rules only clear.
    ''' The caller's grid is filled in place.
    ''' </summary>
    Private Sub InitDisabledFunctionsDefault1(ByRef EnabledFunctionGroup(,) As Boolean)
        For s As Integer = 1 To Comp.TotNumSessions()
            For h As Integer = 1 To ChOss.MaxUsedHeats()
                EnabledFunctionGroup(s, h) = True
            Next
        Next
    End Sub

    ''' <summary>
    ''' Locks earlier rounds once a later round has begun, and changes nothing when ChOss.CFtoFinals
    ''' is set. With no semi-final, all preliminary sessions are cleared after the finals start.
    ''' With one semi-final, preliminary sessions are cleared once it starts, and the semi-final is
    ''' cleared once the finals start, or once the first final starts when there are lower finals.
    ''' </summary>
    Private Sub InitDisabledFunctionsDefault2(ByRef EnabledFunctionGroup(,) As Boolean)
        If ChOss.CFtoFinals = False Then
            If Comp.NumSemiFinals = 0 Then
                If ChOss.FinalsStarted Then
                    For s As Integer = 1 To Comp.NumSessions
                        For h As Integer = 1 To ChOss.MaxUsedHeats()
                            EnabledFunctionGroup(s, h) = False
                        Next
                    Next
                End If
            ElseIf Comp.NumSemiFinals = 1 Then
                If ChOss.SemiFinalsStarted Then
                    For s As Integer = 1 To Comp.NumSessions
                        ' This branch clears heats 1..NumHeats(s), while the no-semi-final branch
                        ' clears every column up to MaxUsedHeats, so here columns past a session's
                        ' heat count stay True.
                        For h As Integer = 1 To ChOss.NumHeats(s)
                            EnabledFunctionGroup(s, h) = False
                        Next
                    Next
                End If
                If Comp.LowerFinals = False Then
                    'Only 1 SEMI-FINAL, no LOWER finals
                    If ChOss.FinalsStarted = True Then
                        For h As Integer = 1 To ChOss.NumHeats(Comp.NumSessions + 1)
                            EnabledFunctionGroup(Comp.NumSessions + 1, h) = False
                        Next
                    End If
                ElseIf Comp.LowerFinals = True Then
                    'Only 1 SEMI-FINAL, but there are LOWER finals
                    If ChOss.FinalStarted()(1) = True Then
                        For h As Integer = 1 To ChOss.NumHeats(Comp.NumSessions + 1)
                            EnabledFunctionGroup(Comp.NumSessions + 1, h) = False
                        Next
                    End If
                End If
            Else
                ' Reached when NumSemiFinals is neither 0 nor 1; only a message is shown and the
                ' grid keeps what earlier steps set.
                MsgBox("Internal ERROR in InitDisabledFunctionsDefault")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Colours, rather than disables, the editing buttons for session cS and heat cH. Session-level
    ''' groups 1 to 4 are read at column 1 and heat-level groups 5 to 8 at (cS, cH). Per-race
    ''' buttons are coloured for races 1..NumRaces(cS, cH), so any button past that count keeps its
    ''' previous colour.
    ''' </summary>
    Private Sub GreyOutControls(ByVal cS As Integer, ByVal cH As Integer)
        Dim r As Integer
        ' EnabledFunctionGroup1 must already cover index cS, or this line throws
        ' IndexOutOfRangeException.
        If EnabledFunctionGroup1(cS, 1) Then btn_AddRaceS.ForeColor = EnabledButtonForeColor Else btn_AddRaceS.ForeColor = DisabledButtonForeColor
        For r = 1 To ChOss.NumRaces(cS, cH)
            If EnabledFunctionGroup2(cS, 1) Then btn_DelRaceS(r).ForeColor = EnabledButtonForeColor Else btn_DelRaceS(r).ForeColor = DisabledButtonForeColor
        Next
        For r = 1 To ChOss.NumRaces(cS, cH)
            If EnabledFunctionGroup3(cS, 1) Then btn_ChangeRaceS(r).ForeColor = EnabledButtonForeColor Else btn_ChangeRaceS(r).ForeColor = DisabledButtonForeColor
        Next
        For r = 1 To ChOss.NumRaces(cS, cH)
            If EnabledFunctionGroup4(cS, 1) Then btn_MoveRaceToPosS(r).ForeColor = EnabledButtonForeColor Else btn_MoveRaceToPosS(r).ForeColor = DisabledButtonForeColor
        Next
        If EnabledFunctionGroup5(cS, cH) Then btn_AddRaceH.ForeColor = EnabledButtonForeColor Else btn_AddRaceH.ForeColor = DisabledButtonForeColor
        For r = 1 To ChOss.NumRaces(cS, cH)
            If EnabledFunctionGroup6(cS, cH) Then btn_DelRaceH(r).ForeColor = EnabledButtonForeColor Else btn_DelRaceH(r).ForeColor = DisabledButtonForeColor
        Next
        For r = 1 To ChOss.NumRaces(cS, cH)
            If EnabledFunctionGroup7(cS, cH) Then btn_ChangeRaceH(r).ForeColor = EnabledButtonForeColor Else btn_ChangeRaceH(r).ForeColor = DisabledButtonForeColor
        Next
        For r = 1 To ChOss.NumRaces(cS, cH)
            If EnabledFunctionGroup8(cS, cH) Then btn_MoveRaceToPosH(r).ForeColor = EnabledButtonForeColor Else btn_MoveRaceToPosH(r).ForeColor = DisabledButtonForeColor
        Next
        'These only exist once, so they follow the move-race group of the active heat
        If EnabledFunctionGroup8(cS, cH) Then
            btn_SwapFirstLastRacesH.ForeColor = EnabledButtonForeColor
            btn_ReverseAllRacesH.ForeColor = EnabledButtonForeColor
        Else
            btn_SwapFirstLastRacesH.ForeColor = DisabledButtonForeColor
            btn_ReverseAllRacesH.ForeColor = DisabledButtonForeColor
        End If
    End Sub

    ''' <summary>
    ''' Answers whether a function group is allowed for session cS and heat cH by reading the same
    ''' cells GreyOutControls uses, so a button's colour and this answer agree. Type is "G1" to
    ''' "G8"; any other value shows an internal-error message and falls through to the final Return
    ''' False.
    ''' </summary>
    Private Function ControlEnabled(ByVal Type As String, ByVal cS As Integer, ByVal cH As Integer) As Boolean
        Select Case Type
            Case "G1"
                If EnabledFunctionGroup1(cS, 1) = True Then Return True Else Return False
            Case "G2"
                If EnabledFunctionGroup2(cS, 1) = True Then Return True Else Return False
            Case "G3"
                If EnabledFunctionGroup3(cS, 1) = True Then Return True Else Return False
            Case "G4"
                If EnabledFunctionGroup4(cS, 1) = True Then Return True Else Return False
            Case "G5"
                If EnabledFunctionGroup5(cS, cH) = True Then Return True Else Return False
            Case "G6"
                If EnabledFunctionGroup6(cS, cH) = True Then Return True Else Return False
            Case "G7"
                If EnabledFunctionGroup7(cS, cH) = True Then Return True Else Return False
            Case "G8"
                If EnabledFunctionGroup8(cS, cH) = True Then Return True Else Return False
            Case Else
                MsgBox("Internal ERROR! Subs GreyOutControls & ControlEnabled must be expanded!")
        End Select
        Return False
    End Function

    ''' <summary>
    ''' Creates one session button per session and a full grid of MaxUsedHeats heat buttons per
    ''' session, even for sessions with fewer heats; RePosSHBP shows only heats 1..NumHeats(s).
    ''' Session buttons are named with their session number here, but heat buttons get their "s.h"
    ''' name only in RePosSHBP, so RePosSHBP has to run before a heat click is handled.
    ''' </summary>
    Private Sub CreateSHButtons()
        ReDim btn_Session(Comp.TotNumSessions())
        ReDim btn_Heat(Comp.TotNumSessions(), ChOss.MaxUsedHeats())
        For s As Integer = 1 To Comp.TotNumSessions()
            btn_Session(s) = New Button
            btn_Session(s).Width = SHBPSesButWidth
            btn_Session(s).Name = CStr(s)
            btn_Session(s).Text = Comp.SessionDesc(s, False, False)
            AddHandler btn_Session(s).Click, AddressOf Handler_btn_Session_Click
            pnl_SHBP.Controls.Add(btn_Session(s))
            For h As Integer = 1 To ChOss.MaxUsedHeats()
                btn_Heat(s, h) = New Button
                btn_Heat(s, h).Width = SHBPSesButWidth
                AddHandler btn_Heat(s, h).Click, AddressOf Handler_btn_Heat_Click
                pnl_SHBP.Controls.Add(btn_Heat(s, h))
            Next
        Next
    End Sub

    ''' <summary>
    ''' Adds one heat column to every session after ChOss.MaxUsedHeats has grown by one; the new
    ''' buttons go into the last column.
    ''' </summary>
    Private Sub CreateOneMoreHeatButton(ByVal cH As Integer)
        ReDim Preserve btn_Session(Comp.TotNumSessions())
        ' ReDim Preserve may change only the last dimension, which for btn_Heat is the heat count,
        ' so the session count must be the same as when CreateSHButtons ran.
        ReDim Preserve btn_Heat(Comp.TotNumSessions(), ChOss.MaxUsedHeats())
        For s As Integer = 1 To Comp.TotNumSessions()
            btn_Heat(s, ChOss.MaxUsedHeats()) = New Button
            btn_Heat(s, ChOss.MaxUsedHeats()).Width = SHBPSesButWidth
            AddHandler btn_Heat(s, ChOss.MaxUsedHeats()).Click, AddressOf Handler_btn_Heat_Click
            pnl_SHBP.Controls.Add(btn_Heat(s, ChOss.MaxUsedHeats()))
        Next
    End Sub

    ''' <summary>
    ''' Recomputes widths, hides every selector button, then shows and places only existing sessions
    ''' and heats. Session buttons form one row left to right, and each session's heats form a
    ''' second row under its session button. Final sessions list heats in reverse: for a final with
    ''' 3 heats, heat 3 sits at the session's X, heat 2 one heat width plus margin to the right,
    ''' then heat 1.
    ''' </summary>
    Private Sub RePosSHBP()
        ReCalcSHBP(SHBPMargin, pnl_SHBP.Width, SHBPSesButWidth, SHBPHeatButWidth)
        For s As Integer = 1 To Comp.TotNumSessions()
            btn_Session(s).Visible = False
            For h As Integer = 1 To ChOss.MaxUsedHeats()
                btn_Heat(s, h).Visible = False
            Next
        Next
        Dim PSesButBPanel As Integer = SHBPMargin
        Dim PHeatButBPanel As Integer = SHBPMargin
        Dim PYButBPanel As Integer = SHBPMargin
        For s As Integer = 1 To Comp.TotNumSessions()
            Dim ptmpHindex As Integer = 1
            Dim ptmpHmax As Integer = ChOss.NumHeats(s)
            Dim ptmpHinc As Integer = 1
            If Comp.isFinal(s) Then
                ptmpHindex = ChOss.NumHeats(s)
                ptmpHmax = 1
                ptmpHinc = -1
            End If
            btn_Session(s).Visible = True
            btn_Session(s).Location = New Point(PSesButBPanel, PYButBPanel)
            btn_Session(s).Width = SHBPSesButWidth
            ' The next session's X is computed from s rather than accumulated: with margin 10 and
            ' width 188, session 2 starts at 10 + 1 * (188 + 10) = 208.
            PSesButBPanel = SHBPMargin + s * (SHBPSesButWidth + SHBPMargin)
            PHeatButBPanel = btn_Session(s).Location.X
            Dim PHeatNum As Integer = 0
            For h As Integer = ptmpHindex To ptmpHmax Step ptmpHinc
                PHeatNum = PHeatNum + 1
                btn_Heat(s, h).Visible = True
                ' Handler_btn_Heat_Click splits this "s.h" name to find the session and heat.
                btn_Heat(s, h).Name = CStr(s) & "." & CStr(h)
                If tpAutoTest = True Then
                    btn_Heat(s, h).Text = "H" & CStr(s) & CStr(h)
                Else
                    btn_Heat(s, h).Text = Comp.HeatDesc(s, h, ChOss.NumHeats(s), True, False, False, False)
                End If
                btn_Heat(s, h).Location = New Point(PHeatButBPanel, PYButBPanel + btn_Session(1).Height + SHBPMargin) 'Height of any S_button is the same
                btn_Heat(s, h).Width = SHBPHeatButWidth(s)
                PHeatButBPanel = btn_Session(s).Location.X + PHeatNum * (SHBPHeatButWidth(s) + SHBPMargin)
            Next
        Next
        ' Takes the heights of session 1 and heat (1,1) as those of all buttons, so at least one
        ' session with one heat must exist.
        pnl_SHBP.Height = SHBPMargin + btn_Session(1).Height + SHBPMargin + btn_Heat(1, 1).Height + SHBPMargin 'Height of any H_button is the same
    End Sub

    ''' <summary>
    ''' Splits the panel width evenly among sessions after outer margins and gaps, then splits each
    ''' session width among its heats. Example: PnlWidth 800, margin 10 and 4 sessions give (800 -
    ''' 20 - 30) / 4 = 187.5, which CInt rounds to the even 188; a session with 3 heats then gets
    ''' (188 - 20) / 3 = 56. The margin parameter hides the field of the same name.
    ''' </summary>
    Private Sub ReCalcSHBP(ByVal SHBPMargin As Integer, ByVal PnlWidth As Integer, ByRef SesWidth As Integer, ByRef HeatWidth() As Integer)
        ' A session or heat count of zero makes this floating division infinite or NaN, which CInt
        ' rejects with an OverflowException.
        SesWidth = CInt((PnlWidth - 2 * SHBPMargin - (Comp.TotNumSessions() - 1) * SHBPMargin) / Comp.TotNumSessions())
        For s As Integer = 1 To Comp.TotNumSessions()
            HeatWidth(s) = CInt((SesWidth - (ChOss.NumHeats(s) - 1) * SHBPMargin) / ChOss.NumHeats(s))
        Next
    End Sub

    ''' <summary>
    ''' Selects a session. When per-heat edits have switched its Session View off, an information
    ''' box is shown and heat 1 of that session is clicked instead, so control passes to
    ''' Handler_btn_Heat_Click and the form ends up in Heat View.
    ''' </summary>
    Private Sub Handler_btn_Session_Click(ByVal Sender As Object, ByVal e As System.EventArgs)
        Dim tmp As String = CType(Sender, Button).Name
        Dim Tmpx() As String = tmp.Split("."c)
        Dim cS As Integer = CInt(Tmpx(0))
        If SessionViewDisabled(cS) = True Then
            Dim s As String = Comp.SessionDesc(cS, False, True)
            LineC = "Session View has been disabled"
            Line1 = "Session View for " & s & " has been disabled because the races have been updated on a per heat basis." & vbCrLf & vbCrLf
            Line2 = "The first heat (semi-final or final) in " & s & " will instead be displayed."
            MessageBox.Show(Line1 & Line2, LineC, MessageBoxButtons.OK, MessageBoxIcon.Information)
            btn_Heat(cS, 1).PerformClick()
        Else
            DisplayView = "SessionView"
            ActiveSession = cS
            ' Every control in the panel is reset to the default colour before the chosen button
            ' is highlighted, which removes the previous highlight.
            For Each c As Control In pnl_SHBP.Controls
                c.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
            Next
            btn_Session(cS).BackColor = System.Drawing.Color.LightBlue
            ReDisplaySessionPanel(cS)
        End If
    End Sub

    ''' <summary>
    ''' Switches to Heat View for the session and heat encoded in the button name.
    ''' </summary>
    Private Sub Handler_btn_Heat_Click(ByVal Sender As Object, ByVal e As System.EventArgs)
        Dim tmp As String = CType(Sender, Button).Name
        Dim Tmpx() As String = tmp.Split("."c)
        Dim cS As Integer = CInt(Tmpx(0))
        Dim cH As Integer = CInt(Tmpx(1))
        DisplayView = "HeatView"
        ActiveSession = cS
        ActiveHeat = cH
        For Each c As Control In pnl_SHBP.Controls
            c.BackColor = System.Drawing.Color.FromKnownColor(System.Drawing.KnownColor.Control)
        Next
        btn_Heat(cS, cH).BackColor = System.Drawing.Color.LightBlue
        ReDisplayHeatPanel(cS, cH)
        ' The per-heat warning is shown once; clearing the flag stops it on later heat clicks
        ' unless other code sets it again.
        If SingleHeatWarning = True Then
            MessageBox.Show("Changes done in a Heat are only done for the heat you are updating", "Entering Heat View", MessageBoxButtons.OK, MessageBoxIcon.Information)
            SingleHeatWarning = False
        End If
    End Sub

    ''' <summary>
    ''' Marks the form as changed and records which unit the active session belongs to: 1 for
    ''' preliminary sessions, 2 for the single semi-final, and 3 for finals. For finals the active
    ''' heat also gets a pending flag and, when asked, a recalculation flag. Example: with 3
    ''' preliminary sessions and 1 semi-final, session 4 is unit 2 and session 5 is unit 3; with no
    ''' semi-final, session 4 is already unit 3.
    ''' </summary>
    Private Sub RegisterUserInput(ByVal _recalcFinal As Boolean)
        ThisFormHavePendingChanges = True
        If ActiveSession <= Comp.NumSessions Then
            PendingUpdatesInUnit(1) = True
        ElseIf Comp.NumSemiFinals = 1 AndAlso ActiveSession = Comp.NumSessions + 1 Then
            PendingUpdatesInUnit(2) = True
        ElseIf ActiveSession >= Comp.NumSessions + Comp.NumSemiFinals + 1 Then
            PendingUpdatesInUnit(3) = True
            ' PendingUpdatesInFinal and RecalcFinal are indexed by heat only, so the same heat
            ' number in either final session sets the same flag.
            PendingUpdatesInFinal(ActiveHeat) = True
            If _recalcFinal = True Then
                RecalcFinal(ActiveHeat) = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Copies the form's pending flags into ChOss, then clears them. This method only sets the
    ''' saved flags and never clears them, so a later save adds to earlier ones. Each session's
    ''' Session View disabling is stored as its advanced races mode.
    ''' </summary>
    Private Sub SaveAllData()
        ' A pending reseed is passed on once and then reset.
        If tmpReSeed = True Then
            ChOss.ReSeed = True
            tmpReSeed = False
        End If
        For s As Integer = 1 To Comp.TotNumSessions()
            ChOss.AdvancedRacesMode(s) = SessionViewDisabled(s)
        Next
        For u As Integer = 1 To 3
            If PendingUpdatesInUnit(u) = True Then
                ChOss.SavedUpdatesInUnit(u) = True
            End If
            PendingUpdatesInUnit(u) = False
        Next
        ' Final heat flags are copied for heats 1..NumHeats of the last session, TotNumSessions.
        For h As Integer = 1 To ChOss.NumHeats(Comp.TotNumSessions())
            If PendingUpdatesInFinal(h) = True Then
                ChOss.SavedUpdatesInFinal(h) = True
            End If
            PendingUpdatesInFinal(h) = False
            If RecalcFinal(h) = True Then
                ChOss.RecalcFinal(h) = True
            End If
            RecalcFinal(h) = False
        Next
        ' ThisFormHaveSavedChanges stays True from here on and decides the OK result on close.
        ThisFormHavePendingChanges = False
        ThisFormHaveSavedChanges = True
    End Sub

    ''' <summary>
    ''' Saving needs confirmation, and the default button is No, so pressing Enter keeps the changes
    ''' pending.
    ''' </summary>
    Private Sub btn_Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Save.Click
        If ThisFormHavePendingChanges = True Then
            Dim Answer As DialogResult = MessageBox.Show("Do you want to save your changes?", "Saving Changes...", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            If Answer = Windows.Forms.DialogResult.Yes Then
                SaveAllData()
            ElseIf Answer = Windows.Forms.DialogResult.No Then
                'Changes are kept pending, nothing is saved.
            Else
                MsgBox("Internal Error 1")
            End If
        Else
            MsgBox("No changes found. Nothing to save.")
        End If
    End Sub

    ''' <summary>
    ''' The form closes only through DialogResult; assigning it on a form shown with ShowDialog
    ''' closes that form. The result is OK when anything was saved during this form's life, now or
    ''' by an earlier Save, and Cancel otherwise. Answering No to the save question closes without
    ''' copying the pending flags.
    ''' </summary>
    Private Sub btn_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Close.Click
        Dim LineC, Line1, Line2 As String
        Dim Answer1 As DialogResult
        If ThisFormHavePendingChanges = True Then
            LineC = "Saving Changes..."
            Line1 = "You have unsaved changes." & vbCrLf & vbCrLf
            Line2 = "Do you want to save these changes before Closing?"
            ' Cancel is the default, so pressing Enter keeps the form open.
            Answer1 = MessageBox.Show(Line1 & Line2, LineC, MessageBoxButtons.YesNoCancel, MessageBoxIcon.Information, MessageBoxDefaultButton.Button3)
            If Answer1 = Windows.Forms.DialogResult.Yes Then
                SaveAllData()
                Me.DialogResult = Windows.Forms.DialogResult.OK
            ElseIf Answer1 = Windows.Forms.DialogResult.No Then
                If ThisFormHaveSavedChanges Then
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                Else
                    Me.DialogResult = Windows.Forms.DialogResult.Cancel
                End If
            ElseIf Answer1 = Windows.Forms.DialogResult.Cancel Then
                'The form stays open.
            Else
                MsgBox("Internal Error 2")
            End If
        Else
            ' With nothing pending the user still confirms the close; No is the default.
            Answer1 = MessageBox.Show("Do you want to Close?", "Closing...", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2)
            If Answer1 = Windows.Forms.DialogResult.Yes Then
                'No need to save since there are no pending changes
                If ThisFormHaveSavedChanges Then
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                Else
                    Me.DialogResult = Windows.Forms.DialogResult.Cancel
                End If
            ElseIf Answer1 = Windows.Forms.DialogResult.No Then
                'The form stays open.
            Else
                MsgBox("Internal Error 3")
            End If
        End If
    End Sub

End Class
