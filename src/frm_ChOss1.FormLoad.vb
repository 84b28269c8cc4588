Imports Microsoft.VisualBasic.Interaction
Imports System.IO

Partial Public Class frm_ChOss1
    Inherits System.Windows.Forms.Form

    '(0)-ProgressIndicator; (1)-ProtestRaceBeforeHeatSelected; (2)-NumOrgsLessThanTpi; (3)-AllOrgsNotAccountedFor; (4)-NoHeatsInFinal

    Private Sub frm_ChOss1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim lcX As Integer          'Local variables used to position objects of the form
        Dim lcY As Integer
        Dim lcWidth As Integer
        Dim lcHeight As Integer

        Me.WindowState = FormWindowState.Normal 'Can't set the Location (below) unless the form is not maximized.
        Me.Location = New Point(10, 10)        'Set the form's location to the (10, 10) pixel
        ' Together with the (10, 10) location this leaves a 10-pixel gap on each side of F0's
        ' client area.
        Me.Height = F0.ClientRectangle.Height - 20 'Set the form's Height
        Me.Width = F0.ClientRectangle.Width - 20 'Set the form's Width

        ' Must come before the message strings are assembled below, since it supplies every Msg1L
        ' part they read.
        ApplyLanguage()                         'Place all initial text in the appropriate language

        'INITIALISE VARIABLES, ARRAYS & CONTROL ARRAYS
        ReDim PendingUpdatesInUnit(3)                       'Redimension array to hold "possible future" updates in a UNIT (Session and Heat levels), which have been made to the Session Object in memory (not yet to the permanent excel file).
        ' Both arrays are sized by the heat count of the last session (TotNumSessions). For
        ' example, 2 heats gives indices 0 to 2.
        ReDim PendingUpdatesInFinal(M3b.ChOss.NumHeats(M3b.Comp.TotNumSessions))  'Redimension array to hold "possible future" updates in Heats in the Finals
        ReDim RecalcFinal(M3b.ChOss.NumHeats(M3b.Comp.TotNumSessions)) 'Redimension array to hold True/False values as to whether a Final needs recaluating
        ' The vbCrLf pairs end each paragraph. The runs of vbTab spread the three parts of Msg1L2
        ' and Msg1L3 into columns, and Msg1L4's text is pushed five tabs in.
        Msg1L1 = Msg1L1 + vbCrLf + vbCrLf
        Msg1L2 = Msg1L2a + vbTab + vbTab + vbTab + vbTab + Msg1L2b + vbTab + vbTab + vbTab + vbTab + Msg1L2c + vbCrLf
        Msg1L3 = Msg1L3a + vbTab + vbTab + vbTab + vbTab + Msg1L3b + vbTab + vbTab + vbTab + vbTab + Msg1L3c + vbCrLf
        Msg1L4 = vbTab + vbTab + vbTab + vbTab + vbTab + Msg1L4a + vbCrLf + vbCrLf
        Msg1L5 = Msg1L5 + vbCrLf + vbCrLf
        Msg1L6 = Msg1L6

        ' Each chunk is inserted at Start, which advances by the chunk's length, so every part
        ' lands after the previous one. The font chosen just before each insert applies to that
        ' chunk.
        Dim Start As Integer            'Pointer to the start position of the text inserted
        Start = 0
        rtbox_Info.BackColor = MyBase.BackColor
        rtbox_Info.BorderStyle = BorderStyle.FixedSingle
        rtbox_Info.Clear()

        rtbox_Info.SelectionFont = New Font("Arial", 12, FontStyle.Bold Or FontStyle.Italic)
        rtbox_Info.Select(Start, 0)
        rtbox_Info.SelectedText = Msg1L1
        Start = Start + Msg1L1.Length
        rtbox_Info.SelectionFont = New Font("Arial", 10, FontStyle.Regular)
        rtbox_Info.Select(Start, 0)
        rtbox_Info.SelectedText = Msg1L2
        Start = Start + Msg1L2.Length
        rtbox_Info.SelectionFont = New Font("Arial", 10, FontStyle.Regular)
        rtbox_Info.Select(Start, 0)
        rtbox_Info.SelectedText = Msg1L3
        Start = Start + Msg1L3.Length
        rtbox_Info.SelectionFont = New Font("Arial", 10, FontStyle.Regular)
        rtbox_Info.Select(Start, 0)
        rtbox_Info.SelectedText = Msg1L4
        Start = Start + Msg1L4.Length
        rtbox_Info.SelectionFont = New Font("Arial", 10, FontStyle.Regular)
        rtbox_Info.Select(Start, 0)
        rtbox_Info.SelectedText = Msg1L5
        Start = Start + Msg1L5.Length

        rtbox_Info.SelectionFont = New Font("Arial", 12, FontStyle.Bold Or FontStyle.Italic)
        ' Only Msg1L6 is red. It is the last chunk, so no later text picks up the colour.
        rtbox_Info.SelectionColor = Color.Red
        rtbox_Info.Select(Start, 0)
        rtbox_Info.SelectedText = Msg1L6

        'Determine the Number of Sessions to Display
        If M3b.Comp.NumFinals < 2 Then
            NumSessionsToDisplay = M3b.Comp.TotNumSessions
        ElseIf M3b.Comp.NumFinals = 2 Then
            NumSessionsToDisplay = M3b.Comp.TotNumSessions - 1
        Else
            MsgBox("Internal Error!")
        End If

        ' Indices run 0 to TotNumSessions, and only 1 upward is used. Sizing must precede
        ' FindSessionStatus, which writes into both arrays.
        ReDim SessionPopulated(M3b.Comp.TotNumSessions)
        ReDim SessionHavePoints(M3b.Comp.TotNumSessions)
        FindSessionStatus()                     'Populates SessionPopulated() and SessionHavePoints() arrays.

        'INITIALISE VARIABLES, ARRAYS & CONTROL ARRAYS
        CreateSHButtons()                       'Populates the btn_Sessions control array (e.g. btn_Session(1) = semi1)
        CreateHeatPanel()                       'Creates the Panel that will contain the Heat Objects
        CreateHeatButtons()                     'Populates the btn_HEAT control array (e.g. btn_HEAT(3) = Heat2)
        ' Must run before DefineButtons, which writes index 0 of these arrays. Until they are
        ' dimensioned they hold Nothing.
        ReDimPreserveControls()                 'Redimensions most control arrays to equal MaxUsedControlRows [ie dynamic redim]
        DefineButtons()                         'Define the preset sizes of buttons

        YY = MarginYY                           'Set initial vertical displacement to that used before the first control is added
        YYY = MarginYYY                         'Set initial vertical gap between controls to that used before the first control is added

        ' Row controls start at index 1 because DefineButtons used index 0 of each array for a
        ' throwaway measuring control. With MaxUsedControlRows = 0 no rows are built.
        For lcX = 1 To MaxUsedControlRows       'All unused Control arrays have already been dimmed to zero.
            CCR(lcX)                            'Create the Control arrays for Lines, TPI names and the Move/Delete buttons
        Next lcX

        lbl_Heading.Location = New Point(10, 20)
        rtbox_Info.Location = New Point(10, lbl_Heading.Location.Y + lbl_Heading.Height + 20)
        rtbox_Info.Width = 800
        rtbox_Info.Height = 195

        ' The info box sits 20 below the heading and is 195 high, so this panel starts 215 below
        ' the info box's top. For example, a heading at Y 20 with height 23 puts the info box at
        ' 63 and this panel at 278.
        pnl_SHBP.Location = New Point(MarginXX, rtbox_Info.Location.Y + rtbox_Info.Height + 20)
        pnl_SHBP.Width = Me.ClientRectangle.Width - MarginXX - MarginXX           'This must be made less than the width of the heat panel to avoid scroll bars.
        ' pnl_Heat is placed from pnl_SHBP.Height on the next line, so any size change RePosSHBP
        ' makes must happen before that.
        RePosSHBP()

        pnl_Heat.Location = New Point(MarginXX, pnl_SHBP.Location.Y + pnl_SHBP.Height + 10)
        pnl_Heat.Width = Me.ClientRectangle.Width - MarginXX - MarginXX

        ' The info box is at X 10 and 800 wide, so Save and Close sit at X 830.
        btn_Save.Location = New Point(rtbox_Info.Location.X + rtbox_Info.Width + 20, rtbox_Info.Location.Y)
        btn_Save.Height = 30
        btn_Close.Location = New Point(btn_Save.Location.X, btn_Save.Location.Y + btn_Save.Height + 20)
        btn_Close.Height = 30

        ' AutoSize is set before lbl_Session.Height is read below, so lbl_Heat is spaced from the
        ' label's fitted height.
        lbl_Session.AutoSize = True
        lbl_Heat.AutoSize = True

        lbl_Session.Location = New Point(rtbox_Info.Location.X + rtbox_Info.Width + 20, btn_Close.Location.Y + btn_Close.Height + 20)
        lbl_Heat.Location = New Point(rtbox_Info.Location.X + rtbox_Info.Width + 20, lbl_Session.Location.Y + lbl_Session.Height + 10)

        'POSITION THE HEADER/MANAGEMENT BUTTONS
        lcX = btn_Save.Location.X + btn_Save.Width + 20 'Locate new buttons to the right of the existing btn_save button.
        lcY = 250                                       'Define width of a button on the right hand side
        lcHeight = 23                                   'Define height of a button
        lcWidth = 12                                    'Define vertical margin between buttons on the RHS

        ' Here lcY holds the button width (250) and lcWidth the 12-pixel gap. Rename sits at Y 35,
        ' exactly one 23 + 12 step above Add New at 70. The rest follow at 105, 140, 175, 210 and
        ' 245. Each button's Size is set before the next button reads its Height.
        btn_RenameTPI.Location = New Point(lcX, 35)
        btn_RenameTPI.Size = New Size(lcY, lcHeight)

        btn_AddNewTPI.Location = New Point(lcX, 70)
        btn_AddNewTPI.Size = New Size(lcY, lcHeight)

        btn_AddExistingTPI.Location = New Point(lcX, btn_AddNewTPI.Location.Y + btn_AddNewTPI.Height + lcWidth)
        btn_AddExistingTPI.Size = New Size(lcY, lcHeight)

        btn_AddHeat.Location = New Point(lcX, btn_AddExistingTPI.Location.Y + btn_AddExistingTPI.Height + lcWidth)
        btn_AddHeat.Size = New Size(lcY, lcHeight)

        btn_DelHeat.Location = New Point(lcX, btn_AddHeat.Location.Y + btn_AddHeat.Height + lcWidth)
        btn_DelHeat.Size = New Size(lcY, lcHeight)

        btn_AddLine.Location = New Point(lcX, btn_DelHeat.Location.Y + btn_DelHeat.Height + lcWidth)
        btn_AddLine.Size = New Size(lcY, lcHeight)

        btn_DelLine.Location = New Point(lcX, btn_AddLine.Location.Y + btn_AddLine.Height + lcWidth)
        btn_DelLine.Size = New Size(lcY, lcHeight)

        newSpecificText(1) = "- No updates can be made in a session (including semi-finals and finals) if that particular session has started."

        ' Relies on CreateSHButtons having created btn_Session(1). It is raised only after all the
        ' positioning above, by calling the handler, as PerformClick does nothing before the form
        ' is visible.
        Handler_btn_Session_Click(btn_Session(1), EventArgs.Empty)

        ValidateAllData()                   'Validate all data in the Comp Object (existing and new) and display any errors in a message.
        ' ValidateAllData must leave at least one entry in each list, since index 0 is read as the
        ' overall flag. Errors take precedence: the warning message appears only when Errors(0) is
        ' False.
        If CBool(Errors(0)) Then
            MsgBox("Your data is invalied. Please verify.")
        ElseIf CBool(Warnings(0)) Then
            MsgBox("Please note! You have data that is not recomended to use. Consider correcting.")
        End If
    End Sub

    Private Sub frm_ChOss1_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown


    End Sub
    Private Sub ApplyLanguage() 'apply the appropriate language to this form
        ' Any other Comp.Type leaves ButtonWord, TpiUnitP and the heading unset, and the button
        ' captions built below then lose their unit word.
        Select Case M3b.Comp.Type
            Case "Ind"
                lbl_Heading.Text = txtF21T111
                ButtonWord = txtComT021
                TpiUnitP = txtComT031
                btn_AddNewTPI.Text = txtF21T121
            Case "Pair"
                lbl_Heading.Text = txtF21T112
                ButtonWord = txtComT022
                TpiUnitP = txtComT032
                btn_AddNewTPI.Text = txtF21T122
            Case "Team"
                lbl_Heading.Text = txtF21T113
                ButtonWord = txtComT023
                TpiUnitP = txtComT033
                btn_AddNewTPI.Text = txtF21T123
        End Select

        Me.Text = txtF21T101

        btn_Save.Text = txtComT001

        btn_Close.Text = txtComT002

        btn_RenameTPI.Text = "Rename a " + ButtonWord
        btn_AddNewTPI.Text = "Add a new " + ButtonWord
        btn_AddExistingTPI.Text = "Add a previously deleted " + ButtonWord + " to this Session"
        btn_AddHeat.Text = "Add a new empty Heat"
        btn_DelHeat.Text = "Delete this empty Heat"
        btn_AddLine.Text = "Add a new Line to this Heat"
        btn_DelLine.Text = "Delete a Line from this Heat"

        'TEXT ASSIGNMENTS NOT DISPLAYED AS ABOVE
        Msg1L1 = txtF21T311
        Msg1L2a = txtF21T325
        Msg1L2c = txtF21T324
        Msg1L3a = txtF21T335
        Msg1L3c = txtF21T334
        Msg1L5 = txtF21T351
        Msg1L6 = txtF21T352

        ' For a Comp.Type other than these three the parts stay Nothing. VB string concatenation
        ' treats that as "", so the info box simply lacks that text.
        Select Case M3b.Comp.Type
            Case "Ind"
                Msg1L2b = txtF21T321
                Msg1L3b = txtF21T331
                Msg1L4a = txtF21T341
            Case "Pair"
                Msg1L2b = txtF21T322
                Msg1L3b = txtF21T332
                Msg1L4a = txtF21T342
            Case "Team"
                Msg1L2b = txtF21T323
                Msg1L3b = txtF21T333
                Msg1L4a = txtF21T343
        End Select
    End Sub

    ''' <summary>
    ''' Fills SessionPopulated and SessionHavePoints for sessions 1 to TotNumSessions (index 0 is
    ''' not used), then sets FirstNotStartedSession. Both arrays must be dimensioned to at least
    ''' TotNumSessions before this is called.
    ''' </summary>
    Private Sub FindSessionStatus()                     'Subroutine determines whether a particular session is populated or Not & in progress (or not)
        'Array gives value to List (below) to determine whether session exists in Comp Class
        'Array gives value to List (below) to determine whether the first Heat of the Session has been started
        'Variable gives value to Heat of First Session which has not been started

        ' =============================================================================================================================================================
        '                           LOOP THROUGH ALL LINES OF ALL HEATS OF ALL SESSIONS
        ' =============================================================================================================================================================

        Dim Sess As Integer         'Session Counter
        Dim Heat As Integer         'Heat Counter
        Dim Line As Integer         'Line Counter
        Dim RN As Integer           'Race Num Counter

        '   --- ===== ITERATE THROUGH (EACH) SESSION  =====  ---
        For Sess = 1 To M3b.Comp.TotNumSessions                 'Operate for each session, one at a time
            ' Both flags are reset for every session on each call, so calling this again after
            ' edits gives the current status rather than keeping earlier True values.
            SessionPopulated(Sess) = False                  'Initially set all sessions to False.
            SessionHavePoints(Sess) = False

            '       --- ===== ITERATE THROUGH EACH HEAT OF THIS Session  =====  ---
            For Heat = 1 To M3b.ChOss.NumHeats(Sess)              'Operate for each Heat in this session, one at a time

                '          --- ===== ITERATE THROUGH EACH LINE OF THIS HEAT  =====  ---
                For Line = 1 To M3b.ChOss.NumLines(Sess, Heat)              'Operate for each Line in this Heat, one at a time

                    ' A null Draw entry and an empty one are treated alike, since VB compares a
                    ' String with Nothing as it would with "". One non-empty line anywhere in any
                    ' heat is enough to mark the whole session populated.
                    If M3b.ChOss.Draw(Sess, Heat, Line) <> "" Or M3b.ChOss.Draw(Sess, Heat, Line) <> Nothing Then
                        SessionPopulated(Sess) = True
                    End If

                    '             --- ===== ITERATE THROUGH EACH RACE OF THIS LINE  =====  ---
                    For RN = 1 To M3b.ChOss.NumRaces(Sess, Heat)              'Operate for each Race in this Heat, one at a time
                        ' The same null/empty rule applies to race entries. A single non-empty
                        ' entry in any race, line or heat marks the session as having points, i.e.
                        ' as started.
                        If M3b.ChOss.RRE(Sess, Heat, RN, Line) <> "" Or M3b.ChOss.RRE(Sess, Heat, RN, Line) <> Nothing Then
                            SessionHavePoints(Sess) = True
                        End If
                    Next RN
                Next Line
            Next Heat
        Next Sess

        ' Only sessions 1 to NumSessions are checked, so NumSessions must not exceed
        ' TotNumSessions, which is the size given to SessionHavePoints. Example: with NumSessions
        ' = 3 and points in sessions 1 and 2 only, the result is 3. With points in all three it
        ' becomes 4 below. With NumSessions = 0 the loop does not run and the result is 1.
        FirstNotStartedSession = 0                             'Assume all sessions have been completed (will update this if not true)
        For Sess = 1 To M3b.Comp.NumSessions                     'We only operate on existing sessions
            If SessionHavePoints(Sess) = False Then     'If a session exists but no session points have been entered for it. Ie. no Heat has been started.
                FirstNotStartedSession = Sess               'No Heats can be added to all Semis and Finals higher than this.
                Exit For                                    'We know the next sessions have not been started.
            End If
        Next

        ' Zero here means every checked session has points, so the value is pushed one past the
        ' last session.
        If FirstNotStartedSession = 0 Then
            FirstNotStartedSession = M3b.Comp.NumSessions + 1
        End If
    End Sub

    ''' <summary>
    ''' After this every array has slots 0 to MaxUsedControlRows. Controls in kept slots survive; if
    ''' MaxUsedControlRows has dropped, the higher slots are cut off.
    ''' </summary>
    Private Sub ReDimPreserveControls()    'Redim preserve the contents of some Control arrays because additional controls may be added dynamically
        ReDim Preserve pnl_TPIName(MaxUsedControlRows)
        ReDim Preserve lbl_LineNum(MaxUsedControlRows)
        ReDim Preserve btn_DelTPI(MaxUsedControlRows)
        ReDim Preserve btn_MoveTPItoHeat(MaxUsedControlRows)
        ReDim Preserve btn_CancelMoveTPItoHeat(MaxUsedControlRows)
        ReDim Preserve lbl_MoveToHeatLeadText(MaxUsedControlRows)
        ReDim Preserve cbox_NewHeatNum(MaxUsedControlRows)
        ReDim Preserve btn_MoveTPItoLine(MaxUsedControlRows)
        ReDim Preserve btn_CancelMoveTPItoLine(MaxUsedControlRows)
        ReDim Preserve lbl_MoveToLineLeadText(MaxUsedControlRows)
        ReDim Preserve cbox_NewLineNum(MaxUsedControlRows)
        ReDim Preserve lbl_TPIName(MaxUsedControlRows)
    End Sub

    ''' <summary>
    ''' Each width is measured by building an AutoSize control with the same font and text, reading
    ''' its Width, then removing and disposing it. Slot 0 of each array is left holding the disposed
    ''' control, so it must never be treated as a live row.
    ''' </summary>
    Private Sub DefineButtons()            'Establish the optimal sizes for all the buttons and labels which will be used dynamically.
        ButtonTextDelete = "Delete this " + ButtonWord
        ButtonTextAdd = "Add new " + ButtonWord + " to this Heat"
        ButtonTextMoveToHeat = "Move this " + ButtonWord + " to another Heat"
        ButtonTextMoveToLine = "Move this " + ButtonWord + " to another Line"

        lbl_LineNum(0) = New Label                      'TEMPORARILY CREATE A HEADING LABEL SO THAT WE CAN FIND THE LENGTH.
        lbl_LineNum(0).Location = New Point(1, 1)
        lbl_LineNum(0).Font = New Font("Arial", FontSizeLineNum)
        lbl_LineNum(0).AutoSize = True
        ' Two-digit sample text, so the measured width is meant to fit line numbers up to two
        ' digits.
        lbl_LineNum(0).Text = "Line 88"
        Me.Controls.Add(lbl_LineNum(0))                 'Temporarily add it to the Form's Control array
        LengthLabelLineNum = lbl_LineNum(0).Width
        Me.Controls.Remove(lbl_LineNum(0))              'Remove it from the Form's Control array
        lbl_LineNum(0).Dispose()                        'Dispose of it.

        '------- DEFINE BUTTONS (sample control is TPI name = btn_DelTPI(0))
        btn_DelTPI(0) = New Button
        btn_DelTPI(0).Location = New Point(1, 1)
        btn_DelTPI(0).Font = New Font("Arial", FontSizeButtonText)
        btn_DelTPI(0).AutoSize = True
        btn_DelTPI(0).Text = ButtonTextDelete           'Name of the DeleteTPI button text
        Me.Controls.Add(btn_DelTPI(0))                 'Temporarily add it to the Form's Control array
        DeleteButtonWidth = btn_DelTPI(0).Width
        Me.Controls.Remove(btn_DelTPI(0))           'Remove it from the Form's Control array
        btn_DelTPI(0).Dispose()                         'Dispose of it.

        '------- DEFINE BUTTONs 2 (sample control is "MOVE TPI to another heat" = btn_MoveTPItoHeat(0))
        btn_MoveTPItoHeat(0) = New Button
        btn_MoveTPItoHeat(0).Location = New Point(1, 1)
        btn_MoveTPItoHeat(0).Font = New Font("Arial", FontSizeButtonText)
        btn_MoveTPItoHeat(0).AutoSize = True
        btn_MoveTPItoHeat(0).Text = ButtonTextMoveToHeat           'Name of the Move TPI to a different Heat Button
        Me.Controls.Add(btn_MoveTPItoHeat(0))                     'Temporarily add it to the Form's Control array
        MoveToHeatButtonWidth = btn_MoveTPItoHeat(0).Width
        Me.Controls.Remove(btn_MoveTPItoHeat(0))                  'Remove it from the Form's Control array
        btn_MoveTPItoHeat(0).Dispose()                            'Dispose of it.

        '------- DEFINE BUTTONs 3 (sample control is "MOVE TPI to another Line" = btn_MoveTPItoLine(0)
        btn_MoveTPItoLine(0) = New Button
        btn_MoveTPItoLine(0).Location = New Point(1, 1)
        btn_MoveTPItoLine(0).Font = New Font("Arial", FontSizeButtonText)
        btn_MoveTPItoLine(0).AutoSize = True
        btn_MoveTPItoLine(0).Text = ButtonTextMoveToLine           'Name of the Move TPI to a different Line button text
        Me.Controls.Add(btn_MoveTPItoLine(0))                     'Temporarily add it to the Form's Control array
        MoveToLineButtonWidth = btn_MoveTPItoLine(0).Width
        Me.Controls.Remove(btn_MoveTPItoLine(0))                  'Remove it from the Form's Control array
        btn_MoveTPItoLine(0).Dispose()                            'Dispose of it.

        '------- DEFINE BUTTONs 4 (sample control is "Cancel Move to HEAT TPI button" = btn_CancelMoveTPItoHeat(0)
        btn_CancelMoveTPItoHeat(0) = New Button
        btn_CancelMoveTPItoHeat(0).Location = New Point(1, 1)
        btn_CancelMoveTPItoHeat(0).Font = New Font("Arial", FontSizeButtonText)
        btn_CancelMoveTPItoHeat(0).AutoSize = True
        btn_CancelMoveTPItoHeat(0).Text = ButtonTextCancelMoveToHeat           'Name of the Cancel "Move TPI to a different heat" button text
        Me.Controls.Add(btn_CancelMoveTPItoHeat(0))                     'Temporarily add it to the Form's Control array
        CancelMoveToHeatButtonWidth = btn_CancelMoveTPItoHeat(0).Width
        Me.Controls.Remove(btn_CancelMoveTPItoHeat(0))                  'Remove it from the Form's Control array
        btn_CancelMoveTPItoHeat(0).Dispose()                            'Dispose of it.

        '------- DEFINE BUTTONs 5 (sample control is "Cancel Move to LINE TPI button" = btn_CancelMoveTPItoLine(0)
        btn_CancelMoveTPItoLine(0) = New Button
        btn_CancelMoveTPItoLine(0).Location = New Point(1, 1)
        btn_CancelMoveTPItoLine(0).Font = New Font("Arial", FontSizeButtonText)
        btn_CancelMoveTPItoLine(0).AutoSize = True
        btn_CancelMoveTPItoLine(0).Text = ButtonTextCancelMoveToLine           'Name of the Cancel "Move TPI to a different Line" button text
        Me.Controls.Add(btn_CancelMoveTPItoLine(0))                     'Temporarily add it to the Form's Control array
        CancelMoveToLineButtonWidth = btn_CancelMoveTPItoLine(0).Width
        Me.Controls.Remove(btn_CancelMoveTPItoLine(0))                  'Remove it from the Form's Control array
        btn_CancelMoveTPItoLine(0).Dispose()                            'Dispose of it.
    End Sub

    ''' <summary>
    ''' Y 350 is provisional. Load moves this panel below pnl_SHBP and sets its width once that
    ''' panel has been laid out. It is created before CreateHeatButtons and the row loop run.
    ''' </summary>
    Private Sub CreateHeatPanel()          'Create the Panel (which will hold all the heats)
        pnl_Heat = New Panel                                        'Dynamically create the panel (which will hold all the Heat Panels)
        pnl_Heat.Location = New Point(MarginXX, 350)                 'Locate this panel in the correct location on the form
        pnl_Heat.BackColor = Color.Pink                             'Make the panel pink
        Me.Controls.Add(pnl_Heat)                                   'Add this newly created Heats Panel Control to the form

    End Sub


End Class
