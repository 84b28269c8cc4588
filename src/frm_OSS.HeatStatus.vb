' Tracks and resets the progress of a competition's units (sessions, then semi-finals, then
' finals) and lays out the score-sheet form's panels and navigation buttons. Heat, race and draw
' state lives in the shared Comp structure, indexed by unit, heat, race and line, and every
' routine here that changes it saves it with CB.WriteCompFile. Resize, key and click events lead
' to ExpandCtrlPanel or ExpandDataPanel (or straight to ReConfigureFormPanels2 on resize). These
' then place the info panel and any tie-break panels beneath the button strip.
' CreateSessionButtonPanel rebuilds that strip with hidden session, heat and tie-break buttons.
Imports CB = BralaRa.M3
Imports System.Reflection
Imports System.Drawing.Printing
Imports System.Math
Imports System.Drawing
Imports System.Drawing.Bitmap
Imports System.Windows.Forms

Partial Public Class frm_OSS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Upper bound for btn_Session and the first dimension of btn_Heat when
    ''' CreateSessionButtonPanel sizes them; TotNumSessions must not exceed it.
    ''' </summary>
    Dim MaxUsedSessions As Int32
    ''' <summary>
    ''' Working score-sheet record that ClearTranOssArray returns to an empty state.
    ''' </summary>
    Dim TranOss As OnlineScoreSheet

    Dim ColorButtonPanelNotViewed As Color
    Dim ColorButtonPanelViewed As Color

    ''' <summary>
    ''' Tie-break panels, indexed 1 and 2 to match TB_Exists and RePositionTBPanel.
    ''' </summary>
    Dim pnl_TB() As Panel
    Dim btn_Session() As Button
    ''' <summary>
    ''' Heat buttons indexed (session, heat), created alongside btn_Session.
    ''' </summary>
    Dim btn_Heat(,) As Button
    Dim btn_TBsBeforeSemiFinals As Button
    Dim btn_TBsBeforeFinals As Button

    ''' <summary>
    ''' Reopens the first heat found with a line that has no result entered, so scoring can resume
    ''' there, then saves the competition file.
    ''' </summary>
    Private Sub ReSetHeatStatus()

        Dim ResetMadeActive As Boolean = False

        ' Units are numbered sessions first, then semi-finals, then finals; e.g. NumSessions=3,
        ' NumSemiFinals=1, NumFinals=2 gives units 1 to 6.
        For ReSetHeatCount As Int32 = 1 To Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals
            Dim FromHeat, ToHeat, Direction, Heat As Int32
            ' Sessions and semi-finals are searched from heat 1 upward, finals from their last
            ' heat down to heat 1; the ElseIf covers every other unit, so the direction is always
            ' set.
            If ReSetHeatCount <= Comp.NumSessions + Comp.NumSemiFinals Then
                FromHeat = 1
                ToHeat = Comp.OssNumHeats(ReSetHeatCount)
                Direction = +1
            ElseIf ReSetHeatCount > Comp.NumSessions + Comp.NumSemiFinals Then
                FromHeat = Comp.OssNumHeats(ReSetHeatCount)
                ToHeat = 1
                Direction = -1
            End If
            For Heat = FromHeat To ToHeat Step Direction
                For RaceCount As Int32 = 1 To Comp.OsxNumRaces(ReSetHeatCount, Heat)
                    For LineCount As Int32 = 1 To Comp.OssNumLines(ReSetHeatCount, Heat)
                        ' The first line whose result entry is empty marks its heat Active and its
                        ' race Open; the heat and race are only set, never cleared, so other heats
                        ' keep their status.
                        If Comp.OssRRE(ReSetHeatCount, Heat, RaceCount, LineCount) = "" Then
                            ResetMadeActive = True
                            Comp.OssHS(ReSetHeatCount, Heat) = HeatStatus.Active
                            Comp.OssRS(ReSetHeatCount, Heat, RaceCount) = RaceStatus.Open
                        End If
                        ' Each loop level repeats this check so that a single hit ends all four
                        ' loops and only one heat is reopened.
                        If ResetMadeActive Then
                            Exit For 'Only reset the first heat without any Finish Times entered.
                        End If
                    Next
                    If ResetMadeActive Then
                        Exit For 'Only reset the first heat without a Finish Time entered.
                    End If
                Next
                If ResetMadeActive Then
                    Exit For 'Only reset the first heat without a Finish Time entered.
                End If
            Next
            If ResetMadeActive Then
                Exit For 'Only reset the first heat without a Finish Time entered.
            End If
        Next
        ' Saved even when nothing was reset.
        Call CB.WriteCompFile(sp_CompFileName)
    End Sub
    ''' <summary>
    ''' Sets Status to -1 and shrinks every array of TranOss so that each dimension keeps only index
    ''' 0.
    ''' </summary>
    Private Sub ClearTranOssArray()
        Dim thisField As System.Reflection.FieldInfo
        For Each thisField In GetType(OnlineScoreSheet).GetFields
        Next
        TranOss.Status = -1
        ReDim TranOss.NumHeats(0)
        ReDim TranOss.xNumRaces(0, 0)
        ReDim TranOss.NumLines(0, 0)
        ReDim TranOss.HS(0, 0)
        ReDim TranOss.RS(0, 0, 0)
        ReDim TranOss.xRaces(0, 0, 0)
        ReDim TranOss.NumTPI(0)
        ReDim TranOss.Draw(0, 0, 0)
        ReDim TranOss.RRE(0, 0, 0, 0)
        ReDim TranOss.TRRE(0, 0, 0)
        ReDim TranOss.RRS(0, 0, 0, 0)
        ReDim TranOss.UsePP(0, 0)
        ReDim TranOss.PP(0, 0, 0)
        ReDim TranOss.Total(0, 0, 0)
        ReDim TranOss.CF(0, 0, 0)
        ReDim TranOss.GT(0, 0, 0)
        ReDim TranOss.Pos(0, 0, 0)
        ReDim TranOss.NewUnitID(0)
        ReDim TranOss.NewUnitName(0)

        ReDim TranOss.TBeF(0)
        ReDim TranOss.TBeFPos(0, 0)
        ReDim TranOss.TBeFGroup(0, 0)

        ReDim TranOss.NumTPI(0)
    End Sub
    Private Function vUnitToReCalculate() As Int32

    End Function
    Private Function vFinalHeatToReCalculated() As Boolean()

    End Function


    ''' <summary>
    ''' Returns the unit number to treat as open, or 0 when none is.
    ''' </summary>
    Function vOpenSession() As Int32
        Dim vLastSession As Int32 = Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals

        Dim ix, [iS], iH As Int32

        Dim xOpenSession As Int32 = 0

        ' The first unit, in unit order, with any Active heat wins; later units are not looked at.
        For [iS] = 1 To vLastSession                     'Loop thru ALL Sessions
            For iH = 1 To Comp.OssNumHeats([iS])               'Loop thru ALL Heats
                If Comp.OssHS([iS], iH) = HeatStatus.Active Then
                    xOpenSession = [iS]
                    Exit For
                End If
            Next
            If xOpenSession > 0 Then
                Exit For
            End If
        Next
        ' With no active heat, an active tie break decides instead: tie break 1 maps to the last
        ' session. Tie break 2 maps to the last session with no semi-final, or the semi-final unit
        ' (NumSessions+1) with one. Tie break 2 is checked second, so it overrides tie break 1
        ' when both are active.
        If xOpenSession = 0 Then
            If TB_Exists(1) Then
                If TB_Status(1) = TBStatus.Active Then
                    xOpenSession = Comp.NumSessions
                End If
            End If
            If TB_Exists(2) Then
                If TB_Status(2) = TBStatus.Active Then
                    If Comp.NumSemiFinals = 0 Then
                        xOpenSession = Comp.NumSessions
                    ElseIf Comp.NumSemiFinals = 1 Then
                        xOpenSession = Comp.NumSessions + 1
                    Else
                        ' Any other semi-final count only shows a message and leaves the result
                        ' unchanged.
                        MsgBox("Invalied value for NumSemiFinals: " & Comp.NumSemiFinals)
                    End If
                End If
            End If
        End If
        Return xOpenSession
    End Function
    Private Function vOpenHeat() As Int32   'Returns the LAST OPEN Heat

    End Function

    Private Function vOpenHeatHavePoints() As Int32  'Returns the FIRST OPEN Heat with Points Entered

    End Function

    Private Function vHeatStarted(ByVal cS As Int32, ByVal cH As Int32) As Boolean

    End Function

    Private Function vAllSessionRacesClosed() As Boolean

    End Function
    Private Function vAllSessionsClosed() As Boolean

    End Function
    Private Function vSemiFinalClosed() As Boolean

    End Function
    Private Function vSessionPopulated(ByVal cS As Int32) As Boolean

    End Function
    Private Function vSessionStarted(ByVal cS As Int32) As Boolean

    End Function
    Private Function vSessionClosed(ByVal cS As Int32) As Boolean

    End Function
    Private Function vSessionsStarted() As Boolean

    End Function
    Private Function vSemiFinalsStarted() As Boolean

    End Function
    Private Function vFinalsStarted() As Boolean

    End Function
    Private Function vFinalStarted() As Boolean()


    End Function

    Private Function vFinalStarted2nd() As Boolean()


    End Function
    Private Function vFinalFinished() As Boolean()

    End Function
    Private Function vLastRaceUpdatedInOpenHeat() As Boolean

    End Function



    Private Function vHeatOpenAllRacesClosed(ByVal cS As Int32, ByVal cH As Int32) As Boolean

    End Function

    Private Function vHeatHasNoPoints(ByVal cS As Int32, ByVal cH As Int32) As Boolean

    End Function
    Private Function vHeatHasSomePoints(ByVal cS As Int32, ByVal cH As Int32) As Boolean

    End Function
    Private Function vHeatHasAllPoints(ByVal cS As Int32, ByVal cH As Int32) As Boolean

    End Function

    Private Function RaceStatusVerified() As Boolean

    End Function
    Private Sub FindActiveHeatInfo(ByRef fUnitToReCalculate As Int32, _
                                    ByRef fFinalToReCalculated() As Boolean, _
                                    ByRef fOpenSession As Int32, _
                                    ByRef fOpenHeat As Int32, _
                                    ByRef fOpenHeatHavePoints As Boolean, _
                                    ByRef fLastRaceUpdatedInOpenHeat As Int32, _
                                    ByRef fSessionsStarted As Boolean, _
                                    ByRef fSemiFinalsStarted As Boolean, _
                                    ByRef fFinalsStarted As Boolean, _
                                    ByRef fAllSessionRacesClosed As Boolean, _
                                    ByRef fAllSessionsClosed As Boolean, _
                                    ByRef fAllSFsClosed As Boolean, _
                                    ByRef fFinalStarted() As Boolean, _
                                    ByRef fFinalStarted2nd() As Boolean, _
                                    ByRef fFinalFinished() As Boolean)

    End Sub
    Private Function HeatOpenStatus(ByVal cS As Int32, ByVal cH As Int32) As String

    End Function

    Private Function SessionStatus(ByVal cS As Int32) As String

    End Function
    Private Function SessionStatus_OLD(ByVal cS As Int32) As String

    End Function
    Private Function FindUnitStatus() As Int32



    End Function

    ''' <summary>
    ''' Empties the draw entry of every line in every heat from StartSession through the last final,
    ''' then saves; e.g. StartSession = NumSessions+1 clears only semi-finals and finals.
    ''' </summary>
    Private Sub DeletePopulatedTPIs(ByVal StartSession As Int32)

        Dim [iS], iH, iL As Int32
        For [iS] = StartSession To Comp.NumSessions + Comp.NumSemiFinals + Comp.NumFinals
            For iH = 1 To Comp.OssNumHeats([iS])
                For iL = 1 To Comp.OssNumLines([iS], iH)
                    Comp.OssDraw([iS], iH, iL) = ""
                Next
            Next
        Next
        Call CB.WriteCompFile(sp_CompFileName)

    End Sub

    Private Sub DeletePopulatedTPIs2(ByVal TbType As Int32)

    End Sub
    ''' <summary>
    ''' Grows the first dimension of the rider-name array while keeping its entries, since ReDim
    ''' Preserve can only change the last dimension.
    ''' </summary>
    Private Sub ReDimPreserve_TPIRiderName(ByRef TPIRiderName(,) As String, _
                                           ByVal NewLeftMostUpperBound As Int32)

        Dim SavedTPIRiderName(,) As String = TPIRiderName
        'Save UpperBound of left most dimension.
        Dim UbTPIRiderName As Integer = SavedTPIRiderName.GetUpperBound(0)

        Dim NumTPIPlaces As Integer

        ' Places per entry: 6 for a team, 2 for a pair, 1 for an individual; any other type leaves
        ' 0, giving a single column and no copied values.
        Select Case Comp.Type
            Case "Team"
                NumTPIPlaces = 6
            Case "Pair"
                NumTPIPlaces = 2
            Case "Ind"
                NumTPIPlaces = 1
        End Select

        'NOTE: Without OverFlow, You CAN NOT change the 2nd dimension.
        ReDim TPIRiderName(NewLeftMostUpperBound, NumTPIPlaces)

        Dim iTPI, iC As Int32
        ' Index 0 of both dimensions is not copied and comes back empty.
        For iTPI = 1 To UbTPIRiderName
            For iC = 1 To NumTPIPlaces
                TPIRiderName(iTPI, iC) = SavedTPIRiderName(iTPI, iC)
            Next
        Next

    End Sub

    ''' <summary>
    ''' Same approach as ReDimPreserve_TPIRiderName, applied to pony names.
    ''' </summary>
    Private Sub ReDimPreserve_TPIPonyName(ByRef TPIPonyName(,) As String, _
                                           ByVal NewLeftMostUpperBound As Int32)

        Dim SavedTPIPonyName(,) As String = TPIPonyName
        Dim UbTPIPonyName As Integer = SavedTPIPonyName.GetUpperBound(0)

        Dim NumTPIPlaces As Integer

        Select Case Comp.Type
            Case "Team"
                NumTPIPlaces = 6
            Case "Pair"
                NumTPIPlaces = 2
            Case "Ind"
                NumTPIPlaces = 1
        End Select

        'NOTE: Without OverFlow, You CAN NOT change the 2nd dimension.
        ReDim TPIPonyName(NewLeftMostUpperBound, 6)

        Dim iTPI, iC As Int32
        For iTPI = 1 To UbTPIPonyName
            For iC = 1 To NumTPIPlaces
                TPIPonyName(iTPI, iC) = SavedTPIPonyName(iTPI, iC)
            Next
        Next

    End Sub
    ''' <summary>
    ''' Relays out the panels only when the competition is not closing, rebuilding is not
    ''' suppressed, form 5 is not loading and form 5 is the active form; any one of these ends the
    ''' handler early.
    ''' </summary>
    Private Sub frm_OSS_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        If sp_CompIsClosing Then
            Exit Sub
        End If

        If spSuppressRebuildOfPanels Then
            Exit Sub
        End If
        If sp_FormIsLoading(5) Then
            Exit Sub
        End If

        If sp_ActiveFormNum <> 5 Then
            Exit Sub
        End If

        ' "Auto" is neither "High" nor "Low", so the control-button tooltip keeps its current
        ' text.
        ReConfigureFormPanels2(False, "Auto")
        RePositionSessionButtonPanel()
        RePositionOSSPanel()
        If TB_Exists(1) Then
            RePositionTBPanel(1)
        End If
        If TB_Exists(2) Then
            RePositionTBPanel(2)
        End If

    End Sub
    Private Sub ReConfigureFormPanels(ByVal FirstTime As Boolean, _
                                      ByVal FormDataStart As String)
        MsgBox("Do Not Use!")
    End Sub

    ''' <summary>
    ''' Lays out the header, control and data panels through ReConfMainPanels2 and sets the tooltip
    ''' of the control button to match which panel is uppermost.
    ''' </summary>
    Private Sub ReConfigureFormPanels2(ByVal FirstTime As Boolean, _
                                       ByVal NewFormDataStart As String)

        ' In auto-test mode this form's layout count (slot 5) is increased on each call.
        If tpAutoTest Then
            spFormPanelsResetCounter(5) = spFormPanelsResetCounter(5) + 1
        End If
        ReConfMainPanels2("frm_OSS", FirstTime, NewFormDataStart, Me, _
                          pnl_FormHeader, pnl_FormCtrl, pnl_FormData)


        Select Case NewFormDataStart
            Case "High"
                ttip_CtrlButton.SetToolTip(btn_Ctrl, ShowControlsMsgHigh)

            Case "Low"
                ttip_CtrlButton.SetToolTip(btn_Ctrl, ShowControlsMsgLow)

        End Select

    End Sub
    ''' <summary>
    ''' Toggles between the two layouts: a visible control panel is hidden by expanding the data
    ''' panel, otherwise the control panel is shown.
    ''' </summary>
    Private Sub btn_Ctrl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Ctrl.Click

        If pnl_FormCtrl.Visible Then
            ExpandDataPanel()
        Else
            ExpandCtrlPanel()
        End If

    End Sub

    Private Sub pnl_FormHeader_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnl_FormHeader.Click
        ExpandCtrlPanel()

    End Sub
    Private Sub pnl_FormData_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnl_FormData.Click
        ExpandDataPanel()

    End Sub
    Private Sub pnl_FormDataInfo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnl_FormDataInfo.Click
        ExpandDataPanel()

    End Sub
    Private Sub Handler_pnl_TB_Click(ByVal Sender As Object, ByVal e As System.EventArgs)

        ExpandDataPanel()

    End Sub

    Private Sub Handler_pnl_TB_Scroll(ByVal Sender As Object, ByVal e As System.EventArgs)

        DumpOssControlsCoordinates()

    End Sub

    ''' <summary>
    ''' Page Down shows the control panel, Page Up expands the data panel, F1 shows the key hint and
    ''' F5 opens the results. Each of these keys is suppressed so no child control also receives it.
    ''' </summary>
    Private Sub Me_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        If e.KeyCode = Keys.Next Then
            e.SuppressKeyPress = True
            ExpandCtrlPanel()
        End If
        If e.KeyCode = Keys.Prior Then
            e.SuppressKeyPress = True
            ExpandDataPanel()
        End If
        If e.KeyCode = Keys.F1 Then
            e.SuppressKeyPress = True
            MsgBox("F5 = View Preliminary Results.")
        End If
        If e.KeyCode = Keys.F5 Then
            e.SuppressKeyPress = True

            ViewResults()

        End If
    End Sub

    ''' <summary>
    ''' Places the info panel under the button strip, with a margin on each side. E.g. margin 5,
    ''' strip height 60, data panel 400x300 gives location (5,70), width 390 and height 300-5-60-5-5
    ''' = 225.
    ''' </summary>
    Private Sub RePositionOSSPanel()
        pnl_FormDataInfo.Location = New Point(spPanelDataMargin, spPanelDataMargin + pnl_FormDataButtons.Size.Height + spPanelDataMargin)
        pnl_FormDataInfo.Width = pnl_FormData.Size.Width - 2 * spPanelDataMargin
        pnl_FormDataInfo.Height = pnl_FormData.Size.Height - spPanelDataMargin - _
                                pnl_FormDataButtons.Size.Height - _
                                spPanelDataMargin - spPanelDataMargin
    End Sub


    ''' <summary>
    ''' Gives a tie-break panel the same bounds as the info panel, so both fill the same area of the
    ''' data panel.
    ''' </summary>
    Private Sub RePositionTBPanel(ByVal xPanel As Int32)


        pnl_TB(xPanel).Location = New Point(spPanelDataMargin, spPanelDataMargin + pnl_FormDataButtons.Size.Height + spPanelDataMargin)
        pnl_TB(xPanel).Width = pnl_FormData.Size.Width - 2 * spPanelDataMargin
        pnl_TB(xPanel).Height = pnl_FormData.Size.Height - spPanelDataMargin - _
                                pnl_FormDataButtons.Size.Height - _
                                spPanelDataMargin - spPanelDataMargin
    End Sub
    ''' <summary>
    ''' Shows the control panel and lays out the form in "Low" mode. Nothing changes when both
    ''' print-empty options are set.
    ''' </summary>
    Private Sub ExpandCtrlPanel()

        If (Comp.RaceOnlyPrintEmptySS And Comp.DrawOnlyPrintEmptySS) Then
            Exit Sub
        End If

        pnl_FormCtrl.Visible = True

        ReConfigureFormPanels2(False, "Low")
        RePositionOSSPanel()

        If TB_Exists(1) Then
            RePositionTBPanel(1)
        End If
        If TB_Exists(2) Then
            RePositionTBPanel(2)
        End If

        pnl_FormDataInfo.Refresh()


        PosFirstFree()
        Call DumpOssControlsCoordinates()



    End Sub

    ''' <summary>
    ''' Hides the control panel and lays out the form in "High" mode. As well as the print-empty
    ''' check, this also requires form 5 to be saved, so the controls stay open until then.
    ''' </summary>
    Private Sub ExpandDataPanel()

        If (Comp.RaceOnlyPrintEmptySS And Comp.DrawOnlyPrintEmptySS) Then
            Exit Sub
        End If
        If Not Comp.FormIsSaved(5) Then
            Exit Sub
        End If

        pnl_FormCtrl.Visible = False
        btn_Ctrl.Text = txtComT004
        ReConfigureFormPanels2(False, "High")
        RePositionOSSPanel()

        If TB_Exists(1) Then
            RePositionTBPanel(1)
        End If
        If TB_Exists(2) Then
            RePositionTBPanel(2)
        End If

        pnl_FormDataInfo.Refresh()
        PosFirstFree()

        Call DumpOssControlsCoordinates()
    End Sub

    ''' <summary>
    ''' Rebuilds the button strip: removes and disposes its old controls, then adds hidden session,
    ''' heat and tie-break buttons with their click handlers.
    ''' </summary>
    Private Sub CreateSessionButtonPanel()
        Dim Session, Heat As Int32
        Dim yPos As Int32 = 0
        Dim xPos, AdjHeatigo As Int32

        xPos = 0
        AdjHeatigo = 0

        ' ReDim without Preserve drops any references to earlier buttons; those buttons are
        ' disposed below.
        ReDim btn_Session(MaxUsedSessions)
        ReDim btn_Heat(MaxUsedSessions, MaxUsedHeats)

        Dim ControlsList As New ArrayList
        Dim C, D As Control

        ' The controls are copied to a separate list first, because removing items from Controls
        ' while looping over it would change the collection during the loop.
        For Each C In pnl_FormDataButtons.Controls
            ControlsList.Add(C)
        Next
        For Each D In ControlsList
            pnl_FormDataButtons.Controls.Remove(D)
            D.Dispose()
        Next D

        pnl_FormDataButtons.BorderStyle = BorderStyle.FixedSingle
        pnl_FormDataButtons.BackColor = spFormDataHeaderBackColour

        ' Session buttons sit on row y=0 at x=10, 20, 30 and so on, with the session number as
        ' their name.
        For Session = 1 To TotNumSessions
            xPos = xPos + 10
            btn_Session(Session) = New Button
            btn_Session(Session).Name = CStr(Session)
            btn_Session(Session).Visible = False
            btn_Session(Session).Location = New Point(xPos, yPos)
            AddHandler btn_Session(Session).Click, AddressOf Handler_btn_Session_Click
            AddHandler btn_Session(Session).KeyDown, AddressOf Handler_btn_Session_KeyDown
            pnl_FormDataButtons.Controls.Add(btn_Session(Session))
        Next Session

        yPos = yPos + 10

        ' Heat buttons sit on row y=10 at x positions taken from AdjHeatigo, which keeps rising
        ' across all sessions. Each button is named "session.heat", e.g. "2.3".
        For Session = 1 To TotNumSessions
            For Heat = 1 To MaxUsedHeats
                xPos = xPos + 10
                AdjHeatigo = AdjHeatigo + 10
                btn_Heat(Session, Heat) = New Button
                btn_Heat(Session, Heat).Name = CStr(Session) & "." & CStr(Heat)
                btn_Heat(Session, Heat).Visible = False
                btn_Heat(Session, Heat).Location = New Point(AdjHeatigo, yPos)
                AddHandler btn_Heat(Session, Heat).Click, AddressOf Handler_btn_Heat_Click
                pnl_FormDataButtons.Controls.Add(btn_Heat(Session, Heat))
            Next Heat
        Next Session

        ' Tie break 1 uses the session-click handler and tie break 2 the semi-final-click handler;
        ' both start with the not-viewed colour.
        btn_TBsBeforeSemiFinals = New Button
        btn_TBsBeforeSemiFinals.Text = "Tie Break 1"
        btn_TBsBeforeSemiFinals.Size = New Size(50, 50)
        btn_TBsBeforeSemiFinals.BackColor = ColorButtonPanelNotViewed
        btn_TBsBeforeSemiFinals.Visible = False
        AddHandler btn_TBsBeforeSemiFinals.Click, AddressOf Handler_btn_TBSession_Click
        pnl_FormDataButtons.Controls.Add(btn_TBsBeforeSemiFinals)

        btn_TBsBeforeFinals = New Button
        btn_TBsBeforeFinals.Text = "Tie Break 2"
        btn_TBsBeforeFinals.Size = New Size(50, 50)
        btn_TBsBeforeFinals.BackColor = ColorButtonPanelNotViewed
        btn_TBsBeforeFinals.Visible = False
        AddHandler btn_TBsBeforeFinals.Click, AddressOf Handler_btn_TBSemiFinal_Click
        pnl_FormDataButtons.Controls.Add(btn_TBsBeforeFinals)

    End Sub

End Class
