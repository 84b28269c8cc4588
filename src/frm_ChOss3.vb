' Provides an editing screen for race results and penalty points. A row of session buttons, each
' with its own heat buttons, selects one heat, and that heat's lines appear as a grid of read-only
' text boxes with rotated race headings painted above them. The boxes are created once at the
' largest size needed and reused: ReDisplayHeatPanel shows, fills and places them for the chosen
' heat and writes session, heat, race and line into each box's Name, so the shared click and key
' handlers can recover the cell. Before each redisplay the three EnabledFunctionGroup arrays are
' rebuilt from heat and race statuses, and an edit is refused when its flag is False. An accepted
' edit is written straight into ChOss and into the box, while pending flags per unit and per final
' stay local until SaveAllData copies them into ChOss. Load must run ApplyLanguage before it
' builds the info text, and FindSessionStatus, CreateSHButtons and CreateControls before it lays
' out the form.
Imports System.IO

Public Class frm_ChOss3

    ''' <summary>
    ''' Chooses between the per-race grid (False) and a single total column per line (True); every
    ''' build, display, grey-out and paint routine branches on it.
    ''' </summary>
    Private TotalsOnly As Boolean = False
    ''' <summary>
    ''' Set by RegisterUserInput after any accepted edit and cleared by SaveAllData; the Save and
    ''' Close buttons use it to decide whether to ask about saving.
    ''' </summary>
    Private ThisFormHavePendingChanges As Boolean = False
    ''' <summary>
    ''' Becomes True after the first SaveAllData and makes the close paths return OK rather than
    ''' Cancel, even if later edits are discarded.
    ''' </summary>
    Private ThisFormHaveSavedChanges As Boolean = False
    ''' <summary>
    ''' Session and heat shown in pnl_Heat, set by the button handlers; the paint handler and
    ''' RegisterUserInput read them instead of taking parameters.
    ''' </summary>
    Private ActiveSession As Integer
    Private ActiveHeat As Integer
    Private lbl_HeatHeader As Label
    Private tbox_TPI() As TextBox                                                   '   Display Unit Names in a Text Box
    Private tbox_RaceName() As TextBox
    Private tbox_PP As TextBox
    ''' <summary>
    ''' Indexed (race, line). It is sized for the largest race and line counts so that any heat fits
    ''' without creating new boxes.
    ''' </summary>
    Private tbox_RRE(,) As TextBox
    ''' <summary>
    ''' One penalty-point box per line, indexed by line number from 1.
    ''' </summary>
    Private tbox_PPE() As TextBox
    Private tbox_TRRE() As TextBox
    ''' <summary>
    ''' Overwritten in CreateControls with the widest measured unit name before any box is sized.
    ''' </summary>
    Private TPIX As Integer = 200                                               '   The Width of the Unit Name Text Boxes
    Private RaceX As Integer = 40                                               '   The Width of the Race Result Text Boxes
    ''' <summary>
    ''' Row height; the vertical pitch between rows is ControlY + SpaceBetweenControlsH, which is 40
    ''' with these values.
    ''' </summary>
    Private ControlY As Integer = 20
    ''' <summary>
    ''' Used as both the horizontal and the vertical gap between boxes in the heat panel.
    ''' </summary>
    Private SpaceBetweenControlsH As Integer = 20
    Private btn_Session() As Button
    ''' <summary>
    ''' Indexed (session, heat); ReDim Preserve on this array can only grow the heat dimension.
    ''' </summary>
    Private btn_Heat(,) As Button
    ''' <summary>
    ''' Gap in pixels around and between the session and heat buttons in pnl_SHBP.
    ''' </summary>
    Private SHBPMargin As Integer = 5
    ''' <summary>
    ''' Filled by ReCalcSHBP; it is still 0 when CreateSHButtons first uses it.
    ''' </summary>
    Private SHBPSesButWidth As Integer
    ''' <summary>
    ''' Sized when the form object is constructed, so Comp.TotNumSessions must already be set by
    ''' then; one heat-button width per session, filled by ReCalcSHBP.
    ''' </summary>
    Private SHBPHeatButWidth(Comp.TotNumSessions) As Integer
    Private Msg1L1 As String
    Private Msg1L2 As String
    Private Msg1L2a As String
    Private Msg1L2b As String
    Private Msg1L3 As String
    Private Msg1L4 As String
    Private tbox_RRE_ExecuteCode As Boolean
    Private tbox_PP_ExecuteCode As Boolean
    Private PointsHaveBeenDeleted As Boolean
    ''' <summary>
    ''' Set when an edit touches a session that already had results at load time; SaveAllData moves
    ''' it into ChOss.ReSeed, so the flag reaches ChOss only when the user saves.
    ''' </summary>
    Private tmpReSeed As Boolean = False
    ''' <summary>
    ''' The first regular session with no race results at all, or Comp.NumSessions + 1 when every
    ''' regular session has some.
    ''' </summary>
    Private FirstNotStartedSession As Integer
    ''' <summary>
    ''' These three are indexed by session from 1 and are recomputed once, at load, by
    ''' FindSessionStatus.
    ''' </summary>
    Private SessionPopulated() As Boolean
    Private SessionHavePoints() As Boolean
    Private SessionAllRacesDone() As Boolean
    Private PendingUpdatesInUnit(3) As Boolean                              '   (1) = Session, (2) = Semi, (3) = Final
    Private PendingUpdatesInFinal() As Boolean                              '   Indexed on Final Number (1 for Upper Final, #(1+Lower Finals) for Lower Finals
    Private RecalcFinal() As Boolean                                        '   Indexed on Final Number (1 for Upper Final, #(1+Lower Finals) for Lower Finals
    ''' <summary>
    ''' Applied as ForeColor to the result boxes by GreyOutControls; the boxes stay clickable, and
    ''' the colour is only a hint.
    ''' </summary>
    Private EnabledButtonForeColor As Drawing.Color = Color.Black
    Private DisabledButtonForeColor As Drawing.Color = Color.Gray
    ''' <summary>
    ''' Indexed (session, heat, race); Group2 and Group3 are indexed (session, heat), because
    ''' penalty and total points apply to a whole heat.
    ''' </summary>
    Private EnabledFunctionGroup1(,,) As Boolean                            ' Functions: GetNewPoints
    Private EnabledFunctionGroup2(,) As Boolean                             ' Functions: GetNewPenaltyPoints
    Private EnabledFunctionGroup3(,) As Boolean                             ' Functions: GetNewTotalPoints
    ''' <summary>
    ''' Only entries 1 and 2 are filled; both are passed to the refusal dialog shown when an edit is
    ''' not enabled.
    ''' </summary>
    Private newSpecificText(2) As String
    Private HeatPanelOK As Boolean = False                                      '   Indicates when the Heat Panel can be repainted (Set to True at end of ReDisplayHeatPanel)
    ''' <summary>
    ''' Hold the form's scroll offset across the modal edit dialogs so the view can be put back
    ''' afterwards.
    ''' </summary>
    Private VScrollPos As Integer
    Private HScrollPos As Integer
    Private UserResponce As DialogResult
    Private MsgLine() As String
    ''' <summary>
    ''' One-element array handed to the confirmation dialog; after the dialog closes, element 0 is
    ''' read to see whether the user asked not to be asked again.
    ''' </summary>
    Private tmpDisFutureSaveMsgs(0) As Boolean

    Private Sub ChOss3_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        ' Fills the client area of M11.F0 with a 10-pixel border on every side.
        Me.WindowState = Windows.Forms.FormWindowState.Normal
        Me.Location = New Drawing.Point(10, 10)
        Me.Height = M11.F0.ClientRectangle.Height - 20
        Me.Width = M11.F0.ClientRectangle.Width - 20

        ' Must come before the message text is built, because it loads Msg1L1 to Msg1L4 and the
        ' two halves of Msg1L2.
        ApplyLanguage()

        ' Definitions
        ReDim PendingUpdatesInUnit(3)
        ' Both final arrays are indexed by heat number of the last session, so their size is that
        ' session's heat count.
        ReDim PendingUpdatesInFinal(ChOss.NumHeats(Comp.TotNumSessions))
        ReDim RecalcFinal(ChOss.NumHeats(Comp.TotNumSessions))

        ' Create Textinfo
        Msg1L1 &= vbCrLf & vbCrLf
        ' Rebuilt from its two translated halves with tab spacing rather than appended to.
        Msg1L2 = vbTab & vbTab & Msg1L2a & vbTab & vbTab & vbTab & Msg1L2b & vbCrLf & vbCrLf
        Msg1L3 &= vbCrLf & vbCrLf
        Msg1L4 = Msg1L4


        ' Tracks the end of the text so far; each segment is inserted there with SelectionFont set
        ' first, so the font applies only to that segment.
        Dim tmpCurrPos As Integer = 0
        ' Place the Text
        rtbox_Info.BackColor = Me.BackColor
        rtbox_Info.BorderStyle = BorderStyle.FixedSingle
        rtbox_Info.Clear()
        rtbox_Info.SelectionFont = New Font("Arial", 12, FontStyle.Bold Or FontStyle.Italic)
        rtbox_Info.Select(tmpCurrPos, 0)
        rtbox_Info.SelectedText = Msg1L1
        tmpCurrPos += Msg1L1.Length
        rtbox_Info.SelectionFont = New Font("Arial", 10, FontStyle.Regular)
        rtbox_Info.Select(tmpCurrPos, 0)
        rtbox_Info.SelectedText = Msg1L2
        tmpCurrPos += Msg1L2.Length
        rtbox_Info.SelectionFont = New Font("Arial", 10, FontStyle.Regular)
        rtbox_Info.Select(tmpCurrPos, 0)
        rtbox_Info.SelectedText = Msg1L3
        tmpCurrPos += Msg1L3.Length
        rtbox_Info.SelectionFont = New Font("Arial", 12, FontStyle.Bold Or FontStyle.Italic)
        ' Only the last segment gets red bold italic; the first is bold italic in the default
        ' colour.
        rtbox_Info.SelectionColor = Color.Red
        rtbox_Info.Select(tmpCurrPos, 0)
        rtbox_Info.SelectedText = Msg1L4
        tmpCurrPos += Msg1L4.Length

        ' Find the Status of the Sessions (x)
        ReDim SessionPopulated(Comp.TotNumSessions)
        ' Sized for all sessions including semi-finals and finals, then filled by
        ' FindSessionStatus.
        ReDim SessionHavePoints(Comp.TotNumSessions)
        ReDim SessionAllRacesDone(Comp.TotNumSessions)
        FindSessionStatus()

        ' Define Panels
        CreateSHButtons()
        ' CreateSHButtons must run first, because RePosSHBP below positions those buttons.
        CreateControls()

        '   Now Display the Controls
        lbl_Heading.Location = New Drawing.Point(10, 20)

        ' Heading, info box, session/heat buttons and heat panel are stacked top to bottom with
        ' 20- or 10-pixel gaps.
        rtbox_Info.Location = New Drawing.Point(10, (lbl_Heading.Location.Y + lbl_Heading.Height + 20))
        rtbox_Info.Width = 800
        rtbox_Info.Height = 150

        pnl_SHBP.Location = New Drawing.Point(20, (rtbox_Info.Location.Y + rtbox_Info.Height + 20))
        ' The width must be set before RePosSHBP, because ReCalcSHBP divides this width among the
        ' session and heat buttons.
        pnl_SHBP.Width = Me.ClientRectangle.Width - 20 - 20
        RePosSHBP()

        ' Depends on pnl_SHBP.Height, which RePosSHBP has just set.
        pnl_Heat.Location = New Drawing.Point(20, (pnl_SHBP.Location.Y + pnl_SHBP.Height + 10))
        pnl_Heat.Width = Me.ClientRectangle.Width - 20 - 20

        ' Save, Close and the two session/heat labels form a column 20 pixels right of the info
        ' box.
        btn_Save.Location = New Point((rtbox_Info.Location.X + rtbox_Info.Width + 20), rtbox_Info.Location.Y)
        btn_Save.Height = 30

        btn_Close.Location = New Point(btn_Save.Location.X, (btn_Save.Location.Y + btn_Save.Height + 20))
        btn_Close.Height = 30

        lbl_Session.Location = New Drawing.Point((rtbox_Info.Location.X + rtbox_Info.Width + 20), (btn_Close.Location.Y + btn_Close.Height + 20))
        lbl_Heat.Location = New Drawing.Point((rtbox_Info.Location.X + rtbox_Info.Width + 20), (lbl_Session.Location.Y + lbl_Session.Height + 10))

        ' Stop Guide at Empty Races
        newSpecificText(1) = "- No updates can be made to a race unless that race has been closed."
        ' These rules are checked by InitDisabledFunctionsGroup1 and Group2; the click on session
        ' 1 that follows is what first fills the heat panel.
        newSpecificText(2) = "- No updates can be made to the Penalty Points unless its associated heat has been closed."

        ' Display First HeatPanel
        Handler_btn_Session_Click(btn_Session(1), EventArgs.Empty)

    End Sub

    ''' <summary>
    ''' Copies the translated strings held in the txt... variables into captions and into the
    ''' message fragments used by Load.
    ''' </summary>
    Private Sub ApplyLanguage()
        Me.Text = txtF23T101
        lbl_Heading.Text = txtF23T111

        btn_Save.Text = txtComT001
        btn_Close.Text = txtComT002

        Msg1L1 = txtF23T311
        Msg1L2a = txtF23T321
        Msg1L2b = txtF23T322
        Msg1L3 = txtF23T351
        Msg1L4 = txtF23T361

    End Sub

    ''' <summary>
    ''' Creates every text box once, sized for ChOss.MaxUsedLines and ChOss.MaxUsedRaces, and places
    ''' the name and result columns; penalty boxes are positioned later per heat by
    ''' ReDisplayHeatPanel. Index 0 of each array is left empty because all loops start at 1.
    ''' </summary>
    Private Sub CreateControls()

        Dim tmpX As Integer = 20
        Dim tmpY As Integer = 80
        Dim tmpHeight As Integer = 20
        Dim tmpFontSize As Integer = 14
        Dim tmpThisWidth As Integer = 20

        Dim tmpRRW As Integer = 30
        Dim tmpRRH As Integer = 20
        Dim tmpPPEW As Integer = 30
        Dim tmpPPEH As Integer = 20
        Dim tmpProjY As Integer = 10
        Dim tmpAdjY As Integer = 10
        Dim tmpX3 As Integer = 10
        Dim tmpY3 As Integer = 10

        ReDim tbox_TPI(ChOss.MaxUsedLines)

        If TotalsOnly = False Then
            ReDim tbox_RaceName(ChOss.MaxUsedRaces)
        End If

        If TotalsOnly = False Then
            ReDim tbox_RRE(ChOss.MaxUsedRaces, ChOss.MaxUsedLines)
        End If

        ReDim tbox_PPE(ChOss.MaxUsedLines)

        If TotalsOnly = True Then
            ReDim tbox_TRRE(ChOss.MaxUsedLines)
        End If

        ' *****************************
        ' Find the Maximum Width Needed
        ' *****************************
        Dim tmpLH1 As New Label
        ' A temporary AutoSize label in the same font as the name boxes measures each unit name.
        ' It has to be on the form for Width to follow Text, and it is removed afterwards. Only
        ' the heats of session 1 are measured.
        tmpLH1.Font = New System.Drawing.Font("Arial", 12, Drawing.FontStyle.Regular)
        tmpLH1.AutoSize = True
        Me.Controls.Add(tmpLH1)
        Dim tmpMaxTextWidth As Integer = 0
        Dim tmpThisTextWidth As Integer = 0
        For HeatX As Integer = 1 To ChOss.NumHeats(1)
            For LineY As Integer = 1 To ChOss.NumLines(1, HeatX)
                tmpLH1.Text = ChOss.UnitName(1, HeatX, LineY)
                tmpThisTextWidth = tmpLH1.Width
                If tmpMaxTextWidth < tmpThisTextWidth Then
                    tmpMaxTextWidth = tmpThisTextWidth
                End If
            Next
        Next
        TPIX = tmpMaxTextWidth
        Me.Controls.Remove(tmpLH1)

        ' Name tbox_line(x)
        pnl_Heat.BackColor = Color.Pink
        pnl_Heat.AutoScroll = True
        Me.Controls.Add(pnl_Heat)

        ' Name boxes are read-only and skipped by Tab, because they only label the rows.
        For LineY = 1 To ChOss.MaxUsedLines
            tbox_TPI(LineY) = New TextBox
            tbox_TPI(LineY).Font = New System.Drawing.Font("Arial", 12, Drawing.FontStyle.Regular)
            tbox_TPI(LineY).Size = New Drawing.Size(TPIX, ControlY)
            tbox_TPI(LineY).BackColor = Color.WhiteSmoke
            tbox_TPI(LineY).ReadOnly = True
            tbox_TPI(LineY).TabStop = False
            pnl_Heat.Controls.Add(tbox_TPI(LineY))
        Next

        ' Name tbox_raceName(x)
        If TotalsOnly = False Then
            For Race = 1 To ChOss.MaxUsedRaces
                For LineY = 1 To ChOss.MaxUsedLines
                    ' Each result box is read-only; edits go through the click or key-press
                    ' handlers, which open the update dialog.
                    tbox_RRE(Race, LineY) = New TextBox
                    tbox_RRE(Race, LineY).TextAlign = Windows.Forms.HorizontalAlignment.Center
                    tbox_RRE(Race, LineY).Size = New Drawing.Size(RaceX, tmpRRH)
                    tbox_RRE(Race, LineY).ReadOnly = True
                    tbox_RRE(Race, LineY).BackColor = Color.White
                    ' Click The Pending_tbox_Race
                    AddHandler tbox_RRE(Race, LineY).Click, AddressOf Handler_tbox_RRE_Click
                    ' KeyPress is wired to a handler taking plain EventArgs, which VB's relaxed
                    ' delegate conversion allows; any key in the box opens the same dialog as a
                    ' click.
                    AddHandler tbox_RRE(Race, LineY).KeyPress, AddressOf Handler_tbox_RRE_KeyPress
                    pnl_Heat.Controls.Add(tbox_RRE(Race, LineY))
                Next
            Next
        End If

        ' Name tbox_raceName(x)
        If TotalsOnly = True Then
            For LineY = 1 To ChOss.MaxUsedLines
                tbox_TRRE(LineY) = New TextBox
                tbox_TRRE(LineY).TextAlign = Windows.Forms.HorizontalAlignment.Center
                tbox_TRRE(LineY).Size = New Drawing.Size(RaceX, tmpPPEH)
                tbox_TRRE(LineY).ReadOnly = True
                tbox_TRRE(LineY).BackColor = Color.White
                ' Click The Pending_tbox_Race
                AddHandler tbox_TRRE(LineY).Click, AddressOf Handler_tbox_Total_Click
                AddHandler tbox_TRRE(LineY).KeyPress, AddressOf Handler_tbox_Total_KeyPress
                pnl_Heat.Controls.Add(tbox_TRRE(LineY))
            Next
        End If

        ' Name tbox_PPE(x) 

        For LineY = 1 To ChOss.MaxUsedLines
            ' Penalty boxes get no location here, because their column depends on how many races
            ' the displayed heat has.
            tbox_PPE(LineY) = New TextBox
            tbox_PPE(LineY).TextAlign = Windows.Forms.HorizontalAlignment.Center
            tbox_PPE(LineY).Size = New Drawing.Size(RaceX, tmpPPEH)
            tbox_PPE(LineY).ReadOnly = True
            tbox_PPE(LineY).BackColor = Color.White
            ' Click The Pending_tbox_Race
            AddHandler tbox_PPE(LineY).Click, AddressOf Handler_tbox_PPE_Click
            AddHandler tbox_PPE(LineY).KeyPress, AddressOf Handler_tbox_PPE_KeyPress
            pnl_Heat.Controls.Add(tbox_PPE(LineY))
        Next


        '   Place New Controls
        Dim tmpX11 As Integer = tmpX
        Dim tmpY11 As Integer = tmpY

        For LineY = 1 To ChOss.MaxUsedLines
            tbox_TPI(LineY).Location = New Point(tmpX11, tmpY11)
            tmpY11 += ControlY + SpaceBetweenControlsH
        Next

        If TotalsOnly = False Then
            ' The first result column starts one gap right of the name column. With TPIX = 150 the
            ' columns are at x = 190, 250, 310, and so on, stepping RaceX + 20 = 60.
            tmpX11 = tmpX + TPIX + SpaceBetweenControlsH
            tmpY11 = tmpY

            For Race = 1 To ChOss.MaxUsedRaces
                tmpY11 = tmpY
                For LineY = 1 To ChOss.MaxUsedLines
                    tbox_RRE(Race, LineY).Location = New Point(tmpX11, tmpY11)
                    tmpY11 += ControlY + SpaceBetweenControlsH
                Next
                tmpX11 += RaceX + SpaceBetweenControlsH
            Next

        End If

        If TotalsOnly = True Then
            ' The total column leaves room for one result-box width plus gap before it.
            tmpX11 = tmpX + TPIX + SpaceBetweenControlsH + RaceX + SpaceBetweenControlsH
            tmpY11 = tmpY

            For LineY = 1 To ChOss.MaxUsedLines
                tbox_TRRE(LineY).Location = New Point(tmpX11, tmpY11)
                tmpY11 += ControlY + SpaceBetweenControlsH
            Next

        End If

        Exit Sub

    End Sub

    ''' <summary>
    ''' Rebuilds the enable flags, hides every box, shows and fills only the boxes of heat cH in
    ''' session cS, puts the penalty column after the last race, sizes the panel to the rows used,
    ''' then greys out disabled cells. The box Names set here are what the click handlers later
    ''' parse.
    ''' </summary>
    Private Sub ReDisplayHeatPanel(ByVal cS As Integer, ByVal cH As Integer)

        ' Set Enabled / Disabled variables
        InitDisabledFunctionsGroups()

        ' Session and heat captions for the panel come from Comp's description helpers.
        lbl_Session.Text = Comp.SessionDesc(cS, False, False)
        lbl_Heat.Text = Comp.HeatDesc(cS, cH, ChOss.NumHeats(cS), True, False, False, False)

        ' Check change
        If M12.tpAutoTest = True Then
            ' In auto-test mode an "x" prefix marks the captions as changed.
            lbl_Session.Text = "x" & lbl_Session.Text
        End If
        If M12.tpAutoTest = True Then
            lbl_Heat.Text = "x" & lbl_Heat.Text
        End If

        ' Hide Everything....
        If TotalsOnly = False Then
            ' Every box is hidden first, because the previous heat may have had more lines or
            ' races than this one.
            For LineY As Integer = 1 To ChOss.MaxUsedLines
                tbox_TPI(LineY).Visible = False
                ' This loop variable shadows the RaceX field only inside this For block; later
                ' code in the method uses the field width again.
                For RaceX As Integer = 1 To ChOss.MaxUsedRaces
                    tbox_RRE(RaceX, LineY).Visible = False
                Next
                tbox_PPE(LineY).Visible = False
            Next

        Else
            For LineY = 1 To ChOss.MaxUsedLines
                tbox_TPI(LineY).Visible = False
                tbox_PPE(LineY).Visible = False
                tbox_TRRE(LineY).Visible = False
            Next
        End If

        ' Display all Visible Boxes
        If TotalsOnly = False Then
            For LineY = 1 To ChOss.NumLines(cS, cH)
                tbox_TPI(LineY).Visible = True
                tbox_TPI(LineY).Text = ChOss.UnitName(cS, cH, LineY)
                For Race = 1 To ChOss.NumRaces(cS, cH)
                    tbox_RRE(Race, LineY).Visible = True
                    tbox_RRE(Race, LineY).Name = cS & "." & cH & "." & Race & "." & LineY
                    tbox_RRE(Race, LineY).Text = ChOss.RRE(cS, cH, Race, LineY)
                Next
                tbox_PPE(LineY).Visible = True
                ' Penalty boxes use three parts, "session.heat.line", matching what
                ' Handler_tbox_PPE_Click expects.
                tbox_PPE(LineY).Name = cS & "." & cH & "." & LineY
                tbox_PPE(LineY).Text = ChOss.PP(cS, cH, LineY)
            Next
        End If

        If TotalsOnly = False Then
            For LineY = 1 To ChOss.NumLines(cS, cH)
                ' RaceX here is the 40-pixel field. With columns at 190, 250 and 310 for three
                ' races, the penalty box goes to 310 + 80 + 20 = 410, leaving a blank column-wide
                ' gap before it.
                tbox_PPE(LineY).Location = New Point((tbox_RRE(ChOss.NumRaces(cS, cH), LineY).Location.X + (2 * RaceX) + SpaceBetweenControlsH), tbox_TPI(LineY).Location.Y)
            Next
        Else
            For LineY = 1 To ChOss.NumLines(cS, cH)
                tbox_PPE(LineY).Location = New Point((tbox_TRRE(LineY).Location.X + tbox_TRRE(LineY).Width + (3 * SpaceBetweenControlsH)), tbox_TPI(LineY).Location.Y)
            Next
        End If

        ' User Correct Panel Heights
        pnl_Heat.Height = (tbox_TPI(ChOss.NumLines(cS, cH)).Location.Y + tbox_TPI(ChOss.NumLines(cS, cH)).Height + SpaceBetweenControlsH)

        ' From here on the Paint handler may draw headings, because the boxes it reads positions
        ' from are in place.
        HeatPanelOK = True

        ' Now Refresh the Form
        pnl_Heat.Refresh()

        ' Grey out Specific Controls
        GreyOutControls(cS, cH)

        ' Write Test Data
        Dim TitleBarHeight, PosX, PosY As Integer
        ' Auto-test mode writes one text line per row with the screen X, screen Y, width and
        ' height of each result box and then the penalty box. A fixed 22-pixel title bar height is
        ' assumed when turning panel positions into screen positions.
        If M12.tpAutoTest = True Then
            TitleBarHeight = 22
            PosX = Me.Location.X + pnl_Heat.Location.X
            PosY = Me.Location.Y + TitleBarHeight + pnl_Heat.Location.Y

            ' Zero-based, one string per displayed line.
            Dim tmpText(ChOss.NumLines(cS, cH) - 1) As String
            Dim tmpSelectIndex As Integer

            For LineY = 1 To ChOss.NumLines(cS, cH)
                tmpSelectIndex = 0
                ' Fill the TRY Boxes
                If TotalsOnly = True Then
                    ' Left(..., tmpSelectIndex) cuts the string back to a multiple of 5 before
                    ' each value is appended with five spaces, so fields start in 5-character
                    ' columns. For example, "230     " becomes "230  120     ". A value of five or
                    ' more digits would be cut by the next field.
                    tmpText(LineY - 1) = Microsoft.VisualBasic.Left(tmpText(LineY - 1), tmpSelectIndex) & (PosX + tbox_TRRE(LineY).Location.X) & "     "
                    tmpSelectIndex += 5
                    tmpText(LineY - 1) = Microsoft.VisualBasic.Left(tmpText(LineY - 1), tmpSelectIndex) & (PosY + tbox_TRRE(LineY).Location.Y) & "     "
                    tmpSelectIndex += 5
                    tmpText(LineY - 1) = Microsoft.VisualBasic.Left(tmpText(LineY - 1), tmpSelectIndex) & tbox_TRRE(LineY).Width & "     "
                    tmpSelectIndex += 5
                    tmpText(LineY - 1) = Microsoft.VisualBasic.Left(tmpText(LineY - 1), tmpSelectIndex) & tbox_TRRE(LineY).Height & "     "
                    tmpSelectIndex += 5
                Else
                    ' Fill the RRE Boxes
                    For Race = 1 To ChOss.NumRaces(cS, cH)
                        tmpText(LineY - 1) = Microsoft.VisualBasic.Left(tmpText(LineY - 1), tmpSelectIndex) & (PosX + tbox_RRE(Race, LineY).Location.X) & "     "
                        tmpSelectIndex += 5
                        tmpText(LineY - 1) = Microsoft.VisualBasic.Left(tmpText(LineY - 1), tmpSelectIndex) & (PosY + tbox_RRE(Race, LineY).Location.Y) & "     "
                        tmpSelectIndex += 5
                        tmpText(LineY - 1) = Microsoft.VisualBasic.Left(tmpText(LineY - 1), tmpSelectIndex) & tbox_RRE(Race, LineY).Width & "     "
                        tmpSelectIndex += 5
                        tmpText(LineY - 1) = Microsoft.VisualBasic.Left(tmpText(LineY - 1), tmpSelectIndex) & tbox_RRE(Race, LineY).Height & "     "
                        tmpSelectIndex += 5
                    Next
                End If
                ' Fill the PPE Boxes
                tmpText(LineY - 1) = Microsoft.VisualBasic.Left(tmpText(LineY - 1), tmpSelectIndex) & (PosX + tbox_PPE(LineY).Location.X) & "     "
                tmpSelectIndex += 5
                tmpText(LineY - 1) = Microsoft.VisualBasic.Left(tmpText(LineY - 1), tmpSelectIndex) & (PosY + tbox_PPE(LineY).Location.Y) & "     "
                tmpSelectIndex += 5
                tmpText(LineY - 1) = Microsoft.VisualBasic.Left(tmpText(LineY - 1), tmpSelectIndex) & tbox_PPE(LineY).Width & "     "
                tmpSelectIndex += 5
                tmpText(LineY - 1) = Microsoft.VisualBasic.Left(tmpText(LineY - 1), tmpSelectIndex) & tbox_PPE(LineY).Height
            Next
            Dim fileName As String = "D:\AutoTestTemp\AutoHotKeyInput1.txt"
            ' WriteAllLines replaces the whole file on every redisplay.
            File.WriteAllLines(fileName, tmpText)
        End If

        ' Moves focus off the grid, so that stray key presses do not reach a result box, whose
        ' KeyPress handler would reopen the edit dialog.
        lbl_Heading.Focus()
        Exit Sub

    End Sub

    ''' <summary>
    ''' Scans every line and race of every session once at load; later edits do not refresh these
    ''' arrays.
    ''' </summary>
    Private Sub FindSessionStatus()

        '   Here I need to find and save the following information
        '       SessionPopulated() = True indicates that 1 or more teams has been drawn. Is used to determine whether first session= 1 or 2
        '       SessionHavePoints() = True indicates that 1 or more Heat is Active or Closed - (Heat #1 is for CotF)
        '       SessionAllRacesDone() - Will be saved but is NOT Used

        ' Find (1): SessionPopulated()
        For Ses0 As Integer = 1 To Comp.TotNumSessions                                              '   For All Sessions
            ' Both flags start False for each session and are raised by any single non-empty
            ' entry.
            SessionPopulated(Ses0) = False
            SessionHavePoints(Ses0) = False
            For Heat0 As Integer = 1 To ChOss.NumHeats(Ses0)
                For Line As Integer = 1 To ChOss.NumLines(Ses0, Heat0)
                    ' In VB string comparison Nothing equals "", so an entry that is empty or
                    ' Nothing both count as not drawn.
                    If Not (ChOss.Draw(Ses0, Heat0, Line) = "" Or ChOss.Draw(Ses0, Heat0, Line) = Nothing) Then
                        SessionPopulated(Ses0) = True
                    End If
                    For Race As Integer = 1 To ChOss.NumRaces(Ses0, Heat0)
                        If Not (ChOss.RRE(Ses0, Heat0, Race, Line) = "" Or ChOss.RRE(Ses0, Heat0, Race, Line) = Nothing) Then
                            SessionHavePoints(Ses0) = True
                        End If
                    Next
                Next
            Next
        Next

        ' Find First not started Session
        FirstNotStartedSession = 0
        ' Only regular sessions are checked. With three sessions where 1 and 2 have results, this
        ' gives 3; if all three have results, the fallback below gives 4.
        For Ses As Integer = 1 To Comp.NumSessions
            If SessionHavePoints(Ses) = False Then
                FirstNotStartedSession = Ses
                Exit For
            End If
        Next
        If FirstNotStartedSession = 0 Then
            FirstNotStartedSession = (Comp.NumSessions + 1)
        End If

    End Sub

    ''' <summary>
    ''' Parses the "session.heat.race.line" Name written by ReDisplayHeatPanel; a box whose Name was
    ''' never set would fail the integer conversion.
    ''' </summary>
    Private Sub Handler_tbox_RRE_Click(ByVal Sender As Object, ByVal e As System.EventArgs)
        ' Fetch & Sort Control Address
        Dim Code = CType(Sender, TextBox).Name
        Dim tmpStr() As String = Code.Split(CType(".", Char))
        Dim tmpSes As Integer = CType(tmpStr(0), Integer)
        Dim tmpHeat As Integer = CType(tmpStr(1), Integer)
        Dim tmpRace As Integer = CType(tmpStr(2), Integer)
        Dim tmpLine As Integer = CType(tmpStr(3), Integer)
        GetNewPoints(tmpSes, tmpHeat, tmpRace, tmpLine)
    End Sub

    ''' <summary>
    ''' Same parsing as the click handler, so typing into a result box opens the editor exactly as
    ''' clicking does.
    ''' </summary>
    Private Sub Handler_tbox_RRE_KeyPress(ByVal Sender As Object, ByVal e As System.EventArgs)
        ' Fetch & Sort Control Address
        Dim Code = CType(Sender, TextBox).Name
        Dim tmpStr() As String = Code.Split(CType(".", Char))
        Dim tmpSes As Integer = CType(tmpStr(0), Integer)
        Dim tmpHeat As Integer = CType(tmpStr(1), Integer)
        Dim tmpRace As Integer = CType(tmpStr(2), Integer)
        Dim tmpLine As Integer = CType(tmpStr(3), Integer)
        GetNewPoints(tmpSes, tmpHeat, tmpRace, tmpLine)
    End Sub

    ''' <summary>
    ''' Refuses the edit when Group1 disables the race; otherwise it runs the update dialog, asks
    ''' for confirmation unless that has been turned off, then writes the value to ChOss.RRE and the
    ''' box and records the pending change. An empty new value or any reply other than Yes leaves
    ''' everything as it was.
    ''' </summary>
    Private Sub GetNewPoints(ByVal cS As Integer, ByVal cH As Integer, ByVal cR As Integer, ByVal cL As Integer)

        ' Check if Enabled
        If Not ControlEnabled(GroupID("GetNewPoints"), cS, cH, cR, cL) Then
            ' Shows the rule texts from newSpecificText instead of opening the editor.
            Dim FaultMsg As New frm_ChOssMsg(3, newSpecificText, 2)
            FaultMsg.ShowDialog()
            FaultMsg.Dispose()
            Exit Sub
        End If

        ' Code
        Dim OssTxt(1) As String
        ' AutoScrollPosition reads back negative offsets, hence the Math.Abs when it is restored
        ' at the end.
        HScrollPos = MyBase.AutoScrollPosition.X
        VScrollPos = MyBase.AutoScrollPosition.Y
        ' The array is shared with the dialog: element 1 carries the current text in, and element
        ' 0 is read back afterwards as the new value.
        OssTxt(1) = tbox_RRE(cR, cL).Text
        Dim userinputfrm1 As New frm_ChOss3Upd(OssTxt)
        UserResponce = userinputfrm1.ShowDialog()
        userinputfrm1.Dispose()


        Dim newOssValue As String = OssTxt(0)
        Dim oldOssValue As String
        ' An empty old value is shown as "Blank" in the confirmation text.
        If Not OssTxt(1) = "" Then
            oldOssValue = OssTxt(1)
        Else
            oldOssValue = "Blank"
        End If

        ' Has the user pressed Save?
        If Len(newOssValue) > 0 AndAlso UserResponce = DialogResult.Yes Then

            Dim tmpMsg As String
            ' M12.spDisSaveMsg2 is shared beyond this form; once it is set, later edits skip the
            ' confirmation and go straight to saving.
            If M12.spDisSaveMsg2 = False Then
                ' Display "Save?" message
                tmpMsg = Comp.HeatDesc(cS, cH, ChOss.NumHeats(cS), True, True, True, True)
                ' Nine slots are allocated but only 0 to 7 are filled; slot 0 is the dialog title.
                ReDim MsgLine(8)
                MsgLine(0) = "Confirmation - Points update"
                MsgLine(1) = "You have chosen to update the Points." & vbCrLf & vbCrLf
                MsgLine(2) = "The update will be done in....." & vbCrLf
                MsgLine(3) = UpperCaseFirstLetter(tmpMsg) & vbCrLf
                MsgLine(4) = "Race " & cR & ", - (" & ChOss.Races(cS, cH, cR) & ")" & vbCrLf
                MsgLine(5) = "Line " & cL & ", - (" & ChOss.UnitName(cS, cH, cL) & ")" & vbCrLf & vbCrLf
                MsgLine(6) = "Old value: " & oldOssValue & vbCrLf
                MsgLine(7) = "New value: " & newOssValue & vbCrLf & vbCrLf
                ' Reset before each dialog, so that only a tick given in this dialog turns the
                ' confirmations off.
                tmpDisFutureSaveMsgs(0) = False
                Dim ReturnMsg As New frm_ChOssConf2(MsgLine, tmpDisFutureSaveMsgs)
                UserResponce = ReturnMsg.ShowDialog()
                ReturnMsg.Dispose()
                If tmpDisFutureSaveMsgs(0) = True Then
                    M12.spDisSaveMsg2 = True
                End If
            Else
                ' With confirmations turned off the edit is treated as confirmed.
                UserResponce = DialogResult.Yes
            End If

            ' If Yes Then Save the change
            If UserResponce = DialogResult.Yes Then
                ' Save the Change
                ChOss.RRE(cS, cH, cR, cL) = newOssValue
                ' The value goes into ChOss at once, before any Save; SaveAllData only moves the
                ' change flags.
                tbox_RRE(cR, cL).Text = newOssValue
                ' Register Task for Save
                RegisterUserInput(True)
                ' Uses the status taken at load time, so an edit in a session that had no results
                ' then does not set tmpReSeed.
                If SessionHavePoints(cS) = True Then
                    tmpReSeed = True
                End If
            Else
                ' Abort
            End If
        End If

        lbl_Heading.Focus()

        ' Put the scroll position back, because the modal dialogs and the focus change can scroll
        ' the form.
        MyBase.AutoScrollPosition = New Point(Math.Abs(HScrollPos), Math.Abs(VScrollPos))

    End Sub

    ''' <summary>
    ''' Parses the three-part "session.heat.line" Name of a penalty box.
    ''' </summary>
    Private Sub Handler_tbox_PPE_Click(ByVal Sender As Object, ByVal e As System.EventArgs)
        ' Fetch & Sort Control Address
        Dim Code = CType(Sender, TextBox).Name
        Dim tmpStr() As String = Code.Split(CType(".", Char))
        Dim tmpSes As Integer = CType(tmpStr(0), Integer)
        Dim tmpHeat As Integer = CType(tmpStr(1), Integer)
        Dim tmpLine As Integer = CType(tmpStr(2), Integer)
        GetNewPenaltyPoints(tmpSes, tmpHeat, tmpLine)
    End Sub

    Private Sub Handler_tbox_PPE_KeyPress(ByVal Sender As Object, ByVal e As System.EventArgs)
        ' Fetch & Sort Control Address
        Dim Code = CType(Sender, TextBox).Name
        Dim tmpStr() As String = Code.Split(CType(".", Char))
        Dim tmpSes As Integer = CType(tmpStr(0), Integer)
        Dim tmpHeat As Integer = CType(tmpStr(1), Integer)
        Dim tmpLine As Integer = CType(tmpStr(2), Integer)
        GetNewPenaltyPoints(tmpSes, tmpHeat, tmpLine)

    End Sub

    ''' <summary>
    ''' Same flow as GetNewPoints for the per-line penalty value. Race 0 is passed to
    ''' ControlEnabled, because Group2 flags are per heat and the race index is ignored.
    ''' </summary>
    Private Sub GetNewPenaltyPoints(ByVal cS As Integer, ByVal cH As Integer, ByVal cL As Integer)

        ' Check if Enabled
        If Not ControlEnabled(GroupID("GetNewPenaltyPoints"), cS, cH, 0, cL) Then
            Dim FaultMsg As New frm_ChOssMsg(3, newSpecificText, 2)
            FaultMsg.ShowDialog()
            FaultMsg.Dispose()
            Exit Sub
        End If

        ' Code
        Dim OssTxt(1) As String
        HScrollPos = MyBase.AutoScrollPosition.X
        VScrollPos = MyBase.AutoScrollPosition.Y
        ' The current penalty text goes in through element 1; element 0 comes back as the new
        ' value.
        OssTxt(1) = tbox_PPE(cL).Text
        Dim userinputfrm1 As New frm_ChOss3Upd(OssTxt)
        UserResponce = userinputfrm1.ShowDialog()
        userinputfrm1.Dispose()


        Dim newOssValue As String = OssTxt(0)
        Dim oldOssValue As String
        If Not OssTxt(1) = "" Then
            oldOssValue = OssTxt(1)
        Else
            oldOssValue = "Blank"
        End If

        ' Has the user pressed Save?
        If Len(newOssValue) > 0 AndAlso UserResponce = DialogResult.Yes Then


            Dim tmpMsg As String
            If M12.spDisSaveMsg2 = False Then
                ' Display "Save?" message
                tmpMsg = Comp.HeatDesc(cS, cH, ChOss.NumHeats(cS), True, True, True, True)
                ' Eight slots, 0 to 7, with no race line, so the penalty message is one line
                ' shorter than the points message.
                ReDim MsgLine(7)
                MsgLine(0) = "Confirmation - Penalty Point update"
                MsgLine(1) = "You have chosen to update the Penalty Points." & vbCrLf & vbCrLf
                MsgLine(2) = "The update will be done in....." & vbCrLf
                MsgLine(3) = UpperCaseFirstLetter(tmpMsg) & vbCrLf
                MsgLine(4) = "Line " & cL & ", - (" & ChOss.UnitName(cS, cH, cL) & ")" & vbCrLf & vbCrLf
                MsgLine(5) = "Old value: " & oldOssValue & vbCrLf
                MsgLine(6) = "New value: " & newOssValue & vbCrLf & vbCrLf
                tmpDisFutureSaveMsgs(0) = False
                Dim ReturnMsg As New frm_ChOssConf2(MsgLine, tmpDisFutureSaveMsgs)
                UserResponce = ReturnMsg.ShowDialog()
                ReturnMsg.Dispose()
                If tmpDisFutureSaveMsgs(0) = True Then
                    M12.spDisSaveMsg2 = True
                End If
            Else
                UserResponce = DialogResult.Yes
            End If

            ' If Yes Then Save the change
            If UserResponce = DialogResult.Yes Then
                ' Save the Change
                ChOss.PP(cS, cH, cL) = newOssValue
                ' Like result edits, the penalty value is stored in ChOss.PP right away, and only
                ' the flags wait for Save.
                tbox_PPE(cL).Text = newOssValue
                ' Register Task for Save
                RegisterUserInput(True)
                If SessionHavePoints(cS) = True Then
                    tmpReSeed = True
                End If
            Else
                ' Abort
            End If
        End If

        lbl_Heading.Focus()

        MyBase.AutoScrollPosition = New Point(Math.Abs(HScrollPos), Math.Abs(VScrollPos))

    End Sub

    ''' <summary>
    ''' Parses a three-part Name like the penalty handlers.
    ''' </summary>
    Private Sub Handler_tbox_Total_Click(ByVal Sender As Object, ByVal e As System.EventArgs)
        ' Fetch & Sort Control Address
        Dim Code = CType(Sender, TextBox).Name
        Dim tmpStr() As String = Code.Split(CType(".", Char))
        Dim tmpSes As Integer = CType(tmpStr(0), Integer)
        Dim tmpHeat As Integer = CType(tmpStr(1), Integer)
        Dim tmpLine As Integer = CType(tmpStr(2), Integer)
        GetNewTotalPoints(tmpSes, tmpHeat, tmpLine)
    End Sub

    Private Sub Handler_tbox_Total_KeyPress(ByVal Sender As Object, ByVal e As System.EventArgs)
        ' Fetch & Sort Control Address
        Dim Code = CType(Sender, TextBox).Name
        Dim tmpStr() As String = Code.Split(CType(".", Char))
        Dim tmpSes As Integer = CType(tmpStr(0), Integer)
        Dim tmpHeat As Integer = CType(tmpStr(1), Integer)
        Dim tmpLine As Integer = CType(tmpStr(2), Integer)
        GetNewTotalPoints(tmpSes, tmpHeat, tmpLine)
    End Sub


    Private Sub GetNewTotalPoints(ByVal cS As Integer, ByVal cH As Integer, ByVal cL As Integer)

        If M12.tpAutoTest = True Then
            MsgBox("Not Used")
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Maps an edit routine's name to the group key that ControlEnabled switches on.
    ''' </summary>
    Private Function GroupID(ByVal ControlName As String) As String

        Select Case ControlName
            Case "GetNewPoints"
                Return "G1"
            Case "GetNewPenaltyPoints"
                Return "G2"
            Case "GetNewTotalPoints"
                Return "G3"
            Case Else
                MsgBox("Internal ERROR, - ControlName (" & ControlName & ") is unknown.")
        End Select

    End Function

    ''' <summary>
    ''' Called at the start of every heat redisplay, so statuses changed elsewhere are picked up
    ''' each time a heat is shown.
    ''' </summary>
    Private Sub InitDisabledFunctionsGroups()

        '   FunctionGroup1 = GetNewPoints
        '   FunctionGroup2 = GetNewPenaltyPoints -------- ERROR ------------ Must consider FinalOnlySorting
        '   FunctionGroup3 = GetNewTotalPoints

        InitDisabledFunctionsGroup1()
        InitDisabledFunctionsGroup2()
        InitDisabledFunctionsGroup3()

    End Sub

    ''' <summary>
    ''' Starts with every race enabled, then locks the regular sessions once semi-finals or finals
    ''' have started (unless ChOss.CFtoFinals is True), and finally disables each race that is still
    ''' Open or NotOpenedYet. Each step only sets False, so a later step cannot re-enable a cell.
    ''' </summary>
    Private Sub InitDisabledFunctionsGroup1()

        ' ---------------------------------------------------------------------------------- 
        '   FunctionGroup1 = GetNewPoints
        ' -----------------------------------

        ReDim EnabledFunctionGroup1(Comp.TotNumSessions, ChOss.MaxUsedHeats, ChOss.MaxUsedRaces)

        ' Enable All
        For SesX As Integer = 1 To Comp.TotNumSessions
            For HeatY As Integer = 1 To ChOss.MaxUsedHeats
                For RaceZ As Integer = 1 To ChOss.MaxUsedRaces
                    EnabledFunctionGroup1(SesX, HeatY, RaceZ) = True
                Next
            Next
        Next

        ' Disable Future Finals (If Later started) ERROR: Requirement is that there is a defined final. Or ??
        If ChOss.CFtoFinals = False Then
            ' With no semi-finals, the start of the finals locks results in every regular session.
            If Comp.NumSemiFinals = 0 Then
                ' Disable Future Finals
                If ChOss.FinalsStarted = True Then
                    For sesX As Integer = 1 To Comp.NumSessions
                        For heatY As Integer = 1 To ChOss.MaxUsedHeats
                            For raceZ As Integer = 1 To ChOss.MaxUsedRaces
                                EnabledFunctionGroup1(sesX, heatY, raceZ) = False
                            Next
                        Next
                    Next
                End If
            ElseIf Comp.NumSemiFinals = 1 Then
                ' With one semi-final, the start of the semi-finals locks the regular sessions
                ' instead.
                If ChOss.SemiFinalsStarted = True Then
                    For sesX As Integer = 1 To Comp.NumSessions
                        For heatY As Integer = 1 To ChOss.MaxUsedHeats
                            For raceZ As Integer = 1 To ChOss.MaxUsedRaces
                                EnabledFunctionGroup1(sesX, heatY, raceZ) = False
                            Next
                        Next
                    Next
                End If
                ' Disable Lower Finals
                If Comp.LowerFinals = False Then
                    ' Session Comp.NumSessions + 1 is the one locked here once the finals have
                    ' started. With lower finals, only the start of final 1 triggers the lock.
                    If ChOss.FinalsStarted = True Then                                                          ' Disable Upper Finals only
                        For heatY As Integer = 1 To ChOss.NumHeats(Comp.NumSessions + 1)
                            For raceZ As Integer = 1 To ChOss.NumRaces(Comp.NumSessions + 1, heatY)
                                EnabledFunctionGroup1(Comp.NumSessions + 1, heatY, raceZ) = False
                            Next
                        Next
                    End If
                ElseIf Comp.LowerFinals = True Then
                    If ChOss.FinalStarted(1) = True Then
                        For heatY As Integer = 1 To ChOss.NumHeats(Comp.NumSessions + 1)
                            For raceZ As Integer = 1 To ChOss.NumRaces(Comp.NumSessions + 1, heatY)
                                EnabledFunctionGroup1(Comp.NumSessions + 1, heatY, raceZ) = False
                            Next
                        Next
                    End If
                End If
            Else
                ' More than one semi-final is not handled here; a message is shown and only the
                ' status pass below applies.
                MsgBox("Internal ERROR!")
            End If
        End If

        ' Disable OSS that are either Open or NotOpenedYet
        For sesY As Integer = 1 To Comp.TotNumSessions
            For heatY As Integer = 1 To ChOss.NumHeats(sesY)
                For raceZ As Integer = 1 To ChOss.NumRaces(sesY, heatY)
                    ' Whatever the stage locks above, a race still Open or not yet opened is never
                    ' editable. For example, races Closed, Open, NotOpenedYet leave only race 1
                    ' enabled.
                    If ChOss.RS(sesY, heatY, raceZ) = RaceStatus.Open Then
                        EnabledFunctionGroup1(sesY, heatY, raceZ) = False
                    End If
                    If ChOss.RS(sesY, heatY, raceZ) = RaceStatus.NotOpenedYet Then
                        EnabledFunctionGroup1(sesY, heatY, raceZ) = False
                    End If
                Next
            Next
        Next

    End Sub

    ''' <summary>
    ''' Heat-level version of Group1's stage locks; then every heat that is Active or NotOpenedYet
    ''' is disabled, so penalty points can be changed only in heats with any other status.
    ''' </summary>
    Private Sub InitDisabledFunctionsGroup2()

        ' ---------------------------------------------------------------------------------- 
        '   FunctionGroup2 = GetNewPenaltyPoints
        ' -----------------------------------------------------------

        ReDim EnabledFunctionGroup2(Comp.TotNumSessions, ChOss.MaxUsedHeats)

        ' Enable All
        For SesX As Integer = 1 To Comp.TotNumSessions
            For HeatY As Integer = 1 To ChOss.MaxUsedHeats
                EnabledFunctionGroup2(SesX, HeatY) = True
            Next
        Next

        ' Disable Future Finals
        If ChOss.CFtoFinals = False Then
            If Comp.NumSemiFinals = 0 Then
                ' Disable Future Finals
                If ChOss.FinalsStarted = True Then
                    For sesX As Integer = 1 To Comp.NumSessions
                        For heatY As Integer = 1 To ChOss.MaxUsedHeats
                            EnabledFunctionGroup2(sesX, heatY) = False
                        Next
                    Next
                End If
            ElseIf Comp.NumSemiFinals = 1 Then
                ' Here the loop stops at each session's own heat count, whereas the no-semi branch
                ' above clears up to ChOss.MaxUsedHeats.
                If ChOss.SemiFinalsStarted = True Then
                    For sesX As Integer = 1 To Comp.NumSessions
                        For heatY As Integer = 1 To ChOss.NumHeats(sesX)
                            EnabledFunctionGroup2(sesX, heatY) = False
                        Next
                    Next
                End If
                ' Disable Lower Finals
                If Comp.LowerFinals = False Then
                    If ChOss.FinalsStarted = True Then                          ' Disable Upper Final only
                        For heatY As Integer = 1 To ChOss.NumHeats(Comp.NumSessions + 1)
                            EnabledFunctionGroup2(Comp.NumSessions + 1, heatY) = False
                        Next
                    End If
                ElseIf Comp.LowerFinals = True Then
                    If ChOss.FinalStarted(1) = True Then
                        For heatY As Integer = 1 To ChOss.NumHeats(Comp.NumSessions + 1)
                            EnabledFunctionGroup2(Comp.NumSessions + 1, heatY) = False
                        Next
                    End If
                End If
            Else
                MsgBox("Internal ERROR!")
            End If
        End If


        ' Disable 'Active'
        For sesY As Integer = 1 To Comp.TotNumSessions
            For heatY As Integer = 1 To ChOss.NumHeats(sesY)
                ' Penalty points in a running heat cannot change; newSpecificText(2) tells the
                ' user the heat must be closed first.
                If ChOss.HS(sesY, heatY) = HeatStatus.Active Then
                    EnabledFunctionGroup2(sesY, heatY) = False
                End If
            Next
        Next
        ' Disable 'Future_NotOpenedYet'
        For sesY As Integer = 1 To Comp.TotNumSessions
            For heatY As Integer = 1 To ChOss.NumHeats(sesY)
                If ChOss.HS(sesY, heatY) = HeatStatus.NotOpenedYet Then
                    EnabledFunctionGroup2(sesY, heatY) = False
                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' Like Group2, but Active heats are then set back to True when all their races are Closed, so
    ''' this last pass can undo a stage lock.
    ''' </summary>
    Private Sub InitDisabledFunctionsGroup3()

        ' ---------------------------------------------------------------------------------- 
        '   FunctionGroup3 = GetNewTotalPoints
        ' -----------------------------------------------------------

        ReDim EnabledFunctionGroup3(Comp.TotNumSessions, ChOss.MaxUsedHeats)

        ' Enable All
        For SesX As Integer = 1 To Comp.TotNumSessions
            For HeatY As Integer = 1 To ChOss.MaxUsedHeats
                EnabledFunctionGroup3(SesX, HeatY) = True
            Next
        Next

        ' Disable Future Finals
        If ChOss.CFtoFinals = False Then
            If Comp.NumSemiFinals = 0 Then
                ' Disable Future Finals
                If ChOss.FinalsStarted = True Then
                    For sesX As Integer = 1 To Comp.NumSessions
                        For heatY As Integer = 1 To ChOss.MaxUsedHeats
                            EnabledFunctionGroup3(sesX, heatY) = False
                        Next
                    Next
                End If
            ElseIf Comp.NumSemiFinals = 1 Then
                If ChOss.SemiFinalsStarted = True Then
                    For sesX As Integer = 1 To Comp.NumSessions
                        For heatY As Integer = 1 To ChOss.NumHeats(sesX)
                            EnabledFunctionGroup3(sesX, heatY) = False
                        Next
                    Next
                End If
                ' Disable Lower Finals
                If Comp.LowerFinals = False Then
                    If ChOss.FinalsStarted = True Then                          ' Disable Upper Final only
                        For heatY As Integer = 1 To ChOss.NumHeats(Comp.NumSessions + 1)
                            EnabledFunctionGroup3(Comp.NumSessions + 1, heatY) = False
                        Next
                    End If
                ElseIf Comp.LowerFinals = True Then
                    If ChOss.FinalStarted(1) = True Then
                        For heatY As Integer = 1 To ChOss.NumHeats(Comp.NumSessions + 1)
                            EnabledFunctionGroup3(Comp.NumSessions + 1, heatY) = False
                        Next
                    End If
                End If
            Else
                MsgBox("Internal ERROR!")
            End If
        End If

        ' Disable All NotOpenedYet
        For sesY As Integer = 1 To Comp.TotNumSessions
            For heatY As Integer = 1 To ChOss.NumHeats(sesY)
                If ChOss.HS(sesY, heatY) = HeatStatus.NotOpenedYet Then
                    EnabledFunctionGroup3(sesY, heatY) = False
                End If
            Next
        Next

        ' Engable only Active Heats (And then only when all OSS in the Heat are Closed)  
        For sesY As Integer = 1 To Comp.TotNumSessions
            For heatY As Integer = 1 To ChOss.NumHeats(sesY)
                If ChOss.HS(sesY, heatY) = HeatStatus.Active Then
                    ' For example, an Active heat whose races are Closed, Closed, Open ends False,
                    ' while Closed, Closed, Closed ends True.
                    EnabledFunctionGroup3(sesY, heatY) = True
                    For raceZ As Integer = 1 To ChOss.NumRaces(sesY, heatY)
                        If Not ChOss.RS(sesY, heatY, raceZ) = RaceStatus.Closed Then
                            EnabledFunctionGroup3(sesY, heatY) = False
                        End If
                    Next
                End If
            Next
        Next

    End Sub

    ''' <summary>
    ''' Only the ForeColor changes; the boxes stay clickable, and the actual refusal happens in
    ''' ControlEnabled when an edit is attempted.
    ''' </summary>
    Private Sub GreyOutControls(ByVal cS As Integer, ByVal cH As Integer)

        If TotalsOnly = False Then
            For RaceX As Integer = 1 To ChOss.NumRaces(cS, cH)
                For LineY As Integer = 1 To ChOss.NumLines(cS, cH)
                    ' One flag per race column, so all lines of a race share the same colour.
                    If EnabledFunctionGroup1(cS, cH, RaceX) Then
                        tbox_RRE(RaceX, LineY).ForeColor = EnabledButtonForeColor
                    Else
                        tbox_RRE(RaceX, LineY).ForeColor = DisabledButtonForeColor
                    End If
                Next
            Next
            For LineY As Integer = 1 To ChOss.NumLines(cS, cH)
                If EnabledFunctionGroup2(cS, cH) Then
                    tbox_PPE(LineY).ForeColor = EnabledButtonForeColor
                Else
                    tbox_PPE(LineY).ForeColor = DisabledButtonForeColor
                End If
            Next

        Else
            For LineY = 1 To ChOss.NumLines(cS, cH)
                If EnabledFunctionGroup3(cS, cH) Then
                    tbox_TRRE(LineY).ForeColor = EnabledButtonForeColor
                Else
                    tbox_TRRE(LineY).ForeColor = DisabledButtonForeColor
                End If
            Next

        End If

        Exit Sub

    End Sub

    ''' <summary>
    ''' Translates a group key from GroupID into a lookup in the matching flag array. For an unknown
    ''' key it shows a message and returns the default False, so the edit is refused.
    ''' </summary>
    Private Function ControlEnabled(ByVal Type As String, ByVal cS As Integer, ByVal cH As Integer, ByVal cR As Integer, ByVal cL As Integer) As Boolean
        Select Case Type
            Case "G1"
                If EnabledFunctionGroup1(cS, cH, cR) Then Return True Else Return False
            Case "G2"
                If EnabledFunctionGroup2(cS, cH) Then Return True Else Return False
            Case "G3"
                If EnabledFunctionGroup3(cS, cH) Then Return True Else Return False
            Case Else
                MsgBox("Internal ERROR! Subs GreyOutControls & ControlEnabled must be expanded!")
        End Select

    End Function

    ''' <summary>
    ''' Draws the rotated race names and column titles above the boxes of the heat in
    ''' ActiveSession/ActiveHeat; their positions are taken from the boxes themselves.
    ''' </summary>
    Private Sub pnl_OSS_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnl_Heat.Paint

        ' Paint can fire before the first ReDisplayHeatPanel, when no heat is chosen yet, so
        ' nothing is drawn until then.
        If Not HeatPanelOK Then
            Exit Sub
        End If

        ' Init
        Dim Heat As Integer
        Dim Sesx As Integer = ActiveSession
        Heat = ActiveHeat

        ' Fetch Names and POsitions to Display Heading
        Dim WriteRaceNameX As Integer
        Dim WriteRaceNameY As Integer
        Dim correctionY As Integer = 15
        Dim Race As Integer
        ' Headings step by one result column, RaceX + gap = 60 pixels.
        Dim HeadingWidth As Integer = RaceX + SpaceBetweenControlsH
        ' Paint Title (If there is any OSS Active or Closed)
        If Not TotalsOnly Then
            ' Row 1 is the reference: each title starts 10 pixels right of the box and 20 pixels
            ' above it.
            WriteRaceNameX = tbox_RRE(1, 1).Location.X + 10
            WriteRaceNameY = tbox_RRE(1, 1).Location.Y - 20
            For Race = 1 To CShort(ChOss.NumRaces(Sesx, Heat))
                WriteRaceWithAngle(e, WriteRaceNameX, WriteRaceNameY, Brushes.Black, ChOss.Races(Sesx, Heat, Race))
                e.Graphics.ResetTransform()
                WriteRaceNameX = CShort(WriteRaceNameX + HeadingWidth)
            Next

            ' After n races the x is 200 + 60n with the first column at 190; adding 40 lands 10
            ' pixels right of the penalty box at 230 + 60n. For three races: 380 + 40 = 420
            ' against a box at 410.
            WriteRaceNameX = CShort(WriteRaceNameX + RaceX)

            WriteRaceWithAngle(e, WriteRaceNameX, WriteRaceNameY, Brushes.Blue, "Penalty Points")
            e.Graphics.ResetTransform()
            WriteRaceNameX = CShort(WriteRaceNameX + HeadingWidth)
        Else
            ' In the totals layout both titles are anchored to their own boxes rather than
            ' stepped.
            WriteRaceNameX = tbox_PPE(1).Location.X + 10
            WriteRaceNameY = tbox_PPE(1).Location.Y - 20
            WriteRaceWithAngle(e, WriteRaceNameX, WriteRaceNameY, Brushes.Blue, "Penalty Points")
            e.Graphics.ResetTransform()

            WriteRaceNameX = tbox_TRRE(1).Location.X + 10
            WriteRaceNameY = tbox_TRRE(1).Location.Y - 20

            WriteRaceWithAngle(e, WriteRaceNameX, WriteRaceNameY, Brushes.Blue, "Total Points")
            e.Graphics.ResetTransform()
        End If

    End Sub

    ''' <summary>
    ''' Draws one heading tilted 20 degrees upward at (X, Y). It leaves the transform set, so each
    ''' caller calls ResetTransform before drawing the next heading.
    ''' </summary>
    Private Sub WriteRaceWithAngle(ByVal e As System.Windows.Forms.PaintEventArgs, ByVal X As Integer, ByVal Y As Integer, ByVal Colour As Brush, ByVal RaceName As String)

        Using RaceNameFont As New Font("Arial", 14, Drawing.FontStyle.Bold, GraphicsUnit.Pixel)

        ' The rotation comes first and the translation is appended after it, so the text turns
        ' about its own origin and then moves to (X, Y) without (X, Y) itself being rotated.
        e.Graphics.RotateTransform(-20)
        e.Graphics.TranslateTransform(X, Y, Drawing2D.MatrixOrder.Append)
        e.Graphics.DrawString(M4.ValPrtTxt(RaceName), RaceNameFont, Colour, 0, 0)
        End Using

    End Sub

    Private Sub CreateSHButtons()

        ' Heat buttons exist for ChOss.MaxUsedHeats in every session; RePosSHBP shows only as many
        ' as each session actually has.
        ReDim btn_Session(Comp.TotNumSessions)
        ReDim btn_Heat(Comp.TotNumSessions, (ChOss.MaxUsedHeats))               ' Please Note: There is an extra (flag) button on the end for "One more Heat"

        ' Create Button Arrays
        For SesX As Integer = 1 To Comp.TotNumSessions
            ' Session - Button
            btn_Session(SesX) = New Button
            ' SHBPSesButWidth is still 0 here; RePosSHBP sets the real widths afterwards.
            btn_Session(SesX).Width = SHBPSesButWidth
            ' The session number becomes the Name, which Handler_btn_Session_Click parses.
            btn_Session(SesX).Name = CStr(SesX)
            btn_Session(SesX).Text = Comp.SessionDesc(SesX, False, False)
            AddHandler btn_Session(SesX).Click, AddressOf Handler_btn_Session_Click
            pnl_SHBP.Controls.Add(btn_Session(SesX))
            ' Heat - Button Array
            For Heat As Integer = 1 To ChOss.MaxUsedHeats
                ' Heat buttons get their "session.heat" Names in RePosSHBP, so the heat click
                ' handler relies on RePosSHBP having run.
                btn_Heat(SesX, Heat) = New Button
                btn_Heat(SesX, Heat).Width = SHBPSesButWidth
                AddHandler btn_Heat(SesX, Heat).Click, AddressOf Handler_btn_Heat_Click
                pnl_SHBP.Controls.Add(btn_Heat(SesX, Heat))
            Next
        Next

    End Sub

    ''' <summary>
    ''' Adds one more heat button per session at index ChOss.MaxUsedHeats, so that count must
    ''' already include the new heat before the call.
    ''' </summary>
    Private Sub CreateOneMoreHeatButton(ByVal cH As Integer)

        Dim Sesx As Integer

        ' The 'cH' variable is probably not needed! It is only used to ensure that this Sub never activates more than 1 time.

        ' Increase dimensions of Button Arrays
        ReDim Preserve btn_Session(Comp.TotNumSessions)
        ' ReDim Preserve can only change the last dimension of btn_Heat, so Comp.TotNumSessions
        ' must not have changed since the buttons were created.
        ReDim Preserve btn_Heat(Comp.TotNumSessions, (ChOss.MaxUsedHeats))              ' Please Note: There is an extra (flag) button on the end for "One more Heat"

        ' Create Last Buttons
        For Sesx = 1 To Comp.TotNumSessions
            ' Heat - Button Array
            btn_Heat(Sesx, ChOss.MaxUsedHeats) = New Button
            btn_Heat(Sesx, ChOss.MaxUsedHeats).Width = SHBPSesButWidth
            AddHandler btn_Heat(Sesx, ChOss.MaxUsedHeats).Click, AddressOf Handler_btn_Heat_Click
            pnl_SHBP.Controls.Add(btn_Heat(Sesx, ChOss.MaxUsedHeats))
        Next

    End Sub

    ''' <summary>
    ''' Computes button widths from the panel width, hides every button, then lays out one session
    ''' button per column with that session's heat buttons in a row beneath it, and finally sets the
    ''' panel height to two button rows plus margins.
    ''' </summary>
    Private Sub RePosSHBP()

        ' Recalculate text widths
        ReCalcSHBP(SHBPMargin, pnl_SHBP.Width, SHBPSesButWidth, SHBPHeatButWidth)

        ' Define pnlSHBP controls
        For SesX As Integer = 1 To Comp.TotNumSessions
            ' Hiding all buttons first clears the heats a session no longer shows.
            btn_Session(SesX).Visible = False
            For Heat As Integer = 1 To ChOss.MaxUsedHeats
                btn_Heat(SesX, Heat).Visible = False
            Next
        Next

        Dim NextCurrentX As Integer = SHBPMargin
        Dim SesCurrentX As Integer = SHBPMargin
        Dim HeatCurrentX As Integer = SHBPMargin
        Dim CurrentY As Integer = SHBPMargin
        Dim XH0 As Integer
        For SesX As Integer = 1 To Comp.TotNumSessions

            Dim HighZeroIndex As Integer = 1
            Dim HighIndex As Integer = ChOss.NumHeats(SesX)
            Dim XH1 As Integer = 1

            ' Special Finals Cases
            If Comp.isFinal(SesX) Then
                ' Final sessions list their heats from the highest down to 1, so heat 1 ends up on
                ' the right.
                HighZeroIndex = ChOss.NumHeats(SesX)
                HighIndex = 1
                XH1 = -1
            End If

            'SesX My Not have any Heats to show
            btn_Session(SesX).Visible = True                                                        '   Make SesButton Visible
            btn_Session(SesX).Location = New Point(SesCurrentX, CurrentY)                           '   Move it to the Place For Writing
            btn_Session(SesX).Width = SHBPSesButWidth
            ' Next session column. With a width of 244, session 2 starts at 5 + 1 × 249 = 254.
            SesCurrentX = SHBPMargin + (SesX * (SHBPSesButWidth + SHBPMargin))                      '   Save the New Place to Write
            HeatCurrentX = btn_Session(SesX).Location.X
            XH0 = 0
            ' XH0 counts buttons placed, independent of the heat number, so reversed finals still
            ' fill from the left.
            For Heat As Integer = HighZeroIndex To HighIndex Step XH1
                XH0 += 1
                btn_Heat(SesX, Heat).Visible = True
                ' Heat buttons are renamed on every layout to "session.heat", for example "3.2",
                ' for the heat click handler.
                btn_Heat(SesX, Heat).Name = SesX & "." & Heat
                If M12.tpAutoTest = False Then
                    btn_Heat(SesX, Heat).Text = Comp.HeatDesc(SesX, Heat, ChOss.NumHeats(SesX), True, False, False, False)
                Else
                    btn_Heat(SesX, Heat).Text = "H" & SesX & Heat
                End If
                btn_Heat(SesX, Heat).Location = New Point(HeatCurrentX, CurrentY + btn_Session(1).Height + SHBPMargin)
                btn_Heat(SesX, Heat).Width = SHBPHeatButWidth(SesX)
                ' With a heat width of 78 and session x = 5, the heats sit at 5, 88, 171.
                HeatCurrentX = btn_Session(SesX).Location.X + (XH0 * (SHBPHeatButWidth(SesX) + SHBPMargin))
            Next
        Next
        ' All rows use the heights of session 1's buttons.
        pnl_SHBP.Height = SHBPMargin + btn_Session(1).Height + SHBPMargin + btn_Heat(1, 1).Height + SHBPMargin

    End Sub

    Private Sub ReCalcSHBP(ByVal SHBPMargin As Integer, ByVal PnlWidth As Integer, ByRef SesWidth As Integer, ByRef HeatWidth() As Integer)

        ' Divides the panel among the sessions after the outer and inner margins. For a width of
        ' 1000 and 4 sessions: (1000 − 10 − 15) / 4 = 243.75, which the Integer assignment rounds
        ' to 244.
        SesWidth = (PnlWidth - (2 * SHBPMargin) - ((Comp.TotNumSessions - 1) * SHBPMargin)) / Comp.TotNumSessions
        For CalcX As Integer = 1 To Comp.TotNumSessions
            ' Same split of a session's width among its heats. With 244 and 3 heats: (244 − 10) /
            ' 3 = 78. Each session is expected to have at least one heat.
            HeatWidth(CalcX) = (SesWidth - ((ChOss.NumHeats(CalcX) - 1) * SHBPMargin)) / ChOss.NumHeats(CalcX)
        Next

    End Sub

    ''' <summary>
    ''' Selecting a session always shows its heat 1. For finals that is the rightmost button.
    ''' </summary>
    Private Sub Handler_btn_Session_Click(ByVal Sender As Object, ByVal e As System.EventArgs)
        Dim Code = CType(Sender, Button).Name
        Dim tmpStr() As String = Code.Split(CType(".", Char))
        Dim SesX As Integer = CType(tmpStr(0), Integer)
        ActiveSession = SesX
        ActiveHeat = 1

        ' Clears the highlight from every button in the strip before marking the new selection.
        For Each c As Control In pnl_SHBP.Controls
            ' Color Active (Session, Heat) button with 'Control' default colour
            c.BackColor = Color.FromKnownColor(Drawing.KnownColor.Control)
        Next

        btn_Session(SesX).BackColor = Color.LightBlue
        btn_Heat(SesX, 1).BackColor = Color.LightBlue
        ' ActiveSession and ActiveHeat are set before the redisplay, because the repaint it
        ' triggers reads them.
        ReDisplayHeatPanel(SesX, 1)

    End Sub

    ''' <summary>
    ''' Parses the "session.heat" Name set in RePosSHBP and shows that heat.
    ''' </summary>
    Private Sub Handler_btn_Heat_Click(ByVal Sender As Object, ByVal e As System.EventArgs)
        '   Fetch and Sort Control Address
        Dim Code = CType(Sender, Button).Name
        Dim tmpStr() As String = Code.Split(CType(".", Char))
        Dim SesX As Integer = CType(tmpStr(0), Integer)
        Dim HeatY As Integer = CType(tmpStr(1), Integer)
        ActiveSession = SesX
        ActiveHeat = HeatY

        For Each c As Control In pnl_SHBP.Controls
            ' Color Active (Session, Heat) button with 'Control' default colour
            c.BackColor = Color.FromKnownColor(Drawing.KnownColor.Control)
        Next

        btn_Session(SesX).BackColor = Color.LightBlue
        btn_Heat(SesX, HeatY).BackColor = Color.LightBlue
        ReDisplayHeatPanel(SesX, HeatY)

    End Sub

    ''' <summary>
    ''' Sorts the edit into session, semi-final or final by ActiveSession. For example, with 4
    ''' sessions and 1 semi-final, session 5 is the semi and session 6 a final. Without semis,
    ''' session 5 is already a final. For finals the heat number marks which final changed and, when
    ''' asked, needs recalculating.
    ''' </summary>
    Private Sub RegisterUserInput(ByVal _recalcFinal As Boolean)
        ThisFormHavePendingChanges = True
        ' Order matters: with one semi-final, session Comp.NumSessions + 1 is caught by the next
        ' branch before the final test.
        If ActiveSession <= Comp.NumSessions Then
            PendingUpdatesInUnit(1) = True
        ElseIf Comp.NumSemiFinals = 1 AndAlso ActiveSession = Comp.NumSessions + 1 Then
            PendingUpdatesInUnit(2) = True
        ElseIf ActiveSession >= (Comp.NumSessions + Comp.NumSemiFinals + 1) Then
            PendingUpdatesInUnit(3) = True
            ' ActiveHeat must be within the final arrays, which are sized by the heat count of the
            ' last session.
            PendingUpdatesInFinal(ActiveHeat) = True
            If _recalcFinal Then
                RecalcFinal(ActiveHeat) = True
            End If
        End If
    End Sub

    Private Sub ValidateAllData()

        Exit Sub

    End Sub

    ''' <summary>
    ''' Copies the local change flags into ChOss and clears them locally; the edited values are
    ''' already in ChOss.
    ''' </summary>
    Private Sub SaveAllData()
        ' Passes the reseed request on once and then clears it, so a later Save without new edits
        ' does not repeat it.
        If tmpReSeed = True Then
            ChOss.ReSeed = True
            tmpReSeed = False
        End If

        ' Saves data when btn_Save.Click
        For Unit As Integer = 1 To 3
            ' ChOss flags are only ever raised here, never cleared, so flags from an earlier Save
            ' survive.
            If PendingUpdatesInUnit(Unit) = True Then
                ChOss.SavedUpdatesInUnit(Unit) = True
            End If
            PendingUpdatesInUnit(Unit) = False
        Next
        ' The same transfer per final, followed by the recalculation request for each final marked
        ' by RegisterUserInput.
        For Final As Integer = 1 To ChOss.NumHeats(Comp.TotNumSessions)
            If PendingUpdatesInFinal(Final) = True Then
                ChOss.SavedUpdatesInFinal(Final) = True
            End If
            PendingUpdatesInFinal(Final) = False
            If RecalcFinal(Final) = True Then
                ChOss.RecalcFinal(Final) = True
            End If
            RecalcFinal(Final) = False
        Next
        ' Leaves the form with nothing pending but marks that something was saved, which the close
        ' paths report as OK.
        ThisFormHavePendingChanges = False
        ThisFormHaveSavedChanges = True

    End Sub

    Private Sub btn_Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Save.Click

        ' Saving happens only after an explicit Yes; the default button is No.
        If ThisFormHavePendingChanges Then
            Dim tmpResponce As DialogResult
            tmpResponce = MessageBox.Show("Do you want to save your changes?", "Saving Changes...", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            If tmpResponce = DialogResult.Yes Then
                SaveAllData()
            ElseIf tmpResponce = DialogResult.No Then
            Else
                MsgBox("Internal Error 1")
            End If
        Else
            MsgBox("No changes found. Nothing to save.")
        End If


    End Sub

    Private Sub btn_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Close.Click

        Dim tmpResponce As DialogResult
        If ThisFormHavePendingChanges Then
            Dim Line1 As String = "You have unsaved changes." & vbCrLf & vbCrLf
            Dim Line2 As String = "Do you want to save these changes before Closing?"
            ' Yes saves and closes, No closes without saving, and Cancel (the default) leaves the
            ' form open.
            tmpResponce = MessageBox.Show(Line1 & Line2, "Saving Changes...", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Information, MessageBoxDefaultButton.Button3)
            If tmpResponce = DialogResult.Yes Then
                SaveAllData()
                ' Assigning DialogResult closes the form when it was opened with ShowDialog.
                Me.DialogResult = DialogResult.OK
            ElseIf tmpResponce = DialogResult.No Then
                ' Discarding the latest edits still returns OK if an earlier Save in this form
                ' passed changes on.
                If ThisFormHaveSavedChanges Then
                    Me.DialogResult = DialogResult.OK
                Else
                    Me.DialogResult = DialogResult.Cancel
                End If
            ElseIf tmpResponce = DialogResult.Cancel Then
            Else
                MsgBox("Internal Error 2")
            End If
        Else
            ' With nothing pending, only a confirmed close ends the form; it returns OK if
            ' anything was saved earlier.
            tmpResponce = MessageBox.Show("Do you want to Close?", "Closing...", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2)
            If tmpResponce = DialogResult.Yes Then
                If ThisFormHaveSavedChanges Then
                    Me.DialogResult = DialogResult.OK
                Else
                    Me.DialogResult = DialogResult.Cancel
                End If
            ElseIf tmpResponce = DialogResult.No Then
            Else
                MsgBox("Internal Error 3")
            End If
        End If

    End Sub

    Private Sub btn_SaveClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_SaveClose.Click

        ' Save & Close saves without asking, and returns Cancel when nothing has been saved.
        If ThisFormHavePendingChanges Then
            SaveAllData()
            Me.DialogResult = DialogResult.OK
        Else
            ' With nothing pending, the result reflects whether an earlier Save already passed
            ' changes on.
            Me.DialogResult = If(ThisFormHaveSavedChanges, DialogResult.OK, DialogResult.Cancel)
        End If


    End Sub

    Private Sub btn_Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Cancel.Click

        ' Returns Cancel without saving; flags from any earlier Save are already in ChOss.
        Me.DialogResult = DialogResult.Cancel

    End Sub

    Private Sub SetDisabled_OLD()
        MsgBox("Do Not Use!")
    End Sub

    Private Sub DefineHeatPanel(ByVal cS As Integer, ByVal cH As Integer)
        MsgBox("Do not Use")
    End Sub

    Private Sub CreateControlsOLD()
    End Sub

    Private Sub CreateControlsTotalsOnly()

        ' Set the Dimensions of these Arrays        
        MsgBox("Not used")

        Dim tmpX As Integer = 20
        Dim tmpY As Integer = 80
        Dim tmpHeight As Integer = 20
        Dim tmpFontSize As Integer = 14
        Dim tmpThisWidth As Integer = 20

        Dim tmpRRW As Integer = 30
        Dim tmpRRH As Integer = 20
        Dim tmpPPEW As Integer = 30
        Dim tmpPPEH As Integer = 20
        Dim tmpProjY As Integer = 10
        Dim tmpAdjY As Integer = 10
        Dim tmpX3 As Integer = 10
        Dim tmpY3 As Integer = 10

        ReDim tbox_TPI(ChOss.MaxUsedLines)
        ReDim tbox_TRRE(ChOss.MaxUsedLines)

        ' Name tbox_line(x)
        pnl_Heat.BackColor = Color.Pink
        pnl_Heat.AutoScroll = True
        Me.Controls.Add(pnl_Heat)

        For LineY As Integer = 1 To ChOss.MaxUsedLines
            tbox_TPI(LineY) = New TextBox
            tbox_TPI(LineY).Font = New System.Drawing.Font("Arial", 12, Drawing.FontStyle.Regular)
            tbox_TPI(LineY).Size = New Drawing.Size(TPIX, ControlY)
            tbox_TPI(LineY).BackColor = Color.WhiteSmoke
            tbox_TPI(LineY).ReadOnly = True
            tbox_TPI(LineY).TabStop = False
            pnl_Heat.Controls.Add(tbox_TPI(LineY))
        Next

        ' Name tbox_raceName(x)
        For LineY = 1 To ChOss.MaxUsedLines
            tbox_TRRE(LineY) = New TextBox
            tbox_TRRE(LineY).TextAlign = Windows.Forms.HorizontalAlignment.Center
            tbox_TRRE(LineY).Size = New Drawing.Size(RaceX, tmpPPEH)
            tbox_TRRE(LineY).ReadOnly = True
            tbox_TRRE(LineY).BackColor = Color.White
            ' Click The Pending_tbox_Race
            AddHandler tbox_TRRE(LineY).Click, AddressOf Handler_tbox_Total_Click
            AddHandler tbox_TRRE(LineY).KeyPress, AddressOf Handler_tbox_Total_KeyPress
            pnl_Heat.Controls.Add(tbox_TRRE(LineY))
        Next

        '   Place New Controls
        Dim tmpX11 As Integer = tmpX
        Dim tmpY11 As Integer = tmpY

        For LineY = 1 To ChOss.MaxUsedLines
            tbox_TPI(LineY).Location = New Point(tmpX11, tmpY11)
            tmpY11 += ControlY + SpaceBetweenControlsH
        Next

        tmpY11 = tmpY + ControlY + SpaceBetweenControlsH

        For LineY = 1 To ChOss.MaxUsedLines
            tbox_TRRE(LineY).Location = New Point(tmpX11, tmpY11)
            tmpY11 += ControlY + SpaceBetweenControlsH
        Next

        Exit Sub

    End Sub

End Class
